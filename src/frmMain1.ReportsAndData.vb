Namespace GalneNia
Partial Public Class frmMain1
    Inherits Syncfusion.Windows.Forms.MetroForm

#Region "tabRepAndModelManagement"

    ' ******** TAB REPORT

    Private Sub tbSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbSave.Click
        ' Moving focus to fromDTP takes it off the grids, so any cell still being edited is
        ' committed and its CellEndEdit handler tags the row "Change" before the loops below read
        ' the tags.
        fromDTP.Focus()
        Cursor.Current = Cursors.WaitCursor


        Dim A, C As Integer


        'Actualiza Model
        A = dgvModel.Rows.Count - 1
        ' Only rows tagged "Change" by dgvModel_CellEndEdit are written, one UPDATE per row keyed
        ' on its ID cell. The tag is then cleared, so a second save does not send the same row
        ' again.
        For i As Integer = 0 To A
            With dgvModel
                If .Rows(i).Tag = "Change" Then

                    ' An empty Orden cell becomes SQL NULL through NZ, and empty KC_P cells become
                    ' 0. Str writes the six elasticities with a period as the decimal separator
                    ' whatever the culture. The first argument names the table, the second is the
                    ' SET list and the third is the WHERE clause.
                    BD.ConsultUpdate("MODEL", "SORT_ORDER=" & GalneNia.Utilities.NZ(.Rows(i).Cells("Orden").Value, "NULL") & ",KC_ID=" & .Rows(i).Cells("KC_ID").Value & ",E_EC1=" & Str(.Rows(i).Cells("E_EC1").Value) & ",E_EC2=" & Str(.Rows(i).Cells("E_EC2").Value) & ",E_EC3=" & Str(.Rows(i).Cells("E_EC3").Value) & ",E_EC4=" & Str(.Rows(i).Cells("E_EC4").Value) & ",E_EC5=" & Str(.Rows(i).Cells("E_EC5").Value) & ",E_EC6=" & Str(.Rows(i).Cells("E_EC6").Value) & ",ACTIVE=" & .Rows(i).Cells("Active").Value & ",KC_P1=" & NZ(.Rows(i).Cells("KC_P1").Value, 0) & ",KC_P2=" & NZ(.Rows(i).Cells("KC_P2").Value, 0) & ",KC_P5=" & NZ(.Rows(i).Cells("KC_P5").Value, 0) & ",KC_P6=" & NZ(.Rows(i).Cells("KC_P6").Value, 0) & ",KC_P3=" & NZ(.Rows(i).Cells("KC_P3").Value, 0) & ",KC_P4=" & NZ(.Rows(i).Cells("KC_P4").Value, 0), "ID=" & .Rows(i).Cells("ID").Value)
                    .Rows(i).Tag = ""

                End If
            End With
        Next

        'Actualiza Rules Benchmark
        C = dgvModelBenchmark.Rows.Count - 1
        For i As Integer = 0 To C
            With dgvModelBenchmark
                If .Rows(i).Tag = "Change" Then
                    ' The Benchmark text has its single quotes doubled for the SQL literal, and
                    ' the numeric cells go through Str. RULE_PROD is taken from the ProdRule2
                    ' column, which dgvModelBenchmark_CellEndEdit may have forced to "0".
                    BD.ConsultUpdate("RULES", "Benchmark='" & Convert.ToString(.Rows(i).Cells("Benchmark").Value).Replace("'", "''") & "',Range1=" & Str(.Rows(i).Cells("Rango1").Value) & ",Range2=" & Str(.Rows(i).Cells("Rango2").Value) & ",ChangeMin=" & Str(.Rows(i).Cells("ChangeMin").Value) & ",RULE_PROD=" & Str(.Rows(i).Cells("ProdRule2").Value) & ",ChangeMax=" & Str(.Rows(i).Cells("ChangeMax").Value), "ID=" & .Rows(i).Cells("ID").Value)
                    .Rows(i).Tag = ""
                End If
            End With
        Next
        ' Once every tagged row is written, both grids are locked again and Save is disabled.
        dgvModelBenchmark.ReadOnly = True
        dgvModel.ReadOnly = True
        tbSave.Enabled = False
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Any edit tags the whole row, not just the cell, so tbSave_Click rewrites every column of
    ''' that row. The station's own row is the one whose KC_ID equals Estacion, and it must have no
    ''' positive elasticity. Every other row must have no negative one. The check only shows a
    ''' message: the value stays in the cell and the row is still saved, so a 0.2 in E_EC3 of the
    ''' own row warns but is still written.
    ''' </summary>
    Private Sub dgvModel_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvModel.CellEndEdit
        With dgvModel
            .Rows(e.RowIndex).Tag = "Change"
            If .Rows(e.RowIndex).Cells("KC_ID").Value = Estacion Then
                If .Rows(e.RowIndex).Cells("E_EC1").Value > 0 Or .Rows(e.RowIndex).Cells("E_EC2").Value > 0 Or .Rows(e.RowIndex).Cells("E_EC3").Value > 0 Or .Rows(e.RowIndex).Cells("E_EC4").Value > 0 Or .Rows(e.RowIndex).Cells("E_EC5").Value > 0 Or .Rows(e.RowIndex).Cells("E_EC6").Value > 0 Then
                    MsgBox("You cant use positive numbers")
                End If
            Else
                If .Rows(e.RowIndex).Cells("E_EC1").Value < 0 Or .Rows(e.RowIndex).Cells("E_EC2").Value < 0 Or .Rows(e.RowIndex).Cells("E_EC3").Value < 0 Or .Rows(e.RowIndex).Cells("E_EC4").Value < 0 Or .Rows(e.RowIndex).Cells("E_EC5").Value < 0 Or .Rows(e.RowIndex).Cells("E_EC6").Value < 0 Then
                    MsgBox("You cant use negative numbers")
                End If
            End If
        End With
    End Sub


    ''' <summary>
    ''' When the Benchmark text exactly matches one of the seven listed kinds, ProdRule2 is set to
    ''' "0" and locked. Any other text unlocks it. The row is tagged first, so the forced "0" is
    ''' saved with it.
    ''' </summary>
    Private Sub dgvModelBenchmark_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvModelBenchmark.CellEndEdit
        With dgvModelBenchmark
            .Rows(e.RowIndex).Tag = "Change"
            If .Rows(e.RowIndex).Cells("Benchmark").Value = "Average" Or .Rows(e.RowIndex).Cells("Benchmark").Value = "LOWEST" Or .Rows(e.RowIndex).Cells("Benchmark").Value = "LWSTG1F" Or .Rows(e.RowIndex).Cells("Benchmark").Value = "LWSTG2F" Or .Rows(e.RowIndex).Cells("Benchmark").Value = "LWSTG3F" Or .Rows(e.RowIndex).Cells("Benchmark").Value = "HIGHEST" Or .Rows(e.RowIndex).Cells("Benchmark").Value = "COST" Then
                .Rows(e.RowIndex).Cells("ProdRule2").ReadOnly = True
                .Rows(e.RowIndex).Cells("ProdRule2").Value = "0"
            Else
                .Rows(e.RowIndex).Cells("ProdRule2").ReadOnly = False
            End If
        End With
    End Sub
