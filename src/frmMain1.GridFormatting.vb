' Formats and arranges the form's data grids and handles the toolbar actions tied to them. The
' CellFormatting handlers colour negative numbers and attach ratio tooltips as each cell is
' painted. acomodarGrillas hides the key columns, applies number formats, and places the five
' product-info grids side by side, with header labels above them and two more grids beneath.
' AlarmDateEnter_Click copies user names and emails into MODEL, reloads the data-entry list and
' appends a checkbox column; tbEmail_Click then reads that last column to address a mail message.
' TodayDate, kept current by the date picker, feeds both the reload and the email body.
Imports System.Drawing.Printing
Imports Syncfusion.Windows.Forms
Imports Syncfusion.Windows.Forms.Grid
Imports MySql.Data.MySqlClient
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports GMap.NET.MapProviders
Imports System.ComponentModel
Imports ZedGraph
Namespace GalneNia
Partial Public Class frmMain1
    Inherits Syncfusion.Windows.Forms.MetroForm

#Region " Variables "

#Region " Variables GRID CUSTOM VARIABLES "
    ''' <summary>
    ''' Its DefaultCellStyle is applied to column 0 of dgvData in dgvData_CellFormatting.
    ''' </summary>
    Private ColumnDate As New DataGridViewColumn

    'OTHER 
#End Region
#End Region 'VARIABLES

    '---------------------------------GRIDS
#Region "GRILLAS"

#Region "COLOR Y DECIMAL(Propiedades de las grillas)"


    ''' <summary>
    ''' Centers the values, shows negative numbers in red and sets the cell tooltips.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Color_CellFormatting(ByVal sender As Object, _
                                     ByVal e As DataGridViewCellFormattingEventArgs) Handles dgvMyInfoPrice.CellFormatting, dgvMyInfoVolume.CellFormatting, _
                                                                      dgvMyInfoMarge.CellFormatting, dgvMyInfoRevenue.CellFormatting

        ' Reused by the three tooltip branches below, each of which points it at the cell being
        ' formatted and then clears it.
        Dim cell As DataGridViewCell


        ' CellFormatting fires for every painted cell. Any exception, such as a failed conversion
        ' or a missing column name, is swallowed, so that cell just keeps whatever styling was set
        ' before the failure.
        Try
            ' DBNull cells keep the default alignment and colour, but the tooltip checks below
            ' still run because they sit outside this block.
            If Not IsDBNull(e.Value) Then
                'VALUE PARAMETERS 
                e.CellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                ' IsNumeric also accepts numeric text, so a string such as "-3" is coloured the
                ' same way as a stored number.
                If IsNumeric(e.Value) Then
                    ' The value is tested without rounding, so any value below zero turns
                    ' red. For example, -0.4 and -0.5 are shown in red, as is -0.6.
                    If CDbl(e.Value) < 0 Then
                        'COLOR VALUE FORE_RED
                        e.CellStyle.ForeColor = Color.Red
                        ' The dark red selection background keeps negative values distinguishable
                        ' while their row is selected.
                        e.CellStyle.SelectionBackColor = Color.DarkRed
                    End If
                End If
            End If

            ' The tooltip is the Marge value divided by the Volume of the same row, both passed
            ' through Utilities.NZ with 0 and 1 as second arguments. For example, Marge 500 and
            ' Volume 250 show "2". The leading "" & turns the quotient into text.
            If sender Is dgvMyInfoMarge AndAlso e.ColumnIndex = dgvMyInfoMarge.Columns.Item("Marge").Index Then
                If Not e.Value Is Nothing Then
                    cell = dgvMyInfoMarge.Rows.Item(e.RowIndex).Cells(e.ColumnIndex)
                    cell.ToolTipText = "" & (Utilities.NZ(e.Value, 0) / Utilities.NZ(dgvMyInfoMarge.Rows.Item(e.RowIndex).Cells("Volume").Value, 1))
                End If
                cell = Nothing
            End If


            ' Same rule for the recommended figures: MargeRecom divided by the row's VolumeRecom.
            If sender Is dgvMyInfoMarge AndAlso e.ColumnIndex = dgvMyInfoMarge.Columns.Item("MargeRecom").Index Then
                If Not e.Value Is Nothing Then
                    cell = dgvMyInfoMarge.Rows.Item(e.RowIndex).Cells(e.ColumnIndex)
                    cell.ToolTipText = "" & (Utilities.NZ(e.Value, 0) / Utilities.NZ(dgvMyInfoMarge.Rows.Item(e.RowIndex).Cells("VolumeRecom").Value, 1))
                End If
                cell = Nothing
            End If


            ' The tooltip shows PriceDelta as a percentage of the row's Price. For example, a
            ' delta of 0.05 on a price of 2.50 gives 0.05 * 100 / 2.5 = 2.
            If sender Is dgvMyInfoPrice AndAlso e.ColumnIndex = dgvMyInfoPrice.Columns.Item("PriceDelta").Index Then
                If Not e.Value Is Nothing Then
                    cell = dgvMyInfoPrice.Rows.Item(e.RowIndex).Cells(e.ColumnIndex)
                    cell.ToolTipText = "" & (Utilities.NZ(e.Value, 0) * 100 / Utilities.NZ(dgvMyInfoPrice.Rows.Item(e.RowIndex).Cells("Price").Value, 1))
                End If
                cell = Nothing
            End If



        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Keeps TodayDate in step with the picker, because AlarmDateEnter_Click and tbEmail_Click read
    ''' TodayDate rather than the control.
    ''' </summary>
    Private Sub ToDTP_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToDTP.ValueChanged
        TodayDate = ToDTP.Value
    End Sub

    ''' <summary>
    ''' The style chosen for dgvData depends on column position and on whether rbVolumen is checked.
    ''' </summary>
    Private Sub dgvData_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgvData.CellFormatting
        ' And evaluates both sides without short-circuiting. A DBNull in column 0 fails this test
        ' but still reaches the ElseIf, so column 0 always gets the date style, while DBNull cells
        ' in other columns are left as they are.
        If e.ColumnIndex > 0 And Not IsDBNull(e.Value) Then
            If rbVolumen.Checked = True Then
                ' In volume mode column 2 is shown with two decimals and centred, so 1234.5
                ' becomes "1234.50". Every other data column takes the ColumnaMiles style.
                If e.ColumnIndex = 2 Then
                    e.CellStyle.Format = "f2"
                    e.CellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                Else
                    e.CellStyle.ApplyStyle(ColumnaMiles.DefaultCellStyle)
                End If
            Else
                e.CellStyle.ApplyStyle(ColumnaMiles.DefaultCellStyle)
            End If


        ElseIf e.ColumnIndex = 0 Then
            e.CellStyle.ApplyStyle(ColumnDate.DefaultCellStyle)
        End If
    End Sub


    ''' <summary>
    ''' Only columns 5 through 9 of dgvModel are formatted; all other columns keep their defaults.
    ''' </summary>
    Private Sub dgvModel_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgvModel.CellFormatting
        Try
            If e.ColumnIndex > 4 And Not IsDBNull(e.Value) And e.ColumnIndex < 10 Then

                ' Four fixed decimals, so 0.12345 is shown as "0.1235".
                e.CellStyle.Format = "f4"
                ' No rounding applies here either: a model value of -0.3000 is painted red.
                If CDbl(Utilities.EsNumero(CStr(e.Value))) < 0 Then
                    e.CellStyle.ForeColor = Color.Red
                    e.CellStyle.SelectionBackColor = Color.DarkRed
                End If

            End If
        Catch ex As Exception

        End Try

    End Sub
#End Region

    ''' <summary>
    ''' Clicking tbAlarm2 refreshes user emails in MODEL, then rebuilds the data-entry grid for
    ''' TodayDate with an unchecked "Send email" column.
    ''' </summary>
    Private Sub AlarmDateEnter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbAlarm2.Click
        Try
            ' The cursor is reset after the Try block, so it returns to normal whether the load
            ' succeeds or fails.
            Cursor.Current = Cursors.WaitCursor

            Dim ConsultMktAndEmails As String
            ' Joins surveys to outlets, users and markets, keeping only users who have an email
            ' and whose market name matches BD.getBDname. It then writes each matching user's
            ' EMAIL and NAME into the MODEL rows whose KC_ID equals the outlet ID.
            ConsultMktAndEmails = "UPDATE MODEL INNER JOIN (SELECT   OUTL.OUTL_ID, USERS.NAME, EMAIL " &
                                     "FROM PRICING_DATA_ENTRY.SURVEY INNER JOIN PRICING_DATA_ENTRY.OUTL " &
                                     "ON OUTL.OUTL_ID= SURVEY.EDS_ID  " &
                                     " INNER JOIN PRICING_DATA_ENTRY.USERS ON USERS.USER_ID= SURVEY.USER_ID  " &
                                     "  INNER JOIN PRICING_DATA_ENTRY.MARKETS ON MARKETS.Market_ID= USERS.Market_ID   " &
                                     " WHERE MARKETS.Name Like '" & BD.getBDname & "' " &
                                     " AND EMAIL IS NOT NULL) AS TAB1 ON TAB1.OUTL_ID= MODEL.KC_ID  " &
                                     " Set MODEL.Email = TAB1.EMAIL, MODEL.USER= TAB1.NAME "

            ' Runs before the reload so the list below is built from the updated MODEL rows.
            BD.ConsultUpdate(ConsultMktAndEmails)

            ' Clearing the columns removes the checkbox column added by an earlier click, so
            ' repeated clicks do not stack extra Email columns.
            If dgvDataEnter.ColumnCount > 0 Then dgvDataEnter.Columns.Clear()
            dgvDataEnter.DataSource = Nothing

            dgvDataEnter.DataSource = ctl.AlarmDateEnter(TodayDate)

            Dim dgvCheckBoxEmailColumn As New DataGridViewCheckBoxColumn 'Email
            dgvCheckBoxEmailColumn.HeaderText = "Send email"
            ' Binds the checkbox to an Email field when the data source has one; the loop below
            ' still sets every row to False.
            dgvCheckBoxEmailColumn.DataPropertyName = "Email"
            dgvCheckBoxEmailColumn.Name = "Email"
            dgvDataEnter.Columns.Add(dgvCheckBoxEmailColumn)

            dgvDataEnter.ReadOnly = False


            ' Locks every column except the last one, which is the checkbox column just appended.
            For i = 0 To dgvDataEnter.ColumnCount - 2
                dgvDataEnter.Columns(i).ReadOnly = True
            Next i


            ' Every row starts unchecked, so no one is addressed until the user ticks them.
            For i = 0 To dgvDataEnter.RowCount - 1
                dgvDataEnter.Rows(i).Cells("Email").Value = False
            Next i
            ' Leaves the checkbox column as the only editable column in the grid.
            dgvDataEnter.Columns("Email").ReadOnly = False
            ' This line is reached only if the update and the reload did not throw. Any failure is
            ' reported, and the button keeps its previous state.
            tbEmail.Enabled = True

        Catch ex As Exception
            MsgBox("Couldn't load the list" & vbCrLf & ex.Message)
        End Try

        Cursor.Current = Cursors.Default
    End Sub


    ''' <summary>
    ''' Does nothing unless flagAcomodarGrillas is set, and returns early if dgvMyInfoProducts is
    ''' missing or has no columns. The other grids must contain every column named below; a missing
    ''' one throws, and the catch leaves the layout partly applied.
    ''' </summary>
    Public Sub acomodarGrillas()
        Try
            If flagAcomodarGrillas Then

                If dgvMyInfoProducts Is Nothing Then Exit Sub
                If dgvMyInfoProducts.ColumnCount = 0 Then Exit Sub

                'HIDE COLUMNS INVISIBLE
                dgvMyInfoProducts.Columns("ProductID").Visible = False
                dgvMyInfoPrice.Columns("ProductID").Visible = False
                dgvMyInfoVolume.Columns("ProductID").Visible = False
                dgvMyInfoMarge.Columns("ProductID").Visible = False
                dgvMyInfoRevenue.Columns("ProductID").Visible = False

                dgvMyInfoProducts.Columns("Approved").Visible = False
                dgvMyInfoPrice.Columns("Approved").Visible = False
                dgvMyInfoVolume.Columns("Approved").Visible = False
                dgvMyInfoMarge.Columns("Approved").Visible = False
                dgvMyInfoRevenue.Columns("Approved").Visible = False

                Dim i As Integer
                ' Formats are chosen by value type. Type names containing "Int" get "###,###,###",
                ' so 1234567 shows as "1,234,567". Double and Single get "###,###,###.##", so
                ' 1234.5 shows as "1,234.5" and 0.25 as ".25", because # prints no leading zero.
                ' Other types, such as Decimal, are left unformatted.
                For i = 0 To dgvMyInfoMarge.ColumnCount - 1
                    If Not dgvMyInfoMarge.Columns(i).ValueType Is Nothing Then
                        If dgvMyInfoMarge.Columns(i).ValueType.Name.ToString.Contains("Int") Then
                            dgvMyInfoMarge.Columns(i).DefaultCellStyle.Format = "###,###,###"
                        ElseIf dgvMyInfoMarge.Columns(i).ValueType.Name = "Double" Or dgvMyInfoMarge.Columns(i).ValueType.Name = "Single" Then
                            dgvMyInfoMarge.Columns(i).DefaultCellStyle.Format = "###,###,###.##"
                        End If
                    End If
                Next i

                ' GRIDS Formats
                For i = 0 To dgvMyInfoRevenue.ColumnCount - 1
                    ' Same type-based formats as the Marge grid, applied to the Revenue grid.
                    If Not dgvMyInfoRevenue.Columns(i).ValueType Is Nothing Then
                        If dgvMyInfoRevenue.Columns(i).ValueType.Name.ToString.Contains("Int") Then
                            dgvMyInfoRevenue.Columns(i).DefaultCellStyle.Format = "###,###,###"
                        ElseIf dgvMyInfoRevenue.Columns(i).ValueType.Name = "Double" Or dgvMyInfoRevenue.Columns(i).ValueType.Name = "Single" Then
                            dgvMyInfoRevenue.Columns(i).DefaultCellStyle.Format = "###,###,###.##"
                        End If
                    End If
                Next i

                ' Mono sizes AllCells columns when a grid lays out, not when a value or a format changes:
                ' the columns are sized to the new values and formats before their widths are taken.
                ' Mono's Tab also slides a grid sideways and keeps that offset in its hidden scroll bar:
                ' the bar goes back to the start, and the grid, sized anew below, follows it to its first column.
                For Each grid As DataGridView In {dgvMyInfoProducts, dgvMyInfoPrice, dgvMyInfoVolume, dgvMyInfoMarge, dgvMyInfoRevenue}
                    grid.AutoResizeColumns()
                    grid.Controls.OfType(Of HScrollBar)().First().Value = 0
                    grid.Width = 0
                Next

                '#UBICO GRILLAS
                dgvMyInfoProducts.Location = New Point(20, 60)
                ' The grids run left to right at y = 60 with 5-pixel gaps, each as wide as the sum
                ' of its named columns plus 1. For example, a ProductName width of 150 gives a
                ' 151-wide product grid at x = 20, and the price grid then starts at 20 + 151 + 5
                ' = 176.
                dgvMyInfoProducts.Width = dgvMyInfoProducts.Columns.Item("ProductName").Width + 1

                dgvMyInfoPrice.Location = New Point(20 + dgvMyInfoProducts.Width + 5, 60)
                ' Only the four named price columns count toward the width, so Price, PriceRecom,
                ' PriceDelta and Metodo set how wide the grid is.
                dgvMyInfoPrice.Width = dgvMyInfoPrice.Columns.Item("Price").Width + dgvMyInfoPrice.Columns.Item("PriceRecom").Width + dgvMyInfoPrice.Columns.Item("PriceDelta").Width + _
                                       dgvMyInfoPrice.Columns.Item("Metodo").Width + 1

                dgvMyInfoVolume.Location = New Point(dgvMyInfoPrice.Location.X + dgvMyInfoPrice.Width + 5, 60)
                dgvMyInfoVolume.Width = dgvMyInfoVolume.Columns.Item("Volume").Width + dgvMyInfoVolume.Columns.Item("VolumeRecom").Width + dgvMyInfoVolume.Columns.Item("VolumeDelta").Width + 1

                dgvMyInfoMarge.Location = New Point(dgvMyInfoVolume.Location.X + dgvMyInfoVolume.Width + 5, 60)
                dgvMyInfoMarge.Width = dgvMyInfoMarge.Columns.Item("Marge").Width + dgvMyInfoMarge.Columns.Item("MargeRecom").Width + dgvMyInfoMarge.Columns.Item("MargeDelta").Width + 1


                dgvMyInfoRevenue.Location = New Point(dgvMyInfoMarge.Location.X + dgvMyInfoMarge.Width + 5, 60)
                ' The Revenue grid's width includes Costo plus the three margin columns.
                dgvMyInfoRevenue.Width = dgvMyInfoRevenue.Columns.Item("Costo").Width + dgvMyInfoRevenue.Columns.Item("MarginCtsGalon").Width + dgvMyInfoRevenue.Columns.Item("MarginCtsGalonRecom").Width + _
                                         dgvMyInfoRevenue.Columns.Item("MarginCtsGalonDelta").Width + 1



                'HEADER
                lblPrecio.Width = dgvMyInfoPrice.Width
                lblMargen.Width = dgvMyInfoMarge.Width
                lblVolumen.Width = dgvMyInfoVolume.Width
                ' Unlike the other labels, lblRevenue leaves out the Costo width and is placed at
                ' the grid's left edge, not centred.
                lblRevenue.Width = dgvMyInfoRevenue.Columns.Item("MarginCtsGalon").Width + dgvMyInfoRevenue.Columns.Item("MarginCtsGalonRecom").Width + _
                                      dgvMyInfoRevenue.Columns.Item("MarginCtsGalonDelta").Width + 1

                ' Each label is as wide as its grid, so the centring offset works out to zero. For
                ' a 300-wide grid, 300/2 - 300/2 = 0, and the label starts at the grid's X.
                lblPrecio.Location = New Point(dgvMyInfoPrice.Location.X + (dgvMyInfoPrice.Width / 2 - lblPrecio.Width / 2), 39)
                lblVolumen.Location = New Point(dgvMyInfoVolume.Location.X + (dgvMyInfoVolume.Width / 2 - lblVolumen.Width / 2), 39)
                lblMargen.Location = New Point(dgvMyInfoMarge.Location.X + (dgvMyInfoMarge.Width / 2 - lblMargen.Width / 2), 39)
                lblRevenue.Location = New Point(dgvMyInfoRevenue.Location.X, 39)

                dgvMyInfoProducts.ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single

                ' The height fits every row plus the header, scaled by 1.045. For example, 10 rows
                ' of 22 plus a 30-pixel header give 250 * 1.045 = 261.25, which becomes 261 when
                ' assigned to the Integer property. The With block below repeats the same
                ' calculation.
                dgvMyInfoProducts.Height = (dgvMyInfoProducts.RowCount * dgvMyInfoProducts.RowTemplate.Height + dgvMyInfoProducts.ColumnHeadersHeight) * 1.045

                With dgvMyInfoProducts
                    .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
                    ' With scroll bars turned off, the height formula is all that keeps the rows
                    ' visible.
                    .ScrollBars = ScrollBars.None
                    .Height = (.RowCount * .RowTemplate.Height + .ColumnHeadersHeight) * 1.045
                End With


                With dgvMyInfoPrice
                    .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
                    .ScrollBars = ScrollBars.None
                    .Height = (.RowCount * .RowTemplate.Height + .ColumnHeadersHeight) * 1.045
                End With

                With dgvMyInfoVolume
                    .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
                    .ScrollBars = ScrollBars.None
                    .Height = (.RowCount * .RowTemplate.Height + .ColumnHeadersHeight) * 1.045
                End With

                With dgvMyInfoMarge
                    .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
                    .ScrollBars = ScrollBars.None
                    .Height = (.RowCount * .RowTemplate.Height + .ColumnHeadersHeight) * 1.045
                End With

                With dgvMyInfoRevenue
                    .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
                    .ScrollBars = ScrollBars.None
                    .Height = (.RowCount * .RowTemplate.Height + .ColumnHeadersHeight) * 1.045
                End With



                With dgvCompetitors
                    .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
                    .ScrollBars = ScrollBars.None
                    ' The competitor grid uses a slightly larger factor, 1.054, than the other
                    ' grids.
                    .Height = (.RowCount * .RowTemplate.Height + .ColumnHeadersHeight) * 1.054
                End With

                ' The lower grids are stacked below the price grid. With a price grid 261 high and
                ' a competitor grid 200 high, competitors start at y = 361 and the rules grid at y
                ' = 140 + 200 + 261 = 601.
                dgvCompetitors.Location = New Point(20, 100 + dgvMyInfoPrice.Height)

                dgvOptimizeRules.Width = dgvCompetitors.Width
                dgvOptimizeRules.Location = New Point(20, 140 + dgvCompetitors.Height + dgvMyInfoPrice.Height)



            End If
        Catch ex As Exception

        End Try

    End Sub




