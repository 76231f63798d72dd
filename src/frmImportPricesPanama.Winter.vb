' Smooths one EDS and product's daily volumes, then feeds 28-day windows into an Excel workbook to
' get seven days of targets at a time. winter_Fix_Anomalies first walks each day from four weeks
' before the start date to the end date. It replaces volumes outside 80–120% of a same-weekday
' average, found by calcWinterAverage and then narrowed by calcWinterAverageN, and writes that
' average to AVG1. A second pass then uses the smoothed in-memory table. xlappl must already hold
' a workbook with the named sheets and macro.
Imports Excel = Microsoft.Office.Interop.Excel
Imports VB = Microsoft.VisualBasic

Namespace GalneNia
Partial Public Class frmImportPricesPanama
    Inherits Syncfusion.Windows.Forms.MetroForm

    ''' <summary>
    ''' Averages the Volume of rows on date1's weekday that lie within 80–120% of avg; with avg 100,
    ''' only volumes from 80 to 120 count. Rows whose NZ value is -1 are skipped. Returns 0 when no
    ''' row qualifies.
    ''' </summary>
    Public Function calcWinterAverageN(ByVal tb As DataTable, ByVal date1 As DateTime, ByVal avg As Double) As Integer

        Dim sum As Integer
        Dim count As Integer

        Dim dateo As DateTime

        For i As Integer = 0 To tb.Rows.Count - 1
            dateo = tb.Rows(i).Item("Date")

            ' And evaluates both sides, but the volume comparisons sit in the nested If, so rows
            ' skipped here never reach them.
            If date1.DayOfWeek = dateo.DayOfWeek And Utilities.NZ(tb.Rows(i).Item("Volume"), -1) <> -1 Then
                If tb.Rows(i).Item("Volume") < avg * 0.8 Or tb.Rows(i).Item("Volume") > avg * 1.2 Then
                    'do nothing
                Else
                    sum += tb.Rows(i).Item("Volume")
                    count += 1
                End If
            End If
        Next

        If count = 0 Then
            Return 0
        End If

        ' sum / count is a Double that is rounded on return: sum 250 and count 3 give 83.33,
        ' returned as 83.
        Return sum / count

    End Function

    Public Sub winter_Fix_Anomalies(ByVal eds As Integer, ByVal Product_ID As Integer, ByVal date1 As DateTime, ByVal date2 As DateTime)

        Dim datet As DateTime
        Dim datesum As Integer = 0
        Dim tb As System.Data.DataTable
        Dim datep As Date

        Dim dv As DataView
        Dim tb1 As DataTable
        Dim r(1) As DataRow
        Dim avgvolume As Integer
        Dim volumep As Double
        Dim avgdays As Integer
        Dim avg As Single

        datet = date1

        ' Corrections start 28 days before the requested start. The query reaches back another 28
        ' days so the first corrected day still has a full window.
        date1 = DateAdd("d", -28, datet)

        tb = BD2.ConsultView("select Date,Volume from VOLUME where  EDS_ID=" & eds & " and Product_ID=" _
                             & Product_ID & " and Date >= #" & Utilities.AssembleDate(DateAdd("d", -28, date1)) & "#" _
                             & " and Date < #" & Utilities.AssembleDate(date2) & "#" _
                             & " order by Date ")

        Do Until date1 > date2

            ' The window is the 28 days before date1, with date1 excluded. Rows corrected in
            ' earlier iterations are already smoothed, so later windows see smoothed values.
            dv = New DataView(tb, "Date >= '" & DateAdd("d", -28, date1) & "' and Date < '" & date1 & "'", "", DataViewRowState.CurrentRows)
            tb1 = dv.ToTable

            avgvolume = calcWinterAverage(tb1, date1)
            ' The first pass gives a raw average, and the second recomputes it from values within
            ' ±20% of that.
            avgvolume = calcWinterAverageN(tb1, date1, avgvolume)

            r = tb.Select("Date='" & Utilities.AssembleDate(date1) & "'")

            If r.Length > 0 And avgvolume > 0 Then
                ' A null volume counts as 0 here. With an average of 100, a volume of 70 or 130 is
                ' replaced by 100.
                If Utilities.NZ(r(0).Item("Volume"), 0) < avgvolume * 0.8 Or Utilities.NZ(r(0).Item("Volume"), 0) > avgvolume * 1.2 Then
                    volumep = r(0).Item("Volume")
                    r(0).Item("Volume") = avgvolume

                    ' Only the in-memory Volume changes; the database receives the average in the
                    ' AVG1 column.
                    BD2.ConsultUpdate("VOLUME", "AVG1=  " & avgvolume.ToString, "EDS_ID=" & eds & " and Product_ID=" & Product_ID & " and Date=#" & Utilities.AssembleDate(date1) & "#", 0)

                Else
                    'do nothing
                End If

                tb.AcceptChanges()
            Else
                ' Reached when the date has no row or avgvolume is 0. It adds a row holding
                ' avgvolume, so later windows include that day.
                Dim h As DataRow = tb.NewRow
                h("VOLUME") = avgvolume
                h("date") = date1
                tb.Rows.Add(h)
            End If

            date1 = oneDaymore(date1)

        Loop

        avg = 0
        datesum = 0
        avgdays = 0


        ' This pass starts at the original start date and reads the corrected table.
        Do Until datet > date2


            Dim dv2 As DataView
            dv2 = New DataView(tb, "Date >= '" & DateAdd("d", -28, datet) & "' and Date < '" & datet & "'", "", DataViewRowState.CurrentRows)
            Dim tb2 As DataTable
            tb2 = dv2.ToTable

            ' With fewer than 28 rows in the window, the day goes to ctlMain instead of the
            ' workbook.
            If tb2.Rows.Count < 28 Then


                Dim MTD As New ctlMain
                MTD.returnAVGVolumenAccess(DateAdd("d", -7, datet), datet, Product_ID)

            Else

                avgdays = 0
                Try
                    With xlappl
                        With .Worksheets("WorkSht_DORVANEX")
                            ' Copies D6:D8 and G11:G17 into columns C and F before new inputs are
                            ' written.
                            .Range("C6").Value = .Range("D6").Value
                            .Range("C7").Value = .Range("D7").Value
                            .Range("C8").Value = .Range("D8").Value

                            For k As Integer = 11 To 17
                                .Range("F" & k).Value = .Range("G" & k).Value
                            Next
                        End With

                        With .Worksheets("Data")
                            .Range("B11", "B45").ClearContents()

                            ' Writes the first 28 window rows, oldest first, into B11:B38, then
                            ' runs the macro.
                            For k As Integer = 0 To 27

                                .Range("B" & (k + 11).ToString).Value = tb2.Rows(k).Item("Volume")
                            Next

                        End With
                        .Application.Run("CaculateForecastingFactors")

                        With .Worksheets("WorkSht_DORVANEX")

                            ' G46 to G52 hold targets for datet and the six following days, each
                            ' stored as an Integer.
                            avgdays = .Range("G46").Value

                            Dim MTDV As New ctlMain
                            MTDV.SetEDS_ID(eds)
                            MTDV.UpdateTargetAccess(avgdays, datet, Product_ID)

                            datep = datet

                            datep = oneDaymore(datep)

                            avgdays = .Range("G47").Value
                            MTDV.UpdateTargetAccess(avgdays, datep, Product_ID)

                            datep = oneDaymore(datep)

                            avgdays = .Range("G48").Value
                            MTDV.UpdateTargetAccess(avgdays, datep, Product_ID)

                            datep = oneDaymore(datep)

                            avgdays = .Range("G49").Value
                            MTDV.UpdateTargetAccess(avgdays, datep, Product_ID)

                            datep = oneDaymore(datep)

                            avgdays = .Range("G50").Value
                            MTDV.UpdateTargetAccess(avgdays, datep, Product_ID)

                            datep = oneDaymore(datep)

                            avgdays = .Range("G51").Value
                            MTDV.UpdateTargetAccess(avgdays, datep, Product_ID)

                            datep = oneDaymore(datep)

                            avgdays = .Range("G52").Value
                            MTDV.UpdateTargetAccess(avgdays, datep, Product_ID)

                        End With
                    End With

                Catch ex As Exception

                End Try
            End If

            ' Counts processed days; datet advances one day per pass whether or not the workbook
            ' ran.
            datesum += 1
            datet = oneDaymore(datet)
        Loop

    End Sub


End Class
End Namespace
