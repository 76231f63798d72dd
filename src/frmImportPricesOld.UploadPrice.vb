' Imports a fuel price workbook into the local Pricing database and then pushes the full price
' history on through a CSV file. One routine reads the sheet into a DataSet and checks its dates
' against the latest stored date. It then loads the rows into a staging table, links them to
' outlets and rebuilds PRICE with one row per outlet, product and date. Next it remaps product ids
' for listed outlets and fills day gaps after each pair's last known price. Finally it exports
' PRICE to PRICE.csv and bulk-loads that file through BD.
Imports System.IO
Imports System.Data.OleDb
Namespace GalneNia
Partial Public Class frmImportPricesOld
    Inherits Syncfusion.Windows.Forms.MetroForm

    ''' <summary>
    ''' Needs TextBox2 to hold the workbook path and TextBox3 the sheet name, and the sheet must
    ''' have a Fecha column. A validation failure shows a message and returns before anything is
    ''' written.
    ''' </summary>
    Sub NewUploadPrice()

        Dim filename As String = TextBox2.Text
        Dim sqlstring As String
        Dim myDateSet As New dataset()

        ' The workbook path from TextBox2 is placed straight into the ACE connection string, so
        ' the file must be .xlsx-readable by the Excel 12.0 driver.
        sqlstring = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & filename & ";Extended Properties=Excel 12.0;"
        Dim conn12 As OleDbConnection = New OleDbConnection(sqlstring)
        Dim sda12 As OleDbDataAdapter = New OleDbDataAdapter()
        Dim comm12 As New OleDbCommand()


        comm12.Connection = conn12


        ' The range starts at row 3, so the driver takes row 3 as the header row. That gives
        ' column names such as Fecha and "COD SPDS", and F20 for an unnamed twentieth column.
        comm12.CommandText = "SELECT * FROM [" + TextBox3.Text + "$A3:ZZ]"

        sda12.SelectCommand = comm12


        Try

            ' Fill opens and closes conn12 by itself. The table is named PRICE_INTER so the later
            ' Update call can find it by that name.
            sda12.Fill(myDateSet, "PRICE_INTER")
            Try
                ' Dates older than the newest date already in PRICE are refused. If PRICE is
                ' empty, the DBNull result throws and lands in the catch below.
                Dim mindate As Date = BD.ConsultView("select max(date) from PRICE").Rows(0)(0)
                For i = 0 To myDateSet.Tables(0).Rows.Count - 1
                    ' Every row is checked before any write happens, so one bad Fecha cell stops
                    ' the whole import.
                    If IsDate(myDateSet.Tables(0).Rows(i)("Fecha")) = False Then
                        MsgBox("There is a incorrect format in the dates: " & myDateSet.Tables(0).Rows(i)("Fecha"))
                        Exit Sub
                    End If
                    ' Rows dated after today are refused, so prices cannot be loaded ahead of
                    ' time.
                    If myDateSet.Tables(0).Rows(i)("Fecha") > Today Then
                        MsgBox("You are trying to upload prices from " & myDateSet.Tables(0).Rows(i)("Fecha") & ", please check the dates at the excel file")
                        Exit Sub
                    End If
                    ' The comparison is strict. If the stored maximum is day 10, a row for day 10
                    ' passes and a row for day 9 is refused.
                    If myDateSet.Tables(0).Rows(i)("Fecha") < mindate Then
                        MsgBox("The last date already in the system is " & mindate & vbCr & "You are trying to upload prices from " & myDateSet.Tables(0).Rows(i)("Fecha") & vbCr & "Please check consistency")
                        Exit Sub
                    End If


                Next
            Catch ex As Exception
                ' Any other error in the checks, such as a missing Fecha column or a blank cell,
                ' ends up here and leaves every table untouched.
                MsgBox("Check the dates in the excel file!!!")
                Exit Sub
            End Try


            ' The staging table is emptied, so it only ever holds the sheet being imported.
            BD2.ConsultDelete("PRICE_INTER where 1=1")

            ' The relative path resolves against the current directory, the same folder used later
            ' for PRICE.csv.
            Dim connectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=Pricing.mdb"
            ' The WHERE 1=0 select returns no rows. The adapter only needs it for schema, and only
            ' the InsertCommand is used.
            Dim selectSql As String = "SELECT * from PRICE_INTER WHERE 1=0"

            Dim insertSql As String = "INSERT INTO PRICE_INTER(COD_SPDS, COND_CLI1,BANDERA, NOMBRE, DIRECCION, ZONA, DEPARTAMENTO,FECHA,HORA,SUPER, REGULAR, S_DIESEL, DIESEL, LPG, SUPER1, REGULAR1, S_DIESEL1, DIESEL1, LPG1, OBS) VALUES (@COD_SPDS, @COND_CLI1 , @BANDERA, @NOMBRE,@DIRECCION, @ZONA, @DEPARTAMENTO,@FECHA, @HORA,@SUPER, @REGULAR, @S_DIESEL, @DIESEL, @LPG, @SUPER1, @REGULAR1, @S_DIESEL1, @DIESEL1, @LPG1, @OBS)"
            Dim connection As OleDbConnection = New OleDbConnection(connectionString)
            Dim adapter As OleDbDataAdapter = New OleDbDataAdapter(selectSql, connection)
            adapter.InsertCommand = New OleDbCommand(insertSql)
            ' OLE DB binds parameters by position, not name, so this list must follow the order of
            ' the VALUES clause. The last argument names the sheet column each value is read from.
            adapter.InsertCommand.Parameters.Add("@COD_SPDS", OleDbType.VarChar, 50, "COD SPDS")
            adapter.InsertCommand.Parameters.Add("@COND_CLI1", OleDbType.VarChar, 50, "COND CLI1")
            adapter.InsertCommand.Parameters.Add("@BANDERA", OleDbType.VarChar, 255, "BANDERA")
            adapter.InsertCommand.Parameters.Add("@NOMBRE", OleDbType.VarChar, 255, "NOMBRE")
            adapter.InsertCommand.Parameters.Add("@DIRECCION", OleDbType.VarChar, 255, "DIRECCION")
            adapter.InsertCommand.Parameters.Add("@ZONA", OleDbType.VarChar, 255, "ZONA")
            adapter.InsertCommand.Parameters.Add("@DEPARTAMENTO", OleDbType.VarChar, 255, "DEPARTAMENTO")
            adapter.InsertCommand.Parameters.Add("@FECHA", OleDbType.[Date], 24, "FECHA")
            adapter.InsertCommand.Parameters.Add("@HORA", OleDbType.[Date], 24, "HORA")
            adapter.InsertCommand.Parameters.Add("@SUPER", OleDbType.[Double], 32, "SUPER")
            adapter.InsertCommand.Parameters.Add("@REGULAR", OleDbType.[Double], 32, "REGULAR")
            adapter.InsertCommand.Parameters.Add("@S_DIESEL", OleDbType.[Double], 24, "S DIESEL")
            adapter.InsertCommand.Parameters.Add("@DIESEL", OleDbType.[Double], 32, "DIESEL")
            adapter.InsertCommand.Parameters.Add("@LPG", OleDbType.[Double], 32, "LPG")
            adapter.InsertCommand.Parameters.Add("@SUPER1", OleDbType.[Double], 32, "SUPER1")
            adapter.InsertCommand.Parameters.Add("@REGULAR1", OleDbType.[Double], 32, "REGULAR1")
            adapter.InsertCommand.Parameters.Add("@S_DIESEL1", OleDbType.[Double], 24, "S DIESEL1")
            adapter.InsertCommand.Parameters.Add("@DIESEL1", OleDbType.[Double], 32, "DIESEL1")
            adapter.InsertCommand.Parameters.Add("@LPG1", OleDbType.[Double], 32, "LPG1")
            adapter.InsertCommand.Parameters.Add("@OBS", OleDbType.VarChar, 255, "F20")

            adapter.InsertCommand.Connection = connection
            ' The connection is opened here so Update runs all inserts on one open connection, and
            ' the Finally block closes it.
            adapter.InsertCommand.Connection.Open()
            Try
            For Each row In myDateSet.Tables(0).Rows
                ' Fill leaves rows Unchanged, and Update would then send nothing. Marking each row
                ' Added makes Update issue one INSERT per sheet row.
                row.setAdded()


            Next


            Dim rowsAffected As Integer
            rowsAffected = adapter.Update(myDateSet, "PRICE_INTER")

            Finally
                adapter.InsertCommand.Connection.Close()
            End Try


            ' Each staging row gets the outl_id of the outlet whose PRICE_ID equals its COD_SPDS.
            ' Rows with no match keep an empty or zero OUTL_ID.
            BD2.ConsultUpdate("update PRICE_INTER inner join OUTL on (OUTL.PRICE_ID=PRICE_INTER.COD_SPDS) set  PRICE_INTER.outl_id= OUTL.outl_id")
            ' Only codes with a regular price and no linked outlet are reported. The warning lists
            ' them but does not stop the import.
            Dim InterTable As DataTable = BD2.ConsultView(" select distinct COD_SPDS from PRICE_INTER where REGULAR>0 AND (OUTL_ID=0 or OUTL_ID is null)")
            If InterTable.Rows.Count > 0 Then
                Dim interstring As String = ""
                For k = 0 To InterTable.Rows.Count - 1
                    ' Codes are joined with ", " after each, including the last one.
                    interstring = interstring & InterTable.Rows(k)(0) & ", "
                Next
                MsgBox("WARNING: this codes are not associated with an EDS" & vbCr & interstring)
            End If



            ' PRICE is rebuilt entirely from the staging table. Each price is scaled by 1000, so a
            ' REGULAR of 3.45 is stored as 3450.
            BD2.ConsultDelete("PRICE where 1=1")
            BD2.ConsultInsert("insert into PRICE(PRODUCT_ID,KC_ID,[DATE],PRICE) select 1, outl_id, fecha,REGULAR *1000 from  PRICE_INTER where REGULAR>0 AND OUTL_ID>0")
            BD2.ConsultInsert("insert into PRICE(PRODUCT_ID,KC_ID,[DATE],PRICE) select 2, outl_id, fecha,SUPER*1000 from  PRICE_INTER where SUPER>0 AND OUTL_ID>0")
            BD2.ConsultInsert("insert into PRICE(PRODUCT_ID,KC_ID,[DATE],PRICE) select 3, outl_id, fecha,DIESEL*1000 from  PRICE_INTER where DIESEL>0 AND OUTL_ID>0")
            ' S_DIESEL also maps to product 3. An outlet with both DIESEL and S_DIESEL gets two
            ' product 3 rows for the same date.
            BD2.ConsultInsert("insert into PRICE(PRODUCT_ID,KC_ID,[DATE],PRICE) select 3, outl_id, fecha,S_DIESEL*1000 from  PRICE_INTER where S_DIESEL>0 AND OUTL_ID>0")

            BD2.ConsultInsert("insert into PRICE(PRODUCT_ID,KC_ID,[DATE],PRICE) select 4, outl_id, fecha,REGULAR1*1000 from  PRICE_INTER where REGULAR1>0 AND OUTL_ID>0")
            BD2.ConsultInsert("insert into PRICE(PRODUCT_ID,KC_ID,[DATE],PRICE) select 5, outl_id, fecha,SUPER1*1000 from  PRICE_INTER where SUPER1>0 AND OUTL_ID>0")
            BD2.ConsultInsert("insert into PRICE(PRODUCT_ID,KC_ID,[DATE],PRICE) select 6, outl_id, fecha,DIESEL1*1000 from  PRICE_INTER where DIESEL1>0 AND OUTL_ID>0")
            ' In the same way, S_DIESEL1 and DIESEL1 both feed product 6.
            BD2.ConsultInsert("insert into PRICE(PRODUCT_ID,KC_ID,[DATE],PRICE) select 6, outl_id, fecha,S_DIESEL1*1000 from  PRICE_INTER where S_DIESEL1>0 AND OUTL_ID>0")
            ' Takes the latest row per KC_ID and PRODUCT_ID, through BD, before any remapping or
            ' gap filling. These rows are the starting points for the gap fill below.
            Dim already As DataTable = BD.ConsultView("SELECT  KC_ID,PRODUCT_ID,date,PRICE  FROM ( select KC_ID, PRODUCT_ID, max( Date) as Date   from PRICE group by KC_ID,PRODUCT_ID  ) A INNER JOIN PRICE B Using (KC_ID, PRODUCT_ID, Date);")

            'Will update the products that where changed due to the old product split

            BD2.ConsultUpdate("update PRICE Set PRODUCT_ID= 1  where KC_ID=10219 And PRODUCT_ID=4 And Date>= #2017-01-01#; 	 ")
            ' These statements move the listed outlets' products 4, 5 and 6 onto 1, 2 and 3 from
            ' the cutoff date on. Each statement changes one product, and no target id is also a
            ' source in the same group, so rows do not move twice.
            BD2.ConsultUpdate("	update PRICE Set PRODUCT_ID=2  where KC_ID=10219 And PRODUCT_ID=5 And Date>= #2017-01-01#; 	 ")
            BD2.ConsultUpdate("	update PRICE Set PRODUCT_ID=3  where KC_ID=10219 And PRODUCT_ID=6 And Date>= #2017-01-01#; 	 ")
            BD2.ConsultUpdate("	update PRICE Set PRODUCT_ID=1  where KC_ID=20711 And PRODUCT_ID=4 And Date>= #2017-01-01#; 	 ")
            BD2.ConsultUpdate("	update PRICE Set PRODUCT_ID=2  where KC_ID=20711 And PRODUCT_ID=5 And Date>= #2017-01-01#; 	 ")
            BD2.ConsultUpdate("	update PRICE Set PRODUCT_ID=3  where KC_ID=20711 And PRODUCT_ID=6 And Date>= #2017-01-01#; 	 ")
            BD2.ConsultUpdate("	update PRICE Set PRODUCT_ID=1  where KC_ID=20612 And PRODUCT_ID=4 And Date>= #2017-01-01#; 	 ")
            BD2.ConsultUpdate("	update PRICE Set PRODUCT_ID=2  where KC_ID=20612 And PRODUCT_ID=5 And Date>= #2017-01-01#; 	 ")
            BD2.ConsultUpdate("	update PRICE Set PRODUCT_ID=3  where KC_ID=20612 And PRODUCT_ID=6 And Date>= #2017-01-01#; 	 ")
            BD2.ConsultUpdate("	update PRICE Set PRODUCT_ID=1  where KC_ID=20540 And PRODUCT_ID=4 And Date>= #2017-01-01#; 	 ")
            BD2.ConsultUpdate("	update PRICE Set PRODUCT_ID=2  where KC_ID=20540 And PRODUCT_ID=5 And Date>= #2017-01-01#; 	 ")
            BD2.ConsultUpdate("	update PRICE Set PRODUCT_ID=3  where KC_ID=20540 And PRODUCT_ID=6 And Date>= #2017-01-01#; 	 ")
            BD2.ConsultUpdate("	update PRICE Set PRODUCT_ID=1  where KC_ID=20757 And PRODUCT_ID=4 And Date>= #2017-01-01#; 	 ")
            BD2.ConsultUpdate("	update PRICE Set PRODUCT_ID=2  where KC_ID=20757 And PRODUCT_ID=5 And Date>= #2017-01-01#; 	 ")
            BD2.ConsultUpdate("	update PRICE Set PRODUCT_ID=3  where KC_ID=20757 And PRODUCT_ID=6 And Date>= #2017-01-01#; 	 ")
            BD2.ConsultUpdate("	update PRICE Set PRODUCT_ID=1  where KC_ID=105 And PRODUCT_ID=4 And Date>= #2017-01-01#; 	 ")
            BD2.ConsultUpdate("	update PRICE Set PRODUCT_ID=2  where KC_ID=105 And PRODUCT_ID=5 And Date>= #2017-01-01#; 	 ")
            BD2.ConsultUpdate("	update PRICE Set PRODUCT_ID=3  where KC_ID=105 And PRODUCT_ID=6 And Date>= #2017-01-01#; 	 ")

            BD2.ConsultUpdate("	update PRICE Set PRODUCT_ID=1  where KC_ID=20680 And PRODUCT_ID=4 And Date>= #2017-01-01#; 	 ")
            BD2.ConsultUpdate("	update PRICE Set PRODUCT_ID=2  where KC_ID=20680 And PRODUCT_ID=5 And Date>= #2017-01-01#; 	 ")
            BD2.ConsultUpdate("	update PRICE Set PRODUCT_ID=3  where KC_ID=20680 And PRODUCT_ID=6 And Date>= #2017-01-01#;  	 ")

            ' For this one outlet the direction is reversed: products 1, 2 and 3 become 4, 5 and
            ' 6.
            BD2.ConsultUpdate("	update PRICE Set PRODUCT_ID=4  where KC_ID=12008 And PRODUCT_ID=1 And Date>= #2017-01-01#; 	 ")
            BD2.ConsultUpdate("	update PRICE Set PRODUCT_ID=5  where KC_ID=12008 And PRODUCT_ID=2 And Date>= #2017-01-01#; 	 ")
            BD2.ConsultUpdate("	update PRICE Set PRODUCT_ID=6  where KC_ID=12008 And PRODUCT_ID=3 And Date>= #2017-01-01#; 	 ")
            BD2.ConsultUpdate("	update PRICE Set PRODUCT_ID=1  where KC_ID=20699 And PRODUCT_ID=4 And Date>= #2017-01-01#; 	 ")
            BD2.ConsultUpdate("	update PRICE Set PRODUCT_ID=2  where KC_ID=20699 And PRODUCT_ID=5 And Date>= #2017-01-01#; 	 ")
            BD2.ConsultUpdate("	update PRICE Set PRODUCT_ID=3  where KC_ID=20699 And PRODUCT_ID=6 And Date>= #2017-01-01#;  	 ")


            ' Remapping has to finish before this read so the gap fill sees the final product ids.
            ' Sorting by date makes the first match per outlet and product its earliest date.
            Dim PriceData As DataTable = BD2.ConsultView("Select * FROM PRICE  order by KC_ID, PRODUCT_ID, Date ")

            ' This empty table has PRICE's schema and collects only the generated filler rows.
            Dim PriceDataNew As DataTable = BD2.ConsultView("Select * FROM PRICE where 1= 0 ")
            ' Only outlets present in both OUTL and PRICE are walked.
            Dim Stations As DataTable = BD2.ConsultView("Select distinct outl_id from OUTL inner join PRICE On (PRICE.KC_ID= OUTL.OUTL_ID)")

            For i = 0 To Stations.Rows.Count - 1
                Dim kcId As Integer = Stations.Rows(i)(0)
                Dim PreviousPrice As Double
                Dim PreviousDate As DateTime
                For prodId = 1 To 6
                    ' Setting a Double to Nothing makes it 0. A product with no earlier price
                    ' therefore skips the gap fill, and the stale PreviousDate from an earlier
                    ' product is never used.
                    PreviousPrice = Nothing

                    Dim filtered = already.Select("KC_ID = " & kcId & " And Product_id=" & prodId)
                    If filtered.Length > 0 Then
                        PreviousPrice = filtered(0)("price")
                        PreviousDate = Convert.ToDateTime(filtered(0)("Date").ToString)
                    End If

                    Dim StationPriceData = PriceData.Select("KC_ID = " & kcId & " And Product_id=" & prodId)

                    If StationPriceData.Length > 0 Then
                        ' Days strictly between the last known date and the earliest new date are
                        ' filled with the last known price. For example, day 10 to day 14 gives a
                        ' difference of 4, and the loop adds days 11, 12 and 13.
                        If PreviousPrice > 0 Then
                            Dim dateString As String = StationPriceData(0)("Date").ToString
                            Dim newDate As Date = Convert.ToDateTime(dateString)
                            Dim newdaysDiff As Integer = DateDiff(DateInterval.Day, PreviousDate, newDate)

                            Dim curr1Date As Date = PreviousDate
                            Dim d As Integer = 0
                            While (newdaysDiff > 1)
                                d = d + 1
                                Dim rowdata As DataRow = PriceDataNew.NewRow()
                                rowdata("PRODUCT_ID") = prodId
                                rowdata("KC_ID") = kcId
                                rowdata("PRICE") = PreviousPrice
                                rowdata("Date") = curr1Date.AddDays(d)
                                PriceDataNew.Rows.Add(rowdata)
                                newdaysDiff = newdaysDiff - 1
                            End While



                        End If
                    End If
                Next

            Next

            ' The same Pricing.mdb is written again. Rows made with NewRow and Rows.Add are
            ' already Added, so Update inserts every filler row.
            selectSql = "Select * from PRICE WHERE 1=0"
            insertSql = "INSERT INTO PRICE(PRODUCT_ID, KC_ID, PRICE, [DATE]) VALUES (@PRODUCT_ID, @KC_ID, @PRICE, @Date)"
            Dim conn As OleDbConnection = New OleDbConnection(connectionString)
            Dim sda As OleDbDataAdapter = New OleDbDataAdapter(selectSql, conn)
            sda.InsertCommand = New OleDbCommand(insertSql)
            ' These parameters are positional and follow the VALUES order PRODUCT_ID, KC_ID,
            ' PRICE, Date.
            sda.InsertCommand.Parameters.Add("@PRODUCT_ID", OleDbType.Integer, 24, "PRODUCT_ID")
            sda.InsertCommand.Parameters.Add("@KC_ID", OleDbType.Integer, 32, "KC_ID")
            sda.InsertCommand.Parameters.Add("@PRICE", OleDbType.[Double], 32, "PRICE")
            sda.InsertCommand.Parameters.Add("@Date", OleDbType.[Date], 24, "Date")
            sda.InsertCommand.Connection = conn
            sda.InsertCommand.Connection.Open()
            Try
            sda.Update(PriceDataNew)

            Finally
                sda.InsertCommand.Connection.Close()
            End Try


            Dim ODC2 As OleDb.OleDbCommand
            connection = New OleDbConnection(connectionString)
            connection.Open()
            Try

            ' File.Delete does not throw when the file is absent. The SELECT INTO below creates
            ' PRICE.csv itself, so any older copy has to be removed first.
            File.Delete(System.IO.Directory.GetCurrentDirectory() & "\PRICE.csv")

            ' The Jet text driver writes the whole PRICE table to PRICE.csv in the current
            ' directory, with a header row and dates formatted as yyyy-mm-dd.
            ODC2 = New OleDb.OleDbCommand("Select PRODUCT_ID,KC_ID,Format(Date, ""yyyy-mm-dd"")  As `Date`,PRICE,Approved_Price,Recommended_Price INTO [Text;HDR=YES;DATABASE=" & System.IO.Directory.GetCurrentDirectory() & "\].PRICE.csv FROM PRICE", connection)
            ODC2.ExecuteNonQuery()
            Finally
                connection.Close()
            End Try


            ' The backslashes are doubled because the LOAD DATA string treats a backslash as an
            ' escape. IGNORE skips rows that would duplicate a unique key, IGNORE 1 LINES drops
            ' the CSV header, and the column list matches the export order.
            BD.ConsultUpdate("LOAD DATA LOW_PRIORITY LOCAL INFILE '" & (System.IO.Directory.GetCurrentDirectory() & "\").ToString.Replace("\", "\\") & "PRICE.csv' IGNORE INTO TABLE PRICE CHARACTER SET latin1 " &
                                                         "FIELDS TERMINATED BY ',' " &
                                                          "OPTIONALLY ENCLOSED BY '""' " &
                                                            "ESCAPED BY '""' " &
                                                            "LINES TERMINATED BY '\r\n' " &
                                                            "IGNORE 1 LINES " &
                                                            "(`PRODUCT_ID`, `KC_ID`, `DATE`, `PRICE`, `Approved_Price`, `Recommended_Price`)")

            MessageBox.Show("The import is complete!")

        Catch ex As Exception
            ' Catches errors from the staging load onward. Statements that already ran stay
            ' applied.
            MessageBox.Show("Import Failed, " & ex.Message)
        End Try


    End Sub


End Class
End Namespace
