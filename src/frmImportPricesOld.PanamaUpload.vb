' Reads one worksheet of an Excel workbook through Office interop, turns each data row into up to
' six price records, and writes them into the MySQL PRICE table. panamaSUbir checks the file path
' and sheet name text boxes and borrows an empty PRICE schema as an in-memory DataTable. It then
' walks the sheet row by row, adding one DataTable row for each price cell it finds and widening
' the fromDTP/ToDTP range. Excel is closed and its COM objects released before the database step,
' which pushes the collected rows through a data adapter whose insert command is a REPLACE. The
' upload also runs after the Excel reading stops on an exception, so a partial table can still be
' written.
Imports Microsoft.Office.Interop
Imports MySql.Data.MySqlClient
Imports System.IO
Imports Syncfusion.Windows.Forms
Namespace GalneNia
Partial Public Class frmImportPricesOld
    Inherits Syncfusion.Windows.Forms.MetroForm
    
    ''' <summary>
    ''' Needs TextBox2 to hold the workbook path and TextBox3 the sheet name; if either is empty,
    ''' the method shows a message and returns before Excel is started.
    ''' </summary>
    Sub panamaSUbir()
        If TextBox2.Text.Length = 0 Then
            MsgBox("Please choose the excel file first")
            Exit Sub
        End If
        If TextBox3.Text.Length = 0 Then
            MsgBox("Please choose the sheet name to work with")
            Exit Sub
        End If

        ' LIMIT 0 returns no rows but gives the table its column schema, so the Item(0) to Item(3)
        ' assignments below map to KC_ID, DATE, PRODUCT_ID and PRICE in that order.
        Dim dTEsheet As DataTable = BD.QueryView("select KC_ID,DATE,PRODUCT_ID,PRICE from PRICE LIMIT 0 ")
        Dim xlApp As Excel.Application = Nothing
        Dim xlWorkbook As Excel.Workbook = Nothing
        Try
            xlApp = New Excel.Application
            xlWorkbook = xlApp.Workbooks.Open(TextBox2.Text)
            '---
            Dim xlWorksheet As Excel.Worksheet
            ' Looking up a sheet name that is not in the workbook throws here; Excel is shut down
            ' and the method returns, so nothing is uploaded in that case.
            Try
                xlWorksheet = xlWorkbook.Worksheets(TextBox3.Text)
            Catch ex As Exception
                xlWorkbook.Close(False)
                System.Runtime.InteropServices.Marshal.ReleaseComObject(xlWorkbook)
                xlApp.Quit()
                Runtime.InteropServices.Marshal.ReleaseComObject(xlApp)
                MsgBox("no existe esa hoja")
                Exit Sub
            End Try
            ''modificado (CHECK STAGING)
            Dim col As Integer = 2 ''inicia en la columna 2. el 1 es A ,,,
            ' Scans row 3 rightward from column B for the header cell "COD SPDS", and col becomes
            ' the anchor for every column used below; an empty cell met before the header makes
            ' ToString throw, which ends in the outer Catch.
            Do While xlWorksheet.Cells(3, col).Value.ToString <> "COD SPDS" ''''Buscar la linea donde empieza la data
                col = col + 1
            Loop
            ' Skips at most two blank cells in the anchor column, so data may start on row 4, 5 or
            ' 6; if row 6 is blank too, the row loop never runs.
            Dim fila As Integer = 4 ''se inicia con 4 , asumiendo que que por estandar hay dos encabezados en la data
            If Convert.ToString(xlWorksheet.Cells(fila, col).Value) = "" Then ''loque busco aqui es un void Matrix
                fila = fila + 1
            End If
            If Convert.ToString(xlWorksheet.Cells(fila, col).Value) = "" Then
                fila = fila + 1
            End If
            Dim fipJumpcode As String = xlWorksheet.Cells(fila, col).value
            ' Rows are read until the first empty cell in the anchor column, and a gap ends the
            ' import even if rows follow it.
            Do Until String.IsNullOrEmpty(fipJumpcode)
                Dim DataInfo As DataRow
                Try
                    ' Column 25 supplies the KC_ID value; a row where NZ of that value gives 0
                    ' produces no records at all.
                    If NZ(xlWorksheet.Cells(fila, 25).Value, 0) <> 0 Then '' si tengo codigo del producto
                        ' Columns are found by subtracting col from fixed numbers; with col = 3
                        ' the date is in column 8, super in 10, regular in 11, DSL in 12 or 13,
                        ' super compressor in 15, regular compressor in 16 and DSL compressor in
                        ' 17 or 18. Only the super record requires a non-empty date cell.
                        If Convert.ToString(xlWorksheet.Cells(fila, 11 - col).Value) <> "" Then 'fip Date
                            DataInfo = dTEsheet.NewRow
                            DataInfo.Item(0) = xlWorksheet.Cells(fila, 25).Value
                            If DataInfo.Item(0) = 435 Then
                                Dim x As Integer = 0
                            End If
                            ' Widens the picker range to include this date; for example, if
                            ' fromDTP shows 1 March and the cell holds 25 February, fromDTP moves
                            ' back to 25 February.
                            If IsDate(xlWorksheet.Cells(fila, 11 - col).Value) Then
                                If xlWorksheet.Cells(fila, 11 - col).Value < fromDTP.Value Then
                                    fromDTP.Value = xlWorksheet.Cells(fila, 11 - col).Value
                                End If
                                If xlWorksheet.Cells(fila, 11 - col).Value > ToDTP.Value Then
                                    ToDTP.Value = xlWorksheet.Cells(fila, 11 - col).Value
                                End If
                                DataInfo.Item(1) = xlWorksheet.Cells(fila, 11 - col).Value
                            End If
                            If Convert.ToString(xlWorksheet.Cells(fila, 13 - col).Value) <> "" Then 'fip SUper
                                DataInfo.Item(2) = 2
                                If IsNumeric(xlWorksheet.Cells(fila, 13 - col).Value.ToString) Then
                                    ' The price text is multiplied by 1000 and stored as an
                                    ' Integer, so 3.459 becomes 3459. A non-numeric price shows
                                    ' the row number and is stored as 0, and the record is still
                                    ' added.
                                    Dim newp As Integer = xlWorksheet.Cells(fila, 13 - col).Value.ToString * 1000
                                    DataInfo.Item(3) = newp
                                Else
                                    MsgBox("Error con precio super Aut en fila " & fila)
                                    DataInfo.Item(3) = 0
                                End If
                                ' The row is added only once PRODUCT_ID holds a value, and
                                ' DataInfo is cleared so the next product block starts with a
                                ' fresh row.
                                If NZ(DataInfo.Item(2), 0) <> 0 Then
                                    dTEsheet.Rows.Add(DataInfo)
                                    DataInfo = Nothing
                                End If
                            End If
                        End If

                        ' Regular price record, PRODUCT_ID 1; it is built whatever the date cell
                        ' holds, and DATE stays null when that cell is not a date.
                        If Convert.ToString(xlWorksheet.Cells(fila, 14 - col).Value) <> "" Then 'fip Regular Aut
                            DataInfo = dTEsheet.NewRow
                            DataInfo.Item(0) = xlWorksheet.Cells(fila, 25).Value
                            If IsDate(xlWorksheet.Cells(fila, 11 - col).Value) Then
                                DataInfo.Item(1) = xlWorksheet.Cells(fila, 11 - col).Value
                            Else

                            End If
                            If Convert.ToString(xlWorksheet.Cells(fila, 14 - col).Value) <> "" Then DataInfo.Item(2) = 1 'regular aut
                            If IsNumeric(xlWorksheet.Cells(fila, 14 - col).Value.ToString) Then
                                Dim newp As Integer = xlWorksheet.Cells(fila, 14 - col).Value.ToString * 1000
                                DataInfo.Item(3) = newp
                            Else
                                MsgBox("Error con precio Regular aut en fila " & fila)
                                DataInfo.Item(3) = 0
                            End If
                            If NZ(DataInfo.Item(2), 0) <> 0 Then
                                dTEsheet.Rows.Add(DataInfo)
                                DataInfo = Nothing
                            End If
                        End If
                        ' DSL record, PRODUCT_ID 3, built when either of two adjacent columns
                        ' holds a value.
                        If Convert.ToString(xlWorksheet.Cells(fila, 15 - col).Value) <> "" Or Convert.ToString(xlWorksheet.Cells(fila, 16 - col).Value) <> "" Then 'fip super DSL
                            DataInfo = dTEsheet.NewRow
                            DataInfo.Item(0) = xlWorksheet.Cells(fila, 25).Value
                            If IsDate(xlWorksheet.Cells(fila, 11 - col).Value) Then
                                DataInfo.Item(1) = xlWorksheet.Cells(fila, 11 - col).Value
                            Else

                            End If
                            If Convert.ToString(xlWorksheet.Cells(fila, 15 - col).Value) <> "" Or Convert.ToString(xlWorksheet.Cells(fila, 16 - col).Value) <> "" Then DataInfo.Item(2) = 3 'superD
                            Dim colum As Integer
                            ' The first non-empty of the two columns wins; with col = 3, if column
                            ' 12 is blank and column 13 holds 3.1, colum is 13 and the price
                            ' becomes 3100.
                            If Convert.ToString(xlWorksheet.Cells(fila, 15 - col).Value) <> "" Then
                                colum = 15 - col
                            Else
                                colum = 16 - col
                            End If

                            If IsNumeric(xlWorksheet.Cells(fila, colum).Value.ToString) Then
                                Dim newp As Integer = xlWorksheet.Cells(fila, colum).Value.ToString * 1000
                                DataInfo.Item(3) = newp
                            Else
                                MsgBox("Error con precio dsl en fila " & fila)
                                DataInfo.Item(3) = 0
                            End If
                            If NZ(DataInfo.Item(2), 0) <> 0 Then
                                dTEsheet.Rows.Add(DataInfo)
                                DataInfo = Nothing
                            End If
                        End If
                        ' Super compressor record, PRODUCT_ID 5, read from one column.
                        If Convert.ToString(xlWorksheet.Cells(fila, 18 - col).Value) <> "" Then 'fip super compresor 
                            DataInfo = dTEsheet.NewRow
                            DataInfo.Item(0) = xlWorksheet.Cells(fila, 25).Value
                            If IsDate(xlWorksheet.Cells(fila, 11 - col).Value) Then
                                DataInfo.Item(1) = xlWorksheet.Cells(fila, 11 - col).Value
                            Else

                            End If
                            If Convert.ToString(xlWorksheet.Cells(fila, 18 - col).Value) <> "" Then DataInfo.Item(2) = 5 'superCOMPREXSO
                            If IsNumeric(xlWorksheet.Cells(fila, 18 - col).Value.ToString) Then
                                Dim newp As Integer = xlWorksheet.Cells(fila, 18 - col).Value.ToString * 1000
                                DataInfo.Item(3) = newp
                            Else
                                MsgBox("Error con precio super comp. en fila " & fila)
                                DataInfo.Item(3) = 0
                            End If
                            If NZ(DataInfo.Item(2), 0) <> 0 Then
                                dTEsheet.Rows.Add(DataInfo)
                                DataInfo = Nothing
                            End If
                        End If
                        ' Regular compressor record, PRODUCT_ID 4, read from one column.
                        If Convert.ToString(xlWorksheet.Cells(fila, 19 - col).Value) <> "" Then 'fip Regular compresor
                            DataInfo = dTEsheet.NewRow
                            DataInfo.Item(0) = xlWorksheet.Cells(fila, 25).Value
                            If IsDate(xlWorksheet.Cells(fila, 11 - col).Value) Then
                                DataInfo.Item(1) = xlWorksheet.Cells(fila, 11 - col).Value
                            Else

                            End If
                            If Convert.ToString(xlWorksheet.Cells(fila, 19 - col).Value) <> "" Then DataInfo.Item(2) = 4 'regular Compressor
                            If IsNumeric(xlWorksheet.Cells(fila, 19 - col).Value.ToString) Then
                                Dim newp As Integer = xlWorksheet.Cells(fila, 19 - col).Value.ToString * 1000
                                DataInfo.Item(3) = newp
                            Else
                                MsgBox("Error con precio Regular comp en fila " & fila)
                                DataInfo.Item(3) = 0
                            End If
                            If NZ(DataInfo.Item(2), 0) <> 0 Then
                                dTEsheet.Rows.Add(DataInfo)
                                DataInfo = Nothing
                            End If
                        End If
                        ' DSL compressor record, PRODUCT_ID 6, taken from the first non-empty of
                        ' two adjacent columns, as in the DSL block.
                        If Convert.ToString(xlWorksheet.Cells(fila, 20 - col).Value) <> "" Or Convert.ToString(xlWorksheet.Cells(fila, 21 - col).Value) <> "" Then 'fip super DSLcompresor 
                            DataInfo = dTEsheet.NewRow
                            DataInfo.Item(0) = xlWorksheet.Cells(fila, 25).Value
                            If IsDate(xlWorksheet.Cells(fila, 11 - col).Value) Then
                                DataInfo.Item(1) = xlWorksheet.Cells(fila, 11 - col).Value
                            Else

                            End If
                            If Convert.ToString(xlWorksheet.Cells(fila, 20 - col).Value) <> "" Or Convert.ToString(xlWorksheet.Cells(fila, 21 - col).Value) <> "" Then DataInfo.Item(2) = 6 'superCOMPREXSO
                            Dim colum As Integer
                            If Convert.ToString(xlWorksheet.Cells(fila, 20 - col).Value) <> "" Then
                                colum = 20 - col
                            Else
                                colum = 21 - col
                            End If

                            If IsNumeric(xlWorksheet.Cells(fila, colum).Value.ToString) Then
                                Dim newp As Integer = xlWorksheet.Cells(fila, colum).Value.ToString * 1000
                                DataInfo.Item(3) = newp
                            Else
                                MsgBox("Error con precio dsl comp en fila " & fila)
                                DataInfo.Item(3) = 0
                            End If
                            If NZ(DataInfo.Item(2), 0) <> 0 Then
                                dTEsheet.Rows.Add(DataInfo)
                                DataInfo = Nothing
                            End If
                        End If


                    End If ''kcId diferente
                Catch ex As Exception
                    ' An error on one sheet row shows its message and the loop goes on with the
                    ' next row. Records already added for that row stay in the table, and a row
                    ' still being built is dropped.
                    MsgBox(ex.Message)
                End Try
                fila = fila + 1 ''siguiente linea
                ' The next row's anchor cell is read here, and the Do Until test checks it before
                ' any more records are built.
                fipJumpcode = xlWorksheet.Cells(fila, col).value ''mira si hay algo ella
            Loop
            ''es todo compadre
            xlWorkbook.Close(False)
            ' The workbook was closed without saving, and here its COM reference is released and
            ' Excel is quit, so the instance started above does not stay open.
            System.Runtime.InteropServices.Marshal.ReleaseComObject(xlWorkbook)
            xlWorkbook = Nothing
            xlApp.Quit()
            Runtime.InteropServices.Marshal.ReleaseComObject(xlApp)
            xlApp = Nothing

        Catch ex As Exception

            ' Any failure after Excel started lands here. Whichever COM objects exist are closed
            ' and released, and execution then falls through to the upload with the rows gathered
            ' so far.
            MsgBox(ex.Message)
            If Not (xlWorkbook Is Nothing) Then
                xlWorkbook.Close(False)
                System.Runtime.InteropServices.Marshal.ReleaseComObject(xlWorkbook)
                xlWorkbook = Nothing
            End If
            If Not (xlApp Is Nothing) Then
                xlApp.Quit()
                Runtime.InteropServices.Marshal.ReleaseComObject(xlApp)
                xlApp = Nothing
            End If

        End Try
        Try


            ' The database step runs in a separate Try, so an upload failure is reported on its
            ' own and does not touch the Excel cleanup already done.
            Dim sConnString As String = BD.getConnecionString()

            Using Conn As New MySqlConnection(sConnString)
                Dim Select_Cmd As New MySqlDataAdapter()

                Conn.Open()

                ' In MySQL, REPLACE deletes any existing row with the same primary or unique key
                ' before inserting, so importing the same prices again overwrites them instead of
                ' failing on duplicates.
                Select_Cmd.InsertCommand = New MySqlCommand("REPLACE INTO PRICE (KC_ID,DATE,PRODUCT_ID,PRICE) VALUES (@KC_ID,@DATE,@PRODUCT_ID,@PRICE)", Conn)
                ' Each parameter is bound to a DataTable column by its source name, so the order
                ' of these Add calls does not matter; a null DATE is sent as a database null.
                Select_Cmd.InsertCommand.Parameters.Add("@DATE", MySqlDbType.DateTime, 11, "DATE")
                Select_Cmd.InsertCommand.Parameters.Add("@PRODUCT_ID", MySqlDbType.Int32, 11, "PRODUCT_ID")
                Select_Cmd.InsertCommand.Parameters.Add("@PRICE", MySqlDbType.Int32, 11, "PRICE")
                Select_Cmd.InsertCommand.Parameters.Add("@KC_ID", MySqlDbType.Int32, 11, "KC_ID")


                ' None stops the adapter from reading anything back into the DataTable rows after
                ' each insert.
                Select_Cmd.InsertCommand.UpdatedRowSource = UpdateRowSource.None


                ' A batch size of 0 lets the adapter group as many inserts per round trip as the
                ' provider allows.
                Select_Cmd.UpdateBatchSize = 0

                ' Update runs InsertCommand for every row in the Added state, which covers each
                ' row put in by Rows.Add above; an empty table sends nothing.
                Dim Added As Integer = Select_Cmd.Update(dTEsheet)
                Conn.Close()

            End Using
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
End Class
End Namespace
