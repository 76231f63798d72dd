Option Explicit On
Imports Excel = Microsoft.Office.Interop.Excel
Namespace GalneNia
Module FastExportingMethod
    ''' <summary>        
    ''' Exports a <seealso cref="System.Data.DataSet"/> to an Excel workbook        
    ''' </summary>        
    ''' <param name="dataSet"><seealso cref="System.Data.DataSet"/> to export.</param>        
    ''' <param name="outputPath">Output path to save the generated workbook.</param>        
    Public Sub ExportToExcel(ByVal dataSet As DataSet, ByVal outputPath As String)

        ' Create the Excel Application object        
        Dim excelApp As New Excel.Application()
        Dim excelWorkbook As Excel.Workbook = Nothing
        Try

        ' Create a new Excel Workbook        
        excelWorkbook = excelApp.Workbooks.Add(Type.Missing)
        Dim tableCount As Integer = 0

        ' Loop through each DataTable in our DataSet        
        For Each dataTable As System.Data.DataTable In dataSet.Tables
            ' Counts from 1 to match Excel's 1-based Sheets collection.
            tableCount += 1

            ' Copy the DataTable to an object array
            Dim rawData(dataTable.Rows.Count, dataTable.Columns.Count - 1) As Object

            ' Copy the column names to the first row of the object array
            For col As Integer = 0 To dataTable.Columns.Count - 1
                rawData(0, col) = dataTable.Columns(col).ColumnName
            Next

            ' Copy the values to the object array
            For col As Integer = 0 To dataTable.Columns.Count - 1

                For row As Integer = 0 To dataTable.Rows.Count - 1
                    ' Row 0 holds the column names, so data rows shift down by one.
                    rawData(row + 1, col) = dataTable.Rows(row).ItemArray(col)
                Next

            Next

            ' Calculate the final column letter        
            Dim finalColLetter As String = String.Empty
            Dim colCharset As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZ"
            Dim colCharsetLen As Integer = colCharset.Length

            If (dataTable.Columns.Count > colCharsetLen) Then
                ' Adds a leading letter only past 26 columns, so names stay within two letters.
                ' With 30 columns, (29 \ 26) - 1 = 0 gives "A" and 29 Mod 26 = 3 gives "D", so the
                ' result is "AD".
                finalColLetter = colCharset.Substring((dataTable.Columns.Count - 1) \ colCharsetLen - 1, 1)
            End If

            finalColLetter &= colCharset.Substring((dataTable.Columns.Count - 1) Mod colCharsetLen, 1)

            ' Create a new Sheet        
            Dim excelSheet As Excel.Worksheet = excelWorkbook.Sheets.Add(excelWorkbook.Sheets(tableCount), Type.Missing, 1, Excel.XlSheetType.xlWorksheet)
            excelSheet.Name = dataTable.TableName

            ' Fast data export to Excel
            Dim exlRange As String = String.Format("A1:{0}{1}", finalColLetter, dataTable.Rows.Count + 1)
            ' One Value2 assignment writes the whole array in a single call. The range must be
            ' Rows.Count + 1 rows by Columns.Count columns to match rawData.
            excelSheet.Range(exlRange, Type.Missing).Value2 = rawData

            ' Mark the first row as BOLD        
            CType(excelSheet.Rows(1, Type.Missing), Excel.Range).Font.Bold = True
            excelSheet = Nothing
        Next

        Try

            ' Save the Workbook and quit the Excel Application        

            excelWorkbook.SaveAs(outputPath, Excel.XlFileFormat.xlWorkbookNormal, _
                                  Type.Missing, Type.Missing, Type.Missing, Type.Missing, _
                                  Excel.XlSaveAsAccessMode.xlExclusive, Type.Missing, _
                                  Type.Missing, Type.Missing, Type.Missing, Type.Missing)

        Catch ex As Exception
            MsgBox(ex.Message)
            Throw
        End Try
        Finally
        ' Runs in every case, including when SaveAs or a sheet step failed.
        If excelWorkbook IsNot Nothing Then excelWorkbook.Close(False, Type.Missing, Type.Missing)
        excelWorkbook = Nothing
        excelApp.Quit()
        excelApp = Nothing
        ' Release the COM object        
        GC.Collect()
        ' Waits for finalizers so the COM wrappers are released and Excel can exit.
        GC.WaitForPendingFinalizers()
        End Try
    End Sub
End Module
End Namespace
