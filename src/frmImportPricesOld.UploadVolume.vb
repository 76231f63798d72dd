' Reads a station sales sheet from an Excel workbook, stages it in the Access table VOLUME_INTER,
' derives per-product volume, cost and price rows from it, and pushes those rows to another
' database through CSV files. NewUploadVolume runs the whole path in a fixed order. It reads the
' sheet, bulk inserts it, maps station codes to outlet ids through OUTL, rebuilds VOLUME, COST and
' PRICE2 with grouped inserts, exports each to a CSV in the current directory, and then loads
' those files with LOAD DATA statements. Each stage reads what the previous one wrote, so the
' steps cannot be reordered. An exception inside the main block ends the run with a message box.
Imports GalneNia.BD
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.IO
Imports Syncfusion.GridHelperClasses.Windows
Imports Syncfusion.Grouping.Windows
Imports GalneNia.AlvaVik
Imports Syncfusion.Windows.Forms


Namespace GalneNia
Partial Public Class frmImportPricesOld
    Inherits Syncfusion.Windows.Forms.MetroForm

    ''' <summary>
    ''' Works only through form controls and the two database helpers; the result is reported by
    ''' message box, not returned.
    ''' </summary>
    Sub NewUploadVolume()
        ' Workbook path, put as-is into the ACE connection string as its Data Source.
        Dim Fuente As String = TextBox2.Text
        Dim consulta_sql As String
        Dim Conn_String As String

        Dim Ds_SQL As New DataSet
        Dim MisDatos_SQL As OleDb.OleDbDataAdapter

        'Obtener los datos de origen
        consulta_sql = "SELECT * FROM [" + TextBox3.Text + "$]"
        ' With no HDR setting, ACE takes column names from the sheet's first row, and the insert
        ' parameters below look columns up by those names. The query above wraps the TextBox3 text
        ' as [name$], so a sheet called Data is read as [Data$].
        Conn_String = "Provider=Microsoft.ACE.OLEDB.12.0;" + _
                                  "Data Source=" + Fuente + ";" + _
                                  "Extended Properties=Excel 12.0;"
        ' Not opened here; Fill opens the connection itself and closes it afterwards.
        Dim cnn2 As OleDb.OleDbConnection = New OleDb.OleDbConnection(Conn_String)
        MisDatos_SQL = New OleDb.OleDbDataAdapter
        Dim comm As New OleDb.OleDbCommand
        comm.Connection = cnn2
        comm.CommandText = consulta_sql
        MisDatos_SQL.SelectCommand = comm


        Try

            ' The DataSet starts empty, so this table is Tables(0) below. Fill leaves its rows in
            ' the Unchanged state.
            MisDatos_SQL.Fill(Ds_SQL, "VOLUME_INTER")


            ' Clears the Access staging table, so the aggregations below see only this sheet's
            ' rows.
            BD2.ConsultDelete("VOLUME_INTER where 1=1")

            ' Relative path, so Pricing.mdb is looked up in the current directory, the same folder
            ' the CSV files are written to later.
            Dim Conn_String_access As String = "Provider=Microsoft.Jet.OLEDB.4.0;" +
            "Data Source=Pricing.mdb"
            ' Matches no rows; the adapter is used here only for its InsertCommand.
            Dim Query_Access = "SELECT * from VOLUME_INTER WHERE 1=0"
            ' OLE DB binds parameters by position, not by @name, so the order of the
            ' Parameters.Add calls below must follow this VALUES list.
            Dim Query_Access_Insert = "INSERT INTO VOLUME_INTER(Estacion_Cod, Estacion, Fecha, Categoria, Producto, Tipo_Producto, Cantidad, Monto, Costo, Precio) VALUES (@Estacion_Cod, @Estacion, @Fecha, @Categoria, @Producto, @Tipo_Producto, @Cantidad, @Monto, @Costo, @Precio)"

            Dim Conexion_local As OleDb.OleDbConnection = New OleDb.OleDbConnection(Conn_String_access)
            Dim my_da_adaptador_local As New OleDb.OleDbDataAdapter(Query_Access, Conexion_local)
            my_da_adaptador_local.InsertCommand = New OleDb.OleDbCommand(Query_Access_Insert)

            my_da_adaptador_local.InsertCommand.Parameters.Add("@Estacion_Cod", OleDb.OleDbType.VarChar, 50, "Estacion_Cod")
            my_da_adaptador_local.InsertCommand.Parameters.Add("@Estacion", OleDb.OleDbType.VarChar, 50, "Estacion")
            my_da_adaptador_local.InsertCommand.Parameters.Add("@Fecha", OleDb.OleDbType.Date, 50, "Fecha")
            my_da_adaptador_local.InsertCommand.Parameters.Add("@Categoria", OleDb.OleDbType.VarChar, 255, "Categoria")
            my_da_adaptador_local.InsertCommand.Parameters.Add("@Producto", OleDb.OleDbType.VarChar, 255, "Producto")
            ' The last argument is the DataTable source column. It matches the target name
            ' everywhere except here, where the sheet header "Tipo Producto" has a space.
            my_da_adaptador_local.InsertCommand.Parameters.Add("@Tipo_Producto", OleDb.OleDbType.VarChar, 255, "Tipo Producto")
            my_da_adaptador_local.InsertCommand.Parameters.Add("@Cantidad", OleDb.OleDbType.Double, 255, "Cantidad")
            my_da_adaptador_local.InsertCommand.Parameters.Add("@Monto", OleDb.OleDbType.Double, 255, "Monto")
            my_da_adaptador_local.InsertCommand.Parameters.Add("@Costo", OleDb.OleDbType.Double, 24, "Costo")
            my_da_adaptador_local.InsertCommand.Parameters.Add("@Precio", OleDb.OleDbType.Double, 24, "Precio")
            ' Opened before Update so that every insert shares one connection. Update leaves an
            ' already open connection open, which is why the Finally closes it.
            my_da_adaptador_local.InsertCommand.Connection = Conexion_local
            my_da_adaptador_local.InsertCommand.Connection.Open()
            Try


            ' Update skips Unchanged rows. Marking each row Added makes Update run InsertCommand
            ' once per sheet row; the call is late-bound through Object.
            For Each row As Object In Ds_SQL.Tables(0).Rows
                row.setAdded()
            Next

            ' Copies the DataSet table into the Access table of the same name.
            Dim affectedRows As Integer = my_da_adaptador_local.Update(Ds_SQL, "VOLUME_INTER")
            Finally
                my_da_adaptador_local.InsertCommand.Connection.Close()
            End Try



            Dim NO_FOUND As Integer
            ' Sets outl_id on staging rows whose Estacion_Cod equals OUTL.CLNT_OUTL_ID. Unmatched
            ' rows are left untouched, and every grouped insert below groups on that column.
            Dim consulta_local_access_pay As String = "update VOLUME_INTER inner join OUTL on (OUTL.CLNT_OUTL_ID=VOLUME_INTER.Estacion_Cod) set  VOLUME_INTER.outl_id= OUTL.outl_id"

            NO_FOUND = 0
            BD2.ConsultUpdate(consulta_local_access_pay, NO_FOUND)


            ' All three targets are emptied first, so at export time VOLUME, COST and PRICE2 hold
            ' only rows derived from this import.
            BD2.ConsultDelete("VOLUME where 1=1")
            BD2.ConsultDelete("COST where 1=1")
            BD2.ConsultDelete("PRICE2 where 1=1")


            ' IDs 1-3 are self service and 4-6 are full service. An empty or null Tipo_Producto
            ' counts as self. Grouping leaves out Tipo_Producto, so "Self" and "" rows are summed
            ' into one row for the same station and date. A summed Cantidad of 100 is stored as
            ' 378.54118.
            BD2.ConsultInsert("insert into VOLUME(PRODUCT_ID,EDS_ID,[DATE],VOLUME) select 1, OUTL_ID, Fecha,  sum(Cantidad)* 3.7854118 as Cant FROM VOLUME_INTER where Producto='Activa 91' and (Tipo_Producto like '%Self%' or Tipo_Producto like '' or Tipo_Producto is null) group by OUTL_ID, Fecha, Producto")

            BD2.ConsultInsert("insert into VOLUME(PRODUCT_ID,EDS_ID,[DATE],VOLUME) select 2, OUTL_ID, Fecha,  sum(Cantidad)* 3.7854118 as Cant FROM VOLUME_INTER where Producto='Activa 95' and  (Tipo_Producto like '%Self%' or Tipo_Producto like '' or Tipo_Producto is null) group by OUTL_ID, Fecha, Producto")

            BD2.ConsultInsert("insert into VOLUME(PRODUCT_ID,EDS_ID,[DATE],VOLUME) select 3, OUTL_ID, Fecha,  sum(Cantidad)* 3.7854118 as Cant FROM VOLUME_INTER where Producto='Diesel' and (Tipo_Producto like '%Self%' or Tipo_Producto like '' or Tipo_Producto is null) group by OUTL_ID, Fecha, Producto")

            ' Full service needs "Full" somewhere in Tipo_Producto, so empty and null types never
            ' match here. A type containing both Self and Full text lands in both ID ranges.
            BD2.ConsultInsert("insert into VOLUME(PRODUCT_ID,EDS_ID,[DATE],VOLUME) select 4, OUTL_ID, Fecha,  sum(Cantidad)* 3.7854118 as Cant FROM VOLUME_INTER where Producto='Activa 91' and Tipo_Producto like '%Full%' group by OUTL_ID, Fecha, Producto")

            BD2.ConsultInsert("insert into VOLUME(PRODUCT_ID,EDS_ID,[DATE],VOLUME) select 5, OUTL_ID, Fecha,  sum(Cantidad)* 3.7854118 as Cant FROM VOLUME_INTER where Producto='Activa 95' and Tipo_Producto like '%Full%' group by OUTL_ID, Fecha, Producto")

            BD2.ConsultInsert("insert into VOLUME(PRODUCT_ID,EDS_ID,[DATE],VOLUME) select 6, OUTL_ID, Fecha,  sum(Cantidad)* 3.7854118 as Cant FROM VOLUME_INTER where Producto='Diesel' and Tipo_Producto like '%Full%' group by OUTL_ID, Fecha, Producto")


            ' Unlike VOLUME, the COST inserts also group by Tipo_Producto. A station and date with
            ' both "Self" and empty rows therefore gets two cost rows with the same PRODUCT_ID.
            ' Each row takes the lowest Costo in its group times 1000, so a minimum of 0.85 gives
            ' 850.
            BD2.ConsultInsert("insert into COST(PRODUCT_ID,EDS_ID,[DATE],Cost_Before_Taxes) select 1, OUTL_ID, Fecha,  min(Costo)* 1000 as Cost FROM VOLUME_INTER where Producto='Activa 91' and (Tipo_Producto like '%Self%' or Tipo_Producto like '' or Tipo_Producto is null) group by OUTL_ID, Fecha, Producto,Tipo_Producto")

            BD2.ConsultInsert("insert into COST(PRODUCT_ID,EDS_ID,[DATE],Cost_Before_Taxes) select 2, OUTL_ID, Fecha,  min(Costo)* 1000 as Cost FROM VOLUME_INTER where Producto='Activa 95' and  (Tipo_Producto like '%Self%' or Tipo_Producto like '' or Tipo_Producto is null) group by OUTL_ID, Fecha, Producto,Tipo_Producto")

            BD2.ConsultInsert("insert into COST(PRODUCT_ID,EDS_ID,[DATE],Cost_Before_Taxes) select 3, OUTL_ID, Fecha,  min(Costo)* 1000 as Cost FROM VOLUME_INTER where Producto='Diesel' and (Tipo_Producto like '%Self%' or Tipo_Producto like '' or Tipo_Producto is null) group by OUTL_ID, Fecha, Producto,Tipo_Producto")

            BD2.ConsultInsert("insert into COST(PRODUCT_ID,EDS_ID,[DATE],Cost_Before_Taxes) select 4, OUTL_ID, Fecha,  min(Costo)* 1000 as Cost FROM VOLUME_INTER where Producto='Activa 91' and Tipo_Producto like '%Full%' group by OUTL_ID, Fecha, Producto,Tipo_Producto")

            BD2.ConsultInsert("insert into COST(PRODUCT_ID,EDS_ID,[DATE],Cost_Before_Taxes) select 5, OUTL_ID, Fecha,  min(Costo)* 1000 as Cost FROM VOLUME_INTER where Producto='Activa 95' and Tipo_Producto like '%Full%' group by OUTL_ID, Fecha, Producto,Tipo_Producto")

            BD2.ConsultInsert("insert into COST(PRODUCT_ID,EDS_ID,[DATE],Cost_Before_Taxes) select 6, OUTL_ID, Fecha,  min(Costo)* 1000 as Cost FROM VOLUME_INTER where Producto='Diesel' and Tipo_Producto like '%Full%' group by OUTL_ID, Fecha, Producto,Tipo_Producto")




            ' Only outlets that have no KC_ID in PRICE yet get staged, so stations already priced
            ' there get no new PRICE2 rows. PRICE takes the group's lowest PRECIO times 1000,
            ' using the same Tipo_Producto grouping as COST.
            BD2.ConsultInsert("insert into PRICE2(PRODUCT_ID,KC_ID,[DATE],PRICE) select 1, OUTL_ID, Fecha,  min(PRECIO)* 1000 as Cost FROM VOLUME_INTER where Producto='Activa 91' and (Tipo_Producto like '%Self%' or Tipo_Producto like '' or Tipo_Producto is null)  and OUTL_ID not in (select DISTINCT KC_ID from PRICE) group by OUTL_ID, Fecha, Producto,Tipo_Producto")

            BD2.ConsultInsert("insert into PRICE2(PRODUCT_ID,KC_ID,[DATE],PRICE) select 2, OUTL_ID, Fecha,  min(PRECIO)* 1000 as Cost FROM VOLUME_INTER where Producto='Activa 95' and  (Tipo_Producto like '%Self%' or Tipo_Producto like '' or Tipo_Producto is null)  and OUTL_ID not in (select DISTINCT KC_ID from PRICE) group by OUTL_ID, Fecha, Producto,Tipo_Producto")

            BD2.ConsultInsert("insert into PRICE2(PRODUCT_ID,KC_ID,[DATE],PRICE) select 3, OUTL_ID, Fecha,  min(PRECIO)* 1000 as Cost FROM VOLUME_INTER where Producto='Diesel' and (Tipo_Producto like '%Self%' or Tipo_Producto like '' or Tipo_Producto is null)  and OUTL_ID not in (select DISTINCT KC_ID from PRICE) group by OUTL_ID, Fecha, Producto,Tipo_Producto")

            BD2.ConsultInsert("insert into PRICE2(PRODUCT_ID,KC_ID,[DATE],PRICE) select 4, OUTL_ID, Fecha,  min(PRECIO)* 1000 as Cost FROM VOLUME_INTER where Producto='Activa 91' and Tipo_Producto like '%Full%'  and OUTL_ID not in (select DISTINCT KC_ID from PRICE) group by OUTL_ID, Fecha, Producto,Tipo_Producto")

            BD2.ConsultInsert("insert into PRICE2(PRODUCT_ID,KC_ID,[DATE],PRICE) select 5, OUTL_ID, Fecha,  min(PRECIO)* 1000 as Cost FROM VOLUME_INTER where Producto='Activa 95' and Tipo_Producto like '%Full%' and OUTL_ID not in (select DISTINCT KC_ID from PRICE)  group by OUTL_ID, Fecha, Producto,Tipo_Producto")

            BD2.ConsultInsert("insert into PRICE2(PRODUCT_ID,KC_ID,[DATE],PRICE) select 6, OUTL_ID, Fecha,  min(PRECIO)* 1000 as Cost FROM VOLUME_INTER where Producto='Diesel' and Tipo_Producto like '%Full%'  and OUTL_ID not in (select DISTINCT KC_ID from PRICE) group by OUTL_ID, Fecha, Producto,Tipo_Producto")


            'Vol

            Dim my_CON_BD As OleDb.OleDbConnection
            Dim cmd As OleDb.OleDbCommand

            ' Each export uses its own connection, and that connection is closed in its Finally
            ' even if the export throws.
            my_CON_BD = New OleDb.OleDbConnection(Conn_String_access)


            my_CON_BD.Open()
            Try


            ' SELECT INTO cannot create a table that already exists, so the old file is removed
            ' first. File.Delete does nothing when the file is absent.
            System.IO.File.Delete(Directory.GetCurrentDirectory() & "\VOLUME.csv")

            ' SELECT INTO with the Text driver writes the table as a comma-separated file with a
            ' header row (HDR=YES). In Access Format, "mm" means month, so the date becomes
            ' year-month-day text for the load step.
            cmd = New OleDb.OleDbCommand("Select PRODUCT_ID,EDS_ID,Format(Date, ""yyyy-mm-dd"")  As `Date`,VOLUME  " & _
        "INTO [Text;HDR=YES;DATABASE=" & System.IO.Directory.GetCurrentDirectory & "\]." & "VOLUME.csv" & " " & _
                                     "FROM VOLUME", my_CON_BD)
            cmd.ExecuteNonQuery()

            Finally
                my_CON_BD.Close()
            End Try


            'Cost

            my_CON_BD = New OleDb.OleDbConnection(Conn_String_access)


            my_CON_BD.Open()
            Try


            System.IO.File.Delete(Directory.GetCurrentDirectory() & "\COST.csv")

            ' Same export for COST, with Cost_Before_Taxes as the fourth column, matching the
            ' column list used when loading.
            cmd = New OleDb.OleDbCommand("Select PRODUCT_ID,EDS_ID,Format(Date, ""yyyy-mm-dd"")  As `Date`,Cost_Before_Taxes  " & _
        "INTO [Text;HDR=YES;DATABASE=" & System.IO.Directory.GetCurrentDirectory & "\]." & "COST.csv" & " " & _
                                     "FROM COST", my_CON_BD)
            cmd.ExecuteNonQuery()

            Finally
                my_CON_BD.Close()
            End Try


            ' PRICE.csv is built from PRICE2. Approved_Price and Recommended_Price are exported as
            ' PRICE2 holds them, since none of the inserts above fill them.
            my_CON_BD = New OleDb.OleDbConnection(Conn_String_access)


            my_CON_BD.Open()
            Try


            System.IO.File.Delete(Directory.GetCurrentDirectory() & "\PRICE.csv")


            cmd = New OleDb.OleDbCommand("Select PRODUCT_ID,KC_ID,Format(Date, ""yyyy-mm-dd"")  As `Date`,PRICE,Approved_Price,Recommended_Price " & _
        "INTO [Text;HDR=YES;DATABASE=" & System.IO.Directory.GetCurrentDirectory & "\]." & "PRICE.csv" & " " & _
                                     "FROM PRICE2", my_CON_BD)
            cmd.ExecuteNonQuery()

            Finally
                my_CON_BD.Close()
            End Try


            ' The folder path sits inside a quoted string, where backslash escapes, so each \ is
            ' doubled. IGNORE 1 LINES drops the header written by HDR=YES. IGNORE makes rows that
            ' duplicate an existing unique key get skipped instead of stopping the load. The
            ' column list follows the CSV column order.
            BD.ConsultUpdate("LOAD DATA LOW_PRIORITY LOCAL INFILE '" + (Directory.GetCurrentDirectory() & "\").ToString.Replace("\", "\\") & "PRICE.csv' IGNORE INTO TABLE PRICE CHARACTER SET latin1 FIELDS TERMINATED BY ',' OPTIONALLY ENCLOSED BY '""' ESCAPED BY '""' LINES TERMINATED BY '\r\n' IGNORE 1 LINES (`PRODUCT_ID`, `KC_ID`, `DATE`, `PRICE`, `Approved_Price`, `Recommended_Price`)")

            ' Each load reads only its own file. The loads start after all three exports have
            ' finished and their connections are closed.
            BD.ConsultUpdate("LOAD DATA LOW_PRIORITY LOCAL INFILE '" + (Directory.GetCurrentDirectory() & "\").ToString.Replace("\", "\\") & "VOLUME.csv' IGNORE INTO TABLE VOLUME CHARACTER SET latin1 FIELDS TERMINATED BY ',' OPTIONALLY ENCLOSED BY '""' ESCAPED BY '""' LINES TERMINATED BY '\r\n' IGNORE 1 LINES (`PRODUCT_ID`, `EDS_ID`, `DATE`, `Volume`)")
            BD.ConsultUpdate("LOAD DATA LOW_PRIORITY LOCAL INFILE '" + (Directory.GetCurrentDirectory() & "\").ToString.Replace("\", "\\") & "COST.csv' IGNORE INTO TABLE COST CHARACTER SET latin1 FIELDS TERMINATED BY ',' OPTIONALLY ENCLOSED BY '""' ESCAPED BY '""' LINES TERMINATED BY '\r\n' IGNORE 1 LINES (`PRODUCT_ID`, `EDS_ID`, `DATE`, `Cost_Before_Taxes`)")
            ' Loaded COST rows with no Total_Cost take Cost_Before_Taxes as their total; rows that
            ' already have one keep it.
            BD.ConsultUpdate("update COST set Total_Cost=Cost_Before_Taxes where Total_Cost is null")

            MessageBox.Show("The import is complete!")
        Catch ex As Exception
            ' Steps that finished before the exception are not undone, so staging tables, target
            ' tables and CSV files can reflect a partial import.
            MessageBox.Show("Import Failed, " + ex.Message)
        End Try
    End Sub

End Class
End Namespace
