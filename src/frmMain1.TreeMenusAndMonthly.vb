' Handles the right-click menus on the market tree, the charts they open, and the daily
' volume-goal and price rows written to the database for the range between fromDTP and ToDTP.
' m_OldSelectNode carries the tree selection from TreeView1_MouseUp to RestoreOldSelection, so a
' menu handler sees the right-clicked node while its menu is open. The monthly grid gets its data
' and column layout in butMontlyMargin_Click, and dgvMonthlyMargin_CellFormatting colours it; both
' read the same three radio buttons, so the layout and the colouring must agree. An inactivity
' timer closes the form, and calcWinterAverage averages volumes by weekday.
Imports MySql.Data.MySqlClient
Imports MySql.Data
Imports System.Threading
Imports ZedGraph
Imports System.Drawing.Drawing2D
Imports System.Math
Imports Syncfusion.Windows.Forms
Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.Grouping
Namespace GalneNia
Partial Public Class frmMain1
    Inherits Syncfusion.Windows.Forms.MetroForm
    ''' <summary>
    ''' Holds the selection that was current before a right-click, so it can be put back when the
    ''' menu closes; it is Nothing while no menu is pending.
    ''' </summary>
    Private m_OldSelectNode As TreeNode

    Private Sub TreeView1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TreeView1.MouseUp
        If e.Button = MouseButtons.Right Then
            Dim P As System.Drawing.Point = New System.Drawing.Point(e.X, e.Y)
            ' The node under the pointer is selected while the menu is shown; once the menu has
            ' closed the previous selection is put back. Levels 1 to 3 get the submarket menu, level 4 the
            ' station menu, and level 0 none.
            Dim chooseNode As TreeNode = Me.TreeView1.GetNodeAt(P)
            If Not (chooseNode Is Nothing) Then
                Me.m_OldSelectNode = Me.TreeView1.SelectedNode
                Me.TreeView1.SelectedNode = chooseNode
                Select Case chooseNode.Level
                    Case 1
                        Me.cmsSubmercado.Show(Me.TreeView1, P)
                    Case 2
                        Me.cmsSubmercado.Show(Me.TreeView1, P)
                    Case 4
                        Me.menuStrip.Show(Me.TreeView1, P)
                    Case 3
                        Me.cmsSubmercado.Show(Me.TreeView1, P)
                    Case Else
                        ' No menu opens for this level, so no Closed event will follow, and the
                        ' selection must be restored here at once.
                        Me.TreeView1.SelectedNode = m_OldSelectNode
                        Me.m_OldSelectNode = Nothing
                End Select
            End If
        End If
    End Sub

    Private Sub TreeMenu_Closed(ByVal sender As Object, ByVal e As ToolStripDropDownClosedEventArgs) Handles cmsSubmercado.Closed, menuStrip.Closed
        ' Posting the restore through BeginInvoke runs it after the current message is handled, so
        ' a menu item's Click handler still reads the right-clicked node from
        ' TreeView1.SelectedNode.
        Me.BeginInvoke(New MethodInvoker(AddressOf RestoreOldSelection))
    End Sub

    Private Sub RestoreOldSelection()
        Me.TreeView1.SelectedNode = m_OldSelectNode
        Me.m_OldSelectNode = Nothing
    End Sub
    Private Sub tsmSubmercadoGraficar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmSubmercadoGraficar.Click
        Dim selectedNode As TreeNode = TreeView1.SelectedNode
        ' Submarket and Tree_Level are form-level state read elsewhere. Submarket keeps the
        ' untrimmed node text, while the chart call below gets the trimmed text.
        Submarket = selectedNode.Text
        ' The node's level is the chart's level, as What_to_Graph passes it.
        Tree_Level = selectedNode.Level
        ' The root level is charted as level 1, so root and first-level nodes produce the same
        ' kind of chart; levels 2 and up pass through unchanged.
        If Tree_Level = 0 Then
            Tree_Level = 1
            CreateGrapSubmarket(zg1, Tree_Level, selectedNode.Text.Trim)
            SetSize(zg1)

        ElseIf Tree_Level = 1 Then
            Tree_Level = 1
            CreateGrapSubmarket(zg1, Tree_Level, selectedNode.Text.Trim)
            SetSize(zg1)

        ElseIf Tree_Level >= 2 Then
            CreateGrapSubmarket(zg1, Tree_Level, selectedNode.Text.Trim)
            SetSize(zg1)
        End If
    End Sub

    Private Sub tsmbGraficar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmbGraficar.Click
        ' This item sits on the menu opened for level-4 nodes, and it passes the node's Tag as the
        ' key together with its visible text.
        Populate_from_Tree_Selection(TreeView1.SelectedNode.Tag, TreeView1.SelectedNode.Text)
    End Sub

    Private Sub AdjVolGoal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AdjVolGoal.Click
        Try
            Me.txtAvg_Volume.Text = ""
            Me.fromDTP.Focus()
            Cursor.Current = Cursors.WaitCursor
            CreateGrapVolAdjust(zcgVolumenObjetivo, TreeView1.SelectedNode.Text)
            SetSize(Me.zcgVolumenObjetivo)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        ' This sits outside the Try, so the wait cursor is reset whether the chart succeeded or
        ' its error was shown.
        Cursor.Current = Cursors.Default
    End Sub

    Function oneDaymore(ByVal Date1 As Date) As Date
        ' Adds one calendar day and keeps the time of day; the day loops below step with it and
        ' stop once it passes the end value.
        Return DateAdd("d", 1, Date1)
    End Function

