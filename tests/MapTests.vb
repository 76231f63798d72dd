Imports GMap.NET
Imports GMap.NET.WindowsForms

''' <summary>
''' The outlet map and the station screens it opens, on outlets, prices and tactics the tests write.
''' </summary>
Public Class MapTests

    Private Const Day As String = "2024-03-05"

    ''' <summary>Three outlets (two placed, one without coordinates), prices of one day, products.</summary>
    Private Sub AddOutlets()
        Db.UseClient()
        Db.Clear("OUTL", "PRICE", "PRODUCT", "PRODS_PLANNER", "PRICE_TACTICS", "LK", "TRANSLATIONS", "BOUNDARY", "ZONES", "ZONES_COORDINATES", "MODEL", "SETTINGS")
        Db.Exec("INSERT INTO demo.SETTINGS (Version, Market_Name, PHOTOS_DIR) VALUES (1, 'Centro', '')")
        Db.Exec("INSERT INTO demo.OUTL (OUTL_ID, OUTL_NAME, LATY_NUM, LONX_NUM, P1_BR_NAME, P1_VOL, TYPE_OF_OPERATION) VALUES (11, 'Shell Centro', 4.6, -74.08, 'SHELL', 900, 1)")
        Db.Exec("INSERT INTO demo.OUTL (OUTL_ID, OUTL_NAME, LATY_NUM, LONX_NUM, P1_BR_NAME, P1_VOL, TYPE_OF_OPERATION) VALUES (12, 'Terpel Norte', 4.7, -74.05, 'TERPEL', 500, 3)")
        Db.Exec("INSERT INTO demo.OUTL (OUTL_ID, OUTL_NAME, P1_BR_NAME, TYPE_OF_OPERATION) VALUES (13, 'Sin sitio', 'ESSO', 1)")
        Db.Exec("INSERT INTO demo.PRODUCT (Prod_ID, PROD_NAME) VALUES (1, 'Regular'), (2, 'Super')")
        Db.Exec("INSERT INTO demo.PRICE (KC_ID, Product_ID, Date, PRICE) VALUES (11, 1, @p0, 1450), (12, 1, @p0, 1390), (11, 1, '2024-03-01', 1400)", Day)
    End Sub

    ''' <summary>Opens the map as frmMain1 does and waits for its markers.</summary>
    Private Function OpenMap(Optional ByVal d As Dialogs = Nothing) As frmDORVANEX_MAP
        Dim map As New frmDORVANEX_MAP
        map.Show()
        Pump(Function() Outlet_Overlay.Markers.Count > 0 AndAlso Not map.timerLoad.Enabled)
        Return map
    End Function

    Private Shared Sub Pump(ByVal until As Func(Of Boolean))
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
                Assert.Equal({"OUTLET|11|0", "OUTLET|12|1"}, Outlet_Overlay.Markers.Select(Function(m) CStr(m.Tag)).ToArray)
                Assert.Equal(New PointLatLng(4.7, -74.05), Outlet_Overlay.Markers(1).Position)
                ' centred on the first outlet: its marker sits in the middle of the map
                Assert.Equal(New PointLatLng(4.6, -74.08), map.DORVANEXMap.Position)
                Assert.Same(map.ImageList1.Images, photoList.Images)
                Assert.Equal(2, objectsSquare.Markers.Count)
                Assert.Equal({"11 / Shell Centro", "12 / Terpel Norte", "13 / Sin sitio"}, map.cboOutlets.Items.Cast(Of DataRowView).Select(Function(r) CStr(r("Display"))).ToArray)
                Assert.Equal(New Date(2024, 3, 5), map.ToDTP.MaxDate)
            Finally
                map.Close()
            End Try
        End Using
    End Sub
End Class
