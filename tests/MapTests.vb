Imports GMap.NET
Imports GMap.NET.WindowsForms

''' <summary>
''' The outlet map and the station screens it opens, on outlets, prices and tactics the tests write.
''' </summary>
Public Class MapTests

    ''' <summary>
    ''' The one date of the seeded prices; outlet 11 also has an older price, which views of this
    ''' day must ignore.
    ''' </summary>
    Private Const Day As String = "2024-03-05"

    ''' <summary>Three outlets (two placed, one without coordinates), prices of one day, products.</summary>
    Private Sub AddOutlets()
        ' Outlets 11 and 12 get coordinates, 13 gets none, and only 11 and 12 get prices.
        Db.UseClient()
        Db.Clear("OUTL", "PRICE", "PRODUCT", "PRODS_PLANNER", "PRICE_TACTICS", "LK", "TRANSLATIONS", "BOUNDARY", "ZONES", "ZONES_COORDINATES", "MODEL", "SETTINGS")
        Db.Exec("INSERT INTO demo.SETTINGS (Version, Market_Name, PHOTOS_DIR) VALUES (1, 'Centro', '')")
        ' TYPE_OF_OPERATION, 1 here and 3 for outlet 12, decides the square colours checked later.
        Db.Exec("INSERT INTO demo.OUTL (OUTL_ID, OUTL_NAME, LATY_NUM, LONX_NUM, P1_BR_NAME, P1_VOL, TYPE_OF_OPERATION) VALUES (11, 'Shell Centro', 4.6, -74.08, 'SHELL', 900, 1)")
        Db.Exec("INSERT INTO demo.OUTL (OUTL_ID, OUTL_NAME, LATY_NUM, LONX_NUM, P1_BR_NAME, P1_VOL, TYPE_OF_OPERATION) VALUES (12, 'Terpel Norte', 4.7, -74.05, 'TERPEL', 500, 3)")
        Db.Exec("INSERT INTO demo.OUTL (OUTL_ID, OUTL_NAME, P1_BR_NAME, TYPE_OF_OPERATION) VALUES (13, 'Sin sitio', 'ESSO', 1)")
        Db.Exec("INSERT INTO demo.PRODUCT (Prod_ID, PROD_NAME) VALUES (1, 'Regular'), (2, 'Super')")
        ' Outlet 11 gets 1450 on Day and 1400 four days earlier; outlet 13 gets no price.
        Db.Exec("INSERT INTO demo.PRICE (KC_ID, Product_ID, Date, PRICE) VALUES (11, 1, @p0, 1450), (12, 1, @p0, 1390), (11, 1, '2024-03-01', 1400)", Day)
    End Sub

    ''' <summary>Opens the map as frmMain1 does and waits for its markers.</summary>
    Private Function OpenMap(Optional ByVal d As Dialogs = Nothing) As frmDORVANEX_MAP
        ' The form is shown without a modal loop; Pump then waits until the logo-action list is
        ' filled and the load timer has stopped.
        Dim map As New frmDORVANEX_MAP
        map.Show()
        Pump(Function() map.cboLogoAction.Items.Count > 0 AndAlso Not map.timerLoad.Enabled)
        Return map
    End Function

    Private Shared Sub Pump(ByVal until As Func(Of Boolean))
        ' Pumps messages every 10 ms until the condition holds or 15 seconds pass; a timeout isn't
        ' reported, so the asserts after it fail instead.
        Dim limit As Date = Now.AddSeconds(15)
        While Not until() AndAlso Now < limit
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    <Fact>
    Public Sub MapOpensWithTheOutletsMarkers()
        AddOutlets()
        Using d As New Dialogs
            Dim map = OpenMap()
            Try
                Assert.True(IS_MAP_LOADED)
                Assert.Contains("SHELL.PNG", PhotoListName)
                ' Marker tags read OUTLET|id|index; outlet 13 has no coordinates and gets no
                ' marker, so only indexes 0 and 1 appear.
                Assert.Equal({"OUTLET|11|0", "OUTLET|12|1"}, Outlet_Overlay.Markers.Select(Function(m) CStr(m.Tag)).ToArray)
                Assert.Equal(New PointLatLng(4.7, -74.05), Outlet_Overlay.Markers(1).Position)
                ' centred on the first outlet: its marker sits in the middle of the map
                Assert.Equal(New PointLatLng(4.6, -74.08), map.DORVANEXMap.Position)
                Assert.Same(map.ImageList1.Images, photoList.Images)
                ' Two squares at load, one for each placed outlet.
                Assert.Equal(2, objectsSquare.Markers.Count)
                ' The outlet list still holds all three outlets as id / name, unplaced 13
                ' included.
                Assert.Equal({"11 / Shell Centro", "12 / Terpel Norte", "13 / Sin sitio"}, map.cboOutlets.Items.Cast(Of DataRowView).Select(Function(r) CStr(r("Display"))).ToArray)
                ' The picker can't go past the latest price date.
                Assert.Equal(New Date(2024, 3, 5), map.ToDTP.MaxDate)
            Finally
                map.Close()
            End Try
        End Using
    End Sub

    ''' <summary>Calls a protected event raiser of a control, as Windows Forms does on user input.</summary>
    Private Shared Sub Raise(ByVal c As Control, ByVal name As String, ByVal e As EventArgs)
        ' GetMethod looks the raiser up by name alone, so the name must have a single non-public
        ' instance overload; the args fill its one parameter, which lets a MouseEventArgs go to
        ' OnDoubleClick.
        GetType(Control).GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {e})
    End Sub

    ''' <summary>A left click on the map at the point (the centre when omitted).</summary>
    Private Shared Sub ClickMap(ByVal map As frmDORVANEX_MAP, Optional ByVal x As Integer = -1, Optional ByVal y As Integer = -1)
        Dim c = map.DORVANEXMap
        ' In a one-line If, both assignments after Then run only when x is negative, so passing x
        ' alone keeps y at -1.
        If x < 0 Then x = c.ClientSize.Width \ 2 : y = c.ClientSize.Height \ 2
        ' The press and release go to the same pixel, as a click without a drag.
        Raise(c, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, x, y, 0))
        Raise(c, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, x, y, 0))
    End Sub

    Private Shared Function Opened(Of T As Form)() As T
        ' Returns the first open form of that type, or Nothing if none appears within Pump's 15
        ' seconds.
        Pump(Function() Application.OpenForms.OfType(Of T).Any)
        Return Application.OpenForms.OfType(Of T).FirstOrDefault
    End Function

    <Fact>
    Public Sub ZoomMapTypePickerAndSquares()
        AddOutlets()
        Using d As New Dialogs
            Dim map = OpenMap()
            Try
                map.TS_ZoomContol.Items("tsZoom14").PerformClick()
                Assert.Equal(14.0, map.DORVANEXMap.Zoom)
                ' The active zoom button turns light steel blue and goes back to royal blue once
                ' another level is chosen.
                Assert.Equal(Color.LightSteelBlue, map.TS_ZoomContol.Items("tsZoom14").BackColor)
                map.TS_ZoomContol.Items("tsZoomMas").PerformClick()
                Assert.Equal(15.0, map.DORVANEXMap.Zoom)
                Assert.Equal(Color.RoyalBlue, map.TS_ZoomContol.Items("tsZoom14").BackColor)
                map.TS_ZoomContol.Items("tsZoomMenos").PerformClick()
                ' Two steps down from 15 give 13.
                map.TS_ZoomContol.Items("tsZoomMenos").PerformClick()
                Assert.Equal(13.0, map.DORVANEXMap.Zoom)

                ' a double click zooms in one level and centres on the clicked point
                Dim c = map.DORVANEXMap
                ' The point is read before the double click, since after the zoom the same pixel
                ' maps to another place.
                Dim clicked = c.FromLocalToLatLng(c.ClientSize.Width \ 2 + 100, c.ClientSize.Height \ 2)
                Raise(c, "OnDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, c.ClientSize.Width \ 2 + 100, c.ClientSize.Height \ 2, 0))
                Assert.Equal(14.0, c.Zoom)
                Assert.Equal(clicked, c.Position)

                ' Index 2 selects the OpenStreetMap provider and is written to the saved session
                ' setting; the Finally puts index 0 back so the choice doesn't carry into later
                ' tests.
                map.cboMapType.SelectedIndex = 2
                Assert.Equal("OpenStreetMap", c.MapProvider.Name)
                Assert.Equal(2, My.Settings.Last_Session_Maptype)

                ' Index 1 is outlet 12, so the map centres on its coordinates.
                map.cboOutlets.ComboBox.SelectedIndex = 1
                Assert.Equal(New PointLatLng(4.7, -74.05), c.Position)

                ' Turning the squares on and then off must leave the layer hidden.
                map.Ckbx_OUTL_SQUARES.Checked = True
                map.Ckbx_OUTL_SQUARES.Checked = False
                Assert.False(objectsSquare.IsVisibile)
            Finally
                map.cboMapType.SelectedIndex = 0
                map.Close()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub RefreshByProductDrawsThePricesOfTheDay()
        AddOutlets()
        Using d As New Dialogs
            Dim map = OpenMap()
            Try
                map.cboProducts.SelectedValue = "1"
                map.ToDTP.Value = New Date(2024, 3, 5)
                map.Button1.PerformClick()
                ' Refresh draws one square per outlet, unplaced 13 included, unlike the two at
                ' load.
                Dim squares = objectsSquare.Markers.Cast(Of BGGmapMarkerRect).ToList
                ' Top captions are the prices of Day only: 1450 for outlet 11 rather than its
                ' earlier 1400, and empty for 13, which has none.
                Assert.Equal({"1450", "1390", ""}, squares.Select(Function(m) m.Captions_TOP).ToArray)
                Assert.Equal({"Shell Centro", "Terpel Norte", "Sin sitio"}, squares.Select(Function(m) m.Captions_BOT).ToArray)
                ' coloured by type of operation: 1 open, 3 new
                Assert.Equal(Color.Blue.ToArgb, squares(0).Pen.Color.ToArgb)
                Assert.Equal(Color.Green.ToArgb, squares(1).Pen.Color.ToArgb)
                ' Squares sit at their outlets' coordinates.
                Assert.Equal(New PointLatLng(4.7, -74.05), squares(1).Position)
            Finally
                map.Close()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub MarkerClickOpensTheChosenScreen()
        AddOutlets()
        Db.Exec("INSERT INTO demo.PRODS_PLANNER (ref_prod, PROD_NAME) VALUES (1, 'Regular')")
        Using d As New Dialogs
            Dim map = OpenMap()
            Try
                ' the map is centred on outlet 11: its marker is in the middle
                ClickMap(map)
                ' The default logo action opens the one-pager for the clicked outlet.
                Dim one = Opened(Of frmOnePAGER)()
                Assert.Contains(": 11 / Shell Centro", one.Text)
                one.Close()

                ' Action index 2 opens the price comparison instead.
                map.cboLogoAction.SelectedIndex = 2
                ClickMap(map)
                Dim cmp = Opened(Of Frm_Price_Comparison)()
                Assert.StartsWith("Price Comparison for Outlet: 11 / 11 / ", cmp.Text)
                cmp.Close()

                ' a click beside the markers opens nothing
                ClickMap(map, 5, 5)
                ' One pump lets any form the click would open appear before the check that none
                ' did.
                Application.DoEvents()
                Assert.Empty(Application.OpenForms.OfType(Of Frm_Price_Comparison))
            Finally
                map.Close()
            End Try
        End Using
    End Sub

    ''' <summary>Asks the document for its pages as a printer does (no printer is installed here).</summary>
    Private Shared Function PrintPages(ByVal doc As Printing.PrintDocument) As Integer
        ' Renders pages onto a bitmap with 10-pixel margins, counting each, until the handler
        ' clears HasMorePages; the count is at least 1, and a handler that never clears it keeps
        ' the loop going.
        Dim n As Integer = 0
        Dim more As Boolean = True
        While more
            Using b As New Bitmap(850, 1100), g As Graphics = Graphics.FromImage(b)
                Dim e As New Printing.PrintPageEventArgs(g, New Rectangle(10, 10, 830, 1080), New Rectangle(0, 0, 850, 1100), Nothing)
                GetType(Printing.PrintDocument).GetMethod("OnPrintPage", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(doc, {e})
                more = e.HasMorePages
            End Using
            n += 1
        End While
        Return n
    End Function

    <Fact>
    Public Sub OnePagerShowsTheOutletAndPrints()
        AddOutlets()
        ' The register count is expected back with thousands separators: 1234567 shows as
        ' 1,234,567.
        Db.Exec("UPDATE demo.OUTL SET ADDRESS = 'Calle 26 # 7-10', NO_OF_REGISTERS = 1234567 WHERE OUTL_ID = 12")
        ' TYPE_OF_OPERATION codes 1 and 3; outlet 12 is type 3, so the combo shows the English
        ' name New.
        Db.Exec("INSERT INTO demo.LK (BASE_CODE, CODE_NAME, LK_GRP_NAME, English, Spanish) VALUES (1, 'OPEN', 'TYPE_OF_OPERATION', 'Open', 'Abierta'), (3, 'NEW', 'TYPE_OF_OPERATION', 'New', 'Nueva')")
        Using d As New Dialogs, one As New frmOnePAGER
            one.iniID(12)
            one.Show()
            Assert.Equal("12", one.TextBox89.Text)
            Assert.Equal("4.7", one.TextBox87.Text)
            Assert.Equal("Calle 26 # 7-10", one.TextBox79.Text)
            Assert.Equal("1,234,567", one.TextBox56.Text)
            Assert.Equal("TERPEL", one.TextBox1.Text)
            Assert.Equal("New", one.combobcg1.Text)

            ' the panel goes to the clipboard as a picture (Mono's clipboard gives back text only)
            one.CopyClipboardToolStripMenuItem.PerformClick()

            ' OK in the print dialog: with no printer that ends in a message
            one.PrintToolStripMenuItem.PerformClick()
            ' A single outlet prints on one page.
            Assert.Equal(1, PrintPages(one.PrintDocument1))
            ' print all: one page an outlet, each filled in turn
            one.PrintAllToolStripMenuItem.PerformClick()
            ' Three outlets give three pages, and the form ends on 13, the last one filled; each
            ' print action adds one no-printer message, two in all.
            Assert.Equal(3, PrintPages(one.PrintDocument1))
            Assert.Equal("13", one.TextBox89.Text)
            Assert.Equal(2, d.Shown.Where(Function(m) m = "No printers are installed.").Count)
        End Using
    End Sub

    <Fact>
    Public Sub PhotosOfTheOutletOrTheLogo()
        AddOutlets()
        ' Photos for outlet 11 are written as JPEG files into a temp directory, which SETTINGS
        ' then points to.
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "galnenia-photos") & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(dir)
        Using b As New Bitmap(30, 20)
            b.Save(dir & "11A.JPG", Imaging.ImageFormat.Jpeg)
            b.Save(dir & "11C.JPG", Imaging.ImageFormat.Jpeg)
        End Using
        Db.Exec("UPDATE demo.SETTINGS SET PHOTOS_DIR = @p0", dir)
        Using d As New Dialogs
            Dim map = OpenMap()
            Try
                ' Action index 1 opens the outlet's photos.
                map.cboLogoAction.SelectedIndex = 1
                ClickMap(map)
                Dim ph = Opened(Of MyPhotos)()
                ' The shown image is one of the 30 by 20 files.
                Assert.Equal(New Size(30, 20), ph.PictureBox1.Image.Size)
                ' Only 11A and 11C exist, and only the first and third buttons show.
                Assert.Equal({True, False, True, False}, {ph.ToolStripButton1.Visible, ph.ToolStripButton2.Visible, ph.ToolStripButton3.Visible, ph.ToolStripButton4.Visible})
                ph.Close()
            Finally
                map.Close()
            End Try
            ' an outlet with no photo shows the logo
            Using ph As New MyPhotos
                ' Outlet 12 has no file in the directory, so the logo is shown along with a
                ' message.
                ph.INIID("12")
                ph.Show()
                Assert.NotNull(ph.PictureBox1.Image)
                Assert.Contains("No Picture available for outlet 12", d.Shown)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub PriceComparisonAndVolumeImpactOfAStation()
        AddOutlets()
        Db.Exec("INSERT INTO demo.PRODS_PLANNER (ref_prod, PROD_NAME) VALUES (1, 'Regular'), (2, 'Diesel')")
        ' The tactics link outlet 11 to 12 on product 1, and to 13 on products 1 and 2, with
        ' volume changes 350, 150 and 420.
        Db.Exec("INSERT INTO demo.PRICE_TACTICS (SO_ID, CO_ID, REF_PROD, VOL_CHANGE) VALUES (12, 11, 1, 350), (13, 11, 1, 150), (13, 11, 2, 420)")
        Db.Exec("INSERT INTO demo.PRICE (KC_ID, Product_ID, Date, PRICE) VALUES (12, 4, @p0, 1500)", Day)
        Db.Exec("UPDATE demo.OUTL SET GAS_ATTD_GRD1_PRICE = 1500, PRICE_ID = 'P12' WHERE OUTL_ID = 12")
        Using d As New Dialogs
            ' as the station menu opens them
            With New Frm_Price_Comparison
                .INI("Shell Centro", 11, New Date(2024, 3, 5))
                .Show()
                Dim t = CType(.DataGridView1.DataSource, DataTable)
                Assert.Equal(1, t.Rows.Count)
                Assert.Equal(12, t.Rows(0)("OUTL_ID"))
                ' 110 matches outlet 12's written 1500 less its day price of 1390.
                Assert.Equal(110L, CLng(t.Rows(0)("Reg_Diff")))
                ' On product 2, only outlet 13 has a tactic.
                .cboProducts.SelectedValue = "2"
                .Button1.PerformClick()
                Assert.Equal(13, CType(.DataGridView1.DataSource, DataTable).Rows(0)("OUTL_ID"))
                .Close()
            End With
            With New Frm_Vol_Interplay
                .INI("Shell Centro", 11)
                .Show()
                Dim t = CType(.DataGridView1.DataSource, DataTable)
                ' Volume interplay lists both tactic outlets, 13 first; the row of 12 carries Full
                ' Y and Self N.
                Assert.Equal({13, 12}, t.Rows.Cast(Of DataRow).Select(Function(r) CInt(r("OUTL_ID"))).ToArray)
                Assert.Equal("Y", t.Rows(1)("Full"))
                Assert.Equal("N", t.Rows(1)("Self"))
                .Close()
            End With
        End Using
    End Sub

    <Fact>
    Public Sub DisplayDrawsTheStationsAreaAndTheMapOpensAgainAfterClosing()
        AddOutlets()
        ' Both outlets belong to EDS 11, the station the tree node's Tag names; zone 5 belongs to
        ' outlet 11 and zone 6 to outlet 12.
        Db.Exec("INSERT INTO demo.MODEL (EDS_ID, KC_ID) VALUES (11, 11), (11, 12)")
        Db.Exec("INSERT INTO demo.ZONES (ZONE_ID, NAME, SO_ID) VALUES (5, 'Zona centro', 11), (6, 'Zona sur', 12)")
        Db.Exec("INSERT INTO demo.ZONES_COORDINATES (ZONEID, SeqNum, Lat, Lon) VALUES (5, 1, 4.5, -74.1), (5, 2, 4.8, -74.1), (5, 3, 4.8, -74.0), (6, 1, 4.0, -74.0), (6, 2, 4.1, -74.0), (6, 3, 4.1, -73.9)")
        Using d As New Dialogs, main As New frmMain1
            main.TreeView1.Nodes.Add(New TreeNode("Shell Centro") With {.Tag = 11})
            main.TreeView1.SelectedNode = main.TreeView1.Nodes(0)
            main.DisplayToolStripMenuItem.PerformClick()
            Dim map = Opened(Of frmDORVANEX_MAP)()
            Try
                Assert.Same(map.DORVANEXMap, MyBCGMAP)
                ' the hull of the station's outlets, 0.0007 degrees around them, then its zone
                Assert.Equal(2, polygons.Polygons.Count)
                Dim hull = polygons.Polygons(0)
                Assert.Equal("CIA: 11", hull.Tag)
                ' Worked bounds: the lowest latitude is 4.6 - 0.0007 = 4.5993, from outlet 11, and
                ' the highest longitude is -74.05 + 0.0007 = -74.0493, from outlet 12, both
                ' compared to six decimals.
                Assert.Equal(4.6 - 0.0007, hull.Points.Min(Function(p) p.Lat), 6)
                Assert.Equal(-74.05 + 0.0007, hull.Points.Max(Function(p) p.Lng), 6)
                ' The second polygon is zone 5, in SeqNum order; zone 6 of outlet 12 isn't drawn.
                Assert.Equal({4.5, 4.8, 4.8}, polygons.Polygons(1).Points.Select(Function(p) p.Lat).ToArray)
                Assert.True(polygons.Polygons(1).IsHitTestVisible)
            Finally
                map.Close()
            End Try
            ' Closing the map clears the loaded flag.
            Assert.False(IS_MAP_LOADED)

            ' Opening the map again must redraw the same two polygons, not add to the earlier
            ' ones.
            main.DisplayToolStripMenuItem.PerformClick()
            map = Opened(Of frmDORVANEX_MAP)()
            Try
                Assert.Same(map.DORVANEXMap, MyBCGMAP)
                Assert.Equal(2, polygons.Polygons.Count)
            Finally
                map.Close()
            End Try
        End Using
    End Sub
End Class
