' Builds a map window that shows fuel outlets on a GMap.NET control, backed by database queries
' run through project-wide helpers. The Load handler does the setup in a fixed order: it fills the
' product list and date range, builds a logo image list, loads translations and settings, forces
' the en-US culture, configures the map cache and the overlays, and then starts timerLoad. That
' timer's first tick calls loadMarker, which places the outlet markers and clears
' is_DORVANEXApp_Loading. Later handlers react to marker clicks, zoom buttons, map type changes
' and the product/date recolouring, and they share the overlays and module-level state such as
' dt_OUTL.
Imports GMap.NET
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers

Imports System.Threading

Imports System.Globalization
Imports System.Data.OleDb
Imports System.ComponentModel


Imports System.IO
Imports MySql.Data.MySqlClient

Namespace GalneNia
Public Class frmDORVANEX_MAP

#Region "Properties"
    ''' <summary>
    ''' Set to True at the start of Load and cleared only at the end of loadMarker. While it is
    ''' True, cboOutlets_SelectedIndexChanged ignores selection changes raised by data binding.
    ''' </summary>
    Dim is_DORVANEXApp_Loading As Boolean = False
    ''' <summary>
    ''' Created together with the form and closed in Load just before the form is shown.
    ''' </summary>
    Dim frmSplash As Form = New SplashScreenAnalyzer()
    ''' <summary>
    ''' Holds the latitude of the last double-click. lng below holds its longitude.
    ''' </summary>
    Dim lat As Double
    Dim lng As Double