#End Region


    ''' <summary>
    ''' The report date is day 21 of the chosen month and year. The month is SelectedIndex + 1, so
    ''' index 2 gives month 3. Both combos must have text, otherwise a message is shown and nothing
    ''' is queried.
    ''' </summary>
    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        fromDTP.Focus()
        Cursor.Current = Cursors.WaitCursor
        Dim dv As New DataTable

        Dim A As Integer

        If cboReportMonth.Text.Length > 0 And cboReportYear.Text.Length > 0 Then
            Dim fecha As New Date(cboReportYear.Text, cboReportMonth.SelectedIndex + 1, 21)
            dv = ctl.GetDataReportDaily(fecha, A, rbReportUnitMargin.Checked)
        Else
            MsgBox("Porfavor seleccione el mes y/o el anho.")
            Exit Sub
        End If

        ' Clearing DataSource first unbinds the old table before the new one is bound.
        dgvReport.DataSource = Nothing
        dgvReport.DataSource = dv

        Cursor.Current = Cursors.Default
    End Sub


    ''' <summary>
    ''' Column 0 takes the date style. Every later column takes the thousands style from
    ''' ColumnaMiles, but only when its value is not null, so null cells keep the grid's default
    ''' style.
    ''' </summary>
    Private Sub dgvReport_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgvReport.CellFormatting
        If e.ColumnIndex > 0 And Not IsDBNull(e.Value) Then
            e.CellStyle.ApplyStyle(ColumnaMiles.DefaultCellStyle)
        ElseIf e.ColumnIndex = 0 Then
            e.CellStyle.ApplyStyle(ColumnDate.DefaultCellStyle)
        End If
    End Sub


    ''' <summary>
    ''' flagTab makes this run only once until UnhideTab resets it. The four pages are kept in the
    ''' tabPageSave fields so they can be put back later.
    ''' </summary>
    Public Sub HideTab()
        If flagTab = True Then
            'Se saca el tab
            tabPageSave2 = tsbMAIN.TabPages("tab2")
            tsbMAIN.TabPages.Remove(tabPageSave2)
            tabPageSave3 = tsbMAIN.TabPages("tab3")
            tsbMAIN.TabPages.Remove(tabPageSave3)
            tabPageSave4 = tsbMAIN.TabPages("tab4")
            tsbMAIN.TabPages.Remove(tabPageSave4)
            tabPageSave5 = tsbMAIN.TabPages("tab5")
            tsbMAIN.TabPages.Remove(tabPageSave5)
            flagTab = False
        End If
    End Sub

    ''' <summary>
    ''' The pages are inserted at indexes 2 to 5, one after another, so they come back in the order
    ''' tab2 to tab5. Index 2 is only valid when at least two pages remain in tsbMAIN.
    ''' </summary>
    Public Sub UnhideTab()
        If flagTab = False Then
            If tsbMAIN IsNot Nothing Then
                tsbMAIN.TabPages.Insert(2, tabPageSave2)
                tsbMAIN.TabPages.Insert(3, tabPageSave3)
                tsbMAIN.TabPages.Insert(4, tabPageSave4)
                tsbMAIN.TabPages.Insert(5, tabPageSave5)
                flagTab = True
            End If
        End If
    End Sub

