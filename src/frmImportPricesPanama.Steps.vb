' Drives a staged price and volume import for this form, with the saved step number in
' My.Settings.SettingImportStep gating which step buttons may run and what the closing prompt
' asks. The price step reads an Excel sheet and checks its dates. It stages the rows in
' PRICE_INTER of the local Pricing.mdb, rebuilds the local PRICE per product, and adds one row per
' missing day between the server's latest price and the new one. It then exports local PRICE to a
' CSV in the current directory and bulk-loads that file into the server PRICE table. Other
' handlers pick files, open helper dialogs, refresh the local OUTL copy and set the thread culture
' used for date parsing.
Imports System.Globalization
Imports System.IO
Imports System.Threading

Namespace GalneNia
Partial Public Class frmImportPricesPanama
    Inherits Syncfusion.Windows.Forms.MetroForm

    ''' <summary>
    ''' Runs the whole price import for one workbook and sheet: date checks, staging, product split,
    ''' gap filling, CSV export and server load, in that order. Each stage reads what the previous
    ''' one wrote, so the order cannot change. Any failure check shows a message and returns early.
    ''' Exceptions outside the inner date check end in the single "Import Failed" message. Writes
    ''' made before the failure are not undone.
    ''' </summary>
    Sub NewUploadPriceSinEncuentas(ByVal file As String, ByVal sheet As String)
        Dim file_ = file

        Dim conStr As String
        Dim yourDataSet As New DataSet
        conStr = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & file_ & ";Extended Properties=Excel 12.0;"
        Try
        Dim objConn As OleDb.OleDbConnection = New OleDb.OleDbConnection(conStr)

        Dim objDA As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter

        Dim objCmdSelect As OleDb.OleDbCommand = New OleDb.OleDbCommand()
        objCmdSelect.Connection = objConn
        ' The range starts at row 3, so the first two sheet rows are skipped. Row 3 supplies the
        ' column names used below, such as "Fecha" and "DORVANEX ID".
        objCmdSelect.CommandText = "SELECT * FROM [" & sheet & "$A3:ZZ]"
        objDA.SelectCommand = objCmdSelect
            objDA.Fill(yourDataSet, "PRICE_INTER")

            Try
                'Chequeo de Formatos
                Dim maxDateint As Date = BD.ConsultView("select max(date) from PRICE").Rows(0)(0)
                ' Every row must pass three checks before anything is written: Fecha parses as a
                ' date, is not after today, and is not before maxDateint. A row dated exactly
                ' maxDateint passes. One bad row stops the import with nothing staged.
                For dateloop As Integer = 0 To yourDataSet.Tables(0).Rows.Count - 1
                    If Not IsDate(yourDataSet.Tables(0).Rows(dateloop).Item("Fecha")) Then
                        MsgBox("There is a incorrect format in the dates: " & yourDataSet.Tables(0).Rows(dateloop).Item("Fecha"))
                        Exit Sub
                    End If
                    Dim Fecha As Date = yourDataSet.Tables(0).Rows(dateloop).Item("Fecha")
                    If yourDataSet.Tables(0).Rows(dateloop).Item("Fecha") > Today Then
                        MsgBox("You are trying to upload prices from " & yourDataSet.Tables(0).Rows(dateloop).Item("Fecha") & " or '" & Fecha.ToLongDateString & "', please check the dates at the excel file")
                        Exit Sub
                    End If
                    If yourDataSet.Tables(0).Rows(dateloop).Item("Fecha") < maxDateint Then
                        MsgBox("The last date already in the system is " & maxDateint & vbCr &
                               "You are trying to upload prices from " & yourDataSet.Tables(0).Rows(dateloop).Item("Fecha") & " or '" & Fecha.ToLongDateString & "', " &
                               vbCr &
                               "Please check consistency")
                        Exit Sub
                    End If
                Next
            Catch ex As Exception
                MsgBox("Check the dates in the excel file!!!")
                Exit Sub
            End Try

            ' Passes PRICE_INTER with an always-true filter, so the staging table is targeted as a
            ' whole before this sheet's rows go in.
            BD2.ConsultDelete("PRICE_INTER where 1=1")

            ' The relative Data Source resolves against the current directory, the same folder the
            ' CSV export below writes to; the file dialogs use RestoreDirectory so picking a file
            ' does not move it.
            Dim dbFileName As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=Pricing.mdb"

            ' The 1=0 filter returns no rows, only the schema the adapter needs.
            Dim selectString As String = "SELECT * from PRICE_INTER WHERE 1=0"

            Dim insertString As String = "INSERT INTO PRICE_INTER(COD_SPDS, COND_CLI1,BANDERA, NOMBRE, DIRECCION, ZONA, DEPARTAMENTO,FECHA,HORA,SUPER, REGULAR, S_DIESEL, DIESEL, LPG, SUPER1, REGULAR1, S_DIESEL1, DIESEL1, LPG1) " &
            "VALUES (@COD_SPDS, @COND_CLI1 , @BANDERA, @NOMBRE,@DIRECCION, @ZONA, @DEPARTAMENTO,@FECHA, @HORA,@SUPER, @REGULAR, @S_DIESEL, @DIESEL, @LPG, @SUPER1, @REGULAR1, @S_DIESEL1, @DIESEL1, @LPG1)"


            Dim objConn1 As OleDb.OleDbConnection = New OleDb.OleDbConnection(dbFileName)
            Dim objDA1 As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter(selectString, objConn1)

            objDA1.InsertCommand = New OleDb.OleDbCommand(insertString)
            ' OleDb parameters bind by position, not by name, so this Add order must match the
            ' VALUES list exactly. The last argument is the Excel header the value comes from,
            ' such as "DORVANEX ID" for COD_SPDS or "S DIESEL" for S_DIESEL.
            objDA1.InsertCommand.Parameters.Add("@COD_SPDS", OleDb.OleDbType.VarChar, 50, "DORVANEX ID")
            objDA1.InsertCommand.Parameters.Add("@COND_CLI1", OleDb.OleDbType.VarChar, 50, "COND CLI1")
            objDA1.InsertCommand.Parameters.Add("@BANDERA", OleDb.OleDbType.VarChar, 255, "BANDERA")
            objDA1.InsertCommand.Parameters.Add("@NOMBRE", OleDb.OleDbType.VarChar, 255, "NOMBRE")
            objDA1.InsertCommand.Parameters.Add("@DIRECCION", OleDb.OleDbType.VarChar, 255, "DIRECCION")
            objDA1.InsertCommand.Parameters.Add("@ZONA", OleDb.OleDbType.VarChar, 255, "ZONA")
            objDA1.InsertCommand.Parameters.Add("@DEPARTAMENTO", OleDb.OleDbType.VarChar, 255, "DEPARTAMENTO")
            objDA1.InsertCommand.Parameters.Add("@FECHA", OleDb.OleDbType.Date, 24, "FECHA")
            objDA1.InsertCommand.Parameters.Add("@HORA", OleDb.OleDbType.Date, 24, "HORA")
            objDA1.InsertCommand.Parameters.Add("@SUPER", OleDb.OleDbType.Double, 32, "SUPER")
            objDA1.InsertCommand.Parameters.Add("@REGULAR", OleDb.OleDbType.Double, 32, "REGULAR")
            objDA1.InsertCommand.Parameters.Add("@S_DIESEL", OleDb.OleDbType.Double, 24, "S DIESEL")
            objDA1.InsertCommand.Parameters.Add("@DIESEL", OleDb.OleDbType.Double, 32, "DIESEL")
            objDA1.InsertCommand.Parameters.Add("@LPG", OleDb.OleDbType.Double, 32, "LPG")
            objDA1.InsertCommand.Parameters.Add("@SUPER1", OleDb.OleDbType.Double, 32, "SUPER1")
            objDA1.InsertCommand.Parameters.Add("@REGULAR1", OleDb.OleDbType.Double, 32, "REGULAR1")
            objDA1.InsertCommand.Parameters.Add("@S_DIESEL1", OleDb.OleDbType.Double, 24, "S DIESEL1")
            objDA1.InsertCommand.Parameters.Add("@DIESEL1", OleDb.OleDbType.Double, 32, "DIESEL1")
            objDA1.InsertCommand.Parameters.Add("@LPG1", OleDb.OleDbType.Double, 32, "LPG1")

            objDA1.InsertCommand.Connection = objConn1

            objDA1.InsertCommand.Connection.Open()

            ' Fill leaves rows Unchanged, and Update would then send nothing; SetAdded marks every
            ' sheet row as new so the InsertCommand runs once per row.
            For Each Row In yourDataSet.Tables(0).Rows
                Row.setAdded()
            Next

            Dim rowsAffected As Integer = objDA1.Update(yourDataSet, "PRICE_INTER")

            objDA1.InsertCommand.Connection.Close()



            ' Copies the sheet's station code into outl_id, which every PRICE insert below filters
            ' on (OUTL_ID>0).
            BD2.ConsultUpdate("update PRICE_INTER   set  PRICE_INTER.outl_id=  COD_SPDS", 0)

            ' Local PRICE is emptied, so afterwards it holds only prices from this sheet plus the
            ' filler rows added later.
            BD2.ConsultDelete("PRICE where 1=1")

            'regular
            BD2.ConsultInsert("insert into PRICE(PRODUCT_ID,KC_ID,[DATE],PRICE) select 1, outl_id, fecha,REGULAR *1000 from  PRICE_INTER where REGULAR>0 AND OUTL_ID>0")

            'SUPER
            BD2.ConsultInsert("insert into PRICE(PRODUCT_ID,KC_ID,[DATE],PRICE) select 2, outl_id, fecha,SUPER*1000 from  PRICE_INTER where SUPER>0 AND OUTL_ID>0")

            'DIESEL
            BD2.ConsultInsert("insert into PRICE(PRODUCT_ID,KC_ID,[DATE],PRICE) select 3, outl_id, fecha,DIESEL*1000 from  PRICE_INTER where DIESEL>0 AND OUTL_ID>0")


            BD2.ConsultInsert("insert into PRICE(PRODUCT_ID,KC_ID,[DATE],PRICE) select 3, outl_id, fecha,S_DIESEL*1000 from  PRICE_INTER where S_DIESEL>0 AND OUTL_ID>0")

            'regular
            BD2.ConsultInsert("insert into PRICE(PRODUCT_ID,KC_ID,[DATE],PRICE) select 4, outl_id, fecha,REGULAR1*1000 from  PRICE_INTER where REGULAR1>0 AND OUTL_ID>0")
            'SUPER
            BD2.ConsultInsert("insert into PRICE(PRODUCT_ID,KC_ID,[DATE],PRICE) select 5, outl_id, fecha,SUPER1*1000 from  PRICE_INTER where SUPER1>0 AND OUTL_ID>0")
            'DIESEL
            BD2.ConsultInsert("insert into PRICE(PRODUCT_ID,KC_ID,[DATE],PRICE) select 6, outl_id, fecha,DIESEL1*1000 from  PRICE_INTER where DIESEL1>0 AND OUTL_ID>0")

            BD2.ConsultInsert("insert into PRICE(PRODUCT_ID,KC_ID,[DATE],PRICE) select 6, outl_id, fecha,S_DIESEL1*1000 from  PRICE_INTER where S_DIESEL1>0 AND OUTL_ID>0")

            ' Server side: for each outlet and product, the row with the latest date, found by
            ' joining the per-group max date back onto PRICE. When two rows share that date both
            ' come back, and the loop below uses the first.
            Dim dt As DataTable = BD.ConsultView("SELECT  KC_ID,PRODUCT_ID,date,PRICE  FROM ( select KC_ID, PRODUCT_ID, max( Date) as Date   from PRICE group by KC_ID,PRODUCT_ID  ) A INNER JOIN PRICE B Using (KC_ID, PRODUCT_ID, Date);")
            ' Local side: the new prices just built from the sheet, sorted by date so the first
            ' match per outlet and product is its earliest new date.
            Dim dt1 As DataTable = BD2.ConsultView("Select * FROM PRICE  order by KC_ID, PRODUCT_ID, Date ")

            ' Empty table with PRICE's columns that collects the filler rows for the second
            ' insert.
            Dim NRows As DataTable = BD2.ConsultView("Select * FROM PRICE where 1= 0 ")
            Dim LastDate As DateTime

            ' Only outlets that exist in OUTL and also have a new local price get gap filling.
            Dim outletid As DataTable = BD2.ConsultView("Select distinct outl_id from OUTL inner join PRICE On (PRICE.KC_ID= OUTL.OUTL_ID)")

            For kc As Integer = 0 To outletid.Rows.Count - 1

                Dim codpdv As Integer = outletid.Rows(kc)(0)

                ' Product ids 1 to 6 match the ids used by the inserts above.
                For product_id As Integer = 1 To 6

                    ' Stays 0 when the server has no price for this outlet and product, and then
                    ' no filler rows are made.
                    Dim FOUND_PRICE = 0.0

                    Dim rows = dt.Select("KC_ID = " & codpdv & " And Product_id=" & product_id)
                    If (rows.Length > 0) Then
                        FOUND_PRICE = rows(0)("price")
                        LastDate = Convert.ToDateTime(rows(0)("Date").ToString())
                    End If

                    Dim rows1 = dt1.Select("KC_ID = " & codpdv & " And Product_id=" & product_id)
                    If (rows1.Length > 0) Then
                        If FOUND_PRICE > 0 Then

                            '''Calculamos cuantos dias a partir de la ultima fecha, hay que rellenar hacia delante
                            Dim FECHA = rows1(0)("Date").ToString()
                            Dim FECHA_ As DateTime = Convert.ToDateTime(FECHA)

                            ''Influye la convercion de string a formato fecha

                            Dim NumberDaysToAdd As Integer = DateDiff(DateInterval.Day, LastDate, FECHA_) ''Numero de dias mnas uno
                            Dim ip = LastDate 'Fecha desde la cual se acumulan dias que coincidan con el limite matematico 
                            Dim iterator As Int32 = 0
                            While (NumberDaysToAdd > 1)
                                iterator += 1
                                Dim row = NRows.NewRow()
                                row("PRODUCT_ID") = product_id
                                row("KC_ID") = codpdv
                                row("PRICE") = FOUND_PRICE

                                ' Filler dates start the day after LastDate, and iterator steps
                                ' one day per row.
                                row("Date") = ip.AddDays(iterator)
                                NRows.Rows.Add(row)
                                NumberDaysToAdd -= 1
                            End While
                        End If

                    End If


                Next

            Next

            '' Rows que queremos insertar 
            '' NRows
            selectString = "Select * from PRICE WHERE 1=0"

            ' Positional parameters again: PRODUCT_ID, KC_ID, PRICE, Date must stay in the VALUES
            ' order.
            insertString = "INSERT INTO PRICE(PRODUCT_ID, KC_ID, PRICE, [DATE]) " &
            "VALUES (@PRODUCT_ID, @KC_ID, @PRICE, @Date)"

            Dim objConn2 As OleDb.OleDbConnection = New OleDb.OleDbConnection(dbFileName)
            Dim objDA2 As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter(selectString, objConn2)

            objDA2.InsertCommand = New OleDb.OleDbCommand(insertString)
            objDA2.InsertCommand.Parameters.Add("@PRODUCT_ID", OleDb.OleDbType.Integer, 24, "PRODUCT_ID")
            objDA2.InsertCommand.Parameters.Add("@KC_ID", OleDb.OleDbType.Integer, 32, "KC_ID")
            objDA2.InsertCommand.Parameters.Add("@PRICE", OleDb.OleDbType.Double, 32, "PRICE")
            objDA2.InsertCommand.Parameters.Add("@Date", OleDb.OleDbType.Date, 24, "Date")
            objDA2.InsertCommand.Connection = objConn2
            objDA2.InsertCommand.Connection.Open()

            ' Rows added with Rows.Add are already in the Added state, so no SetAdded pass is
            ' needed before this insert.
            objDA2.Update(NRows)

            objDA2.InsertCommand.Connection.Close()

            '______________________________Tercera parte_____________________________________

            objConn1 = New OleDb.OleDbConnection(dbFileName)
            objConn1.Open()
            'export to csv
            System.IO.File.Delete(Directory.GetCurrentDirectory() & "\PRICE.csv")
            ' Jet's Text driver writes the whole local PRICE table, filler rows included, as
            ' PRICE.csv with a header row. Access Format with "yyyy-mm-dd" gives month-numbered
            ' dates, the form the server load expects.
            Dim command4 As OleDb.OleDbCommand = New OleDb.OleDbCommand(
                "Select PRODUCT_ID,KC_ID,Format(Date, ""yyyy-mm-dd"")  As `Date`,PRICE,Approved_Price,Recommended_Price" &
                " INTO [Text;HDR=YES;DATABASE=" & Directory.GetCurrentDirectory() & "\].PRICE.csv FROM PRICE", objConn1
            )
            command4.ExecuteNonQuery()

            objConn1.Close()

            ' LOAD DATA LOCAL on the server: IGNORE 1 LINES skips the CSV header and the IGNORE
            ' keyword skips rows that clash with an existing unique key. Each backslash in the
            ' folder path is doubled so it survives the server's string escaping.
            BD.ConsultUpdate("LOAD DATA LOW_PRIORITY LOCAL INFILE '" & ((Directory.GetCurrentDirectory() & "\").ToString().Replace("\", "\\") & "PRICE.csv") & "' IGNORE INTO TABLE PRICE CHARACTER SET latin1 FIELDS TERMINATED BY ',' OPTIONALLY ENCLOSED BY '""' ESCAPED BY '""' LINES TERMINATED BY '\r\n' IGNORE 1 LINES (`PRODUCT_ID`, `KC_ID`, `DATE`, `PRICE`, `Approved_Price`, `Recommended_Price`)")

            MessageBox.Show("The import is complete!")

        Catch ex As Exception
            MessageBox.Show("Import Failed, " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Step 4 runs only when the saved step is 2, 3 or 4, so step 3 may be skipped or step 4
    ''' repeated.
    ''' </summary>
    Private Sub butStep4_Click(sender As Object, e As EventArgs) Handles butStep4.Click
        If My.Settings.SettingImportStep <> 2 And My.Settings.SettingImportStep <> 3 And My.Settings.SettingImportStep <> 4 Then
            MsgBox("You missed step 2-3")
            Exit Sub
        End If

        My.Settings.SettingImportStep = 4
        My.Settings.Save()

        ' Passes the step 4 file and sheet text boxes to NewUploadVolume.
        NewUploadVolume(txtFile4.Text, txtSheet4.Text)

    End Sub


    ''' <summary>
    ''' Closing is never cancelled here. Answering Yes leaves at once, while answering No opens
    ''' frmGaps modally before the form closes.
    ''' </summary>
    Private Sub frmImportPrices_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If My.Settings.SettingImportStep <> 6 Then
            Dim MsgBoxResult As MsgBoxResult = MsgBox("You did not complete all the 6 steps, you wish to leave without the analisys ? ", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, " Notification ")
            If (MsgBoxResult = MsgBoxResult.Yes) Then Exit Sub

        Else


            Dim MsgBoxResult As MsgBoxResult = MsgBox("Yia el formatoou wish to leave without the analisys ? ", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, " Notification ")
            If (MsgBoxResult = MsgBoxResult.Yes) Then Exit Sub
        End If

        Dim frm As New frmGaps
        ' The gaps form starts three months before the step 6 "from" date.
        frm._fecha = dtpFrom6.Value.AddMonths(-3)
        frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Opens the same gaps form without any step check or prompt.
    ''' </summary>
    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        Dim frm As New frmGaps
        frm._fecha = dtpFrom6.Value.AddMonths(-3)
        frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Opens frmUpdatePriceID modally, then rebuilds the local OUTL table from the server copy so
    ''' later imports join against current codes.
    ''' </summary>
    Private Sub butUpdateSurveyCodes_Click(sender As Object, e As EventArgs) Handles butUpdateSurveyCodes.Click
        Dim frm As New frmUpdatePriceID
        frm.ShowDialog()


        ' The local copy is an Access file (OleDb): when it can't be written, that ends in its
        ' own message and OUTL keeps the codes saved above.
        Try
            BD2.ConsultDelete("OUTL where 1=1")

            Dim dt As DataTable = BD.ConsultView("SELECT outl_id, PRICE_ID, outl_name, p1_Br_name,CLNT_OUTL_ID  from OUTL order by outl_Id ")
            ' A first result with no rows is treated as a dropped connection and the query is sent
            ' once more. If it is empty again, the loop simply inserts nothing.
            If dt.Rows.Count = 0 Then 'reconnection is required
                dt = BD.ConsultView("SELECT outl_id, PRICE_ID, outl_name, p1_Br_name,CLNT_OUTL_ID  from OUTL order by outl_Id ")
            End If

            For i As Integer = 0 To dt.Rows.Count - 1

                ' The first argument is the values list and the second the target table and
                ' columns. outl_id goes in unquoted and the text columns go in quotes with each '
                ' doubled, so O'Hara becomes O''Hara.
                BD2.ConsultInsert(dt.Rows(i)("outl_id") & ",'" & dt.Rows(i)("PRICE_ID").ToString().Replace("'", "''") & "','" & dt.Rows(i)("outl_name").ToString().Replace("'", "''") & "','" & dt.Rows(i)("p1_Br_name").ToString().Replace("'", "''") & "','" & dt.Rows(i)("CLNT_OUTL_ID").ToString().Replace("'", "''") & "'", "OUTL( outl_id, PRICE_ID, outl_name, p1_Br_name,CLNT_OUTL_ID )")

            Next
        Catch ex As Exception
            MessageBox.Show("Import Failed, " & ex.Message)
            Exit Sub
        End Try

        MsgBox("Finished")
    End Sub


    ''' <summary>
    ''' Opens the review dialog, then records step 1 whatever was done there, and recolours the
    ''' button from the pending survey count.
    ''' </summary>
    Private Sub butStep1_Click(sender As Object, e As EventArgs) Handles butStep1.Click
        Dim frm As New frmReviewNewPrices
        frm.ShowDialog()

        My.Settings.SettingImportStep = 1
        My.Settings.Save()

        ' Counts unprocessed surveys (Procesed=0) with at least one product price above 0, for the
        ' market whose name matches BD.getBDname.
        Dim dt As DataTable = BD.ConsultView("SELECT count(*)  FROM PRICING_DATA_ENTRY.SURVEY INNER JOIN PRICING_DATA_ENTRY.EDS ON EDS.OUTL_ID= SURVEY.EDS_ID  INNER JOIN PRICING_DATA_ENTRY.USERS ON USERS.USER_ID= SURVEY.USER_ID   INNER JOIN PRICING_DATA_ENTRY.MARKETS ON MARKETS.Market_ID= USERS.Market_ID  WHERE MARKETS.Name LIKE '" & BD.getBDname & "' AND SURVEY.Procesed=0 AND (PROD1>0 or PROD2>0 or PROD3>0 or PROD4>0  or PROD5>0 or PROD6>0 or PROD7>0 or PROD8>0)")

        ' Red means surveys are still waiting; black means none are.
        If dt.Rows(0)(0) > 0 Then
            butStep1.ForeColor = Color.Red
        Else
            butStep1.ForeColor = Color.Black
        End If


    End Sub

    ''' <summary>
    ''' Chooses the step 3 workbook and keeps its folder in the form's folder field.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        OpenFileDialog1.InitialDirectory = "My Documents:\"
        OpenFileDialog1.Filter = "Excel files (*.xls)|*.xls|All files (*.*)|*.*"
        ' FilterIndex is 1-based, so 2 preselects "All files".
        OpenFileDialog1.FilterIndex = 2
        OpenFileDialog1.RestoreDirectory = True

        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            txtFile3.Text = OpenFileDialog1.FileName
            folder = Path.GetDirectoryName(OpenFileDialog1.FileName)
        End If
    End Sub

    ''' <summary>
    ''' Same picker, filling the step 4 workbook box.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        OpenFileDialog1.InitialDirectory = "My Documents:\"
        OpenFileDialog1.Filter = "Excel files (*.xls)|*.xls|All files (*.*)|*.*"
        OpenFileDialog1.FilterIndex = 2
        OpenFileDialog1.RestoreDirectory = True

        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            txtFile4.Text = OpenFileDialog1.FileName
            folder = Path.GetDirectoryName(OpenFileDialog1.FileName)
        End If
    End Sub

    ''' <summary>
    ''' Same picker, filling the step 2 workbook box.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        OpenFileDialog1.InitialDirectory = "My Documents:\"
        OpenFileDialog1.Filter = "Excel files (*.xls)|*.xls|All files (*.*)|*.*"
        OpenFileDialog1.FilterIndex = 2
        OpenFileDialog1.RestoreDirectory = True

        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            txtFile2.Text = OpenFileDialog1.FileName
            folder = Path.GetDirectoryName(OpenFileDialog1.FileName)
        End If
    End Sub

    ''' <summary>
    ''' Step 3, optional between steps 2 and 4: volumes and costs of the dealers' stations, from
    ''' their own file and sheet.
    ''' </summary>
    Private Sub butStep3_Click(sender As Object, e As EventArgs) Handles butStep3.Click
        ' Step 3 needs the saved step to be 2 or 3; after step 4 it is refused.
        If My.Settings.SettingImportStep <> 2 And My.Settings.SettingImportStep <> 3 Then
            MsgBox("You missed step 2")
            Exit Sub
        End If

        My.Settings.SettingImportStep = 3
        My.Settings.Save()

        NewUploadVolume(txtFile3.Text, txtSheet3.Text)
    End Sub

    Private Sub frmImportPricesPanama_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Fixes the thread culture for the whole form: day-first short dates and dot decimals.
        ' IsDate and the date conversions in the price import then read "03/04" as 3 April,
        ' whatever the machine's regional settings are.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortDatePattern = "dd/MM/yyyy"
        Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencyDecimalSeparator = "."
        Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencyGroupSeparator = ","
        Thread.CurrentThread.CurrentCulture.NumberFormat.NumberDecimalSeparator = "."
        Thread.CurrentThread.CurrentCulture.NumberFormat.NumberGroupSeparator = ","

        ' All four step 5 and step 6 date pickers start at today.
        dtpFrom6.Value = Today
        dtpTo6.Value = Today
        dtpFrom5.Value = Today
        dtpTo5.Value = Today

        Dim dt As DataTable = BD.ConsultView("SELECT count(*)  FROM PRICING_DATA_ENTRY.SURVEY INNER JOIN PRICING_DATA_ENTRY.EDS ON EDS.OUTL_ID= SURVEY.EDS_ID  INNER JOIN PRICING_DATA_ENTRY.USERS ON USERS.USER_ID= SURVEY.USER_ID   INNER JOIN PRICING_DATA_ENTRY.MARKETS ON MARKETS.Market_ID= USERS.Market_ID  WHERE MARKETS.Name LIKE '" & BD.getBDname & "' AND SURVEY.Procesed=0 AND (PROD1>0 or PROD2>0 or PROD3>0 or PROD4>0  or PROD5>0 or PROD6>0 or PROD7>0 or PROD8>0)")

        ' Only turns the button red; unlike the step 1 handler, it never resets it to black.
        If dt.Rows(0)(0) > 0 Then butStep1.ForeColor = Color.Red

        ' Reminds the user where the saved step stopped; a value of 6 counts as finished.
        If My.Settings.SettingImportStep < 6 Then MsgBox("Last time stay in step " & My.Settings.SettingImportStep)
    End Sub

    ''' <summary>
    ''' Opens the price ceiling dialog modally; nothing else changes.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim frm As New frmPricesCeiling
        frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Only changes the text shown in txtPrecios, choosing between the full Panama pricing database
    ''' label and the current one.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked Then
            txtPrecios.Text = "DB PRICING COMPLETA PANAMA"
        Else
            txtPrecios.Text = "DB ACTUAL"
        End If
    End Sub

End Class
End Namespace