#End Region

    Private Sub frmDORVANEX_MAP_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        is_DORVANEXApp_Loading = True

        ' The form stays hidden until setup is done. If Settings turns out to be empty, the early
        ' Return leaves it hidden and timerLoad is never started.
        Me.Hide()
        Try
            Dim mainCtl As New ctlMain
            Fillcombobox(cboProducts, mainCtl.returnAllProducts(), True, "n/a")
            ' The PRICE date range limits the date picker. If PRICE has no rows, min/max come back
            ' null, CDate throws, and the Catch shows the message, skipping the whole logo image
            ' list.
            Dim tb As DataTable = BD.ConsultView("select min(Date) , max(Date)  from PRICE")
            ToDTP.MinDate = CDate(tb.Rows(0).Item(0))
            ToDTP.MaxDate = CDate(tb.Rows(0).Item(1))

            ' Brand names come from the union of the P1, P2 and P4 brand columns of OUTL. A logo
            ' file is kept only if its name matches one of these brands or one of the fixed names
            ' tested below.
            Dim BR_NAME_tab As DataTable = queryDataTable("Select distinct BR_NAME from (Select distinct P1_BR_NAME as BR_NAME From OUTL union Select distinct P2_BR_NAME as BR_NAME From OUTL union Select distinct P4_BR_NAME as BR_NAME From OUTL) as tab1")

            photoList.TransparentColor = Color.Blue
            photoList.ColorDepth = ColorDepth.Depth32Bit
            photoList.ImageSize = New Size(22, 22)
            Dim i As Integer = 0
            ' The first pass only counts matching logo files so that PhotoListName can be sized.
            ' The second pass repeats the same tests and actually loads the images.
            For Each foundFile As String In My.Computer.FileSystem.GetFiles(Logos_Dir, FileIO.SearchOption.SearchTopLevelOnly)
                ' The extension test runs on the upper-cased path, so it ignores case. Only
                ' three-letter extensions are accepted, which is what the Length - 4 cut below
                ' relies on.
                If UCase(foundFile) Like "*.PNG" Or UCase(foundFile) Like "*.BMP" Or UCase(foundFile) Like "*.JPG" Then
                    Dim dv4 As DataView = BR_NAME_tab.DefaultView.Table.DefaultView
                    Dim Photo_name As String = IO.Path.GetFileName(foundFile)
                    ' Strips the dot and the extension, e.g. "ACME.png" becomes "ACME".
                    Photo_name = Photo_name.Substring(0, Photo_name.Length - 4)
                    ' Single quotes are doubled so the name stays a valid DataView filter literal,
                    ' e.g. A'B becomes 'A''B'.
                    dv4.RowFilter = "[BR_NAME] = '" & Photo_name.Replace("'", "''") & "'"
                    If dv4.Count > 0 Or Photo_name.ToUpper = "DORVANEX1" Or Photo_name.ToUpper = DefaultLogo.Replace(".PNG", "").ToUpper Or Photo_name.ToUpper = "CVS" Or Photo_name.ToUpper = "SIN MARCA" Or Photo_name.ToUpper = "BLANCA" Or Photo_name.ToUpper = "WORLD" Or Photo_name.ToUpper = "INDEPENDIENTE" Or Photo_name.ToUpper = "BCGLOGO" Or Photo_name.ToUpper = "DORVANEX3" Or Photo_name.ToUpper = "PUMPICON" Or Photo_name.ToUpper = "CLOSED" Or Photo_name.ToUpper = "WHITE FLAG" Or Photo_name.ToUpper = "NOT INCLUDED" Or Photo_name.ToUpper = "UNDER CONSTRUCTION" Or Photo_name.ToUpper = "UNRAN_TATIC" Or Photo_name.ToUpper = "FOLDER" Or Photo_name.ToUpper = "FOLDER_OPEN" Or Photo_name.ToUpper = "SUBFOLDER" Or Photo_name.ToUpper = "SUBFOLDER_OPEN" Or Photo_name.ToUpper = "TAC_EDIT" Or Photo_name.ToUpper = "PUMPICON" Or Photo_name.ToUpper = "SUPER" Then
                        i = i + 1
                    End If
                End If
            Next
            ' ReDim takes an upper bound, so i counted files give i + 1 slots (indexes 0..i).
            ReDim PhotoListName(i)
            ImageList1.Images.Clear()
            photoList.Images.Clear()
            i = 0

            For Each foundFile As String In My.Computer.FileSystem.GetFiles(Logos_Dir, FileIO.SearchOption.SearchTopLevelOnly)
                Dim dv4 As DataView = BR_NAME_tab.DefaultView.Table.DefaultView
                If UCase(foundFile) Like "*.PNG" Or UCase(foundFile) Like "*.BMP" Or UCase(foundFile) Like "*.JPG" Then
                    Dim Photo_name As String = IO.Path.GetFileName(foundFile)
                    Photo_name = Photo_name.Substring(0, Photo_name.Length - 4)
                    dv4.RowFilter = "[BR_NAME] = '" & Photo_name.Replace("'", "''") & "'"
                    If dv4.Count > 0 Or Photo_name.ToUpper = "DORVANEX1" Or Photo_name.ToUpper = "Planner" Or Photo_name.ToUpper = DefaultLogo.Replace(".PNG", "").ToUpper Or Photo_name.ToUpper = "CVS" Or Photo_name.ToUpper = "SIN MARCA" Or Photo_name.ToUpper = "BLANCA" Or Photo_name.ToUpper = "WORLD" Or Photo_name.ToUpper = "INDEPENDIENTE" Or Photo_name.ToUpper = "BCGLOGO" Or Photo_name.ToUpper = "DORVANEX3" Or Photo_name.ToUpper = "PUMPICON" Or Photo_name.ToUpper = "CLOSED" Or Photo_name.ToUpper = "WHITE FLAG" Or Photo_name.ToUpper = "NOT INCLUDED" Or Photo_name.ToUpper = "UNDER CONSTRUCTION" Or Photo_name.ToUpper = "UNRAN_TATIC" Or Photo_name.ToUpper = "FOLDER" Or Photo_name.ToUpper = "FOLDER_OPEN" Or Photo_name.ToUpper = "SUBFOLDER" Or Photo_name.ToUpper = "SUBFOLDER_OPEN" Or Photo_name.ToUpper = "TAC_EDIT" Or Photo_name.ToUpper = "PUMPICON" Or Photo_name.ToUpper = "SUPER" Then
                        ' Each image is keyed by its file name. PhotoListName(i) stores the same
                        ' name upper-cased at the index where the image was added, so code
                        ' elsewhere can find a logo's position by name.
                        photoList.Images.Add(IO.Path.GetFileName(foundFile), Image.FromFile(foundFile))
                        PhotoListName(i) = IO.Path.GetFileName(foundFile).ToUpper
                        i = i + 1
                    End If
                End If
            Next

            ' ImageList1 and photoList now refer to the same ImageList, which is the one later
            ' handed to Load_Dt_OUTL_Markers.
            ImageList1 = photoList
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        ' Translations are selected using the Language value current at this point. Language is
        ' only replaced from My.Settings further down. Rows with a null or empty translation are
        ' skipped.
        tbTranslation = QueryView("Select " & Language & ", upper(TEXTO) as `TEXT` from TRANSLATIONS where " & Language & " is not null  and " & Language & " not like '';")

        ' Load Settings
        Dim tbSettings As DataTable = QueryView("select C.MODEL, C.LANGUAGES ,C.PHOTOS_DIR, C.Market_Name,C.KML_DIR, C.Isochrone, C.MAX_LAT,C.MIN_LAT,C.MAX_LON,C.MIN_LON, C.PRICING_MODULE, INDUSTRY, C.DmdDsl100,VOLUME_UNIT,CURRENCY from SETTINGS as C where Version>0")

        ' Only settings rows with Version > 0 count. Without one, the form cannot continue: it
        ' warns and stops loading.
        If tbSettings.Rows.Count = 0 Then
            MessageBox.Show("Table Settings is empty.  Program cannot continue...", "--DORVANEX--", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If

        Photos_Dir = CStr(tbSettings.Rows(0).Item("PHOTOS_DIR"))
        Language = My.Settings.Setting_Language
        Market_Name = CStr(tbSettings.Rows(0).Item("Market_Name"))


        ' Forcing en-US on both the thread and the application keeps number and date text in
        ' dot-decimal form. The culture-sensitive Double.Parse calls in loadMarker depend on this.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US")

        My.Application.ChangeCulture("en-US")
        My.Application.ChangeUICulture("en-US")

        MyBCGMAP = DORVANEXMap
        With DORVANEXMap
            ' The tile cache folder depends on the machine name. Two named machines use a fixed
            ' drive path when it exists. Every other machine uses the folder saved by Button2 plus
            ' the upper-cased market, e.g. "E:\Maps\" and "north" give "E:\Maps\NORTH\".
            If My.Computer.Name = "DEV-WORKSTATION-1.example" Then
                If My.Computer.FileSystem.DirectoryExists("D:\MAP_CACHE\") Then
                    .CacheLocation = "D:\MAP_CACHE\" + Market_Name.ToUpper + "\"
                Else
                    .CacheLocation = "C:\DORVANEX_Maps\" + Market_Name.ToUpper + "\"
                End If
            ElseIf My.Computer.Name = "DEV-WORKSTATION-2.example" Then
                If My.Computer.FileSystem.DirectoryExists("C:\DORVANEX\MAP_CACHE\") Then
                    .CacheLocation = "C:\DORVANEX\MAP_CACHE\" + Market_Name.ToUpper + "\"
                Else
                    .CacheLocation = "C:\DORVANEX_Maps\" + Market_Name.ToUpper + "\"
                End If
            Else
                .CacheLocation = My.Settings.SettingPermissFolder + Market_Name.ToUpper + "\"
            End If


            .DragButton = CType(MouseButtons.Left, System.Windows.Forms.MouseButtons)
            .MinZoom = 2
            .MaxZoom = 20
            ' Restores the zoom of the previous session from My.Settings.
            .Zoom = CDbl(My.Settings.Last_Session_Zoom)
            .MouseWheelZoomType = MouseWheelZoomType.ViewCenter
            .MapScaleInfoEnabled = False
            .DisableFocusOnMouseEnter = True


        End With

        Me.DORVANEXMap.ShowTileGridLines = False

        Dim host As System.Net.IPHostEntry
        Try
            ' The mode is set to ServerAndCache before the DNS lookup. If resolving the public
            ' host throws, the map falls back to CacheOnly and shows only tiles already cached.
            DORVANEXMap.Manager.Mode = AccessMode.ServerAndCache
            host = System.Net.Dns.GetHostEntry("www.google.com")
        Catch
            DORVANEXMap.Manager.Mode = AccessMode.CacheOnly
            MessageBox.Show("No internet connection avaible, going to CacheOnly mode.", "--DORVANEX--", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        ' config map         
        With DORVANEXMap.Overlays
            ' The overlays are added in this order. polyHull_Overlay and Outlet_Overlay are
            ' appended later (here and in loadMarker), so they come after these in the collection.
            .Add(Image_Overlay)
            .Add(Circle_Overlay)
            .Add(polygons)
            .Add(KML_Overlay)
            .Add(objects)
            .Add(objectsSquare)
            .Add(objectsMark)
            .Add(Dist_Overlay)
        End With


        ' The entry picked here decides which window a left click on an outlet marker opens in
        ' DORVANEXMap_OnMarkerClick.
        With cboLogoAction
            .Items.Add("RO Data")
            .Items.Add("Photo")
            .Items.Add("Price Comparison")
            .SelectedIndex = 0
        End With
        Action_String = "RO Data"

        Dim i1 As Integer
        With cboMapType
            ' Lists every GMap.NET provider except those whose names match the excluded patterns.
            ' The saved Last_Session_Maptype index therefore refers to a position in this filtered
            ' list.
            For i1 = 0 To (GMapProviders.List.Count - 1)
                If GMapProviders.List.Item(i1).Name <> "GoogleChinaHybridMap" And Not GMapProviders.List.Item(i1).Name Like "*Korea*" And Not GMapProviders.List.Item(i1).Name Like "*Near*" And Not GMapProviders.List.Item(i1).Name Like "*Lithuania*" And Not GMapProviders.List.Item(i1).Name Like "*Latvia*" And Not GMapProviders.List.Item(i1).Name Like "*Czech*" And Not GMapProviders.List.Item(i1).Name Like "*Spain*" And Not GMapProviders.List.Item(i1).Name Like "*Lithuania*" And Not GMapProviders.List.Item(i1).Name Like "*MapBender*" And Not GMapProviders.List.Item(i1).Name Like "*CloudMade*" And Not GMapProviders.List.Item(i1).Name Like "*Turkey*" And Not GMapProviders.List.Item(i1).Name Like "*China*" Then
                    .Items.Add(GMapProviders.List.Item(i1))
                End If
            Next


            ' Setting SelectedIndex raises cboMapType_SelectedIndexChanged_1, which applies the
            ' provider and saves the index again.
            .SelectedIndex = My.Settings.Last_Session_Maptype
        End With

        Me.DORVANEXMap.Overlays.Add(polyHull_Overlay)


        Me.DORVANEXMap.DisableAltForSelection = False

        GoogleMapProvider.UserAgent = "DORVANEX_Optimizer"

        ' Tile requests made after this line use TLS 1.2, since ServicePointManager applies
        ' process-wide.
        System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12

        DORVANEXMap.MapProvider.Copyright = "           Northwind Geo Services 2021"

        Dim cmbitem_tools() As String
        ' Picks one of three label sets. "Spanish" and "Japanese" are matched exactly, and any
        ' other Language value gets the last set.
        If Language = "Spanish" Then
            cmbitem_tools = {"N/A", "CALC VOL", "LOC VOL", "OPER SCR", "AREA SCR", "PRICE SCR", "MERCH_SCR", "TYPE_OF_OPERATION", "PRICE AT CORR", "PRICE AT PREM", "PRICE SELF CORR", "PRICE SELF PREM"}
        ElseIf Language = "Japanese" Then
            cmbitem_tools = {"N/A", "CALC VOL", "LOC VOL", "OPER SCR", "AREA SCR", "PRICE SCR", "MERCH_SCR", "TYPE_OF_OPERATION", "PRICE ATTD Grd1", "PRICE ATTD Grd2", "PRICE SELF Grd1", "PRICE SELF Grd2"}
        Else
            cmbitem_tools = {"N/A", "VOL REAL", "VOL UBIC", "VAR OPER", "VAR AREA", "VAR PRECIO", "VAR P. COMERC.", "TIPO OPERACIÓN", "PRECIO Atend G1", "PRECIO Atend G2", "PRECIO Auto G1", "PRECIO Auto G2"}

        End If

        ' This replaces the UserAgent assigned a few lines above, so this value is the one used
        ' for Google tile requests.
        GoogleMapProvider.UserAgent = "DORVANEXPlanner"


        ' Enabling the timer instead of calling loadMarker directly lets the form be shown and
        ' painted first. The markers load on the first tick.
        timerLoad.Enabled = True

        frmSplash.Close()
        Me.Show()

        ' The saved map type is applied again after Show. If nothing valid ends up selected,
        ' "GoogleMap" is chosen by its text.
        cboMapType.SelectedIndex = My.Settings.Last_Session_Maptype
        If cboMapType.Text = "" Or cboMapType.Text = "None" Then
            cboMapType.Text = "GoogleMap"
        End If


        polygons.Polygons.Clear()
        polygons.Markers.Clear()

        ' This flag is public state that other code can check. FormClosed resets it.
        IS_MAP_LOADED = True
    End Sub

    Private Sub frmDORVANEX_MAP_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        IS_MAP_LOADED = False
    End Sub

    Private Sub tsZoom1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsZoom1.Click, tsZoom2.Click, tsZoom3.Click, tsZoom4.Click, tsZoom5.Click, tsZoom6.Click, tsZoom7.Click, tsZoom8.Click, tsZoom9.Click, tsZoom10.Click, tsZoom11.Click,
tsZoom12.Click, tsZoom13.Click, tsZoom14.Click, tsZoom15.Click, tsZoom16.Click, tsZoom17.Click, tsZoom18.Click, tsZoom19.Click, tsZoom20.Click, tsZoom21.Click, tsZoomMenos.Click, tsZoomMas.Click

        ' For these ToolStrip items, ToString returns the item text. "+" and "-" step the zoom by
        ' one, and any other text is read with Val, e.g. "12" gives zoom 12 (non-numeric text
        ' gives 0).
        If sender.ToString() = "+" Then
            DORVANEXMap.Zoom += 1
        ElseIf sender.ToString() = "-" Then
            DORVANEXMap.Zoom -= 1
        Else
            DORVANEXMap.Zoom = Val(sender.ToString)
        End If

        ' Highlights the button that matches the zoom the map actually ended at.
        changeColorTsZoom(CInt(DORVANEXMap.Zoom), Color.LightSteelBlue)
    End Sub

    Public Sub changeColorTsZoom(zoom As Integer, color As System.Drawing.Color)
        '-----Preparando el zoom en la barra de menú


        tsZoom1.BackColor = Color.RoyalBlue
        ' Every zoom button is reset to the default colour first, so only one stays highlighted.
        tsZoom2.BackColor = Color.RoyalBlue
        tsZoom3.BackColor = Color.RoyalBlue
        tsZoom4.BackColor = Color.RoyalBlue
        tsZoom5.BackColor = Color.RoyalBlue
        tsZoom6.BackColor = Color.RoyalBlue
        tsZoom7.BackColor = Color.RoyalBlue
        tsZoom8.BackColor = Color.RoyalBlue
        tsZoom9.BackColor = Color.RoyalBlue
        tsZoom10.BackColor = Color.RoyalBlue
        tsZoom11.BackColor = Color.RoyalBlue
        tsZoom12.BackColor = Color.RoyalBlue
        tsZoom13.BackColor = Color.RoyalBlue
        tsZoom14.BackColor = Color.RoyalBlue
        tsZoom15.BackColor = Color.RoyalBlue
        tsZoom16.BackColor = Color.RoyalBlue
        tsZoom17.BackColor = Color.RoyalBlue
        tsZoom18.BackColor = Color.RoyalBlue
        tsZoom19.BackColor = Color.RoyalBlue
        tsZoom20.BackColor = Color.RoyalBlue
        tsZoom21.BackColor = Color.RoyalBlue

        ' A zoom outside 1..21 leaves all buttons in the default colour.
        Select Case zoom
            Case 1 : tsZoom1.BackColor = color
            Case 2 : tsZoom2.BackColor = color
            Case 3 : tsZoom3.BackColor = color
            Case 4 : tsZoom4.BackColor = color
            Case 5 : tsZoom5.BackColor = color
            Case 6 : tsZoom6.BackColor = color
            Case 7 : tsZoom7.BackColor = color
            Case 8 : tsZoom8.BackColor = color
            Case 9 : tsZoom9.BackColor = color
            Case 10 : tsZoom10.BackColor = color
            Case 11 : tsZoom11.BackColor = color
            Case 12 : tsZoom12.BackColor = color
            Case 13 : tsZoom13.BackColor = color
            Case 14 : tsZoom14.BackColor = color
            Case 15 : tsZoom15.BackColor = color
            Case 16 : tsZoom16.BackColor = color
            Case 17 : tsZoom17.BackColor = color
            Case 18 : tsZoom18.BackColor = color
            Case 19 : tsZoom19.BackColor = color
            Case 20 : tsZoom20.BackColor = color
            Case 21 : tsZoom21.BackColor = color

        End Select
    End Sub

    Private Sub DORVANEXMap_DoubleClick(sender As Object, e As MouseEventArgs) Handles DORVANEXMap.DoubleClick
        'Convert screen coordinates into lat-lng.
        lat = DORVANEXMap.FromLocalToLatLng(e.X, e.Y).Lat
        ' The clicked point is captured before the zoom changes, because the pixel-to-coordinate
        ' conversion depends on the current zoom.
        lng = DORVANEXMap.FromLocalToLatLng(e.X, e.Y).Lng
        ' A left double-click zooms in and any other button zooms out. Either way the map is then
        ' centred on the clicked point.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            DORVANEXMap.Zoom += 1
        Else
            DORVANEXMap.Zoom -= 1
        End If

        DORVANEXMap.Position = New PointLatLng(lat, lng)
    End Sub

    Private Sub cboMapType_SelectedIndexChanged_1(sender As Object, e As EventArgs) Handles cboMapType.SelectedIndexChanged
        DORVANEXMap.MapProvider = DirectCast(cboMapType.SelectedItem, GMap.NET.MapProviders.GMapProvider)
        DORVANEXMap.MapProvider.Copyright = "         Northwind Geo Services 2021"

        ' The index is saved at once, so the next session restores this provider through
        ' Last_Session_Maptype.
        My.Settings.Last_Session_Maptype = cboMapType.SelectedIndex
        My.Settings.Save()
    End Sub

    Private Sub timerLoad_Tick(sender As Object, e As EventArgs) Handles timerLoad.Tick
        ' The timer is turned off first so loadMarker runs only once per enable.
        timerLoad.Enabled = False
        loadMarker()
    End Sub
    ''' <summary>
    ''' Passed to Load_Dt_OUTL_Markers on every loadMarker call, together with cboOutlets.
    ''' </summary>
    Dim tbAutoComplete As New DataTable
    Public Sub loadMarker()

        ' Loads outlet markers for Active_Product into the outlet list, using ImageList1 for their
        ' icons.
        Load_Dt_OUTL_Markers(Active_Product, tbAutoComplete, cboOutlets, ImageList1, "")

        DORVANEXMap.Overlays.Add(Outlet_Overlay)

        Dim points As New List(Of PointLatLng)
        Dim SQLBK As String = "Select Lat, Lon from  BOUNDARY"
        Dim dt As DataTable = queryDataTable(SQLBK)
        ' Reads the BOUNDARY rows as latitude/longitude pairs in column order. The text is parsed
        ' under the en-US culture forced in Load.
        Dim j As Integer = dt.Rows.Count - 1
        For i As Integer = 0 To j
            points.Add(New PointLatLng(Double.Parse(dt.Rows(i)(0).ToString), Double.Parse(dt.Rows(i)(1).ToString)))
        Next
        SQLBK = "Select Laty_NUM, Lonx_NUM from  OUTL Limit 1"
        dt = queryDataTable(SQLBK)

        ' When outlets are loaded, the map centres on the coordinates of the first OUTL row
        ' returned. Otherwise it zooms out to level 3.
        If dt_OUTL.Rows.Count > 0 Then
            DORVANEXMap.Position = New PointLatLng(Double.Parse(dt.Rows(0)(0)), Double.Parse(dt.Rows(0)(1)))
        Else
            DORVANEXMap.Zoom = 3
        End If

        DORVANEXMap.Refresh()

        ' Clearing the flag here, after markers exist, is what enables cboOutlets navigation.
        is_DORVANEXApp_Loading = False
    End Sub


    Private Sub DORVANEXMap_OnMarkerClick(ByVal item As GMapMarker, ByVal e As MouseEventArgs) Handles DORVANEXMap.OnMarkerClick
        If item.Tag Is Nothing Or item.Tag = "" Then Exit Sub
        Dim outl_id As Integer
        Dim k As Integer
        ' Marker tags are pipe-separated: kind|outlet id|optional extra value, e.g. "OUTLET|57|3"
        ' gives outl_id 57 and k 3.
        Dim tabParam As String() = item.Tag.ToString.Trim.Split("|")
        ' Tags for distance, polygon and square markers are not parsed, so outl_id stays 0 for
        ' them.
        If item.Tag.ToString.ToUpper.ToString.Contains("DISTANCE") Or item.Tag.ToString.ToUpper.ToString.Contains("POLYGON") Then
        ElseIf item.Tag.ToString.ToUpper.ToString.Contains("SQUARE") Then
        Else
            outl_id = Val(tabParam(1))
            If tabParam.Length > 2 Then
                k = Val(tabParam(2))
            End If

        End If

        Me.Cursor = Cursors.WaitCursor
        ' Windows open only on a left click of a marker whose tag kind is OUTLET. Which window
        ' opens depends on the cboLogoAction text.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            If tabParam(0).ToString.ToUpper = "OUTLET" Then
                Select Case cboLogoAction.Text
                    Case "RO Data"
                        Dim fDetails As New frmOnePAGER
                        fDetails.iniID(outl_id)
                        fDetails.Show(Me)


                    Case "Photo"
                        Dim fdetails As New MyPhotos
                        fdetails.INIID(outl_id)
                        fdetails.Show(Me)
                    Case "Price Comparison"
                        Dim fdetails As Frm_Price_Comparison = New Frm_Price_Comparison()
                        ' The same outlet id is passed twice, together with the date currently
                        ' picked in ToDTP.
                        fdetails.INI(outl_id, outl_id, ToDTP.Value)
                        fdetails.Show()
                End Select
            End If

            Me.Cursor = Me.DefaultCursor
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Old squares are removed first, so each click redraws one square per outlet for the
        ' chosen product and date.
        objectsSquare.Markers.Clear()
        objectsSquare.IsVisibile = True
        objects.IsVisibile = True

        ' When the selected product value is 0, the plain outlet markers are reloaded instead of
        ' the price squares.
        If cboProducts.SelectedValue = 0 Then
            Outlet_Overlay.Markers.Clear()
            loadMarker()
            Exit Sub
        End If
        ' The left join keeps every outlet, even one without a PRICE row for that date and
        ' product. Such an outlet comes back with a null price.
        Dim SQL As String = "Select OUTL_ID,TYPE_OF_OPERATION, Price, laty_num, lonx_num , outl_name from OUTL left join PRICE on PRICE.KC_ID=OUTL.OUTL_ID and PRICE.date = '" & AssembleDate(ToDTP.Value) & "'  and product_id=" & cboProducts.SelectedValue
        Dim dt As DataTable = ConsultView(SQL)


        For Each row As DataRow In dt.Rows

            Dim markerColor As Color
            markerColor = System.Drawing.Color.Red


            Dim typeCol As String = ""
            typeCol = "TYPE_OF_OPERATION"

            ' Colours follow TYPE_OF_OPERATION: 1 blue, 2 dark blue, 3 green, 4 brown, 5–7 red,
            ' and any other value pink.
            Select Case NZ(row(typeCol), 0)
                Case 1
                    markerColor = Color.Blue
                Case 2
                    markerColor = Color.DarkBlue
                Case 3
                    markerColor = Color.Green
                Case 4
                    markerColor = Color.Brown
                Case 5, 6, 7
                    markerColor = Color.Red
                Case Else
                    markerColor = Color.Pink
            End Select
            Outlet_Square_Theme(New PointLatLng(NZ(row("LATY_NUM"), 0), NZ(row("LONX_NUM"), 0)), "", markerColor, NZ(row("price"), ""), NZ(row("outl_name"), " "), 23, 0)

        Next

    End Sub

    Private Sub Ckbx_OUTL_SQUARES_CheckedChanged(sender As Object, e As EventArgs) Handles Ckbx_OUTL_SQUARES.CheckedChanged
        ' Only hides or shows the square overlay. The Refresh repaints the map straight away.
        objectsSquare.IsVisibile = Ckbx_OUTL_SQUARES.Checked
        DORVANEXMap.Refresh()
    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        Try
            Dim FBD As New FolderBrowserDialog
            With FBD
                .RootFolder = Environment.SpecialFolder.Desktop
                .SelectedPath = "c:\"
                .Description = "Select the default public directory"
                ' If the dialog is cancelled, the previous folder is kept. The Save below still
                ' runs.
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    My.Settings.SettingPermissFolder = .SelectedPath
                    ' A separator is added when the chosen path does not already end with a
                    ' backslash. Load appends the market name directly to this folder to form the
                    ' cache path.
                    If .SelectedPath.Substring(.SelectedPath.Length - 1, 1) <> "\" Then
                        My.Settings.SettingPermissFolder = .SelectedPath & "/"
                    Else
                        My.Settings.SettingPermissFolder = .SelectedPath
                    End If


                End If
            End With
        Catch ex As Exception
            ' Any failure here resets the folder to the C: root.
            My.Settings.SettingPermissFolder = "C:\"
        End Try
        My.Settings.Save()

    End Sub

    Private Sub cboOutlets_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboOutlets.SelectedIndexChanged
        ' "System.Data.DataRowView" is the text the combo can show while it is bound to rows, so
        ' that value is ignored.
        If cboOutlets.Text = "" Or cboOutlets.Text = "System.Data.DataRowView" Then Exit Sub
        If is_DORVANEXApp_Loading Then Exit Sub

        Try
            ' Item text starts with the outlet id before the first "/", e.g. "57/Main St" selects
            ' OUTL_id = 57.
            Dim found() As String = cboOutlets.Text.Split("/")
            If dt_OUTL Is Nothing Then Exit Sub

            Dim RowsF As DataRow() = dt_OUTL.Select("OUTL_id = " & found(0) & " ", "OUTL_id asc")
            Dim i As Integer = 0
            ' Only the first matching row is used: the loop centres the map on it and exits. A
            ' non-numeric id makes Select throw, and the empty Catch ignores it.
            While (i < RowsF.Length)
                Dim foundRow As DataRow = RowsF(i)
                DORVANEXMap.Position = New PointLatLng(NZ(foundRow("laty_num"), 0), NZ(foundRow("lonx_num"), 0))
                Exit While
            End While

        Catch ex As Exception
        End Try
    End Sub

    Private Sub cboProducts_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboProducts.SelectedIndexChanged

    End Sub

End Class
End Namespace
