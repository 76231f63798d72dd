Imports System.Data.DataTable
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports Syncfusion.Windows.Forms.Tools
Imports Syncfusion.Windows.Forms
Imports System.IO
Imports System.Text
Imports Syncfusion.Windows.Forms.Grid
Imports GMap.NET
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports System.Globalization

Namespace GalneNia
Partial Public Class Frm_NewQuery
    Inherits Syncfusion.Windows.Forms.MetroForm


    ''' <summary>
    ''' Draws a translucent blue circle on Circle_Overlay for each row whose Selected_Item box is
    ''' ticked. When the grid has both LATY_NUM and LONX_NUM, the centre comes from the row itself.
    ''' Otherwise the row's ID is looked up in dt_OUTL. Any exception ends the loop and is shown,
    ''' and circles already added stay on the overlay. The closing "drawn" message appears only when
    ''' no exception occurred.
    ''' </summary>
    Private Sub CirclesToSelectionToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CirclesToSelectionToolStripMenuItem.Click
        Try
            For Each DGV_Row As DataGridViewRow In DataGridView1.Rows
                ' Rows are read through the Selected_Item column, so geo or PROD mode must have
                ' added it first, or the cell lookup throws into the Catch below.
                Dim checkbox As Boolean = DGV_Row.Cells("Selected_Item").Value
                If checkbox = "1" Then
                    If DataGridView1.Columns.Contains("LATY_NUM") And DataGridView1.Columns.Contains("LONX_NUM") Then

                        ' PointLatLng takes latitude first, so LATY_NUM is passed before LONX_NUM.
                        Dim Outlet_Location As New PointLatLng(DGV_Row.Cells("LATY_NUM").Value, DGV_Row.Cells("LONX_NUM").Value)
                        Dim radius As Double = 3
                        Dim DrawCircle As New GMapPolygon(DrawCircleSCB(Outlet_Location, 3), "Circle")
                        With DrawCircle
                            .Stroke.Width = 1
                            .Stroke.Color = Color.Black
                            .Fill = New SolidBrush(Color.FromArgb(60, Color.Blue))
                        End With
                        Circle_Overlay.Polygons.Add(DrawCircle)

                    Else
                        ' The name picked by Get_ID_If_Any_DGV chooses which cell feeds the
                        ' OUTL_ID filter. When it returns "", the cell lookup throws and the Catch
                        ' reports it.
                        Dim ID As String = Get_ID_If_Any_DGV()
                        ' The cell value is concatenated unquoted, so the DataTable filter
                        ' compares OUTL_ID as a number, for example "OUTL_ID = 57".
                        Dim DV_OUTl As DataRow() = dt_OUTL.Select("OUTL_ID = " & DGV_Row.Cells(ID).Value)
                        If DV_OUTl.Count = 0 Then
                            MsgBox("Your query May be missing one of the followings: ID, outl_id, `DORVANEX ID`, etc. ...")
                        Else
                            ' Only the first matching row of dt_OUTL is used when several share
                            ' the OUTL_ID.
                            Dim Outlet_Location As New PointLatLng(DV_OUTl(0)("LATY_NUM"), DV_OUTl(0)("LONX_NUM"))
                            Dim radius As Double = 3
                            Dim DrawCircle As New GMapPolygon(DrawCircleSCB(Outlet_Location, 3), "Circle")
                            With DrawCircle
                                .Stroke.Width = 1
                                .Stroke.Color = Color.Black
                                ' Alpha 50 here against 60 above, so circles from looked-up rows
                                ' are slightly lighter than circles from the grid's own
                                ' coordinates.
                                .Fill = New SolidBrush(Color.FromArgb(50, Color.Blue))
                            End With
                            Circle_Overlay.Polygons.Add(DrawCircle)

                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Exit Sub
        End Try
        MessageBox.Show("Circles have been drawn...")
    End Sub
    ''' <summary>
    ''' Returns the first ID column name found, in the order shown. A grid holding both "OUTL" and
    ''' "EDS ID" gives "OUTL". It returns "" when none of the five names is present.
    ''' </summary>
    Private Function Get_ID_If_Any_DGV() As String
        If DataGridView1.Columns.Contains("ID") Then
            Return "ID"
        ElseIf DataGridView1.Columns.Contains("OUTL") Then
            Return "OUTL"
        ElseIf DataGridView1.Columns.Contains("DORVANEX ID") Then
            Return "DORVANEX ID"
        ElseIf DataGridView1.Columns.Contains("EDS ID") Then
            Return "EDS ID"
        ElseIf DataGridView1.Columns.Contains("E/S ID") Then
            Return "E/S ID"
        Else
            Return ""
        End If
    End Function

    Private Sub TS_btn_copytoClipboard_Click(sender As Object, e As EventArgs) Handles TS_btn_copytoClipboard.Click
        ' The header text is always included, so the first copied line holds the column titles.
        Me.DataGridView1.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        ' Selecting every cell first means the whole grid is copied, not just the user's
        ' selection.
        Me.DataGridView1.SelectAll()
        Dim dataObj As DataObject = Me.DataGridView1.GetClipboardContent()
        Dim objectcell As New DataObject()
        If Not dataObj Is Nothing Then
            ' Only the plain and Unicode text formats are carried over into the new DataObject.
            ' The other formats from GetClipboardContent are left out, so paste targets receive
            ' tab-separated text.
            objectcell.SetData("Text", dataObj.GetData("Text"))
            objectcell.SetData("UnicodeText", dataObj.GetData("UnicodeText"))
            Clipboard.SetDataObject(objectcell)
        End If

    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        Try
            If Not cbo_DT Is Nothing Then
            Else
                MsgBox("Query must be run")
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub RouteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RouteToolStripMenuItem.Click

    End Sub

    ''' <summary>
    ''' Mirrors geo mode with ContextMenuStrip2 instead of MiMenu. Unchecking TS_CKBX_GEO first lets
    ''' its CheckedChanged handler run if geo was on, and that handler removes the Selected_Item
    ''' column and clears the context menu. This method then sets its own menu and re-adds the
    ''' column, so the order of these steps matters.
    ''' </summary>
    Private Sub TS_CKBX_PROD_Click(sender As Object, e As EventArgs) Handles TS_CKBX_PROD.Click
        If TS_CKBX_PROD.Checked Then
            TS_CKBX_GEO.Checked = False
            DataGridView1.ContextMenuStrip = Me.ContextMenuStrip2
            Dim Grigviewcount As Integer = DataGridView1.Columns.Count
            ' The loop runs Count+1 times, but the Contains test lets only the first pass add the
            ' column. Later passes do nothing.
            For i As Integer = 0 To Grigviewcount
                If DataGridView1.Columns.Contains("Selected_Item") Then
                Else
                    Dim status As New DataGridViewCheckBoxColumn()
                    With status
                        .AutoSizeMode = DataGridViewAutoSizeColumnMode.ColumnHeader
                        .ThreeState = False
                        .TrueValue = 1
                        .FalseValue = 0
                        .DataPropertyName = "Visible"
                        .HeaderText = "     "
                        .Name = "Selected_Item"
                        .ReadOnly = False
                    End With
                    Try
                        DataGridView1.Columns.Add(status)
                    Catch ex As Exception

                    End Try

                    DataGridView1.Columns("Selected_Item").DisplayIndex = 0
                    DataGridView1.Columns("Selected_Item").Width = 20
                    DataGridView1.ReadOnly = False
                End If
            Next
        Else
            ' Unchecking removes the marker column along with any ticks, and leaves the grid
            ' without a context menu.
            If DataGridView1.Columns.Contains("Selected_Item") Then DataGridView1.Columns.Remove("Selected_Item")
            DataGridView1.ContextMenuStrip = Nothing
        End If
    End Sub

    Private Sub TS_MNU_MAP_Click(sender As Object, e As EventArgs) Handles TS_MNU_MAP.Click
        'Get coordinates
        'Center the map according to the selected coordinates
        If DataGridView1.Columns.Contains("LATY_NUM") Then
            ' Only LATY_NUM is checked here; LONX_NUM is read from the same row saved in
            ' mouseLocation.
            CenterMap(DataGridView1.Rows(mouseLocation.RowIndex).Cells("LATY_NUM").Value, DataGridView1.Rows(mouseLocation.RowIndex).Cells("LONX_NUM").Value)
        Else
            MsgBox("This function requires LATY_NUM and LONX_NUM to be part of the DGV...", MsgBoxStyle.OkOnly)
        End If
    End Sub

    ''' <summary>
    ''' Writes the map's current centre, not a clicked point, into the row under mouseLocation. It
    ''' then stores the same values in table D of the current BD database, keyed by that row's
    ''' DMD_ID.
    ''' </summary>
    Private Sub TS_MNU_GetCoords_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem5.Click
        Try
            If DataGridView1.Columns.Contains("LATY_NUM") Then
                'First Change the DGV 
                DataGridView1.Rows(mouseLocation.RowIndex).Cells("LATY_NUM").Value = _myDORVANEXMap.Position.Lat
                ' The grid is changed before the database. If the UPDATE throws, for example
                ' because there is no DMD_ID column, the grid keeps the new values and the error
                ' is shown.
                DataGridView1.Rows(mouseLocation.RowIndex).Cells("LONX_NUM").Value = _myDORVANEXMap.Position.Lng
                'Now Update Table DMD
                QueryUpdate("Update D set LATY_NUM=" & _myDORVANEXMap.Position.Lat.ToString(CultureInfo.InvariantCulture) & ", LONX_NUM=" & _myDORVANEXMap.Position.Lng.ToString(CultureInfo.InvariantCulture) & " Where DMD_ID=" & DataGridView1.Rows(mouseLocation.RowIndex).Cells("DMD_ID").Value & ";")
            Else
                MsgBox("This function requires LATY_NUM and LONX_NUM to be part of the DGV...", MsgBoxStyle.OkOnly)
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Geocodes the row's address through the GMap.NET Google provider. It tries
    ''' "ADDRESS,City,State,Country" first and falls back to "City,State,Country". A missing column
    ''' among these throws and is shown by the Catch.
    ''' </summary>
    Private Sub PlotToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles PlotToolStripMenuItem2.Click
        Try
            Dim putAdr As [String] = DataGridView1.Rows(mouseLocation.RowIndex).Cells("ADDRESS").Value & "," & DataGridView1.Rows(mouseLocation.RowIndex).Cells("City").Value & "," & DataGridView1.Rows(mouseLocation.RowIndex).Cells("State").Value & "," & DataGridView1.Rows(mouseLocation.RowIndex).Cells("Country").Value
            If putAdr = "" Then
                MsgBox("Outlet's Address is missing...")
                Exit Sub
            End If
            Dim status As GeoCoderStatusCode = GeoCoderStatusCode.Unknow
            Dim pointAdr As PointLatLng? = GMapProviders.GoogleMap.GetPoint(putAdr, status)
            Dim mk As GMarkerGoogle = Nothing
            ' Both the nullable point and the success status must hold before a marker is placed.
            If pointAdr IsNot Nothing AndAlso status = GeoCoderStatusCode.G_GEO_SUCCESS Then
                mk = New GMarkerGoogle(pointAdr.Value, GMarkerGoogleType.green)
                mk.ToolTipText = putAdr
                objectsMark.Markers.Add(mk)
            Else
                putAdr = DataGridView1.Rows(mouseLocation.RowIndex).Cells("City").Value & "," & DataGridView1.Rows(mouseLocation.RowIndex).Cells("State").Value & "," & DataGridView1.Rows(mouseLocation.RowIndex).Cells("Country").Value

                status = GeoCoderStatusCode.Unknow
                pointAdr = GMapProviders.GoogleMap.GetPoint(putAdr, status)

                If pointAdr IsNot Nothing AndAlso status = GeoCoderStatusCode.G_GEO_SUCCESS Then
                    mk = New GMarkerGoogle(pointAdr.Value, GMarkerGoogleType.green)
                    mk.ToolTipText = putAdr
                    objectsMark.Markers.Add(mk)
                Else
                    MsgBox("Address not found")
                    Exit Sub
                End If
            End If
            ' After either lookup succeeds, the map centres on the point. A blue dot is then added
            ' on top of the green marker, so each success leaves two markers.
            _myDORVANEXMap.Position = New PointLatLng(pointAdr.Value.Lat, pointAdr.Value.Lng)
            'Done to place the marker
            mk = New GMarkerGoogle(pointAdr.Value, GMarkerGoogleType.blue_dot)
            mk.ToolTipText = putAdr
            objectsMark.Markers.Add(mk)

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub


    Private Sub TS_btn_leaflet_Click(sender As Object, e As EventArgs) Handles TS_btn_leaflet.Click

    End Sub

    Private Sub NewSiteSearchToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NewSiteSearchToolStripMenuItem.Click
        Create_New_EDS()
    End Sub
    Private Sub Create_New_EDS()
        Try
            ' Both output files are opened with FileMode.Create, so an earlier file for the same
            ' Market_Name is overwritten.
            Dim New_OutlTactic_CSV As New FileStream(My.Settings.SettingPermissFolder & "NSS_TACTIC " & Market_Name & ".csv", FileMode.Create, FileAccess.Write)
            Dim Tactic_table_writter As New StreamWriter(New_OutlTactic_CSV, Encoding.UTF8)

            Dim New_Outl_CSV As New FileStream(My.Settings.SettingPermissFolder & "NSS_OUTL_TAC " & Market_Name & ".csv", FileMode.Create, FileAccess.Write)
            Dim New_Outl_CSV_writter As New StreamWriter(New_Outl_CSV, Encoding.UTF8)

            Dim dt_NewEDS_Layout As New DataTable
            dt_NewEDS_Layout = queryDataTable("SELECT * from OUTL_TEMPLATE Where PLantilla_Name=""NEW SITE SEARCH"";")
            If dt_NewEDS_Layout.Rows.Count = 0 Then MsgBox("The New Site Search Template is empty. Please populate it before running this option.")
            Dim dt_NewEDS_Layout_row As DataRow = dt_NewEDS_Layout.Rows(0)

            ' New IDs continue after the highest OUTL_ID across OUTL and OUTL_TAC and the highest
            ' TACTIC_ID. NZ turns an empty table's NULL max into 0. With maxima 120 and 40, the
            ' first ticked row gets OUTL_ID 121, TACTIC_ID 41 and description 'NSS_121'.
            Dim Max_Outl_ID As Integer = NZ(QueryView("Select Max(OUTL_ID) from( Select OUTL_ID from OUTL UNION select OUTL_ID from OUTL_TAC) as tab1;").Rows(0)(0), 0)
            Dim max_Tactic_ID As Integer = NZ(QueryView("Select Max(TACTIC_ID) from TACTIC;").Rows(0)(0), 0)
            Dim i As Integer = 0
            ' The TACTIC file holds one REPLACE statement: this header and then one value tuple
            ' per ticked row, each line ending with a comma.
            Tactic_table_writter.WriteLine("Replace Into TACTIC (UserID, TACTIC_ID, TACTIC_DESC, LEVEL1, LEVEL2) Values ")

            For Each DGV_Row As DataGridViewRow In DataGridView1.Rows
                Dim checkbox As Boolean = DGV_Row.Cells("Selected_Item").Value
                If checkbox = "1" Then
                    Max_Outl_ID += 1
                    max_Tactic_ID += 1
                    i += 1
                    Tactic_table_writter.WriteLine("(" & ApplicationUserID & ", " & max_Tactic_ID & ", 'NSS_" & Max_Outl_ID & "', 'NewSiteSearch','NSS'),") '(UserID, TACTIC_ID, TACTIC_DESC, LEVEL1, LEVEL2)
                    Dim NewIsertRow As String = " Insert Into OUTL_TAC ("
                    Dim NewISertRowVal As String = "("
                    ' The column list starts at index 2, so the template's first two columns are
                    ' never copied. Columns named "ID" are skipped as well.
                    For j As Integer = 2 To dt_NewEDS_Layout.Columns.Count - 1
                        'Some Fields will Get Different Values. Specific ones.
                        If dt_NewEDS_Layout.Columns(j).ColumnName = "ID" Then
                            Continue For
                        ElseIf dt_NewEDS_Layout.Columns(j).ColumnName = "Tac_Type" Then
                            ' Tac_Type is always written as 2 for these rows, whatever the
                            ' template holds.
                            NewIsertRow += " Tac_Type,"
                            NewISertRowVal += "2,"
                        ElseIf dt_NewEDS_Layout.Columns(j).ColumnName = "ADDRESS_PRIMARY" Then
                            NewIsertRow += "Address_Primary,"
                            NewISertRowVal &= "'" & Replace(DGV_Row.Cells("ADDRESS").Value & "", "'", "''") & "',"
                        ElseIf dt_NewEDS_Layout.Columns(j).ColumnName = "ADDRESS1_BARRIER" Then
                            NewIsertRow += " ADDRESS1_BARRIER,"
                            ' BARRIER and the two traffic values are written unquoted, so they go
                            ' into the SQL as the cell text stands.
                            NewISertRowVal &= DGV_Row.Cells("BARRIER").Value & ", "
                        ElseIf dt_NewEDS_Layout.Columns(j).ColumnName = "DEPARTAMENTO" Then
                            NewIsertRow += " DEPARTAMENTO,"
                            NewISertRowVal &= "'" & Replace(DGV_Row.Cells("Departamento").Value & "", "'", "''") & "', "
                        ElseIf dt_NewEDS_Layout.Columns(j).ColumnName = "MUNICIPIO" Then
                            NewIsertRow += " MUNICIPIO,"
                            NewISertRowVal &= "'" & Replace(DGV_Row.Cells("Municipio").Value & "", "'", "''") & "', "
                        ElseIf dt_NewEDS_Layout.Columns(j).ColumnName = "ADDRESS1_TRAFFIC" Then
                            NewIsertRow += " ADDRESS1_TRAFFIC,"
                            NewISertRowVal &= DGV_Row.Cells("GASOLINE_TRAFFIC").Value & ", "
                        ElseIf dt_NewEDS_Layout.Columns(j).ColumnName = "DSL_ADR1_AADT_TRAFF" Then
                            NewIsertRow += " DSL_ADR1_AADT_TRAFF,"
                            NewISertRowVal &= DGV_Row.Cells("DIESEL_TRAFFIC").Value & ", "
                        Else
                            NewIsertRow += dt_NewEDS_Layout.Columns(j).ColumnName & ","
                            ' Other columns take the template row's value, with NULL turned into 0
                            ' and single quotes doubled so the text stays inside its quotes.
                            NewISertRowVal &= "'" & Replace(NZ(dt_NewEDS_Layout_row(j), 0) & "", "'", "''") & "',"
                        End If
                    Next
                    ' The four generated columns always come last, in the order OUTL_ID,
                    ' TACTIC_ID, LONX_NUM, LATY_NUM. Because every row is built from the same
                    ' template, each tuple matches the column list.
                    NewISertRowVal &= max_Outl_ID & ","
                    NewIsertRow &= "OUTL_ID,"

                    NewIsertRow &= "TACTIC_ID,"
                    NewISertRowVal &= max_Tactic_ID & ","
                    'New Ones    
                    NewIsertRow &= " LONX_NUM,"
                    NewISertRowVal &= CDbl(DGV_Row.Cells("LONX_NUM").Value).ToString(CultureInfo.InvariantCulture) & ","
                    NewIsertRow &= " LATY_NUM"
                    NewISertRowVal &= CDbl(DGV_Row.Cells("LATY_NUM").Value).ToString(CultureInfo.InvariantCulture)

                    ' The INSERT column list is written once, with the first ticked row. Later
                    ' rows add only their value tuples.
                    If i = 1 Then New_Outl_CSV_writter.WriteLine(NewIsertRow & ") Values ")
                    New_Outl_CSV_writter.WriteLine(NewISertRowVal & "),")


                End If
            Next
            Tactic_table_writter.Close()
            New_Outl_CSV_writter.Close()
            MsgBox("get new msgbox")
            Cursor = Cursors.Default
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Appends the chosen combo value to whichever query field focusIn names; the Leave handlers
    ''' set it. SELECT gets "value as 'display text'", while WHERE, ORDER BY and GROUP BY get the
    ''' bare value. Values are joined with ", " once a field is not empty. The Flag guard and the
    ''' DataRow check skip changes that are not a real choice.
    ''' </summary>
    Private Sub SelectItems_SelectedValueChanged(sender As Object, e As EventArgs)
        If Flag Then
            'AQui el Combobox Value Changed -----------------------------------------------------
            Try
                If TypeOf (SelectedItems.ComboBox.SelectedValue) Is DataRow Then Exit Sub
            Catch ex As Exception
                Exit Sub
            End Try
            If focusIn = "select" Then
                With Select_str_RT
                    If .Text = String.Empty Then
                        .Text = .Text & SelectedItems.ComboBox.SelectedValue.ToString & " as '" & SelectedItems.Text.ToString & "'"

                    Else
                        .Text = .Text & ", " + SelectedItems.ComboBox.SelectedValue.ToString & " as '" & SelectedItems.Text.ToString & "'"

                    End If
                    ' Focus returns to the field with the caret at the end, so the next pick or
                    ' keystroke continues after the added text.
                    .Focus()
                    .SelectionStart = .TextLength
                End With

            ElseIf focusIn = "from" Then
            ElseIf focusIn = "where" Then
                With Where_str
                    If .Text = String.Empty Then
                        .Text = .Text & SelectedItems.ComboBox.SelectedValue.ToString
                    Else
                        .Text = .Text & ", " + SelectedItems.ComboBox.SelectedValue.ToString
                    End If
                    .Focus()
                    .SelectionStart = .TextLength
                End With
            ElseIf focusIn = "orderby" Then
                With Orderby_str
                    If .Text = String.Empty Then
                        .Text = .Text & SelectedItems.ComboBox.SelectedValue.ToString
                    Else
                        .Text = .Text & ", " + SelectedItems.ComboBox.SelectedValue.ToString
                    End If
                    .Focus()
                    .SelectionStart = .TextLength
                End With
            ElseIf focusIn = "groupby" Then
                With Groupby_str
                    If .Text = String.Empty Then
                        .Text = .Text & SelectedItems.ComboBox.SelectedValue.ToString
                    Else
                        .Text = .Text & ", " + SelectedItems.ComboBox.SelectedValue.ToString
                    End If
                    .Focus()
                    .SelectionStart = .TextLength
                End With
            End If
        End If
        ' The suggestion list is hidden after every value change, even when Flag is off.
        ListBox1.Visible = False

    End Sub
    Private Sub ListBox1_SelectedIndexChanged(sender As Object, e As EventArgs)
        ' Copies the clicked suggestion into the combo text, where the value-changed path above
        ' can then use it.
        If ListBox1.SelectedItem Is Nothing Then Exit Sub
        SelectedItems.Text = ListBox1.SelectedItem.ToString
        ListBox1.Visible = False
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, keyData As System.Windows.Forms.Keys) As Boolean
        Dim KEy_Value As Integer = -22
        ' Escape in the combo hides the suggestions and clears the typed text. The key is still
        ' passed to the base class afterwards.
        If SelectedItems.Focused Then
            If keyData = Keys.Escape Then
                ListBox1.Visible = False
                SelectedItems.Text = ""
            End If
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function
    ' The typed text is matched as it stands: quotes are doubled and [ ] * % are put in brackets.
    Private Function LikeText(ByVal text As String) As String
        ' For example, "50%" becomes "50[%]" and "O'Neil" becomes "O''Neil", so the DataTable LIKE
        ' filter treats them as literal text.
        Dim escaped As String = ""
        For Each c As Char In text
            If "[]*%".IndexOf(c) >= 0 Then escaped &= "[" & c & "]" Else escaped &= c
        Next
        Return escaped.Replace("'", "''")
    End Function
    Private Sub cboOutlets_KeyUp(sender As System.Object, e As System.Windows.Forms.KeyEventArgs)

        If e.KeyCode = Keys.Escape Then
            ListBox1.Visible = False
        ElseIf (e.KeyCode = Keys.Down) Or (e.KeyCode = Keys.Up) Then
            ListBox1.Visible = False
        Else
            ' Navigation and Delete keys leave the current list as it is instead of filtering it
            ' again.
            If (e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Or e.KeyCode = Keys.Up Or e.KeyCode = Keys.Delete Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.PageUp Or e.KeyCode = Keys.PageDown Or e.KeyCode = Keys.Home Or e.KeyCode = Keys.End) Then Exit Sub
            ListBox1.Items.Clear()
            ' The count is taken with the same filter as the loop below and decides the list's
            ' height. Matches contain the typed text anywhere and are sorted by word.
            Dim rowNum As Integer = tbAutoComplete.Select("word like '%" + LikeText(SelectedItems.Text) + "%'", "word asc").Count
            'New
            Dim totalWidth As Double = SelectedItems.ComboBox.DropDownWidth + 20
            For Each row As DataRow In tbAutoComplete.Select("word like '%" + LikeText(SelectedItems.Text) + "%'", "word asc")
                ListBox1.Items.Add(New ListBoxIconItem(CStr(row("word")), Key_Num(NZ(row("brand"), ""))))
            Next
            ' With zero matches the list is emptied but its visibility is not changed here.
            If rowNum = 1 Then
                With ListBox1
                    .ItemHeight = 26
                    .Visible = True
                    .Width = totalWidth
                End With
            ElseIf rowNum > 1 Then
                ListBox1.Visible = True
                ' The height is capped at 26 rows: 40 matches give 26 * 26 + 10 = 686 pixels, and
                ' the rest are reached by scrolling.
                If rowNum > 26 Then rowNum = 26
                With ListBox1
                    .Height = 26 * rowNum + 10
                    .ItemHeight = 26
                    .BringToFront()
                    .Width = totalWidth
                End With
            End If

        End If
    End Sub



End Class
End Namespace
