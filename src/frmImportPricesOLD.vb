' Fills the price and outlet-ID columns of an Excel worksheet by reading each row's image, passing
' an enlarged copy to an OCR routine and matching the row against outlet records. Button2_Click
' picks the workbook and records its folder, which Button1_Click later uses to find images in an
' img subfolder; the sheet name comes from TextBox3. Button1_Click opens the workbook through
' Excel interop, loads the outlet table once, walks the rows from row 2 down, and saves and
' releases Excel at the end or on a failure. Each image passes through a temporary test1.png in
' the current directory that is rewritten and deleted row by row.
Imports MySql.Data.MySqlClient
Imports System.Data.OleDb
Imports System.IO
Imports Excel = Microsoft.Office.Interop.Excel

Namespace GalneNia
Partial Public Class frmImportPricesOld
    Inherits Syncfusion.Windows.Forms.MetroForm

    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents ToDTP As System.Windows.Forms.DateTimePicker
    Friend WithEvents fromDTP As System.Windows.Forms.DateTimePicker
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents butUpdateSurveyCodes As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox

    Dim folder As String

    ''' <summary>
    ''' Doubles single quotes so a value can sit inside a quoted DataTable filter literal;
    ''' concatenating with "" first turns Nothing into an empty string. Example: O'Brien becomes
    ''' O''Brien.
    ''' </summary>
    Private Function EscapeFilterValue(ByVal value As Object) As String
        Return CStr(value & "").Replace("'", "''")
    End Function

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        ' Both checks run before Excel is started, so these early exits have nothing to release.
        If TextBox2.Text.Length = 0 Then
            MsgBox("Please choose the excel file first")
            Exit Sub
        End If
        If TextBox3.Text.Length = 0 Then
            MsgBox("Please choose the sheet name to work with")
            Exit Sub
        End If

        Dim xlApp As New Excel.Application
        Dim xlWorkBook As Excel.Workbook = Nothing
        Dim xlWorkSheet As Excel.Worksheet = Nothing

        Try
            xlWorkBook = xlApp.Workbooks.Open(TextBox2.Text)
            xlWorkSheet = xlWorkBook.Worksheets(TextBox3.Text)
            ' Loaded once before the loop; each row is later matched in memory through the
            ' NuevaTabla table, so the database is not queried per row.
            Dim ds As DataSet = BD.QueryViewDataSet("select id,outl_id, region, title, address from " & "" & " OUTL_Match_Precios where outl_id>0 group by outl_id,region, title, address")

            ' Reading begins at row 2 and stops at the first row whose column 1 is empty. Column 6
            ' holds the image file name, column 7 the price, columns 1, 3 and 4 the region, title
            ' and address, and column 8 receives the outlet ID.
            Dim i = 2

            While xlWorkSheet.Cells(i, 1).Value <> ""
                ' A row is processed only when NZ of column 7 with default 0 equals 0, or, on the
                ' DBNull branch, when column 7's text is empty; rows that already hold a price are
                ' left as they are.
                If IsDBNull(xlWorkSheet.Cells(i, 7).Value) = False Then
                    If NZ(xlWorkSheet.Cells(i, 7).Value, 0) = 0 Then
                        Dim ordinaryImage As System.Drawing.Image = Nothing
                        Try
                            Dim theny As String = folder & "\img\" & xlWorkSheet.Cells(i, 6).Value

                            ordinaryImage = System.Drawing.Image.FromFile(folder & "\img\" & xlWorkSheet.Cells(i, 6).Value)
                            ' The canvas is at least 500x300, and the image is drawn at twice its
                            ' size from the top-left corner, with anything past the canvas edge
                            ' clipped. Example: a 200x100 image gives a 500x300 canvas with a
                            ' 400x200 drawing; a 300x200 image gives a 500x300 canvas with a
                            ' 600x400 drawing cut to fit.
                            Dim bmp As New Bitmap(Math.Max(ordinaryImage.Width, 500), Math.Max(ordinaryImage.Height, 300))
                            Dim g As Graphics = Graphics.FromImage(bmp)
                            Dim r As New Rectangle(0, 0, Math.Max(ordinaryImage.Width, 500), Math.Max(ordinaryImage.Height, 300))
                            g.FillRectangle(Brushes.White, r)
                            g.DrawImage(ordinaryImage, New Rectangle(0, 0, ordinaryImage.Width * 2, ordinaryImage.Height * 2))
                            g.Dispose()
                            ' The file name is fixed, so each row overwrites the previous
                            ' temporary image before the OCR call reads it.
                            bmp.Save(Directory.GetCurrentDirectory & "\test1.png", System.Drawing.Imaging.ImageFormat.Png)
                            bmp.Dispose()

                            Dim str1 As String = fncOCR_Text(Directory.GetCurrentDirectory & "\test1.png")
                            If str1 Is Nothing Then
                            Else
                                ' Dollar signs and line breaks are stripped and the text is
                                ' trimmed before it replaces the price cell; TextBox1 keeps the
                                ' raw text.
                                xlWorkSheet.Cells(i, 7).value = str1.ToString.Replace("$", "").Replace(vbCrLf, "").Replace(vbCr, "").Trim
                                TextBox1.Text = str1
                            End If

                            ' Without wildcards, LIKE compares the whole value. Only the first
                            ' matching row's outl_id is written to column 8; with no match, column
                            ' 8 keeps its contents.
                            Dim outlRows() As DataRow = ds.Tables("NuevaTabla").Select("Region like '" & EscapeFilterValue(xlWorkSheet.Cells(i, 1).value) & "' and " & " title like '" & EscapeFilterValue(xlWorkSheet.Cells(i, 3).value) & "' and " & " address like '" & EscapeFilterValue(xlWorkSheet.Cells(i, 4).value) & "'")
                            If outlRows.Length > 0 Then
                                xlWorkSheet.Cells(i, 8).value = outlRows.Item(0).Item("outl_id")
                            End If

                            ' The source image is released before the next row. The catch below
                            ' releases it too, so a failed row does not keep the file open.
                            ordinaryImage.Dispose()
                            IO.File.Delete(Directory.GetCurrentDirectory & "\test1.png")

                        Catch ex As Exception
                            If ordinaryImage IsNot Nothing Then ordinaryImage.Dispose()
                            ' Any failure in this row marks its address cell ERROR.
                            xlWorkSheet.Cells(i, 4).value = "ERROR"
                            TextBox1.Text = "ERROR"
                        End Try
                    End If
                Else
                    ' On this branch the image is loaded into PictureBox1 instead of a local
                    ' variable, then prepared, read and matched the same way as above.
                    If xlWorkSheet.Cells(i, 7).Value.ToString.Length = 0 Then
                        Try
                            Dim theny As String = folder & "\img\" & xlWorkSheet.Cells(i, 6).Value
                            GC.Collect()
                            PictureBox1.Image.Dispose()
                            PictureBox1.Dispose()
                            PictureBox1.Image = System.Drawing.Image.FromFile(folder & "\img\" & xlWorkSheet.Cells(i, 6).Value)
                            Dim bmp As New Bitmap(Math.Max(PictureBox1.Image.Width, 500), Math.Max(PictureBox1.Image.Height, 300))
                            Dim g As Graphics = Graphics.FromImage(bmp)
                            Dim r As New Rectangle(0, 0, Math.Max(PictureBox1.Image.Width, 500), Math.Max(PictureBox1.Image.Height, 300))
                            g.FillRectangle(Brushes.White, r)
                            g.DrawImage(PictureBox1.Image, New Rectangle(0, 0, PictureBox1.Image.Width * 2, PictureBox1.Image.Height * 2))
                            g.Dispose()
                            bmp.Save(Directory.GetCurrentDirectory & "\test1.png", System.Drawing.Imaging.ImageFormat.Png)
                            bmp.Dispose()

                            Dim str1 As String = fncOCR_Text(Directory.GetCurrentDirectory & "\test1.png")
                            If str1 Is Nothing Then
                            Else
                                xlWorkSheet.Cells(i, 7).value = str1.ToString.Replace("$", "").Replace(vbCrLf, "").Replace(vbCr, "").Trim
                                TextBox1.Text = str1
                            End If

                            Dim outlRows() As DataRow = ds.Tables("NuevaTabla").Select("Region like '" & EscapeFilterValue(xlWorkSheet.Cells(i, 1).value) & "' and " & " title like '" & EscapeFilterValue(xlWorkSheet.Cells(i, 3).value) & "' and " & " address like '" & EscapeFilterValue(xlWorkSheet.Cells(i, 4).value) & "'")
                            If outlRows.Length > 0 Then
                                xlWorkSheet.Cells(i, 8).value = outlRows.Item(0).Item("outl_id")
                            End If

                            IO.File.Delete(Directory.GetCurrentDirectory & "\test1.png")

                        Catch ex As Exception
                            ' As in the other branch, a failure marks the row and the loop
                            ' continues with the next row.
                            xlWorkSheet.Cells(i, 4).value = "ERROR"
                            TextBox1.Text = "ERROR"
                        End Try
                    End If
                End If

                i = i + 1
                ' Shows the next row number in the title bar as progress.
                Me.Text = i

            End While
            If xlWorkBook IsNot Nothing Then
                ' Save writes the filled cells back to the file, and Close(False) then closes it
                ' without a prompt. ReleaseComObject and Quit let the Excel process end.
                xlWorkBook.Save()
                xlWorkBook.Close(False)
                System.Runtime.InteropServices.Marshal.ReleaseComObject(xlWorkBook)
                xlWorkBook = Nothing
                xlApp.Quit()
                System.Runtime.InteropServices.Marshal.ReleaseComObject(xlApp)
                xlApp = Nothing
            End If
            MsgBox("Done")
        Catch ex As Exception
            MsgBox(ex.Message)

            If xlWorkBook IsNot Nothing Then
                ' The workbook is still saved here, so cells filled before the failure are kept.
                xlWorkBook.Save()
                xlWorkBook.Close(False)
                System.Runtime.InteropServices.Marshal.ReleaseComObject(xlWorkBook)
                xlWorkBook = Nothing
            End If
            If xlApp IsNot Nothing Then
                xlApp.Quit()
                System.Runtime.InteropServices.Marshal.ReleaseComObject(xlApp)
                xlApp = Nothing
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Draws Pic1 unscaled at the origin onto a white 200x100 ARGB bitmap, so only its top-left
    ''' 200x100 area shows. The result is both shown in PictureBox2 and returned.
    ''' </summary>
    Public Function MergeImages(ByVal Pic1 As Image) As Image

        Dim bmp1 As Bitmap = New Bitmap(200, 100, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        Dim g = Graphics.FromImage(bmp1)
        g.FillRectangle(New SolidBrush(Color.White), New Rectangle(0, 0, 800, 600))
        Dim MSGo = Pic1
        g.DrawImage(MSGo, 0, 0)

        Dim img As Image = bmp1
        PictureBox2.Image = img

        g.Dispose()

        Return img

    End Function
    ''' <summary>
    ''' Returns a constant empty string whatever path is given; Button1_Click treats a Nothing
    ''' result by leaving the price cell unchanged.
    ''' </summary>
    Public Function fncOCR_Text(ByVal strImagePath As String) As String

        Return ""

    End Function

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        OpenFileDialog1.InitialDirectory = "My Documents:\"
        OpenFileDialog1.Filter = "Excel files (*.xls)|*.xls|All files (*.*)|*.*"
        ' Index 2 makes "All files" the default filter, so files other than .xls are listed too.
        OpenFileDialog1.FilterIndex = 2
        OpenFileDialog1.RestoreDirectory = True

        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            TextBox2.Text = OpenFileDialog1.FileName
            ' folder is set only here; Button1_Click builds every image path from it as
            ' folder\img\ followed by the column 6 value.
            folder = System.IO.Path.GetDirectoryName(OpenFileDialog1.FileName)
        End If
    End Sub

End Class
End Namespace