#Region "EVENTOS TOOLBOX"

    ''' <summary>
    ''' Switches the model grids into edit mode and enables Save. Name, brand and KC_ID in dgvModel,
    ''' and Producto in dgvModelBenchmark, stay locked.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click

        tbSave.Enabled = True
        dgvModel.ReadOnly = False
        dgvModel.Columns("Nombre").ReadOnly = True
        dgvModel.Columns("Marca").ReadOnly = True
        dgvModel.Columns("KC_ID").ReadOnly = True


        dgvModelBenchmark.ReadOnly = False
        dgvModelBenchmark.Columns("Producto").ReadOnly = True

        ' The six E_EC columns can be edited only when the application user's company is exactly
        ' "DORVANEX".
        If Utilities.ApplicationEmpresaUser <> "DORVANEX" Then
            dgvModel.Columns("E_EC1").ReadOnly = True
            dgvModel.Columns("E_EC2").ReadOnly = True
            dgvModel.Columns("E_EC3").ReadOnly = True
            dgvModel.Columns("E_EC4").ReadOnly = True
            dgvModel.Columns("E_EC5").ReadOnly = True
            dgvModel.Columns("E_EC6").ReadOnly = True
        Else
            dgvModel.Columns("E_EC1").ReadOnly = False
            dgvModel.Columns("E_EC2").ReadOnly = False
            dgvModel.Columns("E_EC3").ReadOnly = False
            dgvModel.Columns("E_EC4").ReadOnly = False
            dgvModel.Columns("E_EC5").ReadOnly = False
            dgvModel.Columns("E_EC6").ReadOnly = False
        End If

        For i As Integer = 0 To dgvModelBenchmark.RowCount - 1
            ' ProdRule2 is locked in rows whose Benchmark is one of these seven fixed names and
            ' unlocked in all other rows. The lock is recomputed for every row on each click.
            If dgvModelBenchmark.Rows(i).Cells("Benchmark").Value = "Average" Or
           dgvModelBenchmark.Rows(i).Cells("Benchmark").Value = "LOWEST" Or
           dgvModelBenchmark.Rows(i).Cells("Benchmark").Value = "LWSTG1F" Or
           dgvModelBenchmark.Rows(i).Cells("Benchmark").Value = "LWSTG2F" Or
           dgvModelBenchmark.Rows(i).Cells("Benchmark").Value = "LWSTG3F" Or
           dgvModelBenchmark.Rows(i).Cells("Benchmark").Value = "HIGHEST" Or
           dgvModelBenchmark.Rows(i).Cells("Benchmark").Value = "COST" Then

                dgvModelBenchmark.Rows(i).Cells("ProdRule2").ReadOnly = True
            Else
                dgvModelBenchmark.Rows(i).Cells("ProdRule2").ReadOnly = False
            End If
        Next

    End Sub

    ''' <summary>
    ''' Builds a semicolon-separated recipient list from the "usuario email" value of each row whose
    ''' last-column checkbox is True, then opens the default mail client with a fixed subject and
    ''' body.
    ''' </summary>
    Private Sub tbEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbEmail.Click
        Try
            Dim i As Integer = 0
            Dim lista As String = ""

            For i = 0 To dgvDataEnter.RowCount - 1 Step 1
                If dgvDataEnter.Rows(i).Cells(dgvDataEnter.Columns.Count - 1).Value = True Then
                    lista = lista & ";" & dgvDataEnter.Rows(i).Cells("usuario email").Value
                End If
            Next i
            If lista.Length > 0 Then
                ' Drops the leading separator, so ";a;b" becomes "a;b". When nothing is checked
                ' the list stays empty and the mail client still opens with no recipient.
                lista = lista.Substring(1, lista.Length - 1)
            End If

            ' CStr on a Date whose time is midnight gives only the date part, in the current
            ' culture's short date format.
            Process.Start("mailto:" + lista + "?subject=Enviar precios " + "&body=No hemos recibido los precios correspondientes al " + CStr(TodayDate.Date) + ". Por favor envíelos inmediatamente.")
        Catch ex As Exception
            MsgBox("Couldn't start default email application" & vbCrLf & ex.Message)
        End Try
    End Sub

    Private Sub dgvDataEnter_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dgvDataEnter.DataError
        ' Suppress the default data error dialog.
    End Sub

    ''' <summary>
    ''' Editing a checkbox is refused when the cell just to its left is empty. That cell is then
    ''' unchecked and locked, so later clicks on it cannot change it.
    ''' </summary>
    Private Sub dgvDataEnter_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles dgvDataEnter.CellBeginEdit
        If dgvDataEnter.Rows(e.RowIndex).Cells(e.ColumnIndex - 1).Value.ToString.Length = 0 Then
            dgvDataEnter.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = False
            dgvDataEnter.Rows(e.RowIndex).Cells(e.ColumnIndex).ReadOnly = True
            e.Cancel = True
        End If
    End Sub
#End Region


#End Region 'GRIDS


End Class
End Namespace
