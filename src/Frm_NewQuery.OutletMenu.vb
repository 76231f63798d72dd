' Runs a built SQL query into DataGridView1 and lets the user tick rows in a Selected_Item
' checkbox column. The ticked outlets can then be plotted on the map as brand markers, each with a
' colored square. Each outlet is identified by one of several ID columns in the grid, and that ID
' is used to look up coordinates in dt_OUTL or in the OUTL table. The per-row menu actions
' (photos, one-pager, map centering) use mouseLocation, which CellMouseEnter keeps set to the last
' cell the pointer entered. Selected_Item is added only when a query runs with the geo box
' checked, and the plot action reads it, so a query must run first.
Imports MySql.Data
Imports MySql.Data.MySqlClient

Imports GMap.NET

Namespace GalneNia
Partial Public Class Frm_NewQuery
    Inherits Syncfusion.Windows.Forms.MetroForm

    ''' <summary>
    ''' Plots every ticked row: it counts the ticks, picks the brand and ID columns, then adds a
    ''' marker to Outlet_Overlay and a square for each row with a dt_OUTL match.
    ''' </summary>
    Private Sub ShowToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShowToolStripMenuItem.Click
        Try
            ' A first pass counts the ticked rows only to refuse the action when none are ticked;
            ' nothing on the map changes before that check.
            Dim c As Integer = 0
            For Each Fila As DataGridViewRow In DataGridView1.Rows
                Dim blnVar As Boolean = CBool(Fila.Cells("Selected_Item").Value)
                If blnVar Then
                    c += 1
                End If
            Next
 
            If c = 0 Then
                MsgBox("At least one row must be selected to display the respective(s) logos")
                Return
            End If
            ' Answering Yes empties the outlet markers, the objects overlay and objectsSquare;
            ' answering No keeps them and adds the new markers on top.
            If MessageBox.Show("Do you wish to clear the existing map logos?", "clear", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                Outlet_Overlay.Markers.Clear()
                objects.Markers.Clear()
                objectsSquare.Clear()
            End If

            Dim j As Integer = 0
            Dim p1_br_name_idx As Integer = 0
            ' Picks the first column named MARCA, BRAND, P1_BR_NAME or BR_NAME, ignoring case. If
            ' none matches, p1_br_name_idx stays 0 and the brand is read from dt_OUTL's p1_br_name
            ' instead.
            For col_idx As Integer = 0 To DataGridView1.Columns.Count - 1
                If DataGridView1.Columns(col_idx).Name.ToUpper = "MARCA" Or DataGridView1.Columns(col_idx).Name.ToUpper = "BRAND" Or DataGridView1.Columns(col_idx).Name.ToUpper = "P1_BR_NAME" Or DataGridView1.Columns(col_idx).Name.ToUpper = "BR_NAME" Then
                    p1_br_name_idx = col_idx
                    Exit For
                End If
            Next
            ' The seven marker bitmaps are reloaded from Logos_Dir on each click. A missing file
            ' throws here, before any marker is added, and the Catch shows the message.
            Dim BLUE_MARKER As Bitmap = Image.FromFile(Logos_Dir & "blue.png")
            Dim gray_MARKER As Bitmap = Image.FromFile(Logos_Dir & "gray_small.png")
            Dim green_MARKER As Bitmap = Image.FromFile(Logos_Dir & "green.png")
            Dim yellow_MARKER As Bitmap = Image.FromFile(Logos_Dir & "yellow.png")
            Dim orange_MARKER As Bitmap = Image.FromFile(Logos_Dir & "orange.png")
            Dim red_MARKER As Bitmap = Image.FromFile(Logos_Dir & "red.png")
            Dim black_MARKER As Bitmap = Image.FromFile(Logos_Dir & "black_small.png")
            Dim OUT_ID_MAP_FLD_NAME As String = ""

            ' The first matching column wins, in the order ID, OUTL_ID, DORVANEX ID. Its value is
            ' looked up as OUTL_ID in dt_OUTL.
            If DataGridView1.Columns.Contains("ID") Then
                OUT_ID_MAP_FLD_NAME = "ID"
            ElseIf DataGridView1.Columns.Contains("OUTL_ID") Then
                OUT_ID_MAP_FLD_NAME = "OUTL_ID"
            ElseIf DataGridView1.Columns.Contains("DORVANEX ID") Then
                OUT_ID_MAP_FLD_NAME = "DORVANEX ID"

            Else
                MsgBox("This action requieres that the Query (GRID) contain a column `ID`, OR `DORVANEX ID` or `OUTL_ID`...Exiting.")
                Return
            End If

            ' Second pass over the same rows; only ticked rows are plotted, and CBool turns the
            ' 1/0 values that the checkbox column stores into True/False.
            For Each Fila As DataGridViewRow In DataGridView1.Rows
                Dim blnVar As Boolean = CBool(Fila.Cells("Selected_Item").Value)
                If blnVar Then
                    ' Default square size, which the Luanda branch below may enlarge.
                    Dim OutL_sq_Size As Integer = 30 'En IPS este simobolo tiene que ser mascoto
                    ' Builds a DataTable filter from the grid ID, for example "OUTL_ID = 512". A
                    ' cell that yields no valid expression throws, which ends the loop through the
                    ' outer Catch.
                    Dim blue_rowONE As DataRow() = dt_OUTL.Select("OUTL_ID = " & Fila.Cells(OUT_ID_MAP_FLD_NAME).Value)
                    If blue_rowONE.Length > 0 Then

                        Dim bFlag As Boolean = False
                        ' A brand column at index 0 is treated the same as no brand column.
                        If p1_br_name_idx > 0 Then bFlag = True
                        If blue_rowONE.Count <> 0 Then bFlag = True

                        If bFlag Then
                            Dim StoreName = ""
                            If p1_br_name_idx > 0 Then
                                ' A blank brand cell in the grid defaults to GREEN, so the row
                                ' still gets a standard marker.
                                StoreName = NZ(Fila.Cells(p1_br_name_idx).Value, "")
                                If StoreName.Length = 0 Then StoreName = "GREEN"
                            Else
                                StoreName = NZ(blue_rowONE(0)("p1_br_name"), "")
                            End If

                            Dim OUTL_mrk As Image
                            ' Brand names are compared in upper case, so "blue", "Blue" and "BLUE"
                            ' all select the blue bitmap.
                            If StoreName.ToUpper = "GREEN" Then
                                OUTL_mrk = green_MARKER
                            ElseIf StoreName.ToUpper = "BLUE" Then
                                OUTL_mrk = BLUE_MARKER
                            ElseIf StoreName.ToUpper = "YELLOW" Then
                                OUTL_mrk = yellow_MARKER
                            ElseIf StoreName.ToUpper = "ORANGE" Then
                                OUTL_mrk = orange_MARKER
                            ElseIf StoreName.ToUpper = "RED" Then
                                OUTL_mrk = red_MARKER
                            ElseIf StoreName.ToUpper = "BLACK" Then
                                OUTL_mrk = black_MARKER
                            ElseIf StoreName.ToUpper = "GRAY" Then
                                OUTL_mrk = gray_MARKER
                            Else
                                ' Any other brand text picks an image from photoList using the key
                                ' returned by Key_Num for that name.
                                OUTL_mrk = photoList.Images(Key_Num(StoreName)) 'Remplace by mascots of companies
                            End If
                            ' The marker is placed at LATY_NUM/LONX_NUM of the first dt_OUTL match
                            ' and starts at 19x19 pixels.
                            Dim BARMarker As WindowsForms.GMapMarker = New MYBCG.NET.GMapMarkerImage(New PointLatLng(blue_rowONE(0)("LATY_NUM"), blue_rowONE(0)("LONX_NUM")), OUTL_mrk, False)
                            With BARMarker
                                .Size = New System.Drawing.Size(19, 19)


                                ' Only for the LUANDA market are markers and squares enlarged.
                                ' Select Case here is case-sensitive, so "blue" enlarges only when
                                ' the brand text is exactly lowercase, e.g. marker 30x30 and
                                ' square 39.
                                If Market_Name.ToUpper = "LUANDA" Then
                                    Select Case StoreName
                                        Case "PUMANGOL"
                                            .Size = New System.Drawing.Size(28, 28)
                                            OutL_sq_Size = 35
                                        Case "blue"
                                            .Size = New System.Drawing.Size(30, 30)
                                            OutL_sq_Size = 39
                                        Case "green"
                                            .Size = New System.Drawing.Size(30, 30)
                                            OutL_sq_Size = 41
                                    End Select
                                Else

                                End If
                                .IsVisible = True
                                ' The Tag has the form "OUTLET|<OUTL_ID>|<j>", e.g. "OUTLET|512|3"
                                ' for the fourth ticked row. j counts ticked rows, including those
                                ' with no dt_OUTL match.
                                .Tag = "OUTLET|" & blue_rowONE(0)("OUTL_ID") & "|" & j.ToString

                                ' A rounded tooltip shows the outlet name and ID on two lines
                                ' while the pointer hovers over the marker.
                                .ToolTip = New GMap.NET.WindowsForms.ToolTips.GMapRoundedToolTip(BARMarker)
                                .ToolTipMode = WindowsForms.MarkerTooltipMode.OnMouseOver
                                .ToolTipText = blue_rowONE(0)("OUTL_Name") & vbNewLine & blue_rowONE(0)("OUTL_ID")
                            End With
                            Outlet_Overlay.Markers.Add(BARMarker)
                            Dim triangleColor As Color = Color.Red
                            Dim marka_es_pompa As Boolean = False
                            '1: sales office, 2 Depot, 3 Store of Choice, 4 Super/Hyper, 5 Gas Station, 6 Gas St. + Mercado or Supermercado (South Africa and Africa), 7 Engen Stores (South África) 

                            Select Case NZ(blue_rowONE(0)("TYPE_OF_OPERATION"), 0)
                                Case 1
                                    triangleColor = Color.Blue
                                Case 2
                                    triangleColor = Color.Black
                                Case 3
                                    triangleColor = Color.Red
                                Case 4
                                    triangleColor = Color.Fuchsia
                                Case 5, 6, 7
                                    triangleColor = Color.Yellow
                                    marka_es_pompa = True
                                Case Else
                                    triangleColor = Color.Pink
                            End Select
                            ' Draws the square at the same coordinates as the marker, passing the
                            ' type color, the outlet ID and name, and the size chosen above.
                            Outlet_Square_Theme(New PointLatLng(blue_rowONE(0)("LATY_NUM"), blue_rowONE(0)("LONX_NUM")), "", triangleColor, NZ(blue_rowONE(0)("OUTL_ID"), ""), NZ(blue_rowONE(0)("OUTL_NAME"), ""), OutL_sq_Size, enumTipoPosto.Squares_with_brands_inside_circle)

                        Else

                        End If
                    End If
                    j += 1


                End If
            Next
        Catch ex As Exception
            ' On any error the message is shown and the sub exits, so the success message below
            ' appears only when the whole loop completes.
            MessageBox.Show(ex.Message)
            Exit Sub
        End Try
        MessageBox.Show("Outlet/Stores have been plotted...")
    End Sub

    ''' <summary>
    ''' Returns the ID of the row under the pointer (mouseLocation), checking the columns in the
    ''' order ID, OUTL_ID, DORVANEX ID, EDS ID. It returns 0 after a message box when none of these
    ''' columns exists, and the cell value is converted implicitly to Integer.
    ''' </summary>
    Private Function Get_id_if_any() As Integer
        If DataGridView1.Columns.Contains("ID") Then

            Get_id_if_any = DataGridView1.Rows(mouseLocation.RowIndex).Cells("ID").Value

        ElseIf DataGridView1.Columns.Contains("OUTL_ID") Then

            Get_id_if_any = DataGridView1.Rows(mouseLocation.RowIndex).Cells("OUTL_ID").Value

        ElseIf DataGridView1.Columns.Contains("DORVANEX ID") Then

            Get_id_if_any = DataGridView1.Rows(mouseLocation.RowIndex).Cells("DORVANEX ID").Value

        ElseIf DataGridView1.Columns.Contains("EDS ID") Then

            Get_id_if_any = DataGridView1.Rows(mouseLocation.RowIndex).Cells("EDS ID").Value
        Else
            MsgBox("This action requieres that the Query contains a column `ID`, `DORVANEX ID` or `OUTL_ID`...Exiting.")
            Return 0

        End If
    End Function

    Private Sub FotoToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FotoToolStripMenuItem.Click
        ' The photo window opens only for a positive ID, so the 0 returned when no ID column
        ' exists opens nothing.
        Dim rid As Integer = Get_id_if_any()
        If rid > 0 Then
            Dim PHOTOS As New MyPhotos
            PHOTOS.INIID(rid)

            PHOTOS.Show()
        End If
    End Sub

    Private Sub DatosToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DatosToolStripMenuItem.Click
        ' The one-pager opens whatever the returned ID is, so with no ID column it is initialized
        ' with 0.
        Dim rid As Integer = Get_id_if_any()
        Dim ONE_PAGER As frmOnePAGER
        ONE_PAGER = New frmOnePAGER()
        ONE_PAGER.iniID(rid)
        ONE_PAGER.Show()
    End Sub

    ''' <summary>
    ''' Centers the map on the outlet under the pointer. It asks the OUTL table first, and if that
    ''' returns no row it falls back to LATY_NUM/LONX_NUM columns in the grid.
    ''' </summary>
    Private Sub MapaToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MapaToolStripMenuItem.Click
        Dim MyResponce As New DataTable
        Dim dr As DataRow
        Dim rid As Integer = Get_id_if_any()
        Dim mysqlString As String
        If rid > 0 Then
            ' The ID goes directly into the SQL text, e.g. "SELECT LONX_NUM, LATY_NUM from OUTL
            ' where OUTL_ID= 512;".
            mysqlString = "SELECT LONX_NUM, LATY_NUM from OUTL where OUTL_ID= " & rid.ToString & ";"
        Else
            MsgBox("This action requieres that the Query contains a column ID1 or OUTL_ID...Exiting.")
            Exit Sub
        End If
        MyResponce = queryDataTable(mysqlString)
        If MyResponce.Rows.Count > 0 Then
            'ok we got them if any
            dr = MyResponce.Rows(0)
            ' The database values are parsed with the current culture. Parse errors, including
            ' null coordinates, are caught and shown.
            Try
                'Si existe coordenadas GPS
                _myDORVANEXMap.Position = New PointLatLng(Double.Parse(dr("LATY_NUM")), Double.Parse(dr("LONX_NUM")))
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

        Else  'check on the grid
            If DataGridView1.Columns.Contains("LATY_NUM") Then
                If DataGridView1.Rows(mouseLocation.RowIndex).Cells("LATY_NUM").Value.ToString <> "" Then
                    ' Grid values are parsed with the invariant culture, so "-8.8383" parses the
                    ' same whatever the regional settings. Only LATY_NUM is checked for blank
                    ' before parsing both values.
                    _myDORVANEXMap.Position = New PointLatLng(Double.Parse(DataGridView1.Rows(mouseLocation.RowIndex).Cells("LATY_NUM").Value, System.Globalization.CultureInfo.InvariantCulture), Double.Parse(DataGridView1.Rows(mouseLocation.RowIndex).Cells("LONX_NUM").Value, System.Globalization.CultureInfo.InvariantCulture))
                Else
                    MsgBox("Outlet is missing geo coordinates...")
                End If
            Else
                MsgBox("This kind of query requires the fileds LATY_NUM and LONX_NUM.")

            End If

        End If

    End Sub

    ''' <summary>
    ''' Same grid-based centering as the fallback in the map action, but without querying OUTL
    ''' first.
    ''' </summary>
    Private Sub CenterMapToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CenterMapToolStripMenuItem.Click
        If DataGridView1.Columns.Contains("LATY_NUM") Then
            If DataGridView1.Rows(mouseLocation.RowIndex).Cells("LATY_NUM").Value.ToString <> "" Then
                _myDORVANEXMap.Position = New PointLatLng(Double.Parse(DataGridView1.Rows(mouseLocation.RowIndex).Cells("LATY_NUM").Value, System.Globalization.CultureInfo.InvariantCulture), Double.Parse(DataGridView1.Rows(mouseLocation.RowIndex).Cells("LONX_NUM").Value, System.Globalization.CultureInfo.InvariantCulture))
            Else
                MsgBox("Outlet is missing geo coordinates...")
            End If
        Else
            MsgBox("This kind of query requires the fileds LATY_NUM and LONX_NUM.")
        End If
    End Sub

    ''' <summary>
    ''' Clicking the Selected_Item header inverts every row's tick. A value of 1 becomes 0, and
    ''' anything else, including an empty cell, becomes 1.
    ''' </summary>
    Private Sub dataGridView1_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles DataGridView1.ColumnHeaderMouseClick
        ' Clearing the current cell ends any pending checkbox edit, so every row toggle below
        ' writes to a cell that is not in edit mode.
        DataGridView1.CurrentCell = Nothing 'Deselect All
        Dim col As DataGridViewColumn = DataGridView1.Columns(e.ColumnIndex)
        If col.Name = "Selected_Item" Then
            For Each row As DataGridViewRow In DataGridView1.Rows
                If row.Cells(e.ColumnIndex).Value = 1 Then
                    row.Cells(e.ColumnIndex).Value = 0
                Else
                    row.Cells(e.ColumnIndex).Value = 1
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Writes a 1-based row number into each row header, e.g. row index 0 shows "1", and widens the
    ''' header column to fit.
    ''' </summary>
    Private Sub ApplyNumber2AllRows()
        For rowCount As Integer = 0 To DataGridView1.Rows.Count - 1 'The incides are 0 based
            'No use the index, use a indexcounter of type integer.
            DataGridView1.Rows(rowCount).HeaderCell.Value = String.Format("{0}", rowCount + 1)
        Next rowCount
        DataGridView1.RowHeadersWidth = 45
    End Sub

    ''' <summary>
    ''' Commits a checkbox click right away, so Selected_Item holds the new 1/0 value before the
    ''' cell loses focus. Without this, the plot and header-toggle actions would read the old value
    ''' of the cell just clicked.
    ''' </summary>
    Private Sub DataGridView1_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.CurrentCellDirtyStateChanged
        Try
            ' Any exception here, e.g. no current row, is ignored, so the handler never interrupts
            ' grid editing.
            If DataGridView1.Columns(DataGridView1.CurrentCellAddress.X).Name = "Selected_Item" Then

                Dim chk As DataGridViewCheckBoxCell = DataGridView1.CurrentRow.Cells(DataGridView1.CurrentCellAddress.X)
                If DataGridView1.IsCurrentCellDirty Then
                    DataGridView1.CommitEdit(DataGridViewDataErrorContexts.Commit)  ' send to grid the cell value
                    If chk.Value Then
                    Else
                    End If

                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Records the last cell the pointer entered, which every per-row context-menu action reads.
    ''' Nothing resets it when the pointer leaves the grid.
    ''' </summary>
    Private Sub dataGridView_CellMouseEnter(ByVal sender As Object, ByVal location As DataGridViewCellEventArgs) Handles DataGridView1.CellMouseEnter
        mouseLocation = location
    End Sub

    Private Sub TS_btn_CollapseGrid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TS_btn_CollapseGrid.Click
        ' Tag 1 means the grid panel is shown. Each click flips the panel, the icon file from
        ' Resources_Dir and the Tag together.
        If TS_btn_CollapseGrid.Tag = 1 Then
            SplitContainerAdv1.Panel2Collapsed = True
            TS_btn_CollapseGrid.Image = System.Drawing.Image.FromFile(Resources_Dir & "collapse.png")
            TS_btn_CollapseGrid.Tag = 0
        Else
            SplitContainerAdv1.Panel2Collapsed = False
            TS_btn_CollapseGrid.Image = System.Drawing.Image.FromFile(Resources_Dir & "restore.png")
            TS_btn_CollapseGrid.Tag = 1
        End If


    End Sub

    Private Sub frmquery_FormClosing(ByVal sender As System.Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Disposes the form's connection and data adapter only if they were created.
            If conn IsNot Nothing Then
                conn.Dispose()
            End If
            If da IsNot Nothing Then
                da.Dispose()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the query through QueryView and returns False when the result has no columns, so the
    ''' caller stops before formatting. On success it stores the text in sql, turns off the blank
    ''' new row and hands loading to Load_DGWV1.
    ''' </summary>
    Private Function DGVSource(ByVal mysql As String)
        Dim sqlTable As DataTable = QueryView(mysql)
        If sqlTable.Columns.Count = 0 Then Return False

        sql = mysql
        Me.DataGridView1.AllowUserToAddRows = False
        With Me.DataGridView1

            .DataSource = Nothing

            Load_DGWV1()
        End With

        Return True

    End Function

    ''' <summary>
    ''' Runs the built query, formats numeric columns, fills the site combo with OUTL_IDs, numbers
    ''' the rows, and adds or removes the Selected_Item column according to the geo checkbox.
    ''' </summary>
    Private Sub TS_btn_Run_Query_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TS_btn_Run_Query.Click
        Try
            'this is used in case to make sure that a user will never run a query with * = "" in which case could throw a server crash
            If ApplicationEmpresaUser <> "DORVANEX" Then
                ' For any company user other than DORVANEX, select text containing "*" makes the
                ' click return silently, with no message.
                If Select_str_RT.Text.ToString.Contains("*") Then Exit Sub
            End If
            If DataGridView1.Columns.Count > 0 Then
                ' Old columns are removed before binding, so columns from the previous query,
                ' including Selected_Item, do not carry over.
                DataGridView1.Columns.Clear()

            End If
            Dim mysql As String = Build_Query()

            If DGVSource(mysql) = False Then Exit Sub
            With Me.DataGridView1
                For columnCount As Integer = 0 To .ColumnCount - 1 'The incides are 0 based
                    'No use the index, use a indexcounter of type integer.
                    If .Columns(columnCount).ValueType IsNot Nothing Then
                        ' Any value type whose name contains Int gets digit grouping and no
                        ' decimals, e.g. 1234567 shows as 1,234,567. With this custom format a 0
                        ' shows as an empty cell.
                        If .Columns(columnCount).ValueType.Name.ToString.Contains("Int") Then
                            .Columns(columnCount).DefaultCellStyle.Format = "###,###,###"
                        ElseIf .Columns(columnCount).ValueType.Name = "Double" Or .Columns(columnCount).ValueType.Name = "Decimal" _
                        And (.Columns(columnCount).Name <> "LATY_NUM" And .Columns(columnCount).Name <> "LONX_NUM") Then
                            .Columns(columnCount).DefaultCellStyle.Format = "###,###,###.####"
                        End If
                    End If
                Next columnCount
            End With
            ' The same SQL runs a second time into cbo_DT, only to list its OUTL_ID values in
            ' TS_CBO_SITES. If there is no OUTL_ID column, the combo stays empty.
            cbo_DT = queryDataTable(mysql)
            TS_CBO_SITES.Items.Clear()
            'load combo
            If cbo_DT.Columns.Contains("OUTL_ID") Then
                For rowCount As Integer = 0 To cbo_DT.Rows.Count - 1 'The incides are 0 based
                    'No use the index, use a indexcounter of type integer.
                    TS_CBO_SITES.Items.Add(cbo_DT.Rows(rowCount)("OUTL_ID"))
                Next rowCount
            End If

            ApplyNumber2AllRows()
            If TS_CKBX_GEO.Checked = True Then
                ' The loop can run several times, but only the first pass adds the column; later
                ' passes find Selected_Item already present.
                For columnCount As Integer = 0 To DataGridView1.Columns.Count
                    If DataGridView1.Columns.Contains("Selected_Item") Then
                    Else
                        ' TrueValue 1 and FalseValue 0 match the 1/0 toggling in the header
                        ' handler and the CBool reads in the plot action. DataPropertyName binds
                        ' it to a Visible field if the source has one.
                        Dim m_selcolumn As New DataGridViewCheckBoxColumn
                        With m_selcolumn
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
                            DataGridView1.Columns.Add(m_selcolumn)
                        Catch ex As Exception
                        End Try
                        ' Showing the column first and only 20 pixels wide, and making the grid
                        ' editable, lets the user tick rows.
                        DataGridView1.Columns("Selected_Item").DisplayIndex = 0
                        DataGridView1.Columns("Selected_Item").Width = 20
                        DataGridView1.ReadOnly = False
                    End If
                Next columnCount
            Else
                ' remove column
                If DataGridView1.Columns.Contains("Selected_Item") Then
                    DataGridView1.Columns.Remove("Selected_Item")
                End If
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Writes grid edits back to the database for the ds table named in FROM_STR_RT, using the
    ''' shared data adapter.
    ''' </summary>
    Private Sub TS_MENUItem_SAVE_TABLE_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TS_MENUItem_SAVE_TABLE.Click
        TS_StatusLabel1.Text = ""
        Try
            ' The table is looked up by the text in FROM_STR_RT, so it must match a table name in
            ' ds.
            Dim t As DataTable = ds.Tables(FROM_STR_RT.Text)
            '' Tell the DataGridView that we are about to apply changes
            '' to the data source by calling EndCurrentEdit.
            DataGridView1.BindingContext(t).EndCurrentEdit()

            ' Update changes to the table in the existing dataset.
            da.Update(t)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        ' Shows the saved status after the Try block.
        TS_StatusLabel1.Text = "Table Has been saved..."
    End Sub

End Class
End Namespace
