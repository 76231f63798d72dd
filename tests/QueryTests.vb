Imports System.Reflection
Imports GMap.NET
Imports GMap.NET.WindowsForms

''' <summary>
''' The query builder, opened as the main window's ToolStripButton3 opens it: Show, then INI with
''' the map.
''' </summary>
Public Class QueryTests

    ''' <summary>
    ''' Each call to Open replaces this control, so a test's map assertions read the control that
    ''' the form it opened was given.
    ''' </summary>
    Private map As GMapControl

    Private Function Open() As Frm_NewQuery
        ' Every test starts from the same rows: the listed tables and the shared query table are
        ' emptied. Then one product and the three outlets 11, 12 and 13 are inserted, with their
        ' coordinates (4.5,-74.1), (4.6,-74.2) and (4.7,-74.3).
        Db.UseClient()
        Db.Clear("OUTL", "QUERIES", "PRODS", "D")
        Db.Exec("DELETE FROM DORVANEX_GENERIC_TBLS.QUERIES_DEMO")
        Db.Exec("INSERT INTO demo.PRODS (REF_PROD, PROD_NAME, CLIENT_NAME) VALUES (1, 'Regular', 'DE-MO')")
        Db.Exec("INSERT INTO demo.OUTL (OUTL_ID, OUTL_NAME, LATY_NUM, LONX_NUM, P1_BR_NAME, TYPE_OF_OPERATION) VALUES (11, 'North', 4.5, -74.1, 'BLUE', 5), (12, 'South', 4.6, -74.2, 'RED', 1), (13, 'East', 4.7, -74.3, 'GREEN', 1)")
        ' The globals are set before the form is created, and the image list gets one blank 22x22
        ' image if it is empty.
        ApplicationEmpresaUser = "DORVANEX"
        Active_Product = 1
        ' The map form fills photoList before the builder opens.
        If photoList.Images.Count = 0 Then photoList.Images.Add(New Bitmap(22, 22))
        map = New GMapControl
        Dim f As New Frm_NewQuery
        ' Show comes before INI, the order the summary above gives for the main window.
        f.Show()
        f.INI(map)
        Return f
    End Function

    ''' <summary>
    ''' The where part defaults to an empty string, so a call without it also clears a where clause
    ''' left over from an earlier call.
    ''' </summary>
    Private Sub Query(ByVal f As Frm_NewQuery, ByVal sel As String, ByVal from As String, Optional ByVal where As String = "")
        f.Select_str_RT.Text = sel
        f.FROM_STR_RT.Text = from
        f.Where_str.Text = where
    End Sub

    ''' <summary>Runs the query with the georeference box ticked and ticks the rows given.</summary>
    Private Sub RunAndTick(ByVal f As Frm_NewQuery, ParamArray rows() As Integer)
        ' The georeference box is ticked before the run. The row indexes count from zero in the
        ' grid the run produces. The ticks go into the Selected_Item column, which
        ' RunFillsTheGridAndTheSitePicker shows the run adds.
        f.TS_CKBX_GEO.Checked = True
        f.TS_btn_Run_Query.PerformClick()
        For Each r In rows
            f.DataGridView1.Rows(r).Cells("Selected_Item").Value = 1
        Next
    End Sub

    ''' <summary>The pointer over a cell, as the grid reports it.</summary>
    Private Sub Hover(ByVal f As Frm_NewQuery, ByVal row As Integer)
        ' OnCellMouseEnter is Protected, so it is invoked through reflection on the grid with
        ' column 0 and the given row. This gives the form's hover handler the same row a real
        ' pointer would.
        GetType(DataGridView).GetMethod("OnCellMouseEnter", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.DataGridView1, {New DataGridViewCellEventArgs(0, row)})
    End Sub

    ''' <summary>
    ''' The returned handler ignores any form that is not a FrmQueryLoad. It makes the last row
    ''' whose Name matches the current cell. If no row matches, the current cell stays where it was.
    ''' Button1 is clicked in either case.
    ''' </summary>
    Private Function Pick(ByVal name As String) As Action(Of Form)
        Return Sub(frm)
                   Dim q = TryCast(frm, FrmQueryLoad)
                   If q Is Nothing Then Return
                   For Each r As DataGridViewRow In q.DataGridView1.Rows
                       If CStr(r.Cells("Name").Value) = name Then q.DataGridView1.CurrentCell = r.Cells("Name")
                   Next
                   q.Button1.PerformClick()
               End Sub
    End Function

    <Fact>
    Public Sub LoadSaveSaveAsAndClear()
        Using f = Open()
            ' A new form carries the generator title, and Save stays disabled until a query has
            ' been loaded or saved.
            Assert.Equal("DORVANEX QUERY GENERATOR", f.Text)
            Assert.False(f.TS_Mnu_Save.Enabled)
            ' The stored query has ID 4 with a where of OUTL_ID > 11, so the test can check that
            ' the load copied each part into its box.
            Db.Exec("INSERT INTO demo.QUERIES VALUES (4, 'Outlets', 'OUTL_ID, OUTL_NAME', 'OUTL', 'OUTL_ID > 11', 'OUTL_ID', NULL, NULL, NULL)")
            Using d As New Dialogs With {.OnForm = Pick("Outlets")}
                f.TS_mnu_load.PerformClick()
            End Using
            ' The title after a load starts with a space; after Save As it does not.
            Assert.Equal(" QUERY : Outlets", f.Text)
            Assert.Equal("OUTL", f.FROM_STR_RT.Text)
            Assert.Equal("OUTL_ID > 11", f.Where_str.Text)
            f.Where_str.Text = "OUTL_ID > 12"
            f.TS_Mnu_Save.PerformClick()
            ' Save writes the edited where back to the same ID 4 row rather than adding one.
            Assert.Equal("OUTL_ID > 12", Db.Scalar("SELECT `where` FROM demo.QUERIES WHERE ID = 4"))

            ' The Save As prompt's first TextBox gets the name. The new row is expected as ID 5,
            ' the one after the loaded ID 4, and it carries the where just saved.
            Using d As New Dialogs With {.OnForm = Sub(frm) frm.Controls.OfType(Of TextBox).First.Text = "Copy"}
                f.TS_Mnu_SAVE_AS.PerformClick()
            End Using
            Assert.Equal("OUTL_ID > 12", Db.Scalar("SELECT `where` FROM demo.QUERIES WHERE ID = 5 AND name = 'Copy'"))
            Assert.Equal("QUERY : Copy", f.Text)

            ' The query is run first so that Clear has grid columns to remove as well as text.
            f.TS_btn_Run_Query.PerformClick()
            f.TS_Mnu_Clear.PerformClick()
            Assert.Equal("", f.Select_str_RT.Text & f.FROM_STR_RT.Text & f.Where_str.Text)
            Assert.Equal(0, f.DataGridView1.Columns.Count)
            Assert.Equal("DORVANEX QUERY GENERATOR", f.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ASharedQueryLoadsButSaveRefuses()
        Using f = Open()
            ' The row goes into the shared table, not demo.QUERIES. The load still finds it, but
            ' Save shows exactly one message and it must begin with the regional-query warning.
            Db.Exec("INSERT INTO DORVANEX_GENERIC_TBLS.QUERIES_DEMO VALUES (9, 'Shared', 'OUTL_NAME', 'OUTL', NULL, NULL, NULL, NULL, NULL)")
            Using d As New Dialogs With {.OnForm = Pick("Shared")}
                f.TS_mnu_load.PerformClick()
            End Using
            Assert.Equal("OUTL_NAME", f.Select_str_RT.Text)
            Using d As New Dialogs
                f.TS_Mnu_Save.PerformClick()
                Assert.Single(d.Shown)
                Assert.StartsWith("This query may be a regional query", d.Shown(0))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub SyntaxCheckRunsTheStatement()
        Using f = Open()
            ' Both checks run under one Dialogs, so Shown(0) is the valid statement's message and
            ' Shown(1) the message for the unknown column.
            Query(f, "OUTL_NAME", "OUTL")
            Using d As New Dialogs
                f.TS_Mnu_SyntaxT.PerformClick()
                Query(f, "OUTL_NAME", "OUTL", "NO_SUCH_COLUMN = 1")
                f.TS_Mnu_SyntaxT.PerformClick()
                Assert.Equal("Syntax is okay", d.Shown(0))
                Assert.StartsWith("Syntax error: ", d.Shown(1))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub TypedQueryIsColoured()
        Using f = Open()
            ' typed as a user types, each key at the caret
            For Each c In "OUTL_ID, OUTL_NAME "
                f.Select_str_RT.SelectedText = c
            Next
            For Each c In "demo.OUTL"
                f.FROM_STR_RT.SelectedText = c
            Next
            Assert.Equal("OUTL_ID, OUTL_NAME ", f.Select_str_RT.Text)
            ' Index 7 of the select text is the comma after OUTL_ID, and index 4 of "demo.OUTL" is
            ' the dot; only those single characters' colours are checked.
            f.Select_str_RT.Select(7, 1)
            Assert.Equal(Color.Blue, f.Select_str_RT.SelectionColor)
            f.FROM_STR_RT.Select(4, 1)
            Assert.Equal(Color.Green, f.FROM_STR_RT.SelectionColor)
        End Using
    End Sub

    <Fact>
    Public Sub RunFillsTheGridAndTheSitePicker()
        Using f = Open()
            ' With OUTL_ID >= 12 only outlets 12 (South) and 13 remain, so the grid has two rows,
            ' South first. The site picker lists exactly 12 and 13.
            Query(f, "OUTL_ID, OUTL_NAME", "OUTL", "OUTL_ID >= 12")
            RunAndTick(f)
            Assert.Equal(2, f.DataGridView1.Rows.Count)
            Assert.Equal("South", f.DataGridView1.Rows(0).Cells("OUTL_NAME").Value)
            Assert.True(f.DataGridView1.Columns.Contains("Selected_Item"))
            Assert.Equal({12, 13}, f.TS_CBO_SITES.Items.Cast(Of Integer).ToArray)
        End Using
    End Sub

    <Fact>
    Public Sub SaveTableWritesGridEditsBack()
        Using f = Open()
            Query(f, "OUTL_ID, OUTL_NAME", "OUTL")
            Assert.True(f.TS_MENUItem_SAVE_TABLE.Visible)
            f.TS_btn_Run_Query.PerformClick()
            ' Row 0 is edited while it is current, and the current cell then moves to row 1 as a
            ' user leaving the row would. Only after that is the table saved and the new name read
            ' back from outlet 11.
            f.DataGridView1.CurrentCell = f.DataGridView1.Rows(0).Cells("OUTL_NAME")
            f.DataGridView1.Rows(0).Cells("OUTL_NAME").Value = "Renamed"
            f.DataGridView1.CurrentCell = f.DataGridView1.Rows(1).Cells("OUTL_NAME")
            f.TS_MENUItem_SAVE_TABLE.PerformClick()
            Assert.Equal("Renamed", Db.Scalar("SELECT OUTL_NAME FROM demo.OUTL WHERE OUTL_ID = 11"))
            Assert.Equal("Table Has been saved...", f.TS_StatusLabel1.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ShowSelectionDrawsTheTickedOutlets()
        Using f = Open()
            Query(f, "OUTL_ID, OUTL_NAME", "OUTL")
            ' Rows 0 and 2 are outlets 11 and 13. The marker tags end in the marker's position
            ' among the plotted ones, and marker 1 sits at outlet 13's latitude 4.7. The Yes
            ' answer goes to any confirmation the menu asks for.
            RunAndTick(f, 0, 2)
            Using d As New Dialogs(DialogResult.Yes)
                f.ShowToolStripMenuItem.PerformClick()
                Assert.Equal("Outlet/Stores have been plotted...", d.Shown.Last)
            End Using
            Assert.Equal({"OUTLET|11|0", "OUTLET|13|1"}, Outlet_Overlay.Markers.Select(Function(m) CStr(m.Tag)).ToArray)
            Assert.Equal(4.7, Outlet_Overlay.Markers(1).Position.Lat)
        End Using
    End Sub

    <Fact>
    Public Sub CirclesCentreAreaAndLayer()
        Using f = Open()
            Query(f, "OUTL_ID, OUTL_NAME, P1_BR_NAME, LATY_NUM, LONX_NUM", "OUTL")
            ' Only row 1, outlet 12 at latitude 4.6, is ticked. The overlay is cleared first, so
            ' the single polygon must be that outlet's circle, with every point within 0.1 of 4.6.
            RunAndTick(f, 1)
            Circle_Overlay.Polygons.Clear()
            Using d As New Dialogs
                f.CirclesToSelectionToolStripMenuItem.PerformClick()
            End Using
            Assert.Single(Circle_Overlay.Polygons)
            Assert.True(Circle_Overlay.Polygons(0).Points.All(Function(p) Math.Abs(p.Lat - 4.6) < 0.1))

            ' The hover makes row 2 (outlet 13) the target of the centre command, so the map must
            ' move to (4.7,-74.3).
            Hover(f, 2)
            f.CenterMapToolStripMenuItem.PerformClick()
            Assert.Equal(New PointLatLng(4.7, -74.3), map.Position)

            Dim before As Integer = polygons.Polygons.Count
            ' The area adds one polygon whose distinct points are the three outlets in the grid.
            f.CreateAreaToolStripMenuItem1.PerformClick()
            Assert.Equal(before + 1, polygons.Polygons.Count)
            Assert.Equal(3, polygons.Polygons.Last.Points.Distinct.Count)

            Using d As New Dialogs
                f.CreateLayerToolStripMenuItem1.PerformClick()
                Assert.Equal("New Layer has been created...", d.Shown.Last)
            End Using
            ' The first temporary layer gets the Id TMP_LAYER_1 and one marker tagged "TEMP||0".
            Dim layer = map.Overlays.Single(Function(o) o.Id = "TMP_LAYER_1")
            Assert.Equal("TEMP||0", layer.Markers.Single.Tag)
            ' The emptied first layer is found again by its name and reused.
            layer.Markers.Clear()
            ' After its markers are cleared the layer is still found, so no second TMP_LAYER
            ' overlay appears and the new marker lands in the same layer.
            Using d As New Dialogs
                f.TS_BTN_CREATE_LAYER.PerformClick()
            End Using
            Assert.Single(map.Overlays.Where(Function(o) o.Id.StartsWith("TMP_LAYER")))
            Assert.Single(layer.Markers)
        End Using
    End Sub

    <Fact>
    Public Sub GetCoordinatesWritesTheMapCentre()
        Using f = Open()
            ' Demand row 7 starts with NULL coordinates, so any value read back afterwards was
            ' written by the menu.
            Db.Exec("INSERT INTO demo.D (DMD_ID, LATY_NUM, LONX_NUM) VALUES (7, NULL, NULL)")
            Query(f, "DMD_ID, LATY_NUM, LONX_NUM", "D")
            ' OnClick on the hosted CheckBox is Protected, so it is invoked to toggle the product
            ' box as a click does. With that box ticked the run gives the grid ContextMenuStrip2
            ' instead of the outlet menu.
            GetType(CheckBox).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.TS_CKBX_PROD.CheckBox, {EventArgs.Empty})
            f.TS_btn_Run_Query.PerformClick()
            Assert.Same(f.ContextMenuStrip2, f.DataGridView1.ContextMenuStrip)
            map.Position = New PointLatLng(4.25, -73.5)
            Hover(f, 0)
            Using d As New Dialogs
                ' The step runs under es-ES, which formats 4.25 as "4,25". The database must still
                ' receive 4.25 and -73.5, and no message may appear.
                WithComma(Sub() f.ToolStripMenuItem5.PerformClick())
                Assert.Empty(d.Shown)
            End Using
            Assert.Equal(4.25, Db.Scalar("SELECT LATY_NUM FROM demo.D WHERE DMD_ID = 7"))
            Assert.Equal(-73.5, Db.Scalar("SELECT LONX_NUM FROM demo.D WHERE DMD_ID = 7"))
        End Using
    End Sub

    ''' <summary>Runs a step under a culture that writes decimals with a comma.</summary>
    Private Sub WithComma(ByVal run As Action)
        ' The previous culture is saved and restored in Finally, so a failing step cannot leave
        ' the comma culture in place for later tests.
        Dim was = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("es-ES")
        Try
            run()
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = was
        End Try
    End Sub

    <Fact>
    Public Sub NewSiteSearchWritesTheTickedSites()
        Using f = Open()
            ' The template table holds only the NEW SITE SEARCH row. The query supplies each
            ' column the export reads, under the names it expects, through aliases and constants.
            Db.Exec("DELETE FROM demo.OUTL_TEMPLATE")
            Db.Exec("INSERT INTO demo.OUTL_TEMPLATE (PLantilla_Name, OUTL_NAME) VALUES ('NEW SITE SEARCH', 'Nuevo')")
            Query(f, "OUTL_ID, OUTL_NAME AS ADDRESS, 1 AS BARRIER, 'D' AS Departamento, 'M' AS Municipio, 10 AS GASOLINE_TRAFFIC, 20 AS DIESEL_TRAFFIC, LATY_NUM, LONX_NUM", "OUTL")
            ' Only row 0 (outlet 11 at 4.5,-74.1) is ticked, and the export folder is pointed at
            ' the temp path so the file can be read back.
            RunAndTick(f, 0)
            My.Settings.SettingPermissFolder = IO.Path.GetTempPath()
            Using d As New Dialogs
                WithComma(Sub() f.NewSiteSearchToolStripMenuItem.PerformClick())
            End Using
            ' The file has a header line plus one line for the single ticked site. Under the comma
            ' culture that line must still end with longitude then latitude written with dots.
            Dim rows = IO.File.ReadAllLines(IO.Path.GetTempPath() & "NSS_OUTL_TAC " & Market_Name & ".csv")
            Assert.Equal(2, rows.Length)
            Assert.EndsWith(",-74.1,4.5),", rows(1))
        End Using
    End Sub

    <Fact>
    Public Sub SitePickerTakesTheTypedTextAsItStands()
        Using f = Open()
            ' The text is set and KeyUp is raised through reflection, as a key release would be.
            ' The quote and bracket in "O'N [" match no outlet without causing an error, while
            ' "orth" matches only North.
            Dim type = Sub(text As String)
                           f.SelectedItems.Text = text
                           GetType(ToolStripControlHost).GetMethod("OnKeyUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.SelectedItems, {New KeyEventArgs(Keys.A)})
                       End Sub
            type("O'N [")
            Assert.Equal(0, f.ListBox1.Items.Count)
            type("orth")
            Assert.Equal(1, f.ListBox1.Items.Count)
        End Using
    End Sub

    <Fact>
    Public Sub PanesCollapseAndRestore()
        Using f = Open()
            ' Each button is clicked twice to show that it toggles its pane and that a second
            ' click restores it.
            f.TS_btn_Collapse.PerformClick()
            Assert.True(f.SplitContainerAdv1.Panel1Collapsed)
            f.TS_btn_Collapse.PerformClick()
            Assert.False(f.SplitContainerAdv1.Panel1Collapsed)
            f.TS_btn_CollapseGrid.PerformClick()
            Assert.True(f.SplitContainerAdv1.Panel2Collapsed)
            f.TS_btn_CollapseGrid.PerformClick()
            Assert.False(f.SplitContainerAdv1.Panel2Collapsed)
        End Using
    End Sub

    <Fact>
    Public Sub CopyAndFont()
        Using f = Open()
            ' Only outlet 12 (South) is in the grid, so the copied text must contain South.
            Query(f, "OUTL_ID, OUTL_NAME", "OUTL", "OUTL_ID = 12")
            f.TS_btn_Run_Query.PerformClick()
            f.TS_btn_copytoClipboard.PerformClick()
            Assert.Contains("South", CStr(Clipboard.GetDataObject().GetData("Text")))
            ' The grid font is first set to size 20. After the font dialog, run under Dialogs, the
            ' grid must have a different size, and the select and order-by boxes must share the
            ' grid's font.
            f.DataGridView1.Font = New Font("Arial", 20)
            Using d As New Dialogs
                f.TS_btn_Font.PerformClick()
            End Using
            Assert.NotEqual(20, f.DataGridView1.Font.Size)
            Assert.Equal(f.DataGridView1.Font, f.Select_str_RT.Font)
            Assert.Equal(f.DataGridView1.Font, f.Orderby_str.Font)
        End Using
    End Sub

    <Fact>
    Public Sub GoogleServicesReportTheirFailure()
        Using f = Open()
            ' Outlets 11 and 12 are placed on highway 3. The address of 12 is set after the query
            ' text is written but before the run, so the run reads it.
            Db.Exec("INSERT INTO demo.HIGHWAY_OUTL (HIGHWAY_ID, OUTL_ID, Side, RELATIVE_POSITION) VALUES (3, 11, 1, 1), (3, 12, 1, 2)")
            Query(f, "OUTL_ID, OUTL_NAME, ADDRESS", "OUTL")
            Db.Exec("UPDATE demo.OUTL SET ADDRESS = 'Calle 1' WHERE OUTL_ID = 12")
            RunAndTick(f, 1)
            ' Both menu commands run under one Dialogs, so "Finished" must be the first of exactly
            ' two messages.
            Using d As New Dialogs
                f.TS_MENU_HIGHWAY.PerformClick()
                f.TS_MNU_Item_FindAddress.PerformClick()
                Assert.Equal("Finished", d.Shown(0))
                Assert.Equal(2, d.Shown.Count)
            End Using
            ' DISTANCE_PREV of outlet 12 stays NULL after the commands run. The highway rows are
            ' then deleted, because Open's Clear list does not include that table.
            Assert.True(IsDBNull(Db.Scalar("SELECT DISTANCE_PREV FROM demo.HIGHWAY_OUTL WHERE OUTL_ID = 12")))
            Db.Exec("DELETE FROM demo.HIGHWAY_OUTL")
        End Using
    End Sub

    <Fact>
    Public Sub OutletMenuMapCentres()
        Using f = Open()
            Query(f, "OUTL_ID, OUTL_NAME", "OUTL")
            RunAndTick(f)
            ' A run with the georeference box ticked gives the grid MiMenu, and the map item
            ' centres on the hovered row 1, outlet 12.
            Assert.Same(f.MiMenu, f.DataGridView1.ContextMenuStrip)
            Hover(f, 1)
            f.MapaToolStripMenuItem.PerformClick()
            Assert.Equal(New PointLatLng(4.6, -74.2), map.Position)
        End Using
    End Sub

    <Fact>
    Public Sub OutletMenuDataAndPhotoOpenTheirForms()
        ' The Dialogs is opened together with the form, so any message from either command is
        ' caught. Both opened forms are closed at the end so they stay out of
        ' Application.OpenForms for later tests.
        Using f = Open(), d As New Dialogs
            Query(f, "OUTL_ID, OUTL_NAME", "OUTL")
            RunAndTick(f)
            Hover(f, 1)
            f.DatosToolStripMenuItem.PerformClick()
            f.FotoToolStripMenuItem.PerformClick()
            Assert.Contains(Application.OpenForms.Cast(Of Form), Function(x) TypeOf x Is frmOnePAGER)
            Assert.Contains(Application.OpenForms.Cast(Of Form), Function(x) TypeOf x Is MyPhotos)
            For Each x In Application.OpenForms.Cast(Of Form).Where(Function(o) TypeOf o Is frmOnePAGER OrElse TypeOf o Is MyPhotos).ToList
                x.Close()
            Next
        End Using
    End Sub

    <Fact>
    Public Sub BuildQueryLeavesOutEmptyParts()
        Using f = Open()
            Query(f, "OUTL_ID, count(*) as n", "OUTL")
            ' Build_Query is not public, so it is called through reflection; each call reads the
            ' boxes as they are at that moment.
            Dim build = Function() CStr(GetType(Frm_NewQuery).GetMethod("Build_Query", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, Nothing))
            ' With only select and from filled, no WHERE, GROUP BY, HAVING or ORDER BY keyword
            ' appears.
            Assert.Equal("SELECT OUTL_ID, count(*) as n FROM OUTL", build())
            f.SET_VAR_TXT.Text = "@i:=0"
            f.Where_str.Text = "OUTL_ID > @i"
            f.Groupby_str.Text = "OUTL_ID"
            f.having_Str.Text = "n > 0"
            f.Orderby_str.Text = "OUTL_ID desc"
            ' A variable text without SET gets "SET " before it and "; " after it.
            Assert.Equal("SET @i:=0; SELECT OUTL_ID, count(*) as n FROM OUTL WHERE OUTL_ID > @i GROUP BY OUTL_ID HAVING n > 0 ORDER BY OUTL_ID desc", build())
            ' A text that already starts with SET and ends with ";" is kept as written, followed
            ' by one space.
            f.SET_VAR_TXT.Text = "SET @i=12;"
            Assert.StartsWith("SET @i=12; SELECT", build())
            f.TS_btn_Run_Query.PerformClick()
            ' With @i set to 12 the where keeps only outlet 13, and the descending order puts it
            ' first.
            Assert.Equal(13, f.DataGridView1.Rows(0).Cells("OUTL_ID").Value)
        End Using
    End Sub
End Class
