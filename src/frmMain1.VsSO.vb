' Loads a comparison table from ctl for the chosen date range and product, either by month or by
' day, optionally scales partial months up to a full month, then binds it to dgvVsSO and shades
' the rows that have data. The check-box handlers tie the projection option to monthly mode and
' switch groups of chart series boxes together. The CellFormatting handlers set number formats,
' alignment and red negatives for the grids.
Imports GalneNia.Utilities
Imports MySql.Data.MySqlClient
Imports Syncfusion.GridHelperClasses
Imports Syncfusion.Windows.Forms.Grid
Imports GMap.NET
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports Syncfusion.GridExcelConverter

Namespace GalneNia
Partial Public Class frmMain1
    Inherits Syncfusion.Windows.Forms.MetroForm


#Region "VsOs BUTTONS"

    Private Sub butZeroAxes_Click(sender As System.Object, e As System.EventArgs) Handles butZeroAxes.Click
        fromDTP.Focus()
        Cursor.Current = Cursors.WaitCursor
        Dim dt As DataTable
        ' Monthly mode takes its rows from VsSO1 and daily mode from VsSODiario. Both must return
        ' the Days and Total Margin columns used below.
        If chbVsOSMensual.Checked Then
            dt = ctl.VsSO1(fromDTP.Value, ToDTP.Value, cboProducts.SelectedValue)
        Else
            dt = ctl.VsSODiario(fromDTP.Value, ToDTP.Value, cboProducts.SelectedValue)
        End If
        ' The grid is detached while the rows are rewritten and is rebound once the table is
        ' final.
        dgvVsSO.DataSource = Nothing
        Dim diasMes As Integer
        Dim fecha As Date
        If chbVsSOProyeccion.Checked And chbVsOSMensual.Checked Then
            For i = 0 To dt.Rows.Count - 1 Step 1
                fecha = CDate(dt.Rows(i).Item("Month"))
                ' Counts the days from fecha to the same day of the next month. For example, 1
                ' April gives 30 and 1 February 2023 gives 28.
                diasMes = CInt((DateAdd("m", 1, fecha) - fecha).TotalDays)
                ' Only partial months with a positive margin are projected. For example, revenue
                ' 1000 over 10 days in a 30-day month becomes 1000 / 10 * 30 = 3000.
                If dt.Rows(i).Item("Days") < diasMes And Utilities.NZ(dt.Rows(i).Item("Total Margin"), 0) > 0 Then
                    dt.Rows(i).Item("Total Revenue") = (dt.Rows(i).Item("Total Revenue") / dt.Rows(i).Item("Days")) * (diasMes)
                    dt.Rows(i).Item("Total Vol") = dt.Rows(i).Item("AVG Vol") * diasMes
                    dt.Rows(i).Item("Days") = diasMes
                    ' Margin is recomputed from the already scaled Total Vol, so this step must
                    ' stay after the volume line.
                    dt.Rows(i).Item("Total Margin") = dt.Rows(i).Item("Total Vol") * dt.Rows(i).Item("Unit Margin")

                ElseIf Utilities.NZ(dt.Rows(i).Item("Total Margin"), -1) = -1 Then
                    dt.Rows(i).Item("Days") = ""
                End If
                ' Commits the row edits so the bound table carries no pending changes.
                dt.AcceptChanges()
            Next
        Else
            For i = 0 To dt.Rows.Count - 1 Step 1
                If Utilities.NZ(dt.Rows(i).Item("Total Margin"), -1) = -1 Then
                    dt.Rows(i).Item("Days") = ""
                End If
                dt.AcceptChanges()
            Next
        End If
        dgvVsSO.DataSource = dt

        For i = 0 To dgvVsSO.RowCount - 1 Step 1
            ' Rows with a non-blank Days value are shaded blue, and rows blanked above stay white.
            If dgvVsSO.Rows(i).Cells("Days").Value <> "" Then
                dgvVsSO.Rows(i).DefaultCellStyle.BackColor = Color.LightSteelBlue
            Else
                dgvVsSO.Rows(i).DefaultCellStyle.BackColor = Color.White
            End If
        Next
        ' The Days column is hidden in daily mode.
        If chbVsOSMensual.Checked = False Then dgvVsSO.Columns("Days").Visible = False
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub dgvVsSO_CellFormatting(sender As System.Object, e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgvVsSO.CellFormatting
        ' And binds tighter than Or, so column 0 is always formatted, while columns from index 2
        ' are formatted only when they are not null. The ColumnaMiles style is then copied on top
        ' of the two-decimal format.
        If e.ColumnIndex >= 2 And Not IsDBNull(e.Value) Or e.ColumnIndex = 0 Then
            e.CellStyle.Format = "f2"
            e.CellStyle.ApplyStyle(ColumnaMiles.DefaultCellStyle)
        End If
    End Sub

    Private Sub dgvOptimizeRules_CellFormatting(sender As System.Object, e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgvOptimizeRules.CellFormatting
        ' Columns 1–2 and those above 4 get a thousands format, and negatives show in red. Column
        ' 3 gets the same format without red, and columns 0 and 4 are left unchanged.
        If (e.ColumnIndex > 0 And e.ColumnIndex <= 2 Or e.ColumnIndex > 4) And Not IsDBNull(e.Value) Then
            e.CellStyle.Format = "###,###,##0"
            e.CellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            If CInt(EsNumero(CStr(e.Value))) < 0 Then
                e.CellStyle.ForeColor = Color.Red
                e.CellStyle.SelectionBackColor = Color.DarkRed
            End If
        ElseIf e.ColumnIndex = 3 And Not IsDBNull(e.Value) Then
            e.CellStyle.Format = "###,###,##0"
            e.CellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        End If
    End Sub

#End Region

#Region "checks"
    ''' <summary>
    ''' Sets the four first-chart series boxes to match this box.
    ''' </summary>
    Private Sub chbEnableGraph1_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chbEnableGraph1.CheckedChanged
        If chbEnableGraph1.Checked Then
            chb7dayRollingAVG.Checked = True
            chbTarget.Checked = True
            chbVolume.Checked = True
            chbGoal.Checked = True
        Else
            chb7dayRollingAVG.Checked = False
            chbTarget.Checked = False
            chbVolume.Checked = False
            chbGoal.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' Sets the twelve second-chart boxes to this box's state in one step.
    ''' </summary>
    Private Sub chbEnableGraph2_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chbEnableGraph2.CheckedChanged

        If chbEnableGraph2.Checked Then
            chbCost.Checked = True
            chbMargin.Checked = True
            chbSO.Checked = True
            KC1.Checked = True
            KC2.Checked = True
            KC3.Checked = True
            KC4.Checked = True
            KC5.Checked = True
            KC6.Checked = True
            KC7.Checked = True
            KC8.Checked = True
            KC9.Checked = True
        Else
            chbCost.Checked = False
            chbMargin.Checked = False
            chbSO.Checked = False
            KC1.Checked = False
            KC2.Checked = False
            KC3.Checked = False
            KC4.Checked = False
            KC5.Checked = False
            KC6.Checked = False
            KC7.Checked = False
            KC8.Checked = False
            KC9.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' Projection only applies in monthly mode. Leaving monthly mode clears the option, so it
    ''' starts unchecked when shown again.
    ''' </summary>
    Private Sub chbVsOSMensual_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chbVsOSMensual.CheckedChanged
        If chbVsOSMensual.Checked Then
            chbVsSOProyeccion.Visible = True
        Else
            chbVsSOProyeccion.Checked = False
            chbVsSOProyeccion.Visible = False
        End If
    End Sub
#End Region

#Region "dgv formateo"

    ''' <summary>
    ''' Shared by three grids: every cell shows one decimal and is centred.
    ''' </summary>
    Private Sub dgvOpt1_CellFormatting(sender As System.Object, e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgvOpt1.CellFormatting, dgvOpt3.CellFormatting, dgvOpt2.CellFormatting
        e.CellStyle.Format = "f1"
        e.CellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
    End Sub
#End Region


End Class
End Namespace
