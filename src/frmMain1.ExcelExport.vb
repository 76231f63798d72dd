' Exports the day's approved prices to an XLS file and opens a modal email form. Both handlers
' take their date from ToDTP. The export handler runs the Export_Excel procedure for that date,
' asks where to save when rows come back, writes the file, then offers to open it.
Imports GalneNia.Utilities
Imports GMap.NET.WindowsForms
Imports System.IO
Imports GMap.NET.MapProviders
Imports GMap.NET

Namespace GalneNia
Partial Public Class frmMain1
    Inherits Syncfusion.Windows.Forms.MetroForm

    Private Sub btn_Generate_Excel_Click(sender As System.Object, e As System.EventArgs) Handles btn_Generate_Excel.Click
        ' The picked date goes through AssembleExportDate and is placed, quoted, as the
        ' procedure's only argument.
        Dim _q As String = "CALL `Export_Excel`('" & Utilities.AssembleExportDate(Me.ToDTP.Value).ToString & "');"
        Dim _result As DataSet = BD.ConsultViewDataSet(_q)

        ' Only the first table's row count decides between the warning and the save path.
        If _result.Tables(0).Rows.Count = 0 Then
            MsgBox("Looks like no prices have been approved today...")
            ' Shows the exact query sent, after the warning.
            MsgBox(_q)
        Else
            Dim s As New SaveFileDialog
            s.Filter = "Files(*.XLS)|*.XLS"
            s.AddExtension = True
            s.DefaultExt = ".XLS"
            ' The default name uses today's date in yyyy-MM-dd form, not the date picked in ToDTP.
            s.FileName = "Recomended_Prices" & DateTime.Now.ToString("yyyy-MM-dd")
            Dim res = s.ShowDialog
            If res = System.Windows.Forms.DialogResult.OK Then
                If s.CheckPathExists Then
                    Try
                        FastExportingMethod.ExportToExcel(_result, s.FileName)
                    Catch ex As Exception
                        ' ExportToExcel has shown why; there is no file to open.
                        Exit Sub
                    End Try
                End If
                Dim rest = MessageBox.Show("Wish to open Excel file?", "Recommneded Prices", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If rest = Windows.Forms.DialogResult.Yes Then
                    ' Starting the saved path directly lets Windows open it with the program
                    ' registered for that extension; with none, that ends in a message.
                    Dim p As New Process
                    p.StartInfo.FileName = s.FileName
                    Try
                        p.Start()
                    Catch ex As Exception
                        MsgBox("Couldn't open the Excel file" & vbCrLf & ex.Message)
                    End Try
                End If
            End If
        End If

    End Sub

    Private Sub Button2_Click_2(sender As Object, e As EventArgs) Handles Button2.Click
        Dim pF As New frmEmailApproved
        ' The date is set before ShowDialog, so the form already has it when it loads.
        pF._fecha = Me.ToDTP.Value
        pF.ShowDialog()
    End Sub
End Class
End Namespace
