' Reads one worksheet of station sales from an Excel workbook, turns it into per-outlet daily
' volume, cost and price rows, and sends those rows on through CSV files. The sheet is read into a
' DataSet and copied row by row into the VOLUME_INTER staging table of Pricing.mdb. Each row is
' then matched to an outlet by its code, and the rows are grouped into VOLUME, COST and PRICE2.
' Jet exports these to CSV files in the current directory, and LOAD DATA statements bring them
' into the second store. Each step reads what the step before it wrote, so the order must stay as
' it is. An unmatched outlet code stops the run before VOLUME, COST or PRICE2 are cleared.
Imports System.Data.OleDb
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports MySql.Data.MySqlClient
Imports System.IO
Imports Syncfusion.Windows.Forms
Imports Syncfusion.Windows.Forms.Tools
Imports System.Data.SqlClient
Namespace GalneNia
Partial Public Class frmImportPricesPanama
    Inherits Syncfusion.Windows.Forms.MetroForm

    ''' <summary>
    ''' file is the workbook path and sheet is the worksheet name. Nothing is returned; success or
    ''' failure is reported only through message boxes.
    ''' </summary>
    Public Sub NewUploadVolume(ByVal file As String, ByVal sheet As String)

        Dim PathFile As String = file
        Dim St As String
        Dim dtExcel As New DataSet
        ' The ACE provider with Excel 12.0 takes the first row as headers by default, so the
        ' sheet's header texts become the DataTable column names that the insert parameters below
        ' map to.
        St = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & PathFile & ";Extended Properties=Excel 12.0;"
        Try
        Dim SqlConnectionObj As New OleDbConnection(St)
        Dim MyCommand As New OleDbDataAdapter
        Dim SqlCommandObj As New OleDbCommand
        SqlCommandObj.Connection = SqlConnectionObj
        ' Removing ']' keeps the sheet name from closing the bracketed name early, and the '$'
        ' suffix makes the query address the whole worksheet.
        SqlCommandObj.CommandText = "SELECT * FROM [" + sheet.Replace("]", "") + "$]"
        MyCommand.SelectCommand = SqlCommandObj


            ' Fill opens and closes the Excel connection itself. The table is named VOLUME_INTER
            ' so that Update can address it by the same name later.
            MyCommand.Fill(dtExcel, "VOLUME_INTER")

            ' Staging is emptied before the outlet check, so a rejected run still leaves staging
            ' holding only this workbook's rows.
            BD2.ConsultDelete("VOLUME_INTER where 1=1")
            ' The relative Data Source resolves against the current directory, which is the same
            ' folder the CSV files are written to and loaded from.
            Dim provider As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=Pricing.mdb"

            ' The select statement does not fetch any records.
            Dim select_sql As String = "SELECT * from VOLUME_INTER WHERE 1=0"
            ' OLE DB binds these placeholders by position, so the order of the Parameters.Add
            ' calls below must match this VALUES list.
            Dim Insert_sql As String = "INSERT INTO VOLUME_INTER(Estacion_Cod, Estacion, Fecha, Categoria, Producto, Tipo_Producto, Cantidad, Monto, Costo, Precio) VALUES (@Estacion_Cod, @Estacion, @Fecha, @Categoria, @Producto, @Tipo_Producto, @Cantidad, @Monto, @Costo, @Precio)"

            ' Create the data adapter with its insert command.
            Dim conn As New OleDb.OleDbConnection(provider)
            Dim data_adapter As New OleDb.OleDbDataAdapter(select_sql, conn)
            ' Only an InsertCommand is set, which is enough because every row is marked Added
            ' before Update runs.
            data_adapter.InsertCommand = New OleDb.OleDbCommand(Insert_sql)

            ' Include the insert parameters.
            data_adapter.InsertCommand.Parameters.Add("@Estacion_Cod",
                OleDb.OleDbType.VarChar, 50, "Estacion_Cod")
            data_adapter.InsertCommand.Parameters.Add("@Estacion",
                OleDb.OleDbType.VarChar, 50, "Estacion")
            data_adapter.InsertCommand.Parameters.Add("@Fecha",
                OleDb.OleDbType.Date, 50, "Fecha")
            data_adapter.InsertCommand.Parameters.Add("@Categoria",
                OleDb.OleDbType.VarChar, 255, "Categoria")
            data_adapter.InsertCommand.Parameters.Add("@Producto",
                OleDb.OleDbType.VarChar, 255, "Producto")
            ' SourceColumn names the DataTable column, so this parameter expects a sheet header
            ' written with a space, "Tipo Producto".
            data_adapter.InsertCommand.Parameters.Add("@Tipo_Producto",
                OleDb.OleDbType.VarChar, 255, "Tipo Producto")
            data_adapter.InsertCommand.Parameters.Add("@Cantidad",
                OleDb.OleDbType.Double, 255, "Cantidad")
            data_adapter.InsertCommand.Parameters.Add("@Monto",
                OleDb.OleDbType.Double, 255, "Monto")
            data_adapter.InsertCommand.Parameters.Add("@Costo",
                OleDb.OleDbType.Double, 24, "Costo")
            data_adapter.InsertCommand.Parameters.Add("@Precio",
                OleDb.OleDbType.Double, 24, "Precio")

            data_adapter.InsertCommand.Connection = conn
            ' Update reuses a connection that is already open and leaves it open, so the Finally
            ' block is what closes it, even when an insert throws.
            data_adapter.InsertCommand.Connection.Open()
            Try

            ' Setting the row state after filling the rows is a weird thing to do but it works
            For Each row In dtExcel.Tables(0).Rows
                ' Fill leaves the rows Unchanged, and SetAdded accepts only Unchanged rows.
                ' Marking each row Added makes Update send one INSERT per sheet row.
                row.setAdded()
            Next

            ' If any insert fails, Update throws. The connection is closed in Finally and the
            ' outer Catch reports the error.
            Dim rows_added As Integer =
                data_adapter.Update(dtExcel, "VOLUME_INTER")
            Finally
            data_adapter.InsertCommand.Connection.Close()
            End Try

            ' Copies outl_id from OUTL wherever Estacion_Cod equals OUTL.CLNT_OUTL_ID. For
            ' example, code A12 matching an OUTL row with outl_id 7 gets 7. Rows with no match are
            ' left unchanged.
            Dim sql As String = "update VOLUME_INTER inner join OUTL on (OUTL.CLNT_OUTL_ID=VOLUME_INTER.Estacion_Cod) set  VOLUME_INTER.outl_id= OUTL.outl_id"
            Dim update As Integer = 0
            BD2.ConsultUpdate(sql, update)

            ' Blank codes are excluded, and `<> ''` is also false for Null, so rows with no code
            ' never block the import. Only the first unmatched station is named in the message.
            Dim dtTable As DataTable = BD2.ConsultView("select distinct Estacion_Cod,Estacion from  VOLUME_INTER where outl_id=0 and Estacion_Cod <> ''")
            If dtTable.Rows.Count > 0 Then
                MsgBox("ERROR, WON'T UPLOAD! There is a Oulet mismatch, please review the code of " & dtTable.Rows(0).Item(0) & " - " & dtTable.Rows(0).Item(1))

                ' Leaving here keeps VOLUME, COST and PRICE2 as they were, while staging still
                ' holds the imported rows.
                Exit Sub
            End If
            ' These three tables are rebuilt from this workbook alone, so clearing them must come
            ' after the outlet check and before the inserts.
            BD2.ConsultDelete("VOLUME where 1=1")
            BD2.ConsultDelete("COST where 1=1")
            BD2.ConsultDelete("PRICE2 where 1=1")

            ' Products 1-3 are Self rows or rows with an empty type, and 4-6 are Full rows. LIKE
            ' '' matches only an empty string, so a Null type is asked for on its own. 3.7854118
            ' converts US gallons to litres, so 100 gallons becomes 378.54118. Because Tipo_Producto
            ' is in the GROUP BY, each distinct type text gives its own row for the same outlet, day
            ' and product.
            BD2.ConsultInsert("insert into VOLUME(PRODUCT_ID,EDS_ID,[DATE],VOLUME) select 1, OUTL_ID, Fecha,  sum(Cantidad)* 3.7854118 as Cant FROM VOLUME_INTER where Producto='Activa 91' and (Tipo_Producto like '%Self%' or Tipo_Producto like '' or Tipo_Producto is null) group by OUTL_ID, Fecha, Producto,Tipo_Producto")
            BD2.ConsultInsert("insert into VOLUME(PRODUCT_ID,EDS_ID,[DATE],VOLUME) select 2, OUTL_ID, Fecha,  sum(Cantidad)* 3.7854118 as Cant FROM VOLUME_INTER where Producto='Activa 95' and  (Tipo_Producto like '%Self%' or Tipo_Producto like '' or Tipo_Producto is null) group by OUTL_ID, Fecha, Producto,Tipo_Producto")
            BD2.ConsultInsert("insert into VOLUME(PRODUCT_ID,EDS_ID,[DATE],VOLUME) select 3, OUTL_ID, Fecha,  sum(Cantidad)* 3.7854118 as Cant FROM VOLUME_INTER where Producto='Diesel' and (Tipo_Producto like '%Self%' or Tipo_Producto like '' or Tipo_Producto is null) group by OUTL_ID, Fecha, Producto,Tipo_Producto")
            ' A type text that contains both Self and Full would be counted in product 1-3 and
            ' also in 4-6.
            BD2.ConsultInsert("insert into VOLUME(PRODUCT_ID,EDS_ID,[DATE],VOLUME) select 4, OUTL_ID, Fecha,  sum(Cantidad)* 3.7854118 as Cant FROM VOLUME_INTER where Producto='Activa 91' and Tipo_Producto like '%Full%' group by OUTL_ID, Fecha, Producto,Tipo_Producto")
            BD2.ConsultInsert("insert into VOLUME(PRODUCT_ID,EDS_ID,[DATE],VOLUME) select 5, OUTL_ID, Fecha,  sum(Cantidad)* 3.7854118 as Cant FROM VOLUME_INTER where Producto='Activa 95' and Tipo_Producto like '%Full%' group by OUTL_ID, Fecha, Producto,Tipo_Producto")
            BD2.ConsultInsert("insert into VOLUME(PRODUCT_ID,EDS_ID,[DATE],VOLUME) select 6, OUTL_ID, Fecha,  sum(Cantidad)* 3.7854118 as Cant FROM VOLUME_INTER where Producto='Diesel' and Tipo_Producto like '%Full%' group by OUTL_ID, Fecha, Producto,Tipo_Producto")

            ' Cost takes the smallest Costo in the group rather than a sum, scaled by 1000. For
            ' example, rows costing 0.75 and 0.80 give 750.
            BD2.ConsultInsert("insert into COST(PRODUCT_ID,EDS_ID,[DATE],Cost_Before_Taxes) select 1, OUTL_ID, Fecha,  min(Costo)* 1000 as Cost FROM VOLUME_INTER where Producto='Activa 91' and (Tipo_Producto like '%Self%' or Tipo_Producto like '' or Tipo_Producto is null) group by OUTL_ID, Fecha, Producto,Tipo_Producto")
            BD2.ConsultInsert("insert into COST(PRODUCT_ID,EDS_ID,[DATE],Cost_Before_Taxes) select 2, OUTL_ID, Fecha,  min(Costo)* 1000 as Cost FROM VOLUME_INTER where Producto='Activa 95' and  (Tipo_Producto like '%Self%' or Tipo_Producto like '' or Tipo_Producto is null) group by OUTL_ID, Fecha, Producto,Tipo_Producto")
            BD2.ConsultInsert("insert into COST(PRODUCT_ID,EDS_ID,[DATE],Cost_Before_Taxes) select 3, OUTL_ID, Fecha,  min(Costo)* 1000 as Cost FROM VOLUME_INTER where Producto='Diesel' and (Tipo_Producto like '%Self%' or Tipo_Producto like '' or Tipo_Producto is null) group by OUTL_ID, Fecha, Producto,Tipo_Producto")
            BD2.ConsultInsert("insert into COST(PRODUCT_ID,EDS_ID,[DATE],Cost_Before_Taxes) select 4, OUTL_ID, Fecha,  min(Costo)* 1000 as Cost FROM VOLUME_INTER where Producto='Activa 91' and Tipo_Producto like '%Full%' group by OUTL_ID, Fecha, Producto,Tipo_Producto")
            BD2.ConsultInsert("insert into COST(PRODUCT_ID,EDS_ID,[DATE],Cost_Before_Taxes) select 5, OUTL_ID, Fecha,  min(Costo)* 1000 as Cost FROM VOLUME_INTER where Producto='Activa 95' and Tipo_Producto like '%Full%' group by OUTL_ID, Fecha, Producto,Tipo_Producto")
            BD2.ConsultInsert("insert into COST(PRODUCT_ID,EDS_ID,[DATE],Cost_Before_Taxes) select 6, OUTL_ID, Fecha,  min(Costo)* 1000 as Cost FROM VOLUME_INTER where Producto='Diesel' and Tipo_Producto like '%Full%' group by OUTL_ID, Fecha, Producto,Tipo_Producto")

            ' Prices are added only for outlets whose OUTL_ID does not already appear as a KC_ID
            ' in PRICE, so outlets that already have prices get none from this sheet.
            BD2.ConsultInsert("insert into PRICE2(PRODUCT_ID,KC_ID,[DATE],PRICE) select 1, OUTL_ID, Fecha,  min(PRECIO)* 1000 as Cost FROM VOLUME_INTER where Producto='Activa 91' and (Tipo_Producto like '%Self%' or Tipo_Producto like '' or Tipo_Producto is null)  and OUTL_ID not in (select DISTINCT KC_ID from PRICE) group by OUTL_ID, Fecha, Producto,Tipo_Producto")
            BD2.ConsultInsert("insert into PRICE2(PRODUCT_ID,KC_ID,[DATE],PRICE) select 2, OUTL_ID, Fecha,  min(PRECIO)* 1000 as Cost FROM VOLUME_INTER where Producto='Activa 95' and  (Tipo_Producto like '%Self%' or Tipo_Producto like '' or Tipo_Producto is null)  and OUTL_ID not in (select DISTINCT KC_ID from PRICE) group by OUTL_ID, Fecha, Producto,Tipo_Producto")
            BD2.ConsultInsert("insert into PRICE2(PRODUCT_ID,KC_ID,[DATE],PRICE) select 3, OUTL_ID, Fecha,  min(PRECIO)* 1000 as Cost FROM VOLUME_INTER where Producto='Diesel' and (Tipo_Producto like '%Self%' or Tipo_Producto like '' or Tipo_Producto is null)  and OUTL_ID not in (select DISTINCT KC_ID from PRICE) group by OUTL_ID, Fecha, Producto,Tipo_Producto")
            BD2.ConsultInsert("insert into PRICE2(PRODUCT_ID,KC_ID,[DATE],PRICE) select 4, OUTL_ID, Fecha,  min(PRECIO)* 1000 as Cost FROM VOLUME_INTER where Producto='Activa 91' and Tipo_Producto like '%Full%'  and OUTL_ID not in (select DISTINCT KC_ID from PRICE) group by OUTL_ID, Fecha, Producto,Tipo_Producto")
            BD2.ConsultInsert("insert into PRICE2(PRODUCT_ID,KC_ID,[DATE],PRICE) select 5, OUTL_ID, Fecha,  min(PRECIO)* 1000 as Cost FROM VOLUME_INTER where Producto='Activa 95' and Tipo_Producto like '%Full%' and OUTL_ID not in (select DISTINCT KC_ID from PRICE)  group by OUTL_ID, Fecha, Producto,Tipo_Producto")
            BD2.ConsultInsert("insert into PRICE2(PRODUCT_ID,KC_ID,[DATE],PRICE) select 6, OUTL_ID, Fecha,  min(PRECIO)* 1000 as Cost FROM VOLUME_INTER where Producto='Diesel' and Tipo_Producto like '%Full%'  and OUTL_ID not in (select DISTINCT KC_ID from PRICE) group by OUTL_ID, Fecha, Producto,Tipo_Producto")


            ' Exporting to CSV
            Try
            ' Each export gets its own connection. The Jet Text ISAM SELECT INTO writes a CSV file
            ' with a header row, and deleting the old file first keeps the INTO target from
            ' already existing.
            conn = New OleDbConnection(provider)
            conn.Open()
            IO.File.Delete(IO.Directory.GetCurrentDirectory() & "\VOLUME.csv")
            ' In the Access Format function "mm" means month, so dates are written as
            ' year-month-day text for the loader.
            Dim SQLVOLUME As New OleDbCommand("Select PRODUCT_ID,EDS_ID,Format(Date, ""yyyy-mm-dd"")  As `Date`,VOLUME  INTO [Text;HDR=YES;DATABASE=" & IO.Directory.GetCurrentDirectory() & "\].VOLUME.csv FROM VOLUME", conn)
            SQLVOLUME.ExecuteNonQuery()

            conn.Close()
            conn = New OleDbConnection(provider)
            conn.Open()
            IO.File.Delete(IO.Directory.GetCurrentDirectory() & "\COST.csv")
            Dim SQLCOST As New OleDbCommand("Select PRODUCT_ID,EDS_ID,Format(Date, ""yyyy-mm-dd"")  As `Date`,Cost_Before_Taxes  INTO [Text;HDR=YES;DATABASE=" & IO.Directory.GetCurrentDirectory() & "\].COST.csv FROM COST", conn)
            SQLCOST.ExecuteNonQuery()

            conn.Close()
            conn = New OleDbConnection(provider)
            conn.Open()
            IO.File.Delete(IO.Directory.GetCurrentDirectory() & "\PRICE.csv")

            ' Approved_Price and Recommended_Price are exported even though the inserts above do
            ' not fill them. The file is named PRICE.csv to match the LOAD DATA into PRICE.
            Dim SQLPRICE2 As New OleDbCommand("Select PRODUCT_ID,KC_ID,Format(Date, ""yyyy-mm-dd"")  As `Date`,PRICE,Approved_Price,Recommended_Price INTO [Text;HDR=YES;DATABASE=" & IO.Directory.GetCurrentDirectory() & "\].PRICE.csv FROM PRICE2", conn)
            SQLPRICE2.ExecuteNonQuery()

            Finally
            conn.Close()
            End Try
            ' Backslashes and single quotes in the folder path are doubled because the path sits
            ' inside a quoted string literal; for example, C:\App\ becomes C:\\App\\. IGNORE skips
            ' rows that clash on a unique key, IGNORE 1 LINES drops the Jet header row, and the
            ' column list follows the CSV column order.
            BD.ConsultUpdate("LOAD DATA LOW_PRIORITY LOCAL INFILE '" + (IO.Directory.GetCurrentDirectory() & "\").ToString.Replace("\", "\\").Replace("'", "''") + "PRICE.csv" + "' IGNORE INTO TABLE PRICE CHARACTER SET latin1 FIELDS TERMINATED BY ',' OPTIONALLY ENCLOSED BY '""' ESCAPED BY '""' LINES TERMINATED BY '\r\n' IGNORE 1 LINES (`PRODUCT_ID`, `KC_ID`, `DATE`, `PRICE`, `Approved_Price`, `Recommended_Price`)")
            BD.ConsultUpdate("LOAD DATA LOW_PRIORITY LOCAL INFILE '" + (IO.Directory.GetCurrentDirectory() & "\").ToString.Replace("\", "\\").Replace("'", "''") + "VOLUME.csv" + "' IGNORE INTO TABLE VOLUME CHARACTER SET latin1 FIELDS TERMINATED BY ',' OPTIONALLY ENCLOSED BY '""' ESCAPED BY '""' LINES TERMINATED BY '\r\n' IGNORE 1 LINES (`PRODUCT_ID`, `EDS_ID`, `DATE`, `Volume`)")
            BD.ConsultUpdate("LOAD DATA LOW_PRIORITY LOCAL INFILE '" + (IO.Directory.GetCurrentDirectory() & "\").ToString.Replace("\", "\\").Replace("'", "''") + "COST.csv" + "' IGNORE INTO TABLE COST CHARACTER SET latin1 FIELDS TERMINATED BY ',' OPTIONALLY ENCLOSED BY '""' ESCAPED BY '""' LINES TERMINATED BY '\r\n' IGNORE 1 LINES (`PRODUCT_ID`, `EDS_ID`, `DATE`, `Cost_Before_Taxes`)")
            ' Only loaded cost rows that have no Total_Cost take the before-tax value (750 gives
            ' 750); rows that already have one keep it.
            BD.ConsultUpdate("update COST set Total_Cost=Cost_Before_Taxes where Total_Cost is null")

            ' Runs only after all three loads have completed.
            updateSavedForcasted()
            MessageBox.Show("The import is complete!")
        Catch ex As Exception
            ' Steps that finished before the exception stay done. For example, tables that were
            ' already cleared stay cleared.
            MessageBox.Show("Import Failed, " + ex.Message)
            Exit Sub
        End Try

    End Sub
End Class
End Namespace
