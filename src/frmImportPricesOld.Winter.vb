' Drives a repair of daily VOLUME rows and a recalculation of targets, using an Excel workbook as
' the forecasting engine. Button8_Click copies a date window of VOLUME rows from the BD store into
' the local Pricing.mdb table. For each date, outlet and product still lacking a target, it calls
' winter_Fix_Anomalies. That routine replaces volumes far from a 28-day average and has the
' workbook's macro produce seven daily targets. The handler then exports the local table to CSV
' and bulk-loads it back through BD, joining Target_Volume and AVG1 onto VOLUME. The shared xlappl
' field must be opened by the handler before winter_Fix_Anomalies runs.
Imports Microsoft.Office.Interop
Imports data = System.Data.OleDb

Namespace GalneNia
Partial Public Class frmImportPricesOld
    Inherits Syncfusion.Windows.Forms.MetroForm

#Region "Variables"
    ''' <summary>
    ''' Shared Excel instance: created in Button8_Click, used by winter_Fix_Anomalies for every
    ''' outlet and product, and quit at the end of the click.
    ''' </summary>
    Dim xlappl As Excel.Application
    Dim xlBook As Excel.Workbook
    Dim xlworksheet As Excel.Worksheet

#End Region

    ''' <summary>
    ''' Two passes over the same in-memory table: the first smooths volumes, the second feeds the
    ''' smoothed 28-day windows to the workbook and stores the returned targets through ctlMain.
    ''' </summary>
    Public Sub winter_Fix_Anomalies(ByVal eds As Integer, ByVal Product_ID As Integer, ByVal date1 As Date, ByVal date2 As Date)
        'corrects anomalous volumes and recalculates the Targets
        Dim dateAUX As Date

        dateAUX = date1

        '1-  Read from VOLUME all info comming from EDS
        Dim dtVolume As DataTable
        Dim cont As Integer = 0

        ' Smoothing starts 28 days before the requested start, so the first target window already
        ' holds corrected volumes. The query reaches back 56 days, because each smoothed day needs
        ' its own prior 28 days.
        date1 = DateAdd("d", -28, dateAUX)
        dtVolume = BD2.ConsultView("select Date,Volume from VOLUME where  EDS_ID=" & eds & " and Product_ID=" & Product_ID & " and Date >= #" & Utilities.AssembleDate(DateAdd("d", -28, date1)) & "# and Date < #" & Utilities.AssembleDate(date2) & "# order by Date ")
        Dim dtRowsVolume(1) As DataRow
        Do While date1 <= date2

            Dim dvAVG1 As DataView
            ' Rows from the 28 days strictly before date1 form the averaging window.
            dvAVG1 = New DataView(dtVolume, "Date >= '" & DateAdd("d", -28, date1) & "' and Date < '" & date1 & "'", "", DataViewRowState.CurrentRows)

            Dim dtAVG1 As DataTable = dvAVG1.ToTable

            Dim avg1 As Integer

            avg1 = calcWinterAverage(dtAVG1, date1)
            ' The second average takes the first as input, and its result replaces it.
            avg1 = calcWinterAverageN(dtAVG1, date1, avg1)

            dtRowsVolume = dtVolume.Select("Date='" & Utilities.AssembleDate(date1) & "'")

            If dtRowsVolume.Length > 0 And avg1 > 0 Then
                ' Keeps volumes within 80%–120% of the average. For example, with avg1 = 100 the
                ' band is 80 to 120, so a volume of 130 becomes 100.
                If Utilities.NZ(dtRowsVolume(0).Item("Volume"), 0) < avg1 * 0.8 Or Utilities.NZ(dtRowsVolume(0).Item("Volume"), 0) > avg1 * 1.2 Then
                    Dim lastVol As Double = dtRowsVolume(0).Item("Volume")
                    'Updating the MOVIL AVERAGE
                    dtRowsVolume(0).Item("Volume") = avg1
                    BD2.ConsultUpdate("VOLUME", "AVG1=  " & avg1.ToString(), "EDS_ID=" & eds & " and Product_ID=" & Product_ID & " and Date=#" & Utilities.AssembleDate(date1) & "#", 0)
                Else
                End If
                dtVolume.AcceptChanges()
            Else

                ' Reached when the day has no row or avg1 is not positive: a row carrying avg1 is
                ' appended, so later windows still see 28 days.
                Dim nr As DataRow = dtVolume.NewRow
                nr("VOLUME") = avg1
                nr("date") = date1
                dtVolume.Rows.Add(nr)

            End If
            date1 = oneDaymore(date1)

        Loop

        Dim cant As Single = 0
        ' ------
        '4- Calculates and updates the Target
        ' ------

        cont = 0
        Dim dTarget As Integer = 0
        Do While dateAUX <= date2

            ' (4) Call the fx that does all the processing and calculations, from within EXCEL.
            Dim dvTargetCalc As DataView
            dvTargetCalc = New DataView(dtVolume, "Date >= '" & DateAdd("d", -28, dateAUX) & "' and Date < '" & dateAUX & "'", "", DataViewRowState.CurrentRows)

            Dim dtTargetCalc As DataTable = dvTargetCalc.ToTable
            ' The workbook needs exactly 28 input volumes (rows 0 to 27 below), so shorter windows
            ' take the ctlMain path instead.
            If dtTargetCalc.Rows.Count < 28 Then

                Dim ctlm2 As New ctlMain
                ctlm2.returnAVGVolumenAccess(DateAdd("d", -7, dateAUX), dateAUX, Product_ID)

            Else
                dTarget = 0
                Try
                    With xlappl
                        With .Worksheets("WorkSht_DORVANEX")

                            'PUT IN TARGET SHEET ...
                            .Range("C6").Value = .Range("D6").Value
                            .Range("C7").Value = .Range("D7").Value
                            .Range("C8").Value = .Range("D8").Value

                            For i = 11 To 17 'acoplando las formulas nuevas de volume columnas F y G
                                .Range("F" & i).Value = .Range("G" & i).Value
                            Next
                        End With

                        With .Worksheets("Data")

                            ' Clears B11:B45 so no stale values remain below the 28 new entries in
                            ' B11:B38.
                            .Range("B11", "B45").ClearContents()
                            For i = 0 To 27
                                .Range("B" & (i + 11).ToString()).Value = dtTargetCalc.Rows(i).Item("Volume") ' new values
                            Next

                        End With

                        ' The named macro recomputes the sheet; G46:G52 are read only after it
                        ' returns.
                        .Application.Run("CaculateForecastingFactors")
                        'makes all EXCEL processing of data
                        With .Worksheets("WorkSht_DORVANEX") ' fetches proccesed target
                            ' G46 through G52 hold seven daily targets, stored for dateAUX and the
                            ' six following days.
                            dTarget = .Range("G46").Value
                            Dim ctlMainupc As New ctlMain
                            ' The outlet ID is set once, before the seven UpdateTargetAccess calls
                            ' that use it.
                            ctlMainupc.SetEDS_ID(eds)

                            ctlMainupc.UpdateTargetAccess(dTarget, dateAUX, Product_ID)
                            Dim lastdate As Date = dateAUX
                            lastdate = oneDaymore(lastdate)

                            dTarget = .Range("G47").Value
                            ctlMainupc.UpdateTargetAccess(dTarget, lastdate, Product_ID)
                            lastdate = oneDaymore(lastdate)

                            dTarget = .Range("G48").Value
                            ctlMainupc.UpdateTargetAccess(dTarget, lastdate, Product_ID)
                            lastdate = oneDaymore(lastdate)

                            dTarget = .Range("G49").Value
                            ctlMainupc.UpdateTargetAccess(dTarget, lastdate, Product_ID)
                            lastdate = oneDaymore(lastdate)

                            dTarget = .Range("G50").Value
                            ctlMainupc.UpdateTargetAccess(dTarget, lastdate, Product_ID)
                            lastdate = oneDaymore(lastdate)

                            dTarget = .Range("G51").Value
                            ctlMainupc.UpdateTargetAccess(dTarget, lastdate, Product_ID)
                            lastdate = oneDaymore(lastdate)

                            dTarget = .Range("G52").Value
                            ctlMainupc.UpdateTargetAccess(dTarget, lastdate, Product_ID)

                        End With
                    End With

                Catch e As Exception

                End Try
            End If
            cont = cont + 1
            ' Any exception in the Excel block leaves that day's targets unwritten, and the loop
            ' moves on to the next day.
            dateAUX = oneDaymore(dateAUX)
        Loop

    End Sub


    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        ' "0" means every outlet. Otherwise a comma list is kept to its integer entries: for
        ' example, "12, x, 7" becomes "12,7", which is spliced into the IN clauses below.
        Dim edsToFix As String = InputBox("Input 0 ALL outlets, or indicate the respective DORVANEX ID(s) :")

        If edsToFix <> "0" Then
            Dim edsIds As New List(Of String)
            For Each edsPart As String In edsToFix.Split(","c)
                Dim edsId As Integer
                If Integer.TryParse(edsPart.Trim(), edsId) Then edsIds.Add(edsId.ToString())
            Next
            edsToFix = String.Join(",", edsIds)
        End If

        Dim AUXdate As Date

        ' Asks for confirmation only when the two pickers differ; answering No leaves before Excel
        ' is started.
        If Not fromDTP.Value = ToDTP.Value Then
            Dim result As MsgBoxResult = MsgBox("You selected more than one day, yoy want to continue with this ? ", MsgBoxStyle.YesNo _
                                                + MsgBoxStyle.DefaultButton2, " Notification ")
            If result = MsgBoxResult.No Then
                Exit Sub

            End If

        End If
        xlappl = New Excel.Application

        With xlappl
            .Visible = False
            ' The workbook file is found next to the executable.
            xlBook = .Workbooks.Open(AppDomain.CurrentDomain.BaseDirectory & "winter.dorvanex")
            xlworksheet = xlappl.Worksheets("WorkSht_DORVANEX")
        End With


        ' The window runs from 56 days before fromDTP to 7 days after ToDTP. This covers the
        ' 28-day lookback of the smoothing pass on top of its own 28-day lead, plus the following
        ' days' targets.
        AUXdate = DateAdd("d", -28, fromDTP.Value)

        Dim dtVolume As DataTable
        If edsToFix = "0" Then
            dtVolume = BD.ConsultView("select * from VOLUME where   Date >= '" & Utilities.AssembleDate(DateAdd("d", -28, AUXdate)) & "' and Date <= '" & Utilities.AssembleDate(DateAdd("d", 7, ToDTP.Value)) & "' order by Date ")
        Else
            dtVolume = BD.ConsultView("select * from VOLUME where  eds_id  in ( " & edsToFix & ") and Date >= '" & Utilities.AssembleDate(DateAdd("d", -28, AUXdate)) & "' and Date <= '" & Utilities.AssembleDate(DateAdd("d", 7, ToDTP.Value)) & "' order by Date ")
        End If

        ' Empties the local VOLUME table so it holds only the rows loaded above.
        BD2.ConsultDelete("VOLUME where 1=1")
        ' --- to the new or modified values 

        Dim StrCon As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=Pricing.mdb"
        Dim StrSql As String = "SELECT * from VOLUME WHERE 1=0"
        Dim StrInsertSQL As String = "INSERT INTO VOLUME(EDS_ID, Product_ID, `Date`, Volume, Target_Volume, DORVANEXTarget, Adjusted_Volume, Rolling_Avg_Volume, Recommended, Approved,AVG1) VALUES (@EDS_ID, @Product_ID, @Date, @Volume, @Target_Volume, @DORVANEXTarget, @Adjusted_Volume, @Rolling_Avg_Volume, @Recommended, @Approved, @AVG1)"
        Dim oleCon As New data.OleDbConnection(StrCon)

        Dim oleDta As New data.OleDbDataAdapter(StrSql, oleCon)
        oleDta.InsertCommand = New data.OleDbCommand(StrInsertSQL)

        'CON ACCESS ES
        oleDta.InsertCommand.Parameters.Add("@EDS_ID", data.OleDbType.Integer, 50, "EDS_ID")
        oleDta.InsertCommand.Parameters.Add("@Product_ID", data.OleDbType.Integer, 50, "Product_ID")
        oleDta.InsertCommand.Parameters.Add("@Date", data.OleDbType.Date, 50, "Date")
        oleDta.InsertCommand.Parameters.Add("@Volume", data.OleDbType.Double, 24, "Volume")
        oleDta.InsertCommand.Parameters.Add("@Target_Volume", data.OleDbType.Double, 24, "Target_Volume")
        oleDta.InsertCommand.Parameters.Add("@DORVANEXTarget", data.OleDbType.Double, 24, "DORVANEXTarget")
        oleDta.InsertCommand.Parameters.Add("@Adjusted_Volume", data.OleDbType.Double, 24, "Adjusted_Volume")
        oleDta.InsertCommand.Parameters.Add("@Rolling_Avg_Volume", data.OleDbType.Double, 24, "Rolling_Avg_Volume")
        oleDta.InsertCommand.Parameters.Add("@Recommended", data.OleDbType.Double, 24, "Recommended")
        oleDta.InsertCommand.Parameters.Add("@Approved", data.OleDbType.Double, 24, "Approved")
        oleDta.InsertCommand.Parameters.Add("@AVG1", data.OleDbType.Double, 24, "AVG1")

        oleDta.InsertCommand.Connection = oleCon
        oleDta.InsertCommand.Connection.Open() 'abrimos la comuniaciones

        For Each row In dtVolume.Rows
            ' Marking each fetched row as Added makes the adapter's Update run the INSERT command
            ' for it.
            row.setAdded() ' Para que las Filas que se tomenen como nuevas para ingresar en la tabla.
        Next

        oleDta.Update(dtVolume)
        oleDta.InsertCommand.Connection.Close()

        '--update the target_volume to zero 
        Dim auxSTR As String = "update VOLUME set target_volume=0 where Date >= #" & Utilities.AssembleDate(fromDTP.Value) & "#  and Date <=#" & Utilities.AssembleDate(ToDTP.Value) & "#"
        Dim aux As Integer = 0
        BD2.ConsultUpdate(auxSTR, aux)

        '---

        Dim dtAux As DataTable = BD2.ConsultView("select distinct Date from VOLUME where Date >= #" & Utilities.AssembleDate(fromDTP.Value) & "# and Date <=#" & Utilities.AssembleDate(ToDTP.Value) & "#")

        For i As Integer = 0 To dtAux.Rows.Count - 1
            Dim day As Integer
            Dim dt_eds As DataTable
            If edsToFix = "0" Then
                dt_eds = BD2.ConsultView("select distinct EDS_ID from VOLUME ")
            Else
                dt_eds = BD2.ConsultView("select distinct EDS_ID from VOLUME where eds_id  in ( " & edsToFix & ")")
            End If

            For j As Integer = 0 To dt_eds.Rows.Count - 1

                ' Despite its name, day holds an outlet ID.
                day = dt_eds.Rows(j).Item(0)
                ' Only products whose target is still null or zero for this outlet and date are
                ' processed.
                Dim dt_product As DataTable = BD2.ConsultView("SELECT distinct product_id FROM VOLUME  WHERE (target_volume is null or target_volume=0 ) and EDS_ID=" & day & " and Date = #" & Utilities.AssembleDate(dtAux.Rows(i).Item(0)) & "#")
                ' The form title shows progress as date index, outlet index and product.
                Me.Text = i & "  -- " & j
                Dim dr As DataRow

                Me.Text = i & "  -- " & j
                For pr = 0 To dt_product.Rows.Count - 1
                    Me.Text = i & "  -- " & j & " prod " & dt_product.Rows(pr).Item(0)

                    If dt_product.Rows.Count > 0 Then
                        dr = dt_product.Rows(0)
                        ' A product ID of 0 converts to False and is skipped.
                        If dt_product.Rows(pr).Item(0) Then
                            ' tratar uno solo via calculo de Excel
                            winter_Fix_Anomalies(day, dt_product.Rows(pr).Item(0), dtAux.Rows(i).Item(0), dtAux.Rows(i).Item(0))
                        Else
                        End If
                    End If
                Next
            Next

        Next

        xlworksheet = Nothing
        xlBook = Nothing

        ' Excel is quit before the export, so no further workbook calls can follow.
        xlappl.Quit()
        xlappl = Nothing
        'abriendo conexion y exportanco a CSV
        oleCon = New data.OleDbConnection(StrCon)

        oleCon.Open() ' creado una conexion con la base de Access
        'La forma de exportar mis tablas que se encuentran en Access a texto con funciona ; FORMAT y LCASE  con estas dos funciones 'Poder traer el nombre de los objetos en minucluas o el formato de las fechas como debe ser para Mysql!
        IO.File.Delete(IO.Directory.GetCurrentDirectory & "\VOLUME_INTER.csv")

        ' Jet's Text target writes a CSV with a header row, formatting dates as yyyy-mm-dd for the
        ' loader.
        Dim cmd As New data.OleDbCommand("Select PRODUCT_ID,EDS_ID,Format(Date, ""yyyy-mm-dd"")  As `Date`,VOLUME,Target_Volume,AVG1  INTO [Text;HDR=YES;DATABASE=" & IO.Directory.GetCurrentDirectory & "\].VOLUME_INTER.csv FROM VOLUME", oleCon)
        cmd.ExecuteNonQuery() 'trayendo datos.

        oleCon.Close() 'cerrar la conexion con la base

        oleCon.Close() 'cerrando conexion oleCon
        BD.ConsultDelete("VOLUME_INTER where 1=1")
        ' Backslashes in the path are doubled because the LOAD DATA string literal treats
        ' backslash as an escape. IGNORE 1 LINES skips the header written by the export.
        BD.ConsultUpdate("LOAD DATA LOW_PRIORITY LOCAL INFILE '" & (IO.Directory.GetCurrentDirectory & "\").ToString.Replace("\", "\\") & "VOLUME_INTER.csv' IGNORE INTO TABLE VOLUME_INTER CHARACTER SET latin1 FIELDS TERMINATED BY ',' OPTIONALLY ENCLOSED BY '""' ESCAPED BY '""' LINES TERMINATED BY '\r\n' IGNORE 1 LINES (`PRODUCT_ID`, `EDS_ID`, `DATE`, `Volume`,`Target_Volume`,`AVG1`)")

        '1. paso copiamos la tabla de Mysql en el archivo Access
        '2. paso con el archivo VOLUME_INTER.csv donde tengo el formato yyyy-mm-dd y el volumen
        '3. paso actualizo la tabla VOLUME_INTER con los datos de la tabla VOLUME que se encuentra en el archivo access
        BD.ConsultUpdate("update VOLUME_INTER inner join VOLUME on VOLUME_INTER.EDS_ID=VOLUME.EDS_ID and VOLUME_INTER.PRODUCT_ID=VOLUME.PRODUCT_ID and VOLUME_INTER.Date=VOLUME.Date set VOLUME.Target_Volume=VOLUME_INTER.Target_Volume,VOLUME.AVG1=VOLUME_INTER.AVG1")

        MsgBox("done " & Now)
    End Sub


End Class
End Namespace