#Region "Tab Input Management"

    ''' <summary>
    ''' Edit mode unlocks the whole grid, including Fecha, and allows new rows. butDataSave_Click
    ''' turns all of these back off.
    ''' </summary>
    Private Sub butDataEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butDataEdit.Click
        Try
            butDataSave.Enabled = True
            dgvData.ReadOnly = False
            dgvData.Columns("Fecha").ReadOnly = False
            dgvData.AllowUserToAddRows = True

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Unlike the model grids, the tag is set on the single edited cell. butDataSave_Click checks
    ''' each cell separately, so only the edited values are sent.
    ''' </summary>
    Private Sub dgvData_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvData.CellEndEdit
        dgvData.Rows(e.RowIndex).Cells(e.ColumnIndex).Tag = "Change"
    End Sub


    ''' <summary>
    ''' The save goes one of two ways. In volume mode only the Volumen and Costo cells are checked.
    ''' In price mode every column from index 1 on is checked, and each change is sent with that
    ''' column's header text and column Tag. Null values are saved as 0.
    ''' </summary>
    Private Sub butDataSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butDataSave.Click
        fromDTP.Focus()
        Cursor.Current = Cursors.WaitCursor

        Dim A As Integer

        ' Fecha is locked and new rows are disabled before the loops run.
        dgvData.Columns("Fecha").ReadOnly = True
        dgvData.AllowUserToAddRows = False

        'Save Colunm Volumen
        If rbVolumen.Checked = True Then
            A = dgvData.Rows.Count - 1
            For i As Integer = 0 To A
                With dgvData
                    If .Rows(i).Cells("Volumen").Tag = "Change" Then
                        ctl.SaveVolume(cboProducts.SelectedValue, .Rows(i).Cells("Fecha").Value, NZ(.Rows(i).Cells("Volumen").Value, 0))
                        .Rows(i).Cells("Volumen").Tag = ""
                    End If
                    If .Rows(i).Cells("Costo").Tag = "Change" Then
                        ctl.SaveCost(cboProducts.SelectedValue, .Rows(i).Cells("Fecha").Value, NZ(.Rows(i).Cells("Costo").Value, 0))
                        .Rows(i).Cells("Costo").Tag = ""
                    End If
                End With
            Next
        Else
            ' When neither radio button is checked, nothing is saved, but the grid is still locked
            ' below.
            If rbPrices.Checked = True Then
                With dgvData
                    A = dgvData.Rows.Count - 1
                    For i As Integer = 0 To A
                        Dim B As Integer = dgvData.Columns.Count - 1
                        For ii As Integer = 1 To B
                            If .Rows(i).Cells(ii).Tag = "Change" Then
                                ctl.SavePrice(.Columns(ii).HeaderText, cboProducts.SelectedValue, .Rows(i).Cells("Fecha").Value, .Columns(ii).Tag, NZ(.Rows(i).Cells(ii).Value, 0))
                                .Rows(i).Cells(ii).Tag = ""
                            End If
                        Next
                    Next
                End With
            End If
        End If

        butDataSave.Enabled = False
        dgvData.ReadOnly = True
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Both save paths pass cboProducts.SelectedValue, so disabling the buttons here stops edits
    ''' made under one product from being saved under another.
    ''' </summary>
    Private Sub cboProducts_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboProducts.SelectedValueChanged
        butDataEdit.Enabled = False
        butDataSave.Enabled = False
    End Sub


#End Region

#Region "tabModel"


    ''' <summary>
    ''' Only columns from index 2 on are formatted. The red colors apply when the value, after
    ''' EsNumero and then CInt, is below zero.
    ''' </summary>
    Private Sub dgvCompetitors_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgvCompetitors.CellFormatting
        If e.ColumnIndex > 1 And Not IsDBNull(e.Value) Then
            e.CellStyle.Format = ColumnaMiles.DefaultCellStyle.Format

            If CInt(GalneNia.Utilities.EsNumero(e.Value)) < 0 Then
                e.CellStyle.ForeColor = Color.Red
                e.CellStyle.SelectionBackColor = Color.DarkRed
            End If
        End If
    End Sub

#End Region

#Region "Grillas Competitors"

    ''' <summary>
    ''' All seven header labels are removed first, then up to cantColum of them are placed again,
    ''' each one starting where the previous label ends. The first label starts 20 pixels plus the
    ''' widths of columns 0 and 1 from the left. The row of labels sits 70 pixels plus the height of
    ''' dgvMyInfoPrice from the top. A cantColum above 7 matches no Case, and any exception is
    ''' swallowed, leaving whatever labels were already placed.
    ''' </summary>
    Public Sub acomodarGrillasCompetitors()
        Try

            If Tab1.Controls.Contains(lbl1) = True Then Tab1.Controls.Remove(lbl1)
            If Tab1.Controls.Contains(lbl2) = True Then Tab1.Controls.Remove(lbl2)
            If Tab1.Controls.Contains(lbl3) = True Then Tab1.Controls.Remove(lbl3)
            If Tab1.Controls.Contains(lbl4) = True Then Tab1.Controls.Remove(lbl4)
            If Tab1.Controls.Contains(lbl5) = True Then Tab1.Controls.Remove(lbl5)
            If Tab1.Controls.Contains(lbl6) = True Then Tab1.Controls.Remove(lbl6)
            If Tab1.Controls.Contains(lbl7) = True Then Tab1.Controls.Remove(lbl7)

            Dim locate As Integer
            Dim altura As Integer = 70

            With dgvCompetitors
                If cantColum = 0 Then Exit Sub
                For i As Integer = 0 To cantColum - 1

                    Select Case i

                        Case 0
                            If dgvCompetitors.ColumnCount >= 2 Then
                                ' With fewer than two columns, lbl1 is not moved, and lbl2 onward
                                ' are still placed from lbl1's earlier location.
                                locate = 20 + dgvCompetitors.Columns(0).Width + dgvCompetitors.Columns(1).Width
                                lbl1.Location = New Point(locate, altura + dgvMyInfoPrice.Height)
                                LabelsOptCompetitors(lbl1, i, Color.LightSteelBlue)
                            End If


                        Case 1
                            locate = lbl1.Location.X + lbl1.Width
                            lbl2.Location = New Point(locate, altura + dgvMyInfoPrice.Height)
                            LabelsOptCompetitors(lbl2, i, Color.LightYellow)
                        Case 2
                            locate = lbl2.Location.X + lbl2.Width
                            lbl3.Location = New Point(locate, altura + dgvMyInfoPrice.Height)
                            LabelsOptCompetitors(lbl3, i, Color.LightSteelBlue)
                        Case 3
                            locate = lbl3.Location.X + lbl3.Width
                            lbl4.Location = New Point(locate, altura + dgvMyInfoPrice.Height)
                            LabelsOptCompetitors(lbl4, i, Color.LightYellow)
                        Case 4
                            locate = lbl4.Location.X + lbl4.Width
                            lbl5.Location = New Point(locate, altura + dgvMyInfoPrice.Height)
                            LabelsOptCompetitors(lbl5, i, Color.LightSteelBlue)
                        Case 5
                            locate = lbl5.Location.X + lbl5.Width
                            lbl6.Location = New Point(locate, altura + dgvMyInfoPrice.Height)
                            LabelsOptCompetitors(lbl6, i, Color.LightSteelBlue)
                        Case 6
                            locate = lbl6.Location.X + lbl6.Width
                            lbl7.Location = New Point(locate, altura + dgvMyInfoPrice.Height)
                            LabelsOptCompetitors(lbl7, i, Color.LightSteelBlue)
                    End Select
                Next i

                Tab1.Refresh()
            End With

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Label i spans three grid columns, i*3+2 to i*3+4. For i = 1 that is columns 5, 6 and 7, and
    ''' the label's width is the sum of their widths. The headers of those three columns get the
    ''' same color. An index past the last column throws inside the Try, so that label is not added
    ''' back to Tab1.
    ''' </summary>
    Public Sub LabelsOptCompetitors(ByVal lbl As Label, ByVal i As Integer, color1 As Color)
        Try
            With lbl
                If dgvCompetitors.ColumnCount = 0 Then Exit Sub
                .Size = New System.Drawing.Size(dgvCompetitors.Columns(i * 3 + 2).Width + dgvCompetitors.Columns(i * 3 + 3).Width + dgvCompetitors.Columns(i * 3 + 4).Width, 25)
                .BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
                .TextAlign = ContentAlignment.MiddleCenter
                .Font = lblPrecio.Font
                .AutoSize = False
                .BackColor = color1
                dgvCompetitors.Columns(i * 3 + 2).HeaderCell.Style.BackColor = color1
                dgvCompetitors.Columns(i * 3 + 3).HeaderCell.Style.BackColor = color1
                dgvCompetitors.Columns(i * 3 + 4).HeaderCell.Style.BackColor = color1
                .Text = array(i)
                Tab1.Controls.Add(lbl)
            End With
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' The labels are laid out again whenever the grid moves or resizes, so they stay lined up with
    ''' its columns.
    ''' </summary>
    Private Sub dgvCompetitors_LocationChanged(sender As Object, e As EventArgs) Handles dgvCompetitors.LocationChanged
        acomodarGrillasCompetitors()
    End Sub
    Private Sub dgvCompetitors_SizeChanged(sender As Object, e As EventArgs) Handles dgvCompetitors.SizeChanged
        acomodarGrillasCompetitors()
    End Sub

