' Imports an Excel price sheet into the local Pricing.mdb database, turns each price column into
' per-product rows, pads missing days, and pushes the result on through a CSV file. Data moves
' from the workbook into a DataSet, then into PRICE_INTER through adapter inserts, then into PRICE
' through one insert-select per price column. Filler rows for skipped days come next, and finally
' a CSV export is loaded by a LOAD DATA statement. Dates are checked against the newest PRICE date
' that BD returns before any local table is cleared. The remaining handlers open related dialogs
' and rebuild the local OUTL table from rows read through BD.
Imports System.Data.OleDb

Namespace GalneNia
Partial Public Class frmImportPricesOld
    Inherits Syncfusion.Windows.Forms.MetroForm

    Public Sub NewUploadPriceSinEncuentas()
        Dim pathexcel As String = TextBox2.Text
        Dim constring As String
        Dim ds As New DataSet
        ' The workbook path comes from TextBox2 and the sheet name from TextBox3. No HDR setting
        ' is given, so the provider's default treats the first row of the range as column names.
        constring = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" + pathexcel + ";Extended Properties=Excel 12.0;"
        Dim con As OleDbConnection = New OleDbConnection(constring)
        Dim da As OleDbDataAdapter = New OleDbDataAdapter
        Dim dcmd As OleDbCommand = New OleDbCommand
        dcmd.Connection = con

        ' The range starts at A3, so row 3 of the sheet must hold headers such as Fecha, SUPER and
        ' REGULAR that the code reads by name below.
        dcmd.CommandText = "SELECT * FROM [" + TextBox3.Text + "$A3:ZZ]"
        da.SelectCommand = dcmd
        Dim connection As OleDbConnection = Nothing
        Dim connection2 As OleDbConnection = Nothing
        Try
            da.Fill(ds, "PRICE_INTER")
            'revisar fechas
            Try
                Dim lastFecha As Date = CDate(BD.ConsultView("select max(date) from PRICE").Rows(0).Item(0))
                'revisa consistencia fechas
                For i As Integer = 0 To ds.Tables(0).Rows.Count - 1 Step 1
                    ' Every row must pass all three checks before any table is changed. The first
                    ' failing row ends the whole import.
                    If Not IsDate(ds.Tables(0).Rows(i).Item("Fecha")) Then
                        MsgBox("There is a incorrect format in the dates: " & ds.Tables(0).Rows(i).Item("Fecha"))
                        Exit Sub
                    End If
                    If ds.Tables(0).Rows(i).Item("Fecha") > Today Then
                        MsgBox("You are trying to upload prices from " & ds.Tables(0).Rows(i).Item("Fecha") & ", please check the dates at the excel file")
                        Exit Sub
                    End If
                    ' Rows dated exactly on the last stored date are accepted. Only strictly
                    ' earlier dates are refused.
                    If ds.Tables(0).Rows(i).Item("Fecha") < lastFecha Then
                        MsgBox("The last date already in the system is " & lastFecha & vbCr & "You are trying to upload prices from " & ds.Tables(0).Rows(i).Item("Fecha") & vbCr & "Please check consistency")
                        Exit Sub
                    End If
                Next
            Catch ex As Exception
                MsgBox("Check the dates in the excel file!!!")
                Exit Sub
            End Try


            ' Empties the local staging table so it holds only this upload.
            BD2.ConsultDelete("PRICE_INTER where 1=1")
            Dim connectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=Pricing.mdb"
            Dim selectSQL As String = "SELECT * from PRICE_INTER WHERE 1=0"
            Dim insertSQL As String = "INSERT INTO PRICE_INTER(COD_SPDS, COND_CLI1,BANDERA, NOMBRE, DIRECCION, ZONA, DEPARTAMENTO,FECHA,HORA,SUPER, REGULAR, S_DIESEL, DIESEL, LPG, SUPER1, REGULAR1, S_DIESEL1, DIESEL1, LPG1) VALUES (@COD_SPDS, @COND_CLI1 , @BANDERA, @NOMBRE,@DIRECCION, @ZONA, @DEPARTAMENTO,@FECHA, @HORA,@SUPER, @REGULAR, @S_DIESEL, @DIESEL, @LPG, @SUPER1, @REGULAR1, @S_DIESEL1, @DIESEL1, @LPG1)"

            connection = New OleDbConnection(connectionString)
            Dim adapter2 As New OleDbDataAdapter(selectSQL, connection)
            adapter2.InsertCommand = New OleDbCommand(insertSQL)
            ' OleDb binds parameters by position, not by name, so these Add calls must stay in the
            ' same order as the VALUES list. The last argument maps each parameter to the sheet's
            ' column header, including headers that contain spaces.
            adapter2.InsertCommand.Parameters.Add("@COD_SPDS", OleDbType.VarChar, 50, "DORVANEX ID")
            adapter2.InsertCommand.Parameters.Add("@COND_CLI1", OleDbType.VarChar, 50, "COND CLI1")
            adapter2.InsertCommand.Parameters.Add("@BANDERA", OleDbType.VarChar, 255, "BANDERA")
            adapter2.InsertCommand.Parameters.Add("@NOMBRE", OleDbType.VarChar, 255, "NOMBRE")
            adapter2.InsertCommand.Parameters.Add("@DIRECCION", OleDbType.VarChar, 255, "DIRECCION")
            adapter2.InsertCommand.Parameters.Add("@ZONA", OleDbType.VarChar, 255, "ZONA")
            adapter2.InsertCommand.Parameters.Add("@DEPARTAMENTO", OleDbType.VarChar, 255, "DEPARTAMENTO")
            adapter2.InsertCommand.Parameters.Add("@FECHA", OleDbType.Date, 24, "FECHA")
            adapter2.InsertCommand.Parameters.Add("@HORA", OleDbType.Date, 24, "HORA")
            adapter2.InsertCommand.Parameters.Add("@SUPER", OleDbType.Double, 32, "SUPER")
            adapter2.InsertCommand.Parameters.Add("@REGULAR", OleDbType.Double, 32, "REGULAR")
            adapter2.InsertCommand.Parameters.Add("@S_DIESEL", OleDbType.Double, 24, "S DIESEL")
            adapter2.InsertCommand.Parameters.Add("@DIESEL", OleDbType.Double, 32, "DIESEL")
            adapter2.InsertCommand.Parameters.Add("@LPG", OleDbType.Double, 32, "LPG")
            adapter2.InsertCommand.Parameters.Add("@SUPER1", OleDbType.Double, 32, "SUPER1")
            adapter2.InsertCommand.Parameters.Add("@REGULAR1", OleDbType.Double, 32, "REGULAR1")
            adapter2.InsertCommand.Parameters.Add("@S_DIESEL1", OleDbType.Double, 24, "S DIESEL1")
            adapter2.InsertCommand.Parameters.Add("@DIESEL1", OleDbType.Double, 32, "DIESEL1")
            adapter2.InsertCommand.Parameters.Add("@LPG1", OleDbType.Double, 32, "LPG1")
            adapter2.InsertCommand.Connection = connection
            adapter2.InsertCommand.Connection.Open()
            ' Fill leaves rows Unchanged, so Update would send nothing. SetAdded marks each row
            ' Added so the InsertCommand runs once per sheet row.
            For Each drTreatment In ds.Tables(0).Rows
                drTreatment.setAdded()
            Next
            Dim u As Integer

            u = adapter2.Update(ds, "PRICE_INTER")

            adapter2.InsertCommand.Connection.Close()

            ' Copies the sheet's station code into outl_id. The inserts below keep only rows whose
            ' outl_id is greater than zero.
            BD2.ConsultUpdate( _
                "update PRICE_INTER " & _
                "  set  PRICE_INTER.outl_id=  COD_SPDS")
            ' Local PRICE is cleared, so from here on it holds only prices from this upload plus
            ' the gap rows added later.
            BD2.ConsultDelete("PRICE where 1=1")
            ' Each price column becomes one product id, and each value is multiplied by 1000. For
            ' example, REGULAR 3.25 is stored as PRICE 3250 for product 1.
            BD2.ConsultInsert("insert into PRICE(PRODUCT_ID,KC_ID,[DATE],PRICE) select 1, outl_id, fecha,REGULAR *1000 from  PRICE_INTER where REGULAR>0 AND OUTL_ID>0")
            BD2.ConsultInsert("insert into PRICE(PRODUCT_ID,KC_ID,[DATE],PRICE) select 2, outl_id, fecha,SUPER*1000 from  PRICE_INTER where SUPER>0 AND OUTL_ID>0")
            BD2.ConsultInsert("insert into PRICE(PRODUCT_ID,KC_ID,[DATE],PRICE) select 3, outl_id, fecha,DIESEL*1000 from  PRICE_INTER where DIESEL>0 AND OUTL_ID>0")

            BD2.ConsultInsert("insert into PRICE(PRODUCT_ID,KC_ID,[DATE],PRICE) select 3, outl_id, fecha,S_DIESEL*1000 from  PRICE_INTER where S_DIESEL>0 AND OUTL_ID>0")

            BD2.ConsultInsert("insert into PRICE(PRODUCT_ID,KC_ID,[DATE],PRICE) select 4, outl_id, fecha,REGULAR1*1000 from  PRICE_INTER where REGULAR1>0 AND OUTL_ID>0")
            BD2.ConsultInsert("insert into PRICE(PRODUCT_ID,KC_ID,[DATE],PRICE) select 5, outl_id, fecha,SUPER1*1000 from  PRICE_INTER where SUPER1>0 AND OUTL_ID>0")
            BD2.ConsultInsert("insert into PRICE(PRODUCT_ID,KC_ID,[DATE],PRICE) select 6, outl_id, fecha,DIESEL1*1000 from  PRICE_INTER where DIESEL1>0 AND OUTL_ID>0")

            BD2.ConsultInsert("insert into PRICE(PRODUCT_ID,KC_ID,[DATE],PRICE) select 6, outl_id, fecha,S_DIESEL1*1000 from  PRICE_INTER where S_DIESEL1>0 AND OUTL_ID>0")



            ' For each KC_ID and product pair, returns the row with the latest date already held
            ' through BD. This is the starting point for gap filling.
            Dim sLDP As DataTable = BD.ConsultView("SELECT  KC_ID,PRODUCT_ID,date,PRICE  FROM ( select KC_ID, PRODUCT_ID, max( Date) as Date   from PRICE group by KC_ID,PRODUCT_ID  ) A INNER JOIN PRICE B Using (KC_ID, PRODUCT_ID, Date);")
            ' Holds only the freshly uploaded local prices, read in ascending date order within
            ' each station and product.
            Dim Price As DataTable = BD2.ConsultView("Select * FROM PRICE  order by KC_ID, PRODUCT_ID, Date ")

            ' An empty table with PRICE's schema that collects the generated filler rows.
            Dim addPrice As DataTable = BD2.ConsultView("Select * FROM PRICE where 1= 0 ")


            'completar los gap
            Dim dtKCid As DataTable = BD2.ConsultView("Select distinct outl_id from OUTL inner join PRICE On (PRICE.KC_ID= OUTL.OUTL_ID)")
            For row As Integer = 0 To dtKCid.Rows.Count - 1 Step 1
                ' Only stations present in both local OUTL and local PRICE are padded.
                Dim KC_ID As Integer = CType(dtKCid.Rows(row).Item(0), Integer)


                ' Products 1 to 6 are the ids assigned by the insert-selects above.
                For ProductID As Integer = 1 To 6 Step 1

                    Dim lastPrice As Double = 0
                    Dim gLP2 As Date
                    Dim matches() As DataRow = sLDP.Select("KC_ID = " & KC_ID & " And Product_id=" & ProductID)
                    ' Determine whether record has been found.
                    If matches.Length > 0 Then
                        lastPrice = CType(matches(0)("price"), Double)
                        gLP2 = Convert.ToDateTime(matches(0)("Date").ToString)
                    End If

                    Dim matches2() As DataRow = Price.Select("KC_ID = " & KC_ID & " And Product_id=" & ProductID)
                    ' Determine whether record has been found.
                    If matches2.Length > 0 Then
                        ' Padding happens only when a positive earlier price exists through BD and
                        ' new local rows exist for the same pair.
                        If lastPrice > 0 Then
                            ' Takes the first match, which comes from the date-ordered Price
                            ' table, as the first new date.
                            Dim lastDate_str As String = matches2(0)("Date").ToString
                            ' si encontró datos
                            Dim lastDate As Date
                            lastDate = Convert.ToDateTime(lastDate_str)

                            Dim numDias As Integer = CType(DateDiff(DateInterval.Day, gLP2, lastDate), Integer)
                            Dim parm As Date = gLP2
                            Dim factor As Integer = 0
                            ' Creates rows for the days strictly between the two dates, each at
                            ' the old price. For example, an old price on day 10 and a first new
                            ' price on day 14 give numDias 4, so rows are added for days 11, 12
                            ' and 13. A gap of one day or less adds nothing.
                            For days As Integer = numDias To 2 Step -1

                                factor = factor + 1
                                Dim row_new As DataRow = addPrice.NewRow
                                row_new("PRODUCT_ID") = ProductID
                                row_new("KC_ID") = KC_ID
                                row_new("PRICE") = lastPrice
                                row_new("Date") = parm.AddDays(factor)
                                addPrice.Rows.Add(row_new)

                            Next

                        End If

                    End If

                Next
            Next

            ' Escribir nuevos daros
            selectSQL = "Select * from PRICE WHERE 1=0"
            ' As with the first insert, the parameters below must follow the order of this VALUES
            ' list.
            insertSQL = "INSERT INTO PRICE(PRODUCT_ID, KC_ID, PRICE, [DATE]) VALUES (@PRODUCT_ID, @KC_ID, @PRICE, @Date)"

            connection2 = New OleDbConnection(connectionString)
            Dim adapter As New OleDbDataAdapter(selectSQL, connection2)
            adapter.InsertCommand = New OleDbCommand(insertSQL)

            adapter.InsertCommand.Parameters.Add("@PRODUCT_ID", OleDbType.Integer, 24, "PRODUCT_ID")
            adapter.InsertCommand.Parameters.Add("@KC_ID", OleDbType.Integer, 32, "KC_ID")
            adapter.InsertCommand.Parameters.Add("@PRICE", OleDbType.Double, 32, "PRICE")
            adapter.InsertCommand.Parameters.Add("@Date", OleDbType.Date, 24, "Date")
            adapter.InsertCommand.Connection = connection2

            adapter.InsertCommand.Connection.Open()

            ' Rows added with NewRow and Rows.Add are already in the Added state, so every one of
            ' them is inserted.
            adapter.Update(addPrice)


            adapter.InsertCommand.Connection.Close()
            connection = New OleDbConnection(connectionString)
            connection.Open()




            ' The text-file SELECT INTO cannot write over an existing file, so any old PRICE.csv
            ' is removed first. File.Delete does nothing if the file is absent.
            IO.File.Delete(IO.Directory.GetCurrentDirectory & "\PRICE.csv")

            ' Writes all of local PRICE to PRICE.csv in the working folder with a header row.
            ' Access's Format uses mm for month here. Local PRICE must have Approved_Price and
            ' Recommended_Price columns.
            Dim cmdctb_CHB As New OleDbCommand("Select PRODUCT_ID,KC_ID,Format(Date, ""yyyy-mm-dd"")  As `Date`" & _
                                          ",PRICE,Approved_Price,Recommended_Price " & _
                                           "INTO [Text;HDR=YES;DATABASE=" + IO.Directory.GetCurrentDirectory() + "\].PRICE.csv FROM PRICE", connection)

            cmdctb_CHB.ExecuteNonQuery()

            connection.Close()
            ' Backslashes in the path are doubled for the SQL string literal. IGNORE 1 LINES skips
            ' the header written by HDR=YES, and the IGNORE keyword skips rows that clash with
            ' existing unique keys instead of failing.
            BD.ConsultUpdate( _
                    "LOAD DATA LOW_PRIORITY LOCAL INFILE '" & (IO.Directory.GetCurrentDirectory() & "\").ToString().Replace("\", "\\") & "PRICE.csv" & _
                        "' IGNORE " & _
                        "INTO TABLE PRICE " & _
                        "CHARACTER SET latin1 " & _
                        "FIELDS TERMINATED BY ',' " & _
                        "OPTIONALLY ENCLOSED BY '""' " & _
                        "ESCAPED BY '""' " & _
                        "LINES TERMINATED BY '\r\n' " & _
                        "IGNORE 1 LINES " & _
                        "(`PRODUCT_ID`, " & _
                        "`KC_ID`, " & _
                        "`DATE`, " & _
                        "`PRICE`, " & _
                        "`Approved_Price`, " & _
                        "`Recommended_Price`)")
            MessageBox.Show("The import is complete!")

        Catch ex As Exception
            ' Any failure after the date checks lands here. No transaction is used, so the tables
            ' cleared or filled before the failing step stay as they are.
            MessageBox.Show("Import Failed, " + ex.Message)
        Finally
            ' Both upload connections are disposed whether the import succeeds or fails.
            If connection IsNot Nothing Then connection.Dispose()
            If connection2 IsNot Nothing Then connection2.Dispose()
        End Try
    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        NewUploadVolume()
    End Sub

    ''' <summary>
    ''' Closing the form always opens frmGaps as a modal dialog, with a date three months before the
    ''' one in fromDTP. Button10 does the same.
    ''' </summary>
    Private Sub frmImportPrices_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim frmTemp As New frmGaps
        frmTemp._fecha = (fromDTP.Value.AddMonths(-3))
        frmTemp.ShowDialog()
    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        Dim frmTemp As New frmGaps
        frmTemp._fecha = (fromDTP.Value.AddMonths(-3))
        frmTemp.ShowDialog()
    End Sub


    Private Sub butUpdateSurveyCodes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butUpdateSurveyCodes.Click
        ' The ID-update dialog opens only for one specific company user value. The OUTL rebuild
        ' below runs for every user.
        If ApplicationEmpresaUser = "DORVANEX" Then
            Dim frmTemp As New frmUpdatePriceID
            frmTemp.ShowDialog()
        End If

        ' The local OUTL is emptied first and then refilled entirely from the rows read through
        ' BD.
        BD2.ConsultDelete("OUTL where 1=1")
        Dim dt As DataTable = BD.ConsultView("SELECT outl_id, PRICE_ID, outl_name, p1_Br_name,CLNT_OUTL_ID  from OUTL order by outl_Id ")

        ' When the first read returns no rows, the same query is issued once more before the copy.
        If dt.Rows.Count = 0 Then
            dt = BD.ConsultView("SELECT outl_id, PRICE_ID, outl_name, p1_Br_name,CLNT_OUTL_ID  from OUTL order by outl_Id ")
        End If

        For j As Integer = 0 To dt.Rows.Count - 1 Step 1
            ' Single quotes in text fields are doubled so that each value stays inside its SQL
            ' string literal. outl_id is inserted unquoted as a number.
            BD2.ConsultInsert(dt.Rows(j).Item("outl_id") & ",'" & dt.Rows(j).Item("PRICE_ID").ToString().Replace("'", "''") & "','" & dt.Rows(j).Item("outl_name").ToString().Replace("'", "''") & "','" & dt.Rows(j).Item("p1_Br_name").ToString().Replace("'", "''") & "','" & dt.Rows(j).Item("CLNT_OUTL_ID").ToString().Replace("'", "''") & "'", "OUTL( outl_id, PRICE_ID, outl_name, p1_Br_name,CLNT_OUTL_ID )")
        Next
        MsgBox("Finished")
    End Sub

    ' Review new prices
    Private Sub Button3_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim frmTemp As New frmReviewNewPrices
        frmTemp.ShowDialog()
    End Sub


End Class
End Namespace
