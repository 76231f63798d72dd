Namespace GalneNia
Module Winters2
    Public Function WintersForecast(EDSID As Integer, PRODID As Integer, Fecha As Date) As Integer
        Dim tbl As DataTable
        Dim dr As DataRow

        ''Description: WintersForecast()
        ''Description: Calculates the Winter's weighted average for projected volume.
        ''Returns: Integer

        Dim ArrayN, ArrayN2 As Integer
        Dim strSQL As String

        ArrayN = 0
        Dim strDateT As String
        strDateT = Year(Fecha) & "-" & Month(Fecha) & "-" & DateAndTime.Day(Fecha)
        strSQL = "SELECT Date, Volume " & _
              "FROM VOLUME " & _
              "WHERE ((VOLUME > 0) AND (PRODUCT_ID= " & PRODID & ") AND (DATE<'" & strDateT & "') AND (EDS_ID= " & EDSID & ")) " & _
              "ORDER BY VOLUME.Date DESC " & _
              "Limit 0,28"

        tbl = BD.ConsultView(strSQL)
        If tbl.Rows.Count = 0 Then
            ' With no positive-volume history before Fecha, the forecast is 0.
            WintersForecast = 0
        Else
            ArrayN = tbl.Rows.Count
            ' Any count from 1 to 27 uses the 7-day average, because the arrays assume exactly 4 x
            ' 7 values.
            If tbl.Rows.Count <> 28 Then
                tbl.Dispose()
                WintersForecast = Calc7DayAvg("Volume", EDSID, PRODID, Fecha)
                Exit Function
            End If

            Dim x As Byte
            Dim i As Byte
            Dim Last As Long
            Dim T(29) As Double
            Dim S(29) As Double
            Dim Ysum(4) As Double
            Dim J As Byte
            Dim I1 As Byte
            Dim K As Single
            Dim PerLen As Byte
            Dim NumPer As Byte
            Dim AAvg(7) As Single
            Dim Y(35) As Single
            Dim ALPHA As Double
            Dim UMALPHA As Double

            '*******Calculate the seasonal factors
            'Determine the period length (PerLen) and the number of periods (NumPer)
            PerLen = 7
            NumPer = 4
            'Find the last available data value and put it in the appropriate trend
            'and seasonal factor slots

            ArrayN2 = ArrayN - 1 'adjust for collection starting with 0

            For x = 1 To (NumPer)
                Last = 0
                For I = 1 To PerLen
                    ' Rows come back newest first, so counting down from ArrayN-1 walks them
                    ' oldest first. Ysum(1) is the oldest week and Ysum(4) the newest.
                    dr = tbl.Rows(ArrayN2)
                    Last = Last + dr.Item("Volume")
                    ' The guard holds the index at row 0. With exactly 28 rows, only the final
                    ' decrement is skipped.
                    If ArrayN2 > 0 Then ArrayN2 -= 1
                Next I
                Ysum(x) = Last / PerLen
            Next x

            'Calculate the S(1) and T(1) as the slope and intercept resepectively
            S(1) = (Ysum(NumPer) - Ysum(1)) / ((NumPer - 1) * (PerLen))
            'Start the S(1) at the mid-point of the first period
            '******************THIS MUST MAKE ASSUMPTION ABOUT ODD OR EVEN NO. OF DAYS*********
            'As a default we will bias to the slightly high end on even PerLen not variable
            T(1) = Ysum(1) - (PerLen / 2) * S(1)

            'Find the avg volume for each day of the week for the last 4 weeks
            'Make sure the arrays are the right size to begin with.
            Dim y_SpecCount(28) As Single
            Dim y_SpecSum As Single
            Dim y_SSum As Single

            ArrayN2 = ArrayN - 1
            For I = 1 To 28
                dr = tbl.Rows(ArrayN2)
                J = lngCeiling(I, PerLen)
                K = I - ((J - 1) * PerLen)
                ' This divides by the trend value for day K of week J. K=4 is the week midpoint,
                ' so its divisor is Ysum(J) itself, while K=1 uses Ysum(J)+3*S(1).
                y_SpecCount(I) = dr.Item("Volume") / (Ysum(J) - ((PerLen + 1) / 2 - K) * S(1))
                If ArrayN2 > 0 Then ArrayN2 -= 1
            Next I

            'Normalize the seasonal factors so that the average day of the 4 weeks is = 1
            For I = 1 To (PerLen)
                y_SpecSum = 0
                For J = 0 To (NumPer - 1)
                    y_SpecSum += y_SpecCount((I + (J * PerLen)))
                Next J
                AAvg(I) = (1 / NumPer) * y_SpecSum
                y_SSum += AAvg(I)
            Next I

            For I = 1 To (PerLen)
                ' This scales the seven factors to sum to 7. For example, averages summing to 6.3
                ' are each multiplied by 7/6.3.
                Y(I) = AAvg(I) * (PerLen / y_SSum)
            Next I


            '**********TREND AND SEASON CALCULATION AND USE OF SEASON

            ArrayN2 = ArrayN - 1 'Volume data starts counting at zero
            ' One constant is shared by the level, trend and seasonal updates, and UMALPHA is
            ' 0.379.
            ALPHA = 0.621 'This value was derived by using Excel solver to minimize the standard error

            UMALPHA = (1 - ALPHA)

            ' Forecasting
            For I1 = 1 To 28
                '*** NOTE: ASSUME: PERIOD LENGTH IS 1 DAY *******************************

                dr = tbl.Rows(ArrayN2)
                T(I1 + 1) = (ALPHA * dr.Item("Volume") / Y(I1)) + (UMALPHA * (T(I1) + S(I1)))
                S(I1 + 1) = (ALPHA * (T(I1 + 1) - T(I1))) + (UMALPHA * S(I1))


                ' This writes the factor seven slots ahead. Y(29), used in the result, is the one
                ' updated at step 22, at the same position in the 7-day cycle as the oldest row.
                Y(I1 + PerLen) = (ALPHA * dr.Item("Volume") / T(I1 + 1)) + (UMALPHA * Y(I1))
                If ArrayN2 > 0 Then ArrayN2 -= 1
            Next I1
            Try
                ' The result is Integer, so the Double product is rounded when it is assigned. A
                ' NaN or infinite product, such as one from a zero divisor above, throws
                ' OverflowException here, and the Catch turns that into 0.
                WintersForecast = (T(NumPer * PerLen + 1) + S(NumPer * PerLen + 1)) * Y(NumPer * PerLen + 1)
            Catch ex As Exception
                WintersForecast = 0

            End Try
            Debug.Print(WintersForecast & "/" & T(NumPer * PerLen + 1) & "/ " & S(NumPer * PerLen + 1) & " / " & Y(NumPer * PerLen + 1))
        End If
    End Function
    Public Function Calc7DayAvg(tblFieldName As String, eds As Integer, ProdId As Integer, date1 As Date)

        Dim strSQLAvg As String
        ' Returns average of last 7 days before the date passed in.

        Dim tbl As DataTable
        Dim dr As DataRow
        ' The window is the 7 days ending on date1 inclusive, whereas WintersForecast excludes
        ' Fecha.
        strSQLAvg = "SELECT " & tblFieldName & _
            " AS DataField FROM VOLUME" & _
            " WHERE " & tblFieldName & " > 0 and EDS_ID = " & eds & " and Product_ID=" & ProdId & "  and Date > '" & _
            AssembleDate(DateAdd("d", -7, date1)) & "' and Date <= '" & AssembleDate(date1) & "' ORDER BY Date DESC"
        tbl = BD.ConsultView(strSQLAvg)
        If tbl.Rows.Count = 0 Then
            Calc7DayAvg = 0
        Else
            Dim lngSum As Long

            Dim lngCount As Byte
            Dim j As Byte

            lngCount = tbl.Rows.Count

            If lngCount > 0 Then
                lngSum = 0
                For j = 0 To lngCount - 1
                    dr = tbl.Rows(j)
                    lngSum += dr.Item("DataField")
                Next j

                Calc7DayAvg = lngSum / lngCount
            Else
                Calc7DayAvg = 0
            End If
            tbl.Dispose()
        End If
    End Function
    ''' <summary>
    ''' For example, lngCeiling(8,7)=2 and lngCeiling(14,7)=2. A zero denominator throws on Mod.
    ''' </summary>
    Public Function lngCeiling(sglNumerator As Byte, sglDenominator As Byte) As Long

        '  Rounds up, returns next highest integer if sglNumerator is not
        '  divisible by sglDenominator.
        '  Checks for non-zero remainder if sglNumerator is divided
        '  by sglDenominator with Mod instruction.
        If sglNumerator Mod sglDenominator Then
            '    Fix returns integer portion
            lngCeiling = Fix(sglNumerator / sglDenominator) + 1
        Else
            lngCeiling = sglNumerator / sglDenominator
        End If
    End Function
    Public Function FindCurrVal(strFieldName As String) As Double

        Return 0
    End Function
    Public Function NumDaysInMonth(MonthNum As Integer, YearNum As Integer) As Integer

        If ((MonthNum > 0) And (MonthNum <= 11) And (YearNum > 0)) Then

        Else
            If ((MonthNum = 12) And (YearNum > 0)) Then

            Else
                NumDaysInMonth = 0
            End If
        End If

    End Function
End Module
End Namespace