#End Region

#Region "Treeview"

    'Treeview que almacena los productos

    Private Sub GetSelectedNodes1(nodes As TreeNodeCollection, ByRef list As List(Of String))
        ' The Tag of each checked node at any depth is added, with a parent before its children.
        ' The recursion also enters unchecked nodes, so a checked child under an unchecked parent
        ' is still listed.
        For Each node As TreeNode In nodes
            If node.Checked Then

                list.Add(node.Tag)

            End If
            GetSelectedNodes1(node.Nodes, list)
        Next node
    End Sub


    Private Sub NodosCheckRecursive(n As TreeNode, check As Boolean)
        n.Checked = check
        For Each node As TreeNode In n.Nodes
            NodosCheckRecursive(node, check)
        Next
    End Sub
    ''' <summary>
    ''' Setting Checked inside NodosCheckRecursive raises AfterCheck again for each child.
    ''' flagCheckNode makes those nested events do nothing, so only the node the user clicked
    ''' cascades to its whole subtree. Nodes at level 4 do not cascade.
    ''' </summary>
    Private Sub TreeView1_AfterCheck(sender As Object, e As TreeViewEventArgs) Handles TreeView1.AfterCheck
        If flagCheckNode = False Then
            flagCheckNode = True
            If e.Node.Level <> 4 Then
                NodosCheckRecursive(e.Node, e.Node.Checked)
            End If
            flagCheckNode = False
        End If
    End Sub

    ''' <summary>
    ''' The button's Tag holds the mode. Tag 1 turns the tree's checkboxes on and sets the Tag to 0,
    ''' and Tag 0 does the reverse. The selected node is kept in novo and assigned again after
    ''' CheckBoxes changes, so the selection survives the switch.
    ''' </summary>
    Private Sub tsbCheckBox_Click(sender As Object, e As EventArgs) Handles tsbCheckBox.Click


        Dim novo As New TreeNode


        If tsbCheckBox.Tag = 1 Then
            novo = TreeView1.SelectedNode

            TreeView1.CheckBoxes = True
            TreeView1.SelectedNode = novo

            Me.tsbCheckBox.Image = My.Resources.UnCheck
            tsbCheckBox.Tag = 0
            tsbCheckBox.ToolTipText = "Excluir Seleccion"
        Else
            novo = TreeView1.SelectedNode

            TreeView1.CheckBoxes = False
            TreeView1.SelectedNode = novo

            tsbCheckBox.Image = My.Resources.Check
            tsbCheckBox.Tag = 1
            tsbCheckBox.ToolTipText = "Incluir Seleccion"
        End If
    End Sub

#End Region

End Class
End Namespace