#Region "Inventory"

    ''' <summary>
    ''' For one station, computes the average daily volume per product over the chosen range and
    ''' writes it as the goal for every day of that range. It updates the goal where a row exists
    ''' and inserts one otherwise.
    ''' </summary>
    Public Sub CreateVolumenObjetivo(ByVal eds As Integer)
        ' E_EC1 to E_EC5 are selected as constant 1, and only E_EC6 comes from MODEL. Whenever the
        ' station has a model row, products 1 to 5 are therefore enabled. Without a row, nothing
        ' is written.
        Dim tbConfig As DataTable = BD.ConsultView("SELECT 1 as E_EC1, 1 as E_EC2, 1 as E_EC3, 1 as E_EC4, 1 as E_EC5,  E_EC6 FROM MODEL M WHERE M.EDS_ID=" & eds.ToString)

        If tbConfig.Rows.Count = 0 Then
            Exit Sub
        End If
        Dim rwConfig As DataRow
        ' Indexes 0 to 6, so flag(i) lines up with Product_ID i; index 0 is never used.
        Dim flag(6) As Boolean
        rwConfig = tbConfig.Rows(0)

        For i = 1 To 6
            ' NZ turns a NULL setting into 0, which disables that product.
            If NZ(rwConfig("E_EC" & i), 0) <> 0 Then
                flag(i) = True
            Else
                flag(i) = False
            End If
        Next

        Dim VolumeAverage_1, VolumeAverage_3, VolumeAverage_4, VolumeAverage_6 As Integer
        If flag(1) Or flag(2) Then 'FlagRegular and Flag Premium 
            ' The inner query sums volume per day and the outer query averages those daily totals,
            ' rounded. For example, days totalling 1000, 1200 and 1100 give a goal of 1100.
            ' Products 1 and 2 are summed together into one figure.
            VolumeAverage_1 = NZ(BD.ConsultView("select round(avg(tab1.sumVol),0) as AvgVol  from (select sum(Volume) As sumVol from(VOLUME)  where EDS_ID=" & eds & " AND Date BETWEEN '" & AssembleDate(fromDTP.Value) & "' AND '" & AssembleDate(ToDTP.Value) & "' AND (Product_ID=1 or Product_ID=2)  group by VOLUME.Date) as tab1;").Rows(0).Item(0), 0)
        End If
        If flag(3) Then   'FlagDiesel
            VolumeAverage_3 = NZ(BD.ConsultView("select round(avg(tab1.sumVol),0) as AvgVol  from (select sum(Volume) As sumVol from(VOLUME)  where EDS_ID=" & eds & " AND Date BETWEEN '" & AssembleDate(fromDTP.Value) & "' AND '" & AssembleDate(ToDTP.Value) & "' AND (Product_ID=3)  group by VOLUME.Date) as tab1;").Rows(0).Item(0), 0)
            ' A zero average drops the product, so no zero goals are written for it. The regular
            ' and premium pair has no such check and is written even at 0.
            If VolumeAverage_3 = 0 Then flag(3) = False
        End If

        If flag(4) Then  'FlagBio
            VolumeAverage_4 = NZ(BD.ConsultView("select round(avg(tab1.sumVol),0) as AvgVol  from (select sum(Volume) As sumVol from(VOLUME)  where EDS_ID=" & eds & " AND Date BETWEEN '" & AssembleDate(fromDTP.Value) & "' AND '" & AssembleDate(ToDTP.Value) & "' AND (Product_ID=4 )  group by VOLUME.Date) as tab1;").Rows(0).Item(0), 0)
            If VolumeAverage_4 = 0 Then flag(4) = False
        End If

        Dim E_Recreationvalue As Double = 0
        If flag(5) Then   'FlageRecreation
            E_Recreationvalue = NZ(BD.ConsultView("select round(avg(tab1.sumVol),0) as AvgVol  from (select sum(Volume) As sumVol from(VOLUME)  where EDS_ID=" & eds & " AND Date BETWEEN '" & AssembleDate(fromDTP.Value) & "' AND '" & AssembleDate(ToDTP.Value) & "' AND ( Product_ID=5)  group by VOLUME.Date) as tab1;").Rows(0).Item(0), 0)
            If E_Recreationvalue = 0 Then flag(5) = False
        End If

        If flag(6) Then 'others
            VolumeAverage_6 = NZ(BD.ConsultView("select round(avg(tab1.sumVol),0) as AvgVol  from (select sum(Volume) As sumVol from(VOLUME)  where EDS_ID=" & eds & " AND Date BETWEEN '" & AssembleDate(fromDTP.Value) & "' AND '" & AssembleDate(ToDTP.Value) & "' AND (Product_ID=6)  group by VOLUME.Date) as tab1;").Rows(0).Item(0), 0)
            If VolumeAverage_6 = 0 Then flag(6) = False
        End If

        ' Both ends of the range are included, and every day receives the same average.
        Dim curDate As Date = fromDTP.Value
        Dim lastDate As Date = ToDTP.Value
        While curDate <= lastDate

            If flag(1) Or flag(2) Then
                ' The existence test matches rows for either product 1 or 2, but the update and
                ' the insert both use Product_ID 1 only.
                If BD.ConsultView("select count(*) from VOLUME_OBJ where EDS_ID=" & eds & " and  (Product_ID=1 or Product_ID=2)  and Date = '" & AssembleDate(curDate) & "'").Rows(0).Item(0) > 0 Then
                    BD.ConsultUpdate("VOLUME_OBJ", " VolumeGoal=" & VolumeAverage_1, "EDS_ID=" & eds & " and Product_ID=1 and Date='" & AssembleDate(curDate) & "'")
                Else
                    BD.ConsultInsert(VolumeAverage_1 & "," & eds & ",1,'" & AssembleDate(curDate) & "'", "VOLUME_OBJ(VolumeGoal,EDS_ID,Product_ID,Date)")
                End If
            End If


            If flag(3) Then
                If BD.ConsultView("select count(*) from VOLUME_OBJ where EDS_ID=" & eds & " and  Product_ID=3 and Date =  '" & AssembleDate(curDate) & "'").Rows(0).Item(0) > 0 Then
                    BD.ConsultUpdate("VOLUME_OBJ", " VolumeGoal=" & VolumeAverage_3, "EDS_ID=" & eds & " and Product_ID=3 and Date='" & AssembleDate(curDate) & "'")
                Else
                    BD.ConsultInsert(VolumeAverage_3 & "," & eds & ",3,'" & AssembleDate(curDate) & "'", "VOLUME_OBJ(VolumeGoal,EDS_ID,Product_ID,Date)")
                End If
            End If

            If flag(4) Then
                If BD.ConsultView("select count(*) from VOLUME_OBJ where EDS_ID=" & eds & " and  Product_ID=4 and Date =  '" & AssembleDate(curDate) & "'").Rows(0).Item(0) > 0 Then
                    BD.ConsultUpdate("VOLUME_OBJ", " VolumeGoal=" & VolumeAverage_4, "EDS_ID=" & eds & " and Product_ID=4 and Date='" & AssembleDate(curDate) & "'")
                Else
                    BD.ConsultInsert(VolumeAverage_4 & "," & eds & ",4,'" & AssembleDate(curDate) & "'", "VOLUME_OBJ(VolumeGoal,EDS_ID,Product_ID,Date)")
                End If
            End If


            If flag(5) Then
                If BD.ConsultView("select count(*) from VOLUME_OBJ where EDS_ID=" & eds & " and  Product_ID=5 and Date =  '" & AssembleDate(curDate) & "'").Rows(0).Item(0) > 0 Then
                    ' This value is a Double, unlike the other averages, and is concatenated into
                    ' the SQL as it stands.
                    BD.ConsultUpdate("VOLUME_OBJ", " VolumeGoal=" & E_Recreationvalue, "EDS_ID=" & eds & " and Product_ID=5 and Date='" & AssembleDate(curDate) & "'")
                Else
                    BD.ConsultInsert(E_Recreationvalue & "," & eds & ",5,'" & AssembleDate(curDate) & "'", "VOLUME_OBJ(VolumeGoal,EDS_ID,Product_ID,Date)")
                End If
            End If

            If flag(6) Then
                If BD.ConsultView("select count(*) from VOLUME_OBJ where EDS_ID=" & eds & " and  Product_ID=6 and Date =  '" & AssembleDate(curDate) & "'").Rows(0).Item(0) > 0 Then
                    BD.ConsultUpdate("VOLUME_OBJ", " VolumeGoal=" & VolumeAverage_6, "EDS_ID=" & eds & " and Product_ID=6 and Date='" & AssembleDate(curDate) & "'")
                Else
                    BD.ConsultInsert(VolumeAverage_6 & "," & eds & ",6,'" & AssembleDate(curDate) & "'", "VOLUME_OBJ(VolumeGoal,EDS_ID,Product_ID,Date)")
                End If
            End If

            curDate = oneDaymore(curDate)
        End While
    End Sub

#End Region


    ''' <summary>
    ''' Loads one month of report data, then keeps three columns per day according to the selected
    ''' radio button, drops the rest and regroups the kept columns by kind rather than by day.
    ''' </summary>
    Private Sub butMontlyMargin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butMontlyMargin.Click
        Dim dt As New DataTable
        Dim NumDays As Integer

        ' The month number is the combo's position plus one, so its items must be in calendar
        ' order.
        If cboMonthlyMarginMonth.Text.Length > 0 And cboMonthlyMarginYear.Text.Length > 0 Then
            ' The loops below use NumDays after this call, so they depend on GetDataReportMonthly
            ' setting it to the month's day count.
            dt = ctl.GetDataReportMonthly(New Date(cboMonthlyMarginYear.Text, cboMonthlyMarginMonth.SelectedIndex + 1, 1), NumDays)
        Else
            MsgBox("Porfavor seleccione el mes y/o el anho.")
            Exit Sub
        End If

        ' Clearing the source first discards the columns removed and reordered by the previous run
        ' before the new table's columns are generated.
        dgvMonthlyMargin.DataSource = Nothing
        dgvMonthlyMargin.DataSource = dt
        Dim index As Integer = 1

        With dgvMonthlyMargin
            ' The indexing assumes column 0 first, then seven columns per day starting at index 1,
            ' then trailing columns. Cumplimientos keeps the first three of each day.
            If rbMonthlyCumplimientos.Checked = True Then 'Cumplimientos
                For i As Integer = 0 To NumDays - 1
                    .Columns(i * 7 + 4).Visible = False
                    .Columns(i * 7 + 5).Visible = False
                    .Columns(i * 7 + 6).Visible = False
                    .Columns(i * 7 + 7).Visible = False
                Next

                Dim ii As Integer = 0
                ' The index only advances when nothing is removed, because RemoveAt shifts every
                ' later column down by one.
                While ii < (.Columns.Count)
                    If .Columns(ii).Visible = False Then
                        .Columns.RemoveAt(ii)
                    Else
                        ii = ii + 1
                    End If
                End While

                ' After removal, day i's columns sit at 3i+1 to 3i+3. With NumDays = 2, columns 1
                ' and 4 display at 1 and 2, columns 2 and 5 at 3 and 4, and columns 3 and 6 at 5
                ' and 6.
                For i As Integer = 0 To NumDays - 1
                    .Columns(i * 3 + 1).DisplayIndex = i + 1
                    .Columns(i * 3 + 2).DisplayIndex = NumDays + 1 + i
                    .Columns(i * 3 + 3).DisplayIndex = 2 * NumDays + 1 + i
                Next
            ElseIf rbMonthlyMargin.Checked = True Then ' Margin
                For i As Integer = 0 To NumDays - 1
                    ' Margin keeps each day's first, fourth and fifth columns.
                    .Columns(i * 7 + 2).Visible = False
                    .Columns(i * 7 + 3).Visible = False
                    .Columns(i * 7 + 6).Visible = False
                    .Columns(i * 7 + 7).Visible = False
                Next

                Dim ii As Integer = 0
                While ii < (.Columns.Count)
                    If .Columns(ii).Visible = False Then
                        .Columns.RemoveAt(ii)
                    Else
                        ii = ii + 1
                    End If
                End While

                For i As Integer = 0 To NumDays - 1
                    ' The first kept column is relabelled and moved after the other two groups.
                    ' The second kept columns show from position 1 and the third from NumDays + 1.
                    .Columns(i * 3 + 1).HeaderText = "Cumplimiento " & .Columns(i * 3 + 1).HeaderText
                    .Columns(i * 3 + 2).DisplayIndex = 1 + i
                    .Columns(i * 3 + 3).DisplayIndex = NumDays + 1 + i
                    .Columns(i * 3 + 1).DisplayIndex = NumDays + 3 + i
                Next

            ElseIf rbMonthlyVolumen.Checked = True Then 'Volumenes
                For i As Integer = 0 To NumDays - 1
                    ' Volumen keeps each day's second, sixth and seventh columns, then arranges
                    ' them as in the Margin branch.
                    .Columns(i * 7 + 1).Visible = False
                    .Columns(i * 7 + 4).Visible = False
                    .Columns(i * 7 + 5).Visible = False
                    .Columns(i * 7 + 3).Visible = False
                Next

                Dim ii As Integer = 0
                While ii < (.Columns.Count)
                    If .Columns(ii).Visible = False Then
                        .Columns.RemoveAt(ii)
                    Else
                        ii = ii + 1
                    End If
                End While

                For i As Integer = 0 To NumDays - 1
                    .Columns(i * 3 + 1).HeaderText = "Cumplimiento " & .Columns(i * 3 + 1).HeaderText
                    .Columns(i * 3 + 2).DisplayIndex = 1 + i
                    .Columns(i * 3 + 3).DisplayIndex = NumDays + 1 + i
                    .Columns(i * 3 + 1).DisplayIndex = NumDays + 3 + i
                Next
            End If

            ' The last column is moved to display directly after column 0.
            .Columns(.Columns.Count - 1).DisplayIndex = 1
        End With
    End Sub

    Private Sub dgvMonthlyMargin_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgvMonthlyMargin.CellFormatting
        ' In Cumplimientos mode, every column except the first and last is coloured. Cells at 100
        ' or more are light blue, 90 to 99 yellow, and below 90 tomato; a cell of 95, for example,
        ' turns yellow.
        If rbMonthlyCumplimientos.Checked = True Then 'Cumplimientos
            If e.ColumnIndex > 0 And e.ColumnIndex < (dgvMonthlyMargin.ColumnCount - 1) Then
                e.CellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                e.CellStyle.Format = "##"
                ' A NULL or zero value is left uncoloured, and the "##" format shows a zero as
                ' blank.
                If NZ(e.Value, 0) = 0 Then
                ElseIf e.Value >= 100 Then
                    e.CellStyle.BackColor = Color.LightBlue
                ElseIf e.Value >= 90 Then
                    e.CellStyle.BackColor = Color.Yellow
                Else
                    e.CellStyle.BackColor = Color.Tomato
                End If
            End If
        Else
            Dim Days As Integer = (dgvMonthlyMargin.ColumnCount - 2) / 3

            If e.ColumnIndex > 0 And e.ColumnIndex < (dgvMonthlyMargin.ColumnCount - 1) Then
                e.CellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                ' Only indexes 1, 4, 7 and so on are coloured, which after the removal are each
                ' day's first kept column. The test uses the column's Index, not its DisplayIndex,
                ' so the reordering does not affect it.
                If ((e.ColumnIndex + 2) Mod 3 = 0) And e.ColumnIndex > 0 And e.ColumnIndex < (dgvMonthlyMargin.ColumnCount - 1) Then
                    e.CellStyle.Format = "##"
                    If NZ(e.Value, 0) = 0 Then
                    ElseIf e.Value >= 100 Then
                        e.CellStyle.BackColor = Color.LightBlue
                    ElseIf e.Value >= 90 Then
                        e.CellStyle.BackColor = Color.Yellow
                    Else
                        e.CellStyle.BackColor = Color.Tomato
                    End If
                End If
            End If
        End If
    End Sub
#Region "Mapa"

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        ' Each click opens a new, non-modal map window.
        Dim frm As New frmDORVANEX_MAP
        frm.Show()
    End Sub

#End Region

#Region "Price and model"

    ''' <summary>
    ''' For every KC_ID of the station, fills missing daily PRICE rows across the chosen range by
    ''' carrying forward the most recent known price for products 1 to 4.
    ''' </summary>
    Sub doit(ByVal eds As Integer)
        Dim Allmatriz As DataTable
        Allmatriz = BD.ConsultView("Select KC_ID from MODEL where EDS_ID=" & eds)
        Dim kc As Integer
        For i = 0 To Allmatriz.Rows.Count - 1
            kc = Allmatriz.Rows(i).Item(0)
            Dim tempDate1 As Date = fromDTP.Value
            Dim tempDate2 As Date = ToDTP.Value
            kc = Allmatriz.Rows(i).Item(0)
            Dim Price1, Price2, Price3, Price4 As Single
            Dim tbConfig As DataTable = BD.ConsultView("SELECT  M.E_EC1, M.E_EC2, M.E_EC3, M.E_EC4 FROM MODEL M WHERE M.EDS_ID=" & eds & " and KC_ID=" & kc.ToString)
            Dim rwConfig As DataRow
            Dim flag(4) As Boolean

            ' Unlike CreateVolumenObjetivo, a product is enabled when its column is not NULL, even
            ' if it is 0. If there is no row, the flags stay False and nothing is inserted for
            ' this KC_ID.
            For j = 1 To 4
                If tbConfig.Rows.Count > 0 Then
                    rwConfig = tbConfig.Rows(0)
                    If Not IsDBNull(rwConfig("E_EC" & j)) Then
                        flag(j) = True
                    Else
                        flag(j) = False
                    End If
                End If
            Next


            ' The starting price is the latest one dated strictly before the start day. The scalar
            ' subquery yields NULL when there is none, and NZ turns that into 0.
            Price1 = CSng(NZ(BD.ConsultView("select (select PRICE from PRICE where KC_ID=" & kc & " and Product_ID=1  and Date < '" & AssembleDate(tempDate1) & "' order by  Date desc limit 1)").Rows(0).Item(0), 0))
            Price2 = CSng(NZ(BD.ConsultView("select (select PRICE from PRICE where KC_ID=" & kc & " and Product_ID=2  and Date < '" & AssembleDate(tempDate1) & "' order by  Date desc limit 1)").Rows(0).Item(0), 0))
            Price3 = CSng(NZ(BD.ConsultView("select (select PRICE from PRICE where KC_ID=" & kc & " and Product_ID=3  and Date < '" & AssembleDate(tempDate1) & "' order by  Date desc limit 1)").Rows(0).Item(0), 0))
            Price4 = CSng(NZ(BD.ConsultView("select (select PRICE from PRICE where KC_ID=" & kc & " and Product_ID=4  and Date < '" & AssembleDate(tempDate1) & "' order by  Date desc limit 1)").Rows(0).Item(0), 0))

            Dim dtaux As DataTable
            ' If the price was 10.5 before the range, a missing day 1 gets 10.5 inserted. A stored
            ' 11 on day 2 becomes the carried value, and a missing day 3 then gets 11.
            While tempDate1 <= tempDate2

                If flag(1) = True Then
                    dtaux = BD.ConsultView("select PRICE from PRICE where KC_ID=" & kc & " and Product_ID=1  and Date = '" & AssembleDate(tempDate1) & "'")
                    If dtaux.Rows.Count > 0 Then
                        ' A stored price of zero or NULL is kept as it is, but it does not replace
                        ' the carried price.
                        If (NZ(dtaux.Rows(0).Item(0), 0) <> 0) Then Price1 = dtaux.Rows(0).Item(0)
                    Else
                        ' Str always writes a period as the decimal separator, whatever the
                        ' culture, which the SQL literal needs. Positive values get a leading
                        ' space.
                        BD.ConsultInsert(Str(Price1) & "," & kc & ",1,'" & AssembleDate(tempDate1) & "'", "PRICE(PRICE,KC_ID,Product_ID,Date)")
                    End If
                End If

                If flag(2) = True Then
                    dtaux = BD.ConsultView("select PRICE from PRICE where KC_ID=" & kc & " and Product_ID=2  and Date = '" & AssembleDate(tempDate1) & "'")
                    If dtaux.Rows.Count > 0 Then
                        If (NZ(dtaux.Rows(0).Item(0), 0) <> 0) Then Price2 = dtaux.Rows(0).Item(0)
                    Else
                        BD.ConsultInsert(Str(Price2) & "," & kc & ",2,'" & AssembleDate(tempDate1) & "'", "PRICE(PRICE,KC_ID,Product_ID,Date)")
                    End If
                End If

                If flag(3) = True Then
                    dtaux = BD.ConsultView("select PRICE from PRICE where KC_ID=" & kc & " and Product_ID=3  and Date = '" & AssembleDate(tempDate1) & "'")
                    If dtaux.Rows.Count > 0 Then
                        If (NZ(dtaux.Rows(0).Item(0), 0) <> 0) Then Price3 = dtaux.Rows(0).Item(0)
                    Else
                        BD.ConsultInsert(Str(Price3) & "," & kc & ",3,'" & AssembleDate(tempDate1) & "'", "PRICE(PRICE,KC_ID,Product_ID,Date)")
                    End If
                End If

                If flag(4) = True Then
                    dtaux = BD.ConsultView("select PRICE from PRICE where KC_ID=" & kc & " and Product_ID=4  and Date = '" & AssembleDate(tempDate1) & "'")
                    If dtaux.Rows.Count > 0 Then
                        If (NZ(dtaux.Rows(0).Item(0), 0) <> 0) Then Price4 = dtaux.Rows(0).Item(0)
                    Else
                        BD.ConsultInsert(Str(Price4) & "," & kc & ",4,'" & AssembleDate(tempDate1) & "'", "PRICE(PRICE,KC_ID,Product_ID,Date)")
                    End If
                End If
                tempDate1 = oneDaymore(tempDate1)
            End While
        Next
    End Sub

#End Region

#Region "Timer"

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Counts consecutive ticks while Elapsed is set; any tick without it resets the count.
        If Elapsed Then
            ElapsedCount += 1
        Else
            ElapsedCount = 0
        End If
        WriteOutput(ElapsedCount.ToString())
        ' The session ends on the 41st consecutive tick with Elapsed set.
        If ElapsedCount > 40 Then
            Timer1.Stop()
            MsgBox("Tu sesion ha expirado. han pasado 20 min de inactividad")
            Me.Close()
        End If
    End Sub

#End Region

#Region "Average"

    ''' <summary>
    ''' Averages Volume over the rows whose Date falls on the same weekday as date1, skipping NULL
    ''' volumes; it returns 0 when no row matches.
    ''' </summary>
    Function calcWinterAverage(ByVal tb As DataTable, ByVal date1 As Date) As Integer
        Dim sumaVolumen As Integer
        Dim count As Integer
        Dim FechaDB As Date
        For i As Integer = 0 To tb.Rows.Count - 1

            FechaDB = tb.Rows(i).Item("Date")
            ' -1 marks a NULL volume here, so a stored volume of exactly -1 is also skipped.
            If (date1.DayOfWeek = FechaDB.DayOfWeek) And NZ(tb.Rows(i).Item("Volume"), -1) <> -1 Then
                sumaVolumen += tb.Rows(i).Item("Volume")
                count += 1
            End If
        Next

        If count = 0 Then
            Return 0
        End If

        ' The division gives a Double that is rounded half-to-even on return. For example, volumes
        ' of 100 and 105 average 102.5, which returns 102.
        Return (sumaVolumen / count)
    End Function

#End Region


End Class
End Namespace
