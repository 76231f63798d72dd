' Loads the model and benchmark-rule grids, moves the tree selection among sibling nodes, and
' fills the price, volume and price-change alarm grids. It also applies number and row-colour
' styles to the result grids. The selected TreeView1 node drives most of it: level-2 and level-3
' nodes feed submarket charts and brand-filtered alarms, while level-4 nodes reload through
' Populate_from_Tree_Selection using the node's Tag and Text. Several fields are shared state:
' What_to_Graph sets Tree_Level and butAlarm reads it, list() maps CheckedListBox1 indices to
' brand names, the prodNname fields supply column headers, and ColumnaMiles supplies the shared
' number cell style.
Imports System
Imports ZedGraph
Imports System.Data
Imports System.Windows.Forms
Imports MySql.Data.MySqlClient.MySqlException
Imports System.Data.SqlClient
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports System.Runtime.InteropServices
Imports System.NotImplementedException

Imports Syncfusion.Windows.Forms.Tools
Imports Syncfusion.Windows.Forms.Tools.TimePickerAdv
Namespace GalneNia
Partial Public Class frmMain1
    Inherits Syncfusion.Windows.Forms.MetroForm

    ''' <summary>
    ''' Reset to -1 by butDataGenerate_Click each time the data grid is regenerated.
    ''' </summary>
    Private m_SelectedRow As Integer
   
    ''' <summary>
    ''' Holds the level that What_to_Graph last handled (2, 3 or 4). butAlarm_Click_1 passes it for
    ''' level-4 nodes, so it reflects the last graph call rather than the node now selected.
    ''' </summary>
    Private Tree_Level As Byte

    ''' <summary>
    ''' Never added to a grid here; only its DefaultCellStyle is read, as the common number style
    ''' for result columns.
    ''' </summary>
    Dim ColumnaMiles As New DataGridViewColumn

    ''' <summary>
    ''' Product display names used as headers for the KC_P and E_EC columns in KCs; they need values
    ''' before KCs runs, or those headers come out empty.
    ''' </summary>
    Dim prod1name As String
    Dim prod2name As String
    Dim prod3name As String
    Dim prod4name As String
    Dim prod5name As String
    Dim prod6name As String
    ''' <summary>
    ''' Brand names indexed in step with CheckedListBox1's items: butAlarm_Click_1 reads list(index)
    ''' for each checked index, so it needs at least as many entries as the list box.
    ''' </summary>
    Dim list() As String
    Dim E_EC1 As Single
    Dim E_EC2 As Single
    Dim E_EC3 As Single
    Dim E_EC4 As Single
    Dim E_EC5 As Single
    Dim E_EC6 As Single

    ''' <summary>
    ''' Binds dgvModel to the models from ctl.returnModelKCbyEDS1 and dgvModelBenchmark to the rules
    ''' from ctl.returnRulesbyEDS1. In both grids, bound columns are swapped for check box or combo
    ''' box columns bound to the same fields.
    ''' </summary>
    Private Sub KCs()
        Try
            Dim tdsdv As Data.DataSet = New Data.DataSet()
            tdsdv = ctl.returnModelKCbyEDS1()
            Dim i As Integer
            ' The flags are 1/0 in MODEL, and Mono draws a check box from a Boolean value only, so
            ' they are read into Boolean columns; Save writes True/False, which MySQL stores as 1/0.
            Dim flags As DataTable = tdsdv.Tables(0).Clone()
            ' Clone copies only the schema, so DataType can still be changed while the table is
            ' empty; the ItemArray copy below then converts each 1/0 value into the Boolean
            ' column.
            For Each flagColumn As String In {"Active", "KC_P1", "KC_P2", "KC_P3", "KC_P4", "KC_P5", "KC_P6"}
                flags.Columns(flagColumn).DataType = GetType(Boolean)
            Next
            For Each row As DataRow In tdsdv.Tables(0).Rows
                flags.Rows.Add(row.ItemArray)
            Next

            With dgvModel

                ' Clearing first drops check box columns added by an earlier call, so setting
                ' DataSource regenerates only the auto columns and repeat calls don't stack
                ' duplicates.
                .Columns.Clear()
                .DataSource = flags
                .Columns.Remove("Active")
                .Columns.Remove("KC_P1")
                .Columns.Remove("KC_P2")
                .Columns.Remove("KC_P3")
                .Columns.Remove("KC_P4")
                .Columns.Remove("KC_P5")
                .Columns.Remove("KC_P6")

                Dim column1 As New DataGridViewCheckBoxColumn()
                column1.Name = "Active"
                column1.HeaderText = "Active"
                column1.DataPropertyName = "Active"
                ' Active is placed at position 11 among the remaining columns, which needs at
                ' least 11 columns left after the removals or the insert throws into the catch;
                ' the six product flags are appended at the right end in product order.
                .Columns.Insert(11, column1)
                column1 = New DataGridViewCheckBoxColumn()
                column1.Name = "KC_P1"
                column1.HeaderText = prod1name
                column1.DataPropertyName = "KC_P1"
                .Columns.Add(column1)

                column1 = New DataGridViewCheckBoxColumn()
                column1.Name = "KC_P2"
                column1.HeaderText = prod2name
                column1.DataPropertyName = "KC_P2"
                .Columns.Add(column1)

                column1 = New DataGridViewCheckBoxColumn()
                column1.Name = "KC_P3"
                column1.HeaderText = prod3name
                column1.DataPropertyName = "KC_P3"
                .Columns.Add(column1)

                column1 = New DataGridViewCheckBoxColumn()
                column1.Name = "KC_P4"
                column1.HeaderText = prod4name
                column1.DataPropertyName = "KC_P4"
                .Columns.Add(column1)

                column1 = New DataGridViewCheckBoxColumn()
                column1.Name = "KC_P5"
                column1.HeaderText = prod5name
                column1.DataPropertyName = "KC_P5"
                .Columns.Add(column1)

                column1 = New DataGridViewCheckBoxColumn()
                column1.Name = "KC_P6"
                column1.HeaderText = prod6name
                column1.DataPropertyName = "KC_P6"
                .Columns.Add(column1)

                .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns("ID").Visible = False
                ' Column 0 is skipped, so it keeps its generated width and format. Every other
                ' column gets width 41, then E_EC columns take product names and two decimals
                ' (3.456 shows as 3.46), and the rest use N0 (1234 shows as 1,234).
                For i = 1 To .ColumnCount - 1
                    .Columns(i).Width = 41
                    If .Columns(i).Name = "E_EC1" Or .Columns(i).Name = "E_EC2" Or .Columns(i).Name = "E_EC3" Or .Columns(i).Name = "E_EC4" Or .Columns(i).Name = "E_EC5" Or .Columns(i).Name = "E_EC6" Then
                        If .Columns(i).Name = "E_EC1" Then .Columns(i).HeaderText = prod1name
                        If .Columns(i).Name = "E_EC2" Then .Columns(i).HeaderText = prod2name
                        If .Columns(i).Name = "E_EC3" Then .Columns(i).HeaderText = prod3name
                        If .Columns(i).Name = "E_EC4" Then .Columns(i).HeaderText = prod4name
                        If .Columns(i).Name = "E_EC5" Then .Columns(i).HeaderText = prod5name
                        If .Columns(i).Name = "E_EC6" Then .Columns(i).HeaderText = prod6name
                        .Columns(i).DefaultCellStyle.Format = "f2"

                        .Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                    Else
                        .Columns(i).DefaultCellStyle.Format = "N0"
                        .Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    End If
                    If .Columns(i).Name = "Nombre" Then
                        .Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                        .Columns(i).Width = 140
                    ElseIf .Columns(i).Name = "Marca" Then
                        .Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                        .Columns(i).Width = 100

                    End If

                    ' A column is hidden when no row holds a non-null, non-empty value; for
                    ' example, a KC_P5 column that is DBNull in every row disappears, while a
                    ' check box column holding False stays because "False" is not empty.
                    Dim Visible As Boolean = False
                    Dim r As Integer
                    For r = 0 To .RowCount - 1
                        If .Rows(r).Cells(i).Value IsNot Nothing AndAlso Not IsDBNull(.Rows(r).Cells(i).Value) AndAlso .Rows(r).Cells(i).Value.ToString <> "" Then
                            Visible = True
                            Exit For
                        End If

                    Next
                    If Visible = False Then .Columns(i).Visible = False
                Next
                .ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
                .ScrollBars = ScrollBars.Both

            End With
            With dgvModelBenchmark
                .Columns.Clear()
                .DataSource = Nothing
                ' Setting Nothing first makes the grid regenerate its columns from the new rule
                ' table.
                .DataSource = ctl.returnRulesbyEDS1()

                .Columns("ChangeMin").HeaderText = "Min Δ"
                .Columns("ChangeMax").HeaderText = "Max Δ"
                .Columns("ID").Visible = False
                .Columns("ProdRule").Visible = True
                ' The combo keys are product IDs held as strings, so cell values must be strings
                ' to match an item.
                Dim col2 As New DataGridViewComboBoxColumn
                col2.Name = "ProdRule2"
                col2.HeaderText = "ProdRule2"
                col2.DataPropertyName = "ProdRule2"
                col2.ValueMember = "ID"
                col2.DisplayMember = "Display"


                Dim dtaP As DataTable = BD.ConsultView("select Prod_ID,PROD_NAME from PRODUCT order by Display_Order")


                Dim dtaP1 As New DataTable()

                Dim dcP1 As New DataColumn()
                dcP1.DataType = System.Type.GetType("System.String")
                dcP1.ColumnName = "ID"
                dtaP1.Columns.Add(dcP1)

                dcP1 = New DataColumn()
                dcP1.DataType = System.Type.GetType("System.String")
                dcP1.ColumnName = "Display"
                dtaP1.Columns.Add(dcP1)

                ' The leading "0" item gives rules whose product is 0 a valid entry, displayed as
                ' N/A.
                Dim dr As DataRow = dtaP1.NewRow()
                dr(0) = "0"
                dr(1) = "N/A"
                dtaP1.Rows.Add(dr)


                For i = 0 To dtaP.Rows.Count - 1
                    dr = dtaP1.NewRow()
                    dr(0) = dtaP.Rows(i)(0)
                    dr(1) = dtaP.Rows(i)(1)
                    dtaP1.Rows.Add(dr)
                    dr = Nothing
                Next

                ' The bound Benchmark column is replaced by a combo whose DataPropertyName keeps
                ' it bound to the same field.
                .Columns.Remove("Benchmark")
                Dim col As New DataGridViewComboBoxColumn
                col.Name = "Benchmark"
                col.HeaderText = "Benchmark"
                col.DataPropertyName = "Benchmark"
                col.ValueMember = "ID"
                col.DisplayMember = "Display"
                ' Lists the models of the current EDS apart from the EDS's own row; IsOpt is true
                ' when some model names this KC_ID as its EDS_id.
                Dim dta As DataTable = BD.ConsultView("Select KC_ID, Brand, Name As Benchmark, (SELECT COUNT(*) FROM MODEL AS M2 WHERE M2.EDS_id= MODEL.KC_ID)>0 AS IsOpt from MODEL where EDS_ID =" & ctl.GetEDS_ID() & " and EDS_ID<>KC_ID")
                Dim i1 As Integer = 0
                Dim dta1 As New DataTable()

                Dim dc As New DataColumn()
                dc.DataType = System.Type.GetType("System.String")
                dc.ColumnName = "ID"
                dta1.Columns.Add(dc)

                dc = New DataColumn()
                dc.DataType = System.Type.GetType("System.String")
                dc.ColumnName = "Display"
                dta1.Columns.Add(dc)
                i1 = 0
                Do Until i1 >= dta.Rows.Count
                    dr = dta1.NewRow()
                    dr(0) = dta.Rows(i1)(0)
                    ' For a row with Name "Y", Brand "X" and IsOpt true, the entry reads "Y - X -
                    ' MATCH OPT "; without IsOpt it is "Y - X".
                    If dta.Rows(i1)("isOpt") Then
                        dr(1) = dta.Rows(i1)(2) & " - " & dta.Rows(i1)(1) & " - MATCH OPT "
                    Else
                        dr(1) = dta.Rows(i1)(2) & " - " & dta.Rows(i1)(1)
                    End If
                    dta1.Rows.Add(dr)
                    dr = Nothing
                    i1 = i1 + 1
                Loop
                ' After the models come seven fixed keywords whose key equals their display text,
                ' so a Benchmark value is either a KC_ID or one of these words.
                dr = dta1.NewRow()
                dr(0) = "Average"
                dr(1) = "Average"
                dta1.Rows.Add(dr)
                dr = Nothing

                dr = dta1.NewRow()
                dr(0) = "Grade1"
                dr(1) = "Grade1"
                dta1.Rows.Add(dr)
                dr = Nothing

                dr = dta1.NewRow()
                dr(0) = "HIGHEST"
                dr(1) = "HIGHEST"
                dta1.Rows.Add(dr)
                dr = Nothing

                dr = dta1.NewRow()
                dr(0) = "LOWEST"
                dr(1) = "LOWEST"
                dta1.Rows.Add(dr)

                dr = dta1.NewRow()
                dr(0) = "LWSTG1F"
                dr(1) = "LWSTG1F"
                dta1.Rows.Add(dr)

                dr = dta1.NewRow()
                dr(0) = "LWSTG2F"
                dr(1) = "LWSTG2F"
                dta1.Rows.Add(dr)

                dr = dta1.NewRow()
                dr(0) = "LWSTG3F"
                dr(1) = "LWSTG3F"
                dta1.Rows.Add(dr)
                dr = Nothing

                col.DataSource = dta1
                col2.DataSource = dtaP1


                ' Inserted at positions 2 and 3, after the grid has generated its bound columns.
                .Columns.Insert(2, col)
                .Columns("Benchmark").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns.Insert(3, col2)
                .Columns("ProdRule2").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns("ProdRule2").HeaderText = "Prod Rule"
                ' Each row's ProdRule is copied as text into ProdRule2 so it matches the string
                ' IDs of dtaP1. Removing ProdRule afterwards only drops the grid column, not the
                ' field in the source.
                For i1 = 0 To .RowCount - 1
                    Dim valor As String = .Rows(i1).Cells("ProdRule").Value.ToString
                    .Rows(i1).Cells("ProdRule2").Value = valor
                Next

                .Columns.Remove("ProdRule")


            End With

        Catch ex As Exception
            ' Any failure shows the message and leaves whichever grid was being built partly set
            ' up.
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub tsbPreviousNode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPreviousNode.Click
        ' ClearAll runs before the sibling check, so at the first sibling the display is cleared
        ' while the selection stays put. Only level-4 nodes reload data.
        ClearAll()
        If TreeView1.SelectedNode.PrevNode IsNot Nothing Then
            TreeView1.SelectedNode = TreeView1.SelectedNode.PrevNode
            TreeView1.Focus()
            If TreeView1.SelectedNode.Level = 4 Then Me.Populate_from_Tree_Selection(TreeView1.SelectedNode.Tag, TreeView1.SelectedNode.Text)
        End If
    End Sub

    Private Sub tsbNextNode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbNextNode.Click
        ' Mirrors tsbPreviousNode_Click: clears, moves to the next sibling if one exists, and
        ' reloads only for level-4 nodes.
        ClearAll()
        If TreeView1.SelectedNode.NextNode IsNot Nothing Then
            TreeView1.SelectedNode = TreeView1.SelectedNode.NextNode
            TreeView1.Focus()
            If TreeView1.SelectedNode.Level = 4 Then Me.Populate_from_Tree_Selection(TreeView1.SelectedNode.Tag, TreeView1.SelectedNode.Text)
        End If
    End Sub

    Private Sub tsbFirstNode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbFirstNode.Click
        ClearAll()
        ' The jump goes to the first sibling of the selected node.
        TreeView1.SelectedNode = If(TreeView1.SelectedNode.Parent Is Nothing, TreeView1.Nodes(0), TreeView1.SelectedNode.Parent.FirstNode)
        TreeView1.Focus()
        If TreeView1.SelectedNode.Level = 4 Then Me.Populate_from_Tree_Selection(TreeView1.SelectedNode.Tag, TreeView1.SelectedNode.Text)
    End Sub

    Private Sub tsbLastNode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbLastNode.Click
        ClearAll()
        ' The jump goes to the last sibling of the selected node.
        TreeView1.SelectedNode = If(TreeView1.SelectedNode.Parent Is Nothing, TreeView1.Nodes(TreeView1.Nodes.Count - 1), TreeView1.SelectedNode.Parent.LastNode)
        TreeView1.Focus()
        If TreeView1.SelectedNode.Level = 4 Then Me.Populate_from_Tree_Selection(TreeView1.SelectedNode.Tag, TreeView1.SelectedNode.Text)
    End Sub

    Private Sub What_to_Graph()
        Try

            ' With no product selected and at least one item in the list, the first item is picked
            ' before validation.
            If Me.cboProducts.SelectedValue Is Nothing Then If cboProducts.Items.Count > 0 Then Me.cboProducts.SelectedIndex = 0

            ' A product value of 0 is rejected before the wait cursor is set, so the early exit
            ' leaves the cursor unchanged.
            If Me.cboProducts.SelectedValue = 0 Then
                MsgBox("Please Select a valid price product...", MsgBoxStyle.OkOnly)
                Exit Sub
            End If
            Me.fromDTP.Focus()
            Cursor.Current = Cursors.WaitCursor
            ' Levels 2 and 3 record the node text as Submarket and chart it on zg1, and only level
            ' 3 also calls SetSize. Level 4 reloads the node's data. Each case stores its level in
            ' Tree_Level for butAlarm_Click_1.
            Select Case TreeView1.SelectedNode.Level
                Case 2
                    Me.Submarket = Me.TreeView1.SelectedNode.Text
                    Tree_Level = 2
                    CreateGrapSubmarket(zg1, 2, TreeView1.SelectedNode.Text)
                Case 3
                    Me.Submarket = Me.TreeView1.SelectedNode.Text
                    Tree_Level = 3
                    CreateGrapSubmarket(zg1, 3, TreeView1.SelectedNode.Text)
                    SetSize(zg1)
                Case 4

                    Tree_Level = 4
                    Me.Populate_from_Tree_Selection(TreeView1.SelectedNode.Tag, TreeView1.SelectedNode.Text)

                Case Else
                    MsgBox("Must Select a valid node...", MsgBoxStyle.OkOnly)
            End Select
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        ' Placed after the Try block, so it also runs when an exception was reported.
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        What_to_Graph()
    End Sub

    Private Sub tsbCollapse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbCollapse.Click

        ' Tag holds 1 while the tree panel is shown and 0 while it is collapsed.
        If tsbCollapse.Tag = 1 Then
            Me.SplitContainer1.Panel1Collapsed = True
            tsbCollapse.Image = My.Resources.restore
            tsbCollapse.Tag = 0
            tsbCollapse.ToolTipText = "Restaurar"
        Else
            Me.SplitContainer1.Panel1Collapsed = False
            tsbCollapse.Image = My.Resources.collapse
            tsbCollapse.Tag = 1
            tsbCollapse.ToolTipText = "Ocultar"
        End If
    End Sub

    Private Sub butDataGenerate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butDataGenerate.Click
        fromDTP.Focus()
        Cursor.Current = Cursors.WaitCursor
        m_SelectedRow = -1
        If rbPrices.Checked Then
            dgvData.DataSource = Nothing
            ' Prices need both a product and a positive EDS id; otherwise a message asks for
            ' whichever is missing.
            If cboProducts.SelectedValue = Nothing Then
                MsgBox("Por favor seleccione un producto")
                Me.cboProducts.Focus()
            ElseIf ctl.GetEDS_ID() > 0 Then
                Dim dtaExported As New DataTable
                ' dtaExported is passed in and then read for column names. Row i renames grid
                ' column i+1, keeping the old header in Tag; column 0 keeps its header. A row
                ' whose items 1 and 2 are "A" and "B" yields the header "A B".
                dgvData.DataSource = ctl.generatedGridPrices(Me.fromDTP.Value, Me.ToDTP.Value, Me.cboProducts.SelectedValue, dtaExported)
                Dim i As Integer
                For i = 0 To dtaExported.Rows.Count - 1
                    dgvData.Columns(i + 1).Tag = dgvData.Columns(i + 1).HeaderText
                    dgvData.Columns(i + 1).HeaderText = dtaExported.Rows(i).Item(1) & " " & dtaExported.Rows(i).Item(2)
                Next
            Else
                MsgBox("Por favor seleccione una estacion")
                Me.TreeView1.Focus()
            End If

        ElseIf rbVolumen.Checked Then
            Dim dta As New DataTable
            dta = ctl.returnVolumenCostData(Me.fromDTP.Value, Me.ToDTP.Value, Me.cboProducts.SelectedValue)
            Dim sortingString = "{0} {1}"
            ' The sort string becomes "[Fecha] Desc", newest first. DefaultView.Table.DefaultView
            ' is the same view as dta.DefaultView, so the sort carries into the grid.
            dta.DefaultView.Sort = String.Format(sortingString, "[Fecha]", "Desc")
            dgvData.DataSource = dta.DefaultView.Table.DefaultView
        End If

        ' Enabled after every branch, including the ones that only showed a validation message.
        butDataEdit.Enabled = True

        Cursor.Current = Cursors.Default
    End Sub


    Private Sub UpdateVolGoal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateVolGoal.Click

        ' Reads AvgVol from the first row; there is no Try here, so an empty result throws
        ' straight out of the handler.
        Dim dta As DataTable = ctl.returnAVGVolumen(Me.fromDTP.Value, Me.ToDTP.Value, Me.cboProducts.SelectedValue)
        Dim datarow As DataRow = dta.Rows(0)
        Me.txtAvg_Volume.Text = datarow("AvgVol").ToString()
    End Sub

    Private Sub butAlarm_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butAlarm.Click

        Me.fromDTP.Focus()
        Cursor.Current = Cursors.WaitCursor

        Me.dgvPricesChanged.DataSource = Nothing
        Me.CheckedListBox1.Visible = False
        Dim strbrand As String
        Dim index As Integer
        strbrand = "("
        Dim i As Integer = 0
        ' Builds an OR filter over the checked brands. With list = {"A","B","C"} and indices 0 and
        ' 2 checked, the text is ( Brand ="A" Or Brand ="C" Or; the trim below removes the last
        ' "Or" and closes it as ( Brand ="A" Or Brand ="C" ).
        For Each index In CheckedListBox1.CheckedIndices
            strbrand = strbrand & " Brand =""" & list(index) & """ Or"
            i = i + 1
        Next index
        ' With nothing checked only "(" remains, and "(1=2)" is used so no brand matches.
        If strbrand.Length = 1 Then
            strbrand = "(1=2)"
        Else
            strbrand = strbrand.Substring(0, strbrand.Length - 2) & ")"
        End If
        ' Levels 2 and 3 pass the brand filter with id 0. Level 4 passes the node's Tag, ignores
        ' the brands with "1=1", and sends Tree_Level instead of a literal 4.
        Select Case Me.TreeView1.SelectedNode.Level
            Case 2
                Me.dgvPricesChanged.DataSource = ctl.PricesChanged(Me.TodayDate, 2, Me.TreeView1.SelectedNode.Text, 0, strbrand)
            Case 3
                Me.dgvPricesChanged.DataSource = ctl.PricesChanged(Me.TodayDate, 3, Me.TreeView1.SelectedNode.Text, 0, strbrand)
            Case 4
                Me.dgvPricesChanged.DataSource = ctl.PricesChanged(Me.TodayDate, Tree_Level, Me.TreeView1.SelectedNode.Text, Me.TreeView1.SelectedNode.Tag, "1=1")

            Case Else
                MsgBox("Must Select a valid node...", MsgBoxStyle.OkOnly)
        End Select

        Cursor.Current = Cursors.Default
        Return
    End Sub

    Private Sub dgvPricesChanged_CellFormatting(ByVal sender As Object, ByVal e As DataGridViewCellFormattingEventArgs) Handles dgvPricesChanged.CellFormatting
        ' Columns from index 5 on with non-null values take the shared number style. CInt rounds
        ' whatever EsNumero returns, so a result of -0.4 becomes 0 and stays uncoloured, while
        ' -0.6 becomes -1 and turns red.
        If e.ColumnIndex >= 5 And Not IsDBNull(e.Value) Then
            e.CellStyle.ApplyStyle(ColumnaMiles.DefaultCellStyle)
            If CInt(EsNumero(CStr(e.Value))) < 0 Then
                e.CellStyle.ForeColor = Color.Red
                e.CellStyle.SelectionBackColor = Color.DarkRed
            End If
        End If
    End Sub

    Private Sub setOptStyle()
        Dim i As Integer = 0
        Dim j As Integer = 0
        ' The outer loop repeats the same column styling once per row. When dgvCompetitors has no
        ' rows, its columns are left untouched.
        While i < dgvCompetitors.RowCount
            j = 2
            While j < dgvCompetitors.Columns.Count
                dgvCompetitors.Columns(j).DefaultCellStyle = ColumnaMiles.DefaultCellStyle
                j = j + 1
            End While
            i = i + 1
        End While

        dgvMyInfoPrice.Columns("Price").DefaultCellStyle = ColumnaMiles.DefaultCellStyle
        dgvMyInfoPrice.Columns("PriceDelta").DefaultCellStyle = ColumnaMiles.DefaultCellStyle
        dgvMyInfoPrice.Columns("PriceRecom").DefaultCellStyle = ColumnaMiles.DefaultCellStyle
        dgvMyInfoVolume.Columns("Volume").DefaultCellStyle = ColumnaMiles.DefaultCellStyle
        dgvMyInfoVolume.Columns("VolumeRecom").DefaultCellStyle = ColumnaMiles.DefaultCellStyle
        dgvMyInfoVolume.Columns("VolumeDelta").DefaultCellStyle = ColumnaMiles.DefaultCellStyle
        dgvMyInfoMarge.Columns("Marge").DefaultCellStyle = ColumnaMiles.DefaultCellStyle
        dgvMyInfoMarge.Columns("MargeRecom").DefaultCellStyle = ColumnaMiles.DefaultCellStyle
        dgvMyInfoMarge.Columns("MargeDelta").DefaultCellStyle = ColumnaMiles.DefaultCellStyle
        dgvMyInfoRevenue.Columns("MarginCtsGalon").DefaultCellStyle = ColumnaMiles.DefaultCellStyle
        dgvMyInfoRevenue.Columns("MarginCtsGalonRecom").DefaultCellStyle = ColumnaMiles.DefaultCellStyle
        dgvMyInfoRevenue.Columns("MarginCtsGalonDelta").DefaultCellStyle = ColumnaMiles.DefaultCellStyle

        dgvMyInfoPrice.RowsDefaultCellStyle.BackColor = Color.White
        dgvMyInfoMarge.RowsDefaultCellStyle.BackColor = Color.White

        dgvMyInfoVolume.RowsDefaultCellStyle.BackColor = Color.White
        dgvMyInfoProducts.RowsDefaultCellStyle.BackColor = Color.White

        dgvMyInfoPrice.RowsDefaultCellStyle.BackColor = Color.White

        ' Rows in the other four grids are addressed by dgvMyInfoPrice's row index, so each needs
        ' at least as many rows in the same product order. ProductID 1, 2, 3 and 6 turn light
        ' blue, 4 and 5 light yellow, and any other id keeps the rows-default colour.
        For i = 0 To dgvMyInfoPrice.RowCount - 1
            If dgvMyInfoPrice.Rows(i).Cells("ProductID").Value = 1 Or dgvMyInfoPrice.Rows(i).Cells("ProductID").Value = 2 Then

                dgvMyInfoPrice.Rows(i).DefaultCellStyle.BackColor = Color.LightBlue
                dgvMyInfoMarge.Rows(i).DefaultCellStyle.BackColor = Color.LightBlue
                dgvMyInfoRevenue.Rows(i).DefaultCellStyle.BackColor = Color.LightBlue
                dgvMyInfoProducts.Rows(i).DefaultCellStyle.BackColor = Color.LightBlue
                dgvMyInfoVolume.Rows(i).DefaultCellStyle.BackColor = Color.LightBlue
            End If
            If dgvMyInfoPrice.Rows(i).Cells("ProductID").Value = 4 Or dgvMyInfoPrice.Rows(i).Cells("ProductID").Value = 5 Then
                dgvMyInfoPrice.Rows(i).DefaultCellStyle.BackColor = Color.LightYellow
                dgvMyInfoMarge.Rows(i).DefaultCellStyle.BackColor = Color.LightYellow
                dgvMyInfoRevenue.Rows(i).DefaultCellStyle.BackColor = Color.LightYellow
                dgvMyInfoProducts.Rows(i).DefaultCellStyle.BackColor = Color.LightYellow
                dgvMyInfoVolume.Rows(i).DefaultCellStyle.BackColor = Color.LightYellow
            End If
            If dgvMyInfoPrice.Rows(i).Cells("ProductID").Value = 3 Or dgvMyInfoPrice.Rows(i).Cells("ProductID").Value = 6 Then
                dgvMyInfoPrice.Rows(i).DefaultCellStyle.BackColor = Color.LightBlue
                dgvMyInfoMarge.Rows(i).DefaultCellStyle.BackColor = Color.LightBlue
                dgvMyInfoRevenue.Rows(i).DefaultCellStyle.BackColor = Color.LightBlue
                dgvMyInfoProducts.Rows(i).DefaultCellStyle.BackColor = Color.LightBlue
                dgvMyInfoVolume.Rows(i).DefaultCellStyle.BackColor = Color.LightBlue

            End If

        Next

    End Sub

End Class
End Namespace
