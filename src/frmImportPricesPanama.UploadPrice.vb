' Imports one sheet of fuel prices from an Excel workbook, stages it in the PRICE_INTER table of
' the local Pricing.mdb Access file, and republishes it as per-product rows in that file's PRICE
' table. From there it bulk-loads the rows into the PRICE table of the database behind BD with a
' MySQL LOAD DATA statement. Each stage empties its target table first, so the steps must run in
' order. Rows are validated in memory, then linked to outlets through OUTL, then split into one
' row per product. Days missing since each outlet's last known price are filled in, and the local
' PRICE table is exported to PRICE.csv in the current directory for the bulk load.
Imports System.IO
Imports System.Linq
Imports System.Security.Cryptography
Imports Syncfusion.Windows.Forms
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient

Namespace GalneNia
Partial Public Class frmImportPricesPanama
    Inherits MetroForm

#Region "2. New Upload to DB"
    ''' <summary>
    ''' Early exits after a message leave both databases untouched; any failure after validation is
    ''' reported by the outer Catch, possibly after some tables were already emptied or filled.
    ''' </summary>
    Public Sub NewUploadPrice(ByVal file As String, ByVal sheet As String, ByVal es2020 As Boolean)
        'Upload to database from the file selected in 1. Loading the File
        Dim path As String = file

        'Get the data from the sheet selected in 2. Selecting the Sheet

        Dim strConnection = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" + path + ";Extended Properties=Excel 12.0;"
        Try
        Dim oleExcelConn As New OleDbConnection(strConnection)
        Dim da As New OleDbDataAdapter
        Dim cmd As New OleDbCommand
        cmd.Connection = oleExcelConn
        ' The range starts at row 3, so the cells in row 3 supply the column names used below,
        ' such as "Fecha", "Super" and "COD SPDS".
        cmd.CommandText = "SELECT * FROM [" & sheet & "$A3:ZZ]"
        da.SelectCommand = cmd

            Dim dsPrice As New DataSet
            ' Fill opens and closes the Excel connection itself, and names the table "PRICE_INTER"
            ' so Update below can refer to it by that name.
            da.Fill(dsPrice, "PRICE_INTER")
            'Check for format in dates
            Try
                Dim maxDateDB As Date = BD.ConsultView("Select max(Date) from PRICE WHERE DATE IS NOT NULL").Rows(0).Item(0)
                Dim numberError As Boolean = False
                ' A row with a future date or an unparseable date aborts the whole import, while
                ' bad prices only get replaced, so the upload can continue.
                For x As Integer = 0 To dsPrice.Tables(0).Rows.Count - 1
                    ' Rows with an empty Fecha skip the date checks but still go through the price
                    ' cleanup.
                    If dsPrice.Tables(0).Rows(x).Item("Fecha").ToString.Length > 0 Then
                        If (Not IsDate(dsPrice.Tables(0).Rows(x).Item("Fecha"))) Then
                            MsgBox("There Is a incorrect format In the dates: " & dsPrice.Tables(0).Rows(x).Item("Fecha"))
                            Exit Sub
                        End If
                        'If isdate then is it greater than today
                        Dim maxDate As Date = CType(dsPrice.Tables(0).Rows(x).Item("Fecha"), Date)
                        ' A row dated after the current day stops the import; today's date is
                        ' allowed.
                        If dsPrice.Tables(0).Rows(x).Item("Fecha") > Today Then
                            MsgBox("You are trying to upload prices from " & dsPrice.Tables(0).Rows(x).Item("Fecha") & " or '" & maxDate.ToLongDateString & "', please check the dates at the excel file")
                            Exit Sub
                        End If
                    End If
                    ' Blank price cells become 0, and the later inserts skip prices that are not
                    ' above 0, so a blank cell produces no price row.
                    If dsPrice.Tables(0).Rows(x).Item("Super").ToString.Length = 0 Then
                        dsPrice.Tables(0).Rows(x).Item("Super") = 0
                    End If

                    If dsPrice.Tables(0).Rows(x).Item("Super1").ToString.Length = 0 Then
                        dsPrice.Tables(0).Rows(x).Item("Super1") = 0
                    End If

                    If dsPrice.Tables(0).Rows(x).Item("Regular").ToString.Length = 0 Then
                        dsPrice.Tables(0).Rows(x).Item("Regular") = 0
                    End If


                    If dsPrice.Tables(0).Rows(x).Item("Regular1").ToString.Length = 0 Then
                        dsPrice.Tables(0).Rows(x).Item("Regular1") = 0
                    End If

                    If dsPrice.Tables(0).Rows(x).Item("Diesel").ToString.Length = 0 Then
                        dsPrice.Tables(0).Rows(x).Item("Diesel") = 0
                    End If
                    If dsPrice.Tables(0).Rows(x).Item("Diesel1").ToString.Length = 0 Then
                        dsPrice.Tables(0).Rows(x).Item("Diesel1") = 0
                    End If

                    If dsPrice.Tables(0).Rows(x).Item("s Diesel").ToString.Length = 0 Then
                        dsPrice.Tables(0).Rows(x).Item("s Diesel") = 0
                    End If

                    If dsPrice.Tables(0).Rows(x).Item("s Diesel1").ToString.Length = 0 Then
                        dsPrice.Tables(0).Rows(x).Item("s Diesel1") = 0
                    End If



                    If dsPrice.Tables(0).Rows(x).Item("LPG").ToString.Length = 0 Then
                        dsPrice.Tables(0).Rows(x).Item("LPG") = 0
                    End If

                    If dsPrice.Tables(0).Rows(x).Item("LPG1").ToString.Length = 0 Then
                        dsPrice.Tables(0).Rows(x).Item("LPG1") = 0
                    End If

                    ' A non-numeric price, such as "3,1x", is also replaced by 0 and sets
                    ' numberError so one summary message appears after the loop. DataTable column
                    ' lookup ignores case, so "lpg" below reaches the same column as "LPG".
                    If Not IsNumeric(dsPrice.Tables(0).Rows(x).Item("Super")) Then
                        dsPrice.Tables(0).Rows(x).Item("Super") = 0
                        numberError = True
                    End If
                    If Not IsNumeric(dsPrice.Tables(0).Rows(x).Item("Super1")) Then
                        dsPrice.Tables(0).Rows(x).Item("Super1") = 0
                        numberError = True
                    End If


                    If Not IsNumeric(dsPrice.Tables(0).Rows(x).Item("Regular")) Then
                        numberError = True
                        dsPrice.Tables(0).Rows(x).Item("Regular") = 0
                    End If
                    If Not IsNumeric(dsPrice.Tables(0).Rows(x).Item("Regular1")) Then
                        dsPrice.Tables(0).Rows(x).Item("Regular1") = 0
                        numberError = True
                    End If

                    If Not IsNumeric(dsPrice.Tables(0).Rows(x).Item("Diesel")) Then
                        numberError = True
                        dsPrice.Tables(0).Rows(x).Item("Diesel") = 0
                    End If
                    If Not IsNumeric(dsPrice.Tables(0).Rows(x).Item("Diesel1")) Then
                        dsPrice.Tables(0).Rows(x).Item("Diesel1") = 0
                        numberError = True
                    End If

                    If Not IsNumeric(dsPrice.Tables(0).Rows(x).Item("s Diesel")) Then
                        numberError = True
                        dsPrice.Tables(0).Rows(x).Item("s Diesel") = 0
                    End If
                    If Not IsNumeric(dsPrice.Tables(0).Rows(x).Item("s Diesel1")) Then
                        numberError = True
                        dsPrice.Tables(0).Rows(x).Item("s Diesel1") = 0
                    End If

                    If Not IsNumeric(dsPrice.Tables(0).Rows(x).Item("lpg")) Then
                        numberError = True
                        dsPrice.Tables(0).Rows(x).Item("lpg") = 0
                    End If
                    If Not IsNumeric(dsPrice.Tables(0).Rows(x).Item("lpg1")) Then
                        dsPrice.Tables(0).Rows(x).Item("lpg1") = 0
                        numberError = True
                    End If


                Next
                If numberError Then
                    MsgBox("Algunos numeros estaban en mal formato")
                End If
            Catch ex As Exception
                ' Every exception in this block ends here, including a failed database query or a
                ' missing column header, so this message can appear even when the dates are valid.
                MsgBox("Check the dates in the excel file!!!")
                Exit Sub
            End Try

            'Trunacte the table and extract the pastes under 2. Select range to paste

            'Truncate the table
            BD2.ConsultDelete("PRICE_INTER where 1=1")


            ' PRICE_INTER and PRICE are reached through this Access file and through BD2; the
            ' statements below assume both point at the same tables.
            Dim data_source = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=Pricing.mdb"
            ' WHERE 1=0 returns only the table schema, so the adapter has a SELECT but reads no
            ' rows.
            Dim strSQL = "SELECT * from PRICE_INTER WHERE 1=0"
            Dim strInsert As String
            If es2020 Then
                strInsert = "INSERT INTO PRICE_INTER(COD_SPDS, COND_CLI1,BANDERA, NOMBRE, DIRECCION, ZONA, DEPARTAMENTO,FECHA,HORA,SUPER, REGULAR, S_DIESEL, DIESEL, LPG, SUPER1, REGULAR1, S_DIESEL1, DIESEL1, LPG1, OBS) VALUES (@COD_SPDS, @COND_CLI1 , @BANDERA, @NOMBRE,@COORDENADAS, @DISTRITO, @PROVINCIA,@FECHA, @HORA,@SUPER, @REGULAR, @S_DIESEL, @DIESEL, @LPG, @SUPER1, @REGULAR1, @S_DIESEL1, @DIESEL1, @LPG1, @OBS)"
                strInsert = "INSERT INTO PRICE_INTER(COD_SPDS, COND_CLI1,BANDERA, NOMBRE, FECHA,HORA,SUPER, REGULAR, S_DIESEL, DIESEL, LPG, SUPER1, REGULAR1, S_DIESEL1, DIESEL1, LPG1) VALUES (@COD_SPDS, @COND_CLI1 , @BANDERA, @NOMBRE,@FECHA, @HORA,@SUPER, @REGULAR, @S_DIESEL, @DIESEL, @LPG, @SUPER1, @REGULAR1, @S_DIESEL1, @DIESEL1, @LPG1)"
            Else
                strInsert = "INSERT INTO PRICE_INTER(COD_SPDS, COND_CLI1,BANDERA, NOMBRE, DIRECCION, ZONA, DEPARTAMENTO,FECHA,HORA,SUPER, REGULAR, S_DIESEL, DIESEL, LPG, SUPER1, REGULAR1, S_DIESEL1, DIESEL1, LPG1, OBS) VALUES (@COD_SPDS, @COND_CLI1 , @BANDERA, @NOMBRE,@DIRECCION, @ZONA, @DEPARTAMENTO,@FECHA, @HORA,@SUPER, @REGULAR, @S_DIESEL, @DIESEL, @LPG, @SUPER1, @REGULAR1, @S_DIESEL1, @DIESEL1, @LPG1, @OBS)"
                strInsert = "INSERT INTO PRICE_INTER(COD_SPDS, COND_CLI1,BANDERA, NOMBRE, FECHA,HORA,SUPER, REGULAR, S_DIESEL, DIESEL, LPG, SUPER1, REGULAR1, S_DIESEL1, DIESEL1, LPG1) VALUES (@COD_SPDS, @COND_CLI1 , @BANDERA, @NOMBRE,@FECHA, @HORA,@SUPER, @REGULAR, @S_DIESEL, @DIESEL, @LPG, @SUPER1, @REGULAR1, @S_DIESEL1, @DIESEL1, @LPG1)"
            End If


            Dim conn As New OleDbConnection(data_source)
            Dim price_inter_adapter = New OleDbDataAdapter(strSQL, conn)
            ' OLE DB binds parameters by position, not by name, so the Add calls below must follow
            ' the column order of the effective INSERT exactly.
            price_inter_adapter.InsertCommand = New OleDbCommand(strInsert)
            'Defining Types and parameters
            price_inter_adapter.InsertCommand.Parameters.Add("@COD_SPDS", OleDbType.VarChar, 50, "COD SPDS")
            ' The sheet header is "COD QUADATOR", while the staging column is COND_CLI1.
            price_inter_adapter.InsertCommand.Parameters.Add("@COND_CLI1", OleDbType.VarChar, 50, "COD QUADATOR")
            price_inter_adapter.InsertCommand.Parameters.Add("@BANDERA", OleDbType.VarChar, 255, "BANDERA")
            price_inter_adapter.InsertCommand.Parameters.Add("@NOMBRE", OleDbType.VarChar, 255, "NOMBRE")
            price_inter_adapter.InsertCommand.Parameters.Add("@FECHA", OleDbType.Date, 24, "FECHA")
            price_inter_adapter.InsertCommand.Parameters.Add("@HORA", OleDbType.VarChar, 24, "HORA")
            price_inter_adapter.InsertCommand.Parameters.Add("@SUPER", OleDbType.Double, 32, "SUPER")
            price_inter_adapter.InsertCommand.Parameters.Add("@REGULAR", OleDbType.Double, 32, "REGULAR")
            price_inter_adapter.InsertCommand.Parameters.Add("@S_DIESEL", OleDbType.Double, 32, "S DIESEL")
            price_inter_adapter.InsertCommand.Parameters.Add("@DIESEL", OleDbType.Double, 32, "DIESEL")
            price_inter_adapter.InsertCommand.Parameters.Add("@LPG", OleDbType.Double, 32, "LPG")
            price_inter_adapter.InsertCommand.Parameters.Add("@SUPER1", OleDbType.Double, 32, "SUPER1")
            price_inter_adapter.InsertCommand.Parameters.Add("@REGULAR1", OleDbType.Double, 32, "REGULAR1")
            price_inter_adapter.InsertCommand.Parameters.Add("@S_DIESEL1", OleDbType.Double, 32, "S DIESEL1")
            price_inter_adapter.InsertCommand.Parameters.Add("@DIESEL1", OleDbType.Double, 32, "DIESEL1")
            price_inter_adapter.InsertCommand.Parameters.Add("@LPG1", OleDbType.Double, 32, "LPG1")
            If es2020 Then
            Else
            End If

            price_inter_adapter.InsertCommand.Connection = conn
            price_inter_adapter.InsertCommand.Connection.Open()
            ' Replacing blanks with 0 marked rows as Modified, and SetAdded works only on
            ' Unchanged rows, so AcceptChanges must come first.
            dsPrice.Tables(0).AcceptChanges()

            'Assign state of added row to each row in the dataset in order to be uploaded to the database
            For Each r In dsPrice.Tables(0).Rows
                ' Marking each row as Added makes Update run the InsertCommand once for every
                ' sheet row.
                r.SetAdded()
            Next

            Dim total As Integer = 0
            Try
                ' total receives the number of rows inserted; the Finally closes the connection
                ' even when an insert fails.
                total = price_inter_adapter.Update(dsPrice, "PRICE_INTER")
            Finally
                price_inter_adapter.InsertCommand.Connection.Close()
            End Try

            'Call updating of outl_id in PRICE_INTER
            Dim updatePriceInter As String
            ' Sheet rows whose COD SPDS matches an OUTL.PRICE_ID get that outlet's outl_id;
            ' unmatched rows keep an empty or zero outl_id.
            updatePriceInter = "update PRICE_INTER inner join OUTL on (OUTL.PRICE_ID=PRICE_INTER.COD_SPDS) set  PRICE_INTER.outl_id= OUTL.outl_id"
            Dim effect As Integer
            BD2.ConsultUpdate(updatePriceInter, effect)


            'Check for codes unknown
            Dim warningOutl As DataTable
            ' Only codes with a Regular or Diesel price count as unknown, so a row with just Super
            ' or LPG prices raises no warning.
            warningOutl = BD2.ConsultView("select distinct COD_SPDS from PRICE_INTER where (REGULAR>0 or REGULAR1>0 or DIESEL>0 or DIESEL1>0) AND (OUTL_ID=0 or OUTL_ID is null)")

            If warningOutl.Rows.Count > 0 Then
                Dim codesNotAssociatedToOutl As String
                codesNotAssociatedToOutl = ""

                For i As Integer = 0 To warningOutl.Rows.Count - 1
                    ' Each code is followed by ", ", so codes A1 and B2 give "A1, B2, " with a
                    ' trailing separator.
                    codesNotAssociatedToOutl = codesNotAssociatedToOutl & warningOutl.Rows(i).Item(0) & ", "
                Next

                ' The list goes to the clipboard so it can be pasted elsewhere when fixing OUTL.
                Windows.Forms.Clipboard.Clear()
                Windows.Forms.Clipboard.SetText(codesNotAssociatedToOutl)
                MsgBox("WARNING: this codes are not associated with an EDS" & vbCr & codesNotAssociatedToOutl)
            End If

            ' PRICE is emptied, so after the inserts it holds only this import's prices.
            BD2.ConsultDelete("PRICE where 1=1")
            ' Each fuel column becomes one row per outlet with a fixed PRODUCT_ID, and the price
            ' is scaled by 1000, so 3.25 is stored as 3250. Regular is 1, Super 2, Diesel and S
            ' Diesel 3, Regular1 4, Super1 5, Diesel1 and S Diesel1 6, and LPG is not copied.
            BD2.ConsultInsert("insert into PRICE(PRODUCT_ID,KC_ID,[DATE],PRICE) select 1, outl_id, fecha,REGULAR *1000 from  PRICE_INTER where REGULAR>0 AND OUTL_ID>0")
            BD2.ConsultInsert("insert into PRICE(PRODUCT_ID,KC_ID,[DATE],PRICE) select 2, outl_id, fecha,SUPER*1000 from  PRICE_INTER where SUPER>0 AND OUTL_ID>0")
            BD2.ConsultInsert("insert into PRICE(PRODUCT_ID,KC_ID,[DATE],PRICE) select 3, outl_id, fecha,DIESEL*1000 from  PRICE_INTER where DIESEL>0 AND OUTL_ID>0")
            ' S_DIESEL shares product 3 with DIESEL, so an outlet with both prices gets two
            ' product 3 rows for the same date.
            BD2.ConsultInsert("insert into PRICE(PRODUCT_ID,KC_ID,[DATE],PRICE) select 3, outl_id, fecha,S_DIESEL*1000 from  PRICE_INTER where S_DIESEL>0 AND OUTL_ID>0")
            BD2.ConsultInsert("insert into PRICE(PRODUCT_ID,KC_ID,[DATE],PRICE) select 4, outl_id, fecha,REGULAR1*1000 from  PRICE_INTER where REGULAR1>0 AND OUTL_ID>0")
            BD2.ConsultInsert("insert into PRICE(PRODUCT_ID,KC_ID,[DATE],PRICE) select 5, outl_id, fecha,SUPER1*1000 from  PRICE_INTER where SUPER1>0 AND OUTL_ID>0")
            BD2.ConsultInsert("insert into PRICE(PRODUCT_ID,KC_ID,[DATE],PRICE) select 6, outl_id, fecha,DIESEL1*1000 from  PRICE_INTER where DIESEL1>0 AND OUTL_ID>0")
            BD2.ConsultInsert("insert into PRICE(PRODUCT_ID,KC_ID,[DATE],PRICE) select 6, outl_id, fecha,S_DIESEL1*1000 from  PRICE_INTER where S_DIESEL1>0 AND OUTL_ID>0")

            Dim laspreviousUpdate As DataTable
            ' Reads from BD, not BD2, the latest price per outlet and product already loaded
            ' there; ties on the latest date give several rows, and the loop below uses the first.
            laspreviousUpdate = BD.ConsultView("SELECT  KC_ID,PRODUCT_ID,date,PRICE  FROM ( select KC_ID, PRODUCT_ID, max( Date) as Date   from PRICE group by KC_ID,PRODUCT_ID  ) A INNER JOIN PRICE B Using (KC_ID, PRODUCT_ID, Date);")

            Dim allPriceData As DataTable
            ' Ordering by date means the first match for an outlet and product in the loop below
            ' is the earliest newly imported date.
            allPriceData = BD2.ConsultView("Select * FROM PRICE  order by KC_ID, PRODUCT_ID, Date ")

            Dim fillingPriceData As DataTable
            fillingPriceData = BD2.ConsultView("Select * FROM PRICE where 1= 0 ")

            Dim ValidOutl As DataTable
            ' Only outlets that received at least one new price are checked for gaps.
            ValidOutl = BD2.ConsultView("Select distinct outl_id from OUTL inner join PRICE On (PRICE.KC_ID= OUTL.OUTL_ID)")

            For j As Integer = 0 To ValidOutl.Rows.Count - 1
                Dim currValidOutl As Integer = ValidOutl.Rows(j).Item(0)

                ' Products 1 to 6 match the PRODUCT_ID values used by the inserts above.
                For product As Integer = 1 To 6
                    Dim currProductPreviousPrice As Double = 0
                    Dim currProductPreviousDate As Date

                    ' The filter is built by string concatenation from the integer outlet id and
                    ' product number, for example "KC_ID = 17 And Product_id=3".
                    Dim searchPreviusUpdate() As DataRow = laspreviousUpdate.Select("KC_ID = " & currValidOutl & " And Product_id=" & product)

                    If searchPreviusUpdate.Length > 0 Then
                        currProductPreviousPrice = searchPreviusUpdate(0)("price")
                        currProductPreviousDate = Convert.ToDateTime(searchPreviusUpdate(0)("Date").ToString)
                        If currProductPreviousDate < Today.AddYears(-1) Then
                            Dim warning As Integer = 0
                        End If
                    End If

                    Dim SearchDateallPriceData() As DataRow = allPriceData.Select("KC_ID = " & currValidOutl & " And Product_id=" & product)

                    ' Gap filling needs both a new price and an earlier positive price; with no
                    ' earlier record the price stays 0 and nothing is filled.
                    If SearchDateallPriceData.Length > 0 AndAlso currProductPreviousPrice > 0 Then
                        Dim LastDateGlobalTable As Date
                        ' An empty date on the earliest new row skips this product only; Continue
                        ' For moves on to the next product of the same outlet.
                        Dim LastDateGlobalTableStr As String = SearchDateallPriceData(0)("Date").ToString
                        If LastDateGlobalTableStr.Length = 0 Then
                            Continue For
                        Else
                            LastDateGlobalTable = Convert.ToDateTime(LastDateGlobalTableStr)
                        End If

                        ' daysDiff counts the whole days from the last loaded date to the first
                        ' new date, and it is zero or negative when the new data does not start
                        ' later.
                        Dim daysDiff As Integer = DateDiff(DateInterval.Day, currProductPreviousDate, LastDateGlobalTable)

                        Dim newdate As Date = currProductPreviousDate
                        Dim newdate_count As Integer = 0

                        ' One row is added for each day strictly between the two dates. For
                        ' example, with the last price on day 10 and new data from day 13,
                        ' daysDiff is 3, so days 11 and 12 get the previous price.
                        While daysDiff > 1
                            newdate_count = newdate_count + 1
                            Dim rowPriceRegular As DataRow = fillingPriceData.NewRow
                            rowPriceRegular("PRODUCT_ID") = product
                            rowPriceRegular("KC_ID") = currValidOutl
                            rowPriceRegular("PRICE") = currProductPreviousPrice
                            ' newdate never changes; newdate_count gives the offset, so the filled
                            ' days run forward from the last loaded date.
                            rowPriceRegular("Date") = newdate.AddDays(newdate_count)
                            fillingPriceData.Rows.Add(rowPriceRegular)

                            'subtract one day from de difference
                            daysDiff = daysDiff - 1
                        End While

                    End If


                Next


            Next


            'UPLOAD price comlete table

            strSQL = "Select * from PRICE WHERE 1=0"
            ' The fill rows go into the local PRICE table next to the imported rows, so the CSV
            ' export below includes both.
            strInsert = "INSERT INTO PRICE(PRODUCT_ID, KC_ID, PRICE, [DATE]) VALUES (@PRODUCT_ID, @KC_ID, @PRICE, @Date)"
            Dim price_inter_connection As New OleDbConnection(data_source)
            Dim price_inter_command = New OleDbDataAdapter(strSQL, price_inter_connection)
            price_inter_command.InsertCommand = New OleDbCommand(strInsert)

            'Defining Types and parameters
            price_inter_command.InsertCommand.Parameters.Add("@PRODUCT_ID", OleDbType.Integer, 24, "PRODUCT_ID")
            price_inter_command.InsertCommand.Parameters.Add("@KC_ID", OleDbType.Integer, 32, "KC_ID")
            price_inter_command.InsertCommand.Parameters.Add("@PRICE", OleDbType.Double, 32, "PRICE")
            price_inter_command.InsertCommand.Parameters.Add("@Date", OleDbType.Date, 24, "Date")

            price_inter_command.InsertCommand.Connection = price_inter_connection
            price_inter_command.InsertCommand.Connection.Open()

            ' Rows created with NewRow and Rows.Add are already in the Added state, so Update
            ' inserts every fill row without SetAdded.
            price_inter_command.Update(fillingPriceData)
            price_inter_command.InsertCommand.Connection.Close()

            'upload to DB with LOAD DATA
            conn = New OleDbConnection(data_source)
            conn.Open()
            Try
                ' File.Delete raises no error when the file does not exist; removing an old
                ' PRICE.csv matters because SELECT INTO cannot write over an existing file.
                System.IO.File.Delete(Directory.GetCurrentDirectory & "\PRICE.csv")
                ' The Jet text driver writes the whole local PRICE table to PRICE.csv with a
                ' header line, formatting dates as yyyy-mm-dd so the server can parse them.
                Dim cmd2 As New OleDbCommand("Select PRODUCT_ID,KC_ID,Format(Date, ""yyyy-mm-dd"")  As `Date`,PRICE,Approved_Price,Recommended_Price INTO [Text;HDR=YES;DATABASE=" & Directory.GetCurrentDirectory & "\].PRICE.csv FROM PRICE", conn)
                cmd2.ExecuteNonQuery()
            Finally
                conn.Close()
            End Try

            ' Backslashes are doubled because MySQL treats them as escapes inside string literals.
            ' IGNORE 1 LINES skips the header that HDR=YES wrote, the column list follows the CSV
            ' column order, and IGNORE skips rows that would duplicate an existing unique key
            ' instead of failing.
            BD.ConsultUpdate("LOAD DATA LOW_PRIORITY LOCAL INFILE '" & (Directory.GetCurrentDirectory() & "\").ToString().Replace("\", "\\") & "PRICE.csv' IGNORE INTO TABLE PRICE CHARACTER SET latin1 FIELDS TERMINATED BY ',' OPTIONALLY ENCLOSED BY '""' ESCAPED BY '""' LINES TERMINATED BY '\r\n' IGNORE 1 LINES (`PRODUCT_ID`, `KC_ID`, `DATE`, `PRICE`, `Approved_Price`, `Recommended_Price`)")


            MessageBox.Show("The import is complete!")
        Catch ex As Exception
            ' Any exception after the validation block, from the staging, the inserts, the export
            ' or the bulk load, is shown here with its message.
            MessageBox.Show("Import Failed, " & ex.Message)
        End Try
    End Sub


#End Region

End Class
End Namespace
