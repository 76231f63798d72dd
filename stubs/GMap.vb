' Stand-in for GMap.NET (the map control and its providers): only the members the program calls.
' Map tiles and the Google/Bing/OpenStreetMap web services can't be reached here, so the map shows
' an empty background (EmptyTileColor) and geocoding/directions answer with a failure status.
' Overlays, markers, polygons, tooltips, the Web-Mercator projection, panning, zooming and marker
' clicks are done here.
Imports System.Collections.ObjectModel
Imports System.Drawing.Drawing2D
Imports System.Runtime.Serialization

Namespace GMap.NET

    Public Structure PointLatLng
        Public Property Lat As Double
        Public Property Lng As Double
        Public Sub New(ByVal lat As Double, ByVal lng As Double)
            Me.Lat = lat
            Me.Lng = lng
        End Sub
        Public Overrides Function ToString() As String
            Return String.Format(Globalization.CultureInfo.InvariantCulture, "{{Lat={0}, Lng={1}}}", Lat, Lng)
        End Function
    End Structure

    Public Enum GeoCoderStatusCode
        Unknow = -1
        G_GEO_SUCCESS = 200
    End Enum

    Public Enum DirectionsStatusCode
        OK = 0
        ZERO_RESULTS
        INVALID_REQUEST
        OVER_QUERY_LIMIT
    End Enum

    Public Enum AccessMode
        ServerAndCache
        CacheOnly
    End Enum

    Public Enum MouseWheelZoomType
        MousePositionAndCenter
        ViewCenter
    End Enum

    Public Class GDirections
        Public Property DistanceValue As UInteger
    End Class

    Public Class Placemark
        Public Property Address As String
    End Class

    ''' <summary>Tile access settings shared by all maps (no tiles are fetched here).</summary>
    Public Class GMaps
        Public Shared ReadOnly Instance As New GMaps
        ''' <summary>
        ''' Nothing in this stub reads Mode, so CacheOnly changes nothing here, unlike GMap.NET,
        ''' where it stops tile requests to the server.
        ''' </summary>
        Public Property Mode As AccessMode = AccessMode.ServerAndCache
    End Class

End Namespace

Namespace GMap.NET.ObjectModel

    ''' <summary>A list that tells its owner when items come or go (the map repaints then).</summary>
    Public Class NotifyingCollection(Of T)
        Inherits Collection(Of T)
        Friend Added As Action(Of T)
        Friend Changed As Action

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As T)
            MyBase.InsertItem(index, item)
            If Added IsNot Nothing Then Added(item)
            If Changed IsNot Nothing Then Changed()
        End Sub
        Protected Overrides Sub SetItem(ByVal index As Integer, ByVal item As T)
            MyBase.SetItem(index, item)
            If Added IsNot Nothing Then Added(item)
            If Changed IsNot Nothing Then Changed()
        End Sub
        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            MyBase.RemoveItem(index)
            If Changed IsNot Nothing Then Changed()
        End Sub
        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            If Changed IsNot Nothing Then Changed()
        End Sub
    End Class

End Namespace

Namespace GMap.NET.MapProviders

    Public Class GMapProvider
        Public Shared UserAgent As String = ""
        Public Copyright As String = ""
        Private ReadOnly m_name As String

        Friend Sub New(ByVal name As String)
            m_name = name
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return m_name
            End Get
        End Property

        Public Overrides Function ToString() As String
            Return Name
        End Function

        ' The geocoding web services can't be reached here: no point, status Unknow.
        Public Function GetPoint(ByVal keywords As String, ByRef status As GeoCoderStatusCode) As PointLatLng?
            status = GeoCoderStatusCode.Unknow
            Return Nothing
        End Function

        Public Function GetPoints(ByVal keywords As String, ByRef pointList As List(Of PointLatLng)) As GeoCoderStatusCode
            pointList = Nothing
            Return GeoCoderStatusCode.Unknow
        End Function

        Public Function GetPlacemarks(ByVal location As PointLatLng, ByRef placemarkList As List(Of Placemark)) As GeoCoderStatusCode
            placemarkList = Nothing
            Return GeoCoderStatusCode.Unknow
        End Function
    End Class

    Public Class GoogleMapProvider
        Inherits GMapProvider
        Public ApiKey As String = ""

        Friend Sub New()
            MyBase.New("GoogleMap")
        End Sub

        ' The directions web service can't be reached here: no route.
        Public Function GetDirections(ByRef direction As GDirections, ByVal start As PointLatLng, ByVal [end] As PointLatLng, ByVal avoidHighways As Boolean, ByVal avoidTolls As Boolean, ByVal walkingMode As Boolean, ByVal sensor As Boolean, ByVal metric As Boolean) As DirectionsStatusCode
            direction = Nothing
            Return DirectionsStatusCode.ZERO_RESULTS
        End Function
    End Class

    Public Class GMapProviders
        Public Shared ReadOnly GoogleMap As New GoogleMapProvider
        Public Shared ReadOnly BingMap As New GMapProvider("BingMap")
        Public Shared ReadOnly OpenStreetMap As New GMapProvider("OpenStreetMap")
        Friend Shared ReadOnly EmptyProvider As New GMapProvider("None")
        Public Shared ReadOnly List As New List(Of GMapProvider)({GoogleMap, BingMap, OpenStreetMap, EmptyProvider})
    End Class

End Namespace

Namespace GMap.NET.WindowsForms

    Public Enum MarkerTooltipMode
        OnMouseOver
    End Enum

    Public Enum HelperLineOptions
        DontShow
    End Enum

    Public Enum ScaleModes
        [Integer]
    End Enum

    ''' <summary>Declared by the program only; routes are not drawn.</summary>
    Public Class GMapRoute
    End Class

    Public Class GMapOverlay
        Public Property Id As String
        Public ReadOnly Markers As New ObjectModel.NotifyingCollection(Of GMapMarker)
        Public ReadOnly Polygons As New ObjectModel.NotifyingCollection(Of GMapPolygon)
        Private m_visible As Boolean = True
        Private m_control As GMapControl

        Public Sub New(ByVal id As String)
            Me.Id = id
            Markers.Added = Sub(m) m.Overlay = Me
            Markers.Changed = AddressOf Repaint
            Polygons.Changed = AddressOf Repaint
        End Sub

        Public Property IsVisibile As Boolean
            Get
                Return m_visible
            End Get
            Set(ByVal value As Boolean)
                m_visible = value
                Repaint()
            End Set
        End Property

        ''' <summary>The map this overlay was last added to.</summary>
        Public Property Control As GMapControl
            Get
                Return m_control
            End Get
            Friend Set(ByVal value As GMapControl)
                m_control = value
            End Set
        End Property

        ''' <summary>Removes all markers and polygons.</summary>
        Public Sub Clear()
            Markers.Clear()
            Polygons.Clear()
        End Sub

        Friend Sub Repaint()
            If m_control IsNot Nothing AndAlso Not m_control.IsDisposed Then m_control.Invalidate()
        End Sub
    End Class

    <Serializable()>
    Public MustInherit Class GMapMarker
        Implements ISerializable, IDisposable

        Private m_position As PointLatLng
        Public Property LocalPosition As Point
        Public Property Size As Size
        Public Property Offset As Point
        Public Property Tag As Object
        Public Property ToolTipText As String
        Public Property ToolTipMode As MarkerTooltipMode = MarkerTooltipMode.OnMouseOver
        Public Property IsVisible As Boolean = True
        <NonSerialized()> Private m_toolTip As GMapToolTip
        <NonSerialized()> Private m_overlay As GMapOverlay

        Public Sub New(ByVal pos As PointLatLng)
            m_position = pos
            m_toolTip = New GMapToolTip(Me)
        End Sub

        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            m_position = New PointLatLng(info.GetDouble("Lat"), info.GetDouble("Lng"))
            Offset = CType(info.GetValue("Offset", GetType(Point)), Point)
            Size = CType(info.GetValue("Size", GetType(Size)), Size)
            Tag = info.GetValue("Tag", GetType(Object))
            ToolTipText = info.GetString("ToolTipText")
            IsVisible = info.GetBoolean("IsVisible")
            m_toolTip = New GMapToolTip(Me)
        End Sub

        Public Overridable Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData
            info.AddValue("Lat", m_position.Lat)
            info.AddValue("Lng", m_position.Lng)
            info.AddValue("Offset", Offset)
            info.AddValue("Size", Size)
            info.AddValue("Tag", Tag)
            info.AddValue("ToolTipText", ToolTipText)
            info.AddValue("IsVisible", IsVisible)
        End Sub

        Public Property Position As PointLatLng
            Get
                Return m_position
            End Get
            Set(ByVal value As PointLatLng)
                m_position = value
                If m_overlay IsNot Nothing Then m_overlay.Repaint()
            End Set
        End Property

        Public Property ToolTip As GMapToolTip
            Get
                Return m_toolTip
            End Get
            Set(ByVal value As GMapToolTip)
                m_toolTip = value
            End Set
        End Property

        Public Property Overlay As GMapOverlay
            Get
                Return m_overlay
            End Get
            Friend Set(ByVal value As GMapOverlay)
                m_overlay = value
            End Set
        End Property

        Public Overridable Sub OnRender(ByVal g As Graphics)
        End Sub

        Public Overridable Sub Dispose() Implements IDisposable.Dispose
            m_toolTip = Nothing
        End Sub
    End Class

    Public Class GMapPolygon
        Public ReadOnly Points As List(Of PointLatLng)
        Public Property Name As String
        Public Property Tag As Object
        Public Property Fill As Brush = New SolidBrush(Color.FromArgb(60, Color.MidnightBlue))
        Public Property Stroke As Pen = New Pen(Color.MidnightBlue, 2)
        Public Property IsHitTestVisible As Boolean

        Public Sub New(ByVal points As List(Of PointLatLng), ByVal name As String)
            Me.Points = points
            Me.Name = name
        End Sub
    End Class

    Public Class GMapToolTip
        Protected ReadOnly Marker As GMapMarker
        Public Property Fill As Brush = New SolidBrush(Color.FromArgb(230, Color.AliceBlue))
        Friend Shared ReadOnly TextFont As New Font(FontFamily.GenericSansSerif, 9, FontStyle.Bold)

        Public Sub New(ByVal marker As GMapMarker)
            Me.Marker = marker
        End Sub

        ''' <summary>The box beside the marker, kept inside the map's client area.</summary>
        Friend Function Box(ByVal g As Graphics, ByVal area As Rectangle) As Rectangle
            Dim sz As Size = Size.Ceiling(g.MeasureString(Marker.ToolTipText, TextFont))
            Dim r As New Rectangle(Marker.LocalPosition.X + Marker.Size.Width \ 2 + 12, Marker.LocalPosition.Y + Marker.Size.Height \ 2 - sz.Height - 12, sz.Width + 10, sz.Height + 8)
            r.X = Math.Max(area.Left, Math.Min(r.X, area.Right - r.Width - 1))
            r.Y = Math.Max(area.Top, Math.Min(r.Y, area.Bottom - r.Height - 1))
            Return r
        End Function

        Friend Overridable Sub OnRender(ByVal g As Graphics, ByVal area As Rectangle)
            Dim r As Rectangle = Box(g, area)
            g.FillRectangle(Fill, r)
            g.DrawRectangle(Pens.MidnightBlue, r)
            g.DrawString(Marker.ToolTipText, TextFont, Brushes.Navy, r.X + 5, r.Y + 4)
        End Sub
    End Class

    Public Class GMapControl
        Inherits UserControl

        Private Const MaxLatitude As Double = 85.05112878
        Private m_position As New PointLatLng(0, 0)
        Private m_zoom As Double = 2
        Private m_provider As MapProviders.GMapProvider = MapProviders.GMapProviders.EmptyProvider
        Private m_hover As GMapMarker
        Private m_downAt As Point
        Private m_downCentre As WorldPoint
        Private m_dragging As Boolean
        Private m_moved As Boolean
        Private m_lastButton As MouseButtons = MouseButtons.Left

        Public Event OnMarkerClick(ByVal item As GMapMarker, ByVal e As MouseEventArgs)

        Public ReadOnly Overlays As New ObjectModel.NotifyingCollection(Of GMapOverlay)

        ' Designer and setup properties that only matter for tiles or features not used here.
        Public Property Bearing As Single
        Public Property CanDragMap As Boolean = True
        Public Property DragButton As MouseButtons = MouseButtons.Right
        Public Property GrayScaleMode As Boolean
        Public Property NegativeMode As Boolean
        Public Property HelperLineOption As HelperLineOptions = HelperLineOptions.DontShow
        Public Property LevelsKeepInMemmory As Integer = 5
        Public Property RetryLoadTile As Integer
        Public Property RoutesEnabled As Boolean = True
        Public Property ScaleMode As ScaleModes = ScaleModes.Integer
        Public Property SelectedAreaFillColor As Color = Color.FromArgb(33, Color.RoyalBlue)
        Public Property MouseWheelZoomType As MouseWheelZoomType = MouseWheelZoomType.MousePositionAndCenter
        Public Property MapScaleInfoEnabled As Boolean
        Public Property DisableFocusOnMouseEnter As Boolean
        Public Property DisableAltForSelection As Boolean
        Public Property CacheLocation As String = ""
        Public Property MinZoom As Integer = 2
        Public Property MaxZoom As Integer = 17
        Private m_emptyTileColor As Color = Color.Navy
        Private m_markersEnabled As Boolean = True
        Private m_polygonsEnabled As Boolean = True
        Private m_gridLines As Boolean

        Public Sub New()
            DoubleBuffered = True
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint, True)
            Overlays.Added = Sub(o) o.Control = Me
            Overlays.Changed = AddressOf Invalidate
        End Sub

        Public ReadOnly Property Manager As GMaps
            Get
                Return GMaps.Instance
            End Get
        End Property

        Public Property MapProvider As MapProviders.GMapProvider
            Get
                Return m_provider
            End Get
            Set(ByVal value As MapProviders.GMapProvider)
                m_provider = value
                Invalidate()
            End Set
        End Property

        Public Property Position As PointLatLng
            Get
                Return m_position
            End Get
            Set(ByVal value As PointLatLng)
                m_position = New PointLatLng(Math.Max(-MaxLatitude, Math.Min(MaxLatitude, value.Lat)), value.Lng)
                Invalidate()
            End Set
        End Property

        Public Property Zoom As Double
            Get
                Return m_zoom
            End Get
            Set(ByVal value As Double)
                m_zoom = Math.Max(MinZoom, Math.Min(MaxZoom, value))
                Invalidate()
            End Set
        End Property

        Public Property EmptyTileColor As Color
            Get
                Return m_emptyTileColor
            End Get
            Set(ByVal value As Color)
                m_emptyTileColor = value
                Invalidate()
            End Set
        End Property

        Public Property MarkersEnabled As Boolean
            Get
                Return m_markersEnabled
            End Get
            Set(ByVal value As Boolean)
                m_markersEnabled = value
                Invalidate()
            End Set
        End Property

        Public Property PolygonsEnabled As Boolean
            Get
                Return m_polygonsEnabled
            End Get
            Set(ByVal value As Boolean)
                m_polygonsEnabled = value
                Invalidate()
            End Set
        End Property

        Public Property ShowTileGridLines As Boolean
            Get
                Return m_gridLines
            End Get
            Set(ByVal value As Boolean)
                m_gridLines = value
                Invalidate()
            End Set
        End Property

#Region "Web-Mercator projection"
        ' World pixel coordinates: the whole world is 256 * 2^zoom pixels wide and high.
        Private Structure WorldPoint
            Public X, Y As Double
        End Structure

        Private Shared Function ToWorld(ByVal p As PointLatLng, ByVal z As Double) As WorldPoint
            Dim size As Double = 256 * Math.Pow(2, z)
            Dim s As Double = Math.Sin(Math.Max(-MaxLatitude, Math.Min(MaxLatitude, p.Lat)) * Math.PI / 180)
            Return New WorldPoint With {.X = (p.Lng + 180) / 360 * size, .Y = (0.5 - Math.Log((1 + s) / (1 - s)) / (4 * Math.PI)) * size}
        End Function

        Private Shared Function FromWorld(ByVal x As Double, ByVal y As Double, ByVal z As Double) As PointLatLng
            Dim size As Double = 256 * Math.Pow(2, z)
            Dim n As Double = (0.5 - y / size) * 2 * Math.PI
            Return New PointLatLng((2 * Math.Atan(Math.Exp(n)) - Math.PI / 2) * 180 / Math.PI, x / size * 360 - 180)
        End Function

        Private Function FromLatLngToLocal(ByVal p As PointLatLng) As Point
            Dim w As WorldPoint = ToWorld(p, m_zoom)
            Dim c As WorldPoint = ToWorld(m_position, m_zoom)
            Return New Point(CInt(Math.Round(w.X - c.X + ClientSize.Width / 2)), CInt(Math.Round(w.Y - c.Y + ClientSize.Height / 2)))
        End Function

        Public Function FromLocalToLatLng(ByVal x As Integer, ByVal y As Integer) As PointLatLng
            Dim c As WorldPoint = ToWorld(m_position, m_zoom)
            Return FromWorld(c.X + x - ClientSize.Width / 2, c.Y + y - ClientSize.Height / 2, m_zoom)
        End Function
#End Region

        ''' <summary>Centres on the markers of the overlay(s) with this Id and picks the largest zoom
        ''' that shows them all. False when there are no markers.</summary>
        Public Function ZoomAndCenterMarkers(ByVal overlayId As String) As Boolean
            Dim pts As New List(Of PointLatLng)
            For Each o As GMapOverlay In Overlays
                If overlayId Is Nothing OrElse o.Id = overlayId Then
                    For Each m As GMapMarker In o.Markers
                        If m.IsVisible Then pts.Add(m.Position)
                    Next
                End If
            Next
            If pts.Count = 0 Then Return False
            Dim a As WorldPoint = ToWorld(New PointLatLng(pts.Max(Function(p) p.Lat), pts.Min(Function(p) p.Lng)), 0)
            Dim b As WorldPoint = ToWorld(New PointLatLng(pts.Min(Function(p) p.Lat), pts.Max(Function(p) p.Lng)), 0)
            Dim z As Integer = MaxZoom
            Dim scale As Double = Math.Pow(2, z)
            While z > MinZoom AndAlso ((b.X - a.X) * scale > ClientSize.Width - 20 OrElse (b.Y - a.Y) * scale > ClientSize.Height - 20)
                z -= 1
                scale = Math.Pow(2, z)
            End While
            m_zoom = z
            Position = FromWorld((a.X + b.X) / 2, (a.Y + b.Y) / 2, 0)
            Return True
        End Function

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            g.Clear(m_emptyTileColor)
            g.SmoothingMode = SmoothingMode.AntiAlias
            If m_gridLines Then
                Dim c As WorldPoint = ToWorld(m_position, m_zoom)
                Dim x0 As Double = ClientSize.Width / 2 - c.X, y0 As Double = ClientSize.Height / 2 - c.Y
                Dim k As Double = Math.Ceiling(-x0 / 256) * 256 + x0
                While k < ClientSize.Width
                    g.DrawLine(Pens.Gray, CSng(k), 0, CSng(k), CSng(ClientSize.Height))
                    k += 256
                End While
                k = Math.Ceiling(-y0 / 256) * 256 + y0
                While k < ClientSize.Height
                    g.DrawLine(Pens.Gray, 0, CSng(k), CSng(ClientSize.Width), CSng(k))
                    k += 256
                End While
            End If
            For Each o As GMapOverlay In Overlays.ToList()
                If Not o.IsVisibile Then Continue For
                If m_polygonsEnabled Then
                    For Each pg As GMapPolygon In o.Polygons.ToList()
                        If pg.Points Is Nothing OrElse pg.Points.Count < 2 Then Continue For
                        Dim pts As Point() = pg.Points.Select(Function(p) FromLatLngToLocal(p)).ToArray()
                        If pts.Length > 2 AndAlso pg.Fill IsNot Nothing Then g.FillPolygon(pg.Fill, pts)
                        If pg.Stroke IsNot Nothing Then g.DrawPolygon(pg.Stroke, pts)
                    Next
                End If
                If m_markersEnabled Then
                    For Each m As GMapMarker In o.Markers.ToList()
                        If Not m.IsVisible Then Continue For
                        Dim p As Point = FromLatLngToLocal(m.Position)
                        m.LocalPosition = New Point(p.X + m.Offset.X, p.Y + m.Offset.Y)
                        m.OnRender(g)
                    Next
                End If
            Next
            If m_hover IsNot Nothing AndAlso m_hover.ToolTip IsNot Nothing AndAlso Not String.IsNullOrEmpty(m_hover.ToolTipText) Then
                m_hover.ToolTip.OnRender(g, ClientRectangle)
            End If
            If m_provider IsNot Nothing AndAlso Not String.IsNullOrEmpty(m_provider.Copyright) Then
                Dim sz As SizeF = g.MeasureString(m_provider.Copyright, Font)
                g.DrawString(m_provider.Copyright, Font, New SolidBrush(ForeColor), ClientSize.Width - sz.Width - 4, ClientSize.Height - sz.Height - 2)
            End If
            MyBase.OnPaint(e)
        End Sub

        ''' <summary>The topmost visible marker under the point, as last painted.</summary>
        Private Function MarkerAt(ByVal pt As Point) As GMapMarker
            If Not m_markersEnabled Then Return Nothing
            For i As Integer = Overlays.Count - 1 To 0 Step -1
                If Not Overlays(i).IsVisibile Then Continue For
                For j As Integer = Overlays(i).Markers.Count - 1 To 0 Step -1
                    Dim m As GMapMarker = Overlays(i).Markers(j)
                    Dim p As Point = FromLatLngToLocal(m.Position)
                    If m.IsVisible AndAlso New Rectangle(p.X + m.Offset.X, p.Y + m.Offset.Y, m.Size.Width, m.Size.Height).Contains(pt) Then Return m
                Next
            Next
            Return Nothing
        End Function

        Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
            If Not DisableFocusOnMouseEnter Then Focus()
            MyBase.OnMouseEnter(e)
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            Focus()
            m_lastButton = e.Button
            m_downAt = e.Location
            m_moved = False
            m_dragging = CanDragMap AndAlso e.Button = DragButton
            m_downCentre = ToWorld(m_position, m_zoom)
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            If e.Button <> MouseButtons.None AndAlso (Math.Abs(e.X - m_downAt.X) > 2 OrElse Math.Abs(e.Y - m_downAt.Y) > 2) Then m_moved = True
            If m_dragging AndAlso m_moved Then
                Position = FromWorld(m_downCentre.X - (e.X - m_downAt.X), m_downCentre.Y - (e.Y - m_downAt.Y), m_zoom)
                Cursor = Cursors.SizeAll
            Else
                Dim m As GMapMarker = MarkerAt(e.Location)
                If m IsNot m_hover Then
                    m_hover = m
                    Cursor = If(m Is Nothing, Cursors.Default, Cursors.Hand)
                    Invalidate()
                End If
            End If
            MyBase.OnMouseMove(e)
        End Sub

        Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
            If m_hover IsNot Nothing Then
                m_hover = Nothing
                Invalidate()
            End If
            MyBase.OnMouseLeave(e)
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            Dim wasDrag As Boolean = m_dragging AndAlso m_moved
            m_dragging = False
            If wasDrag Then
                Cursor = Cursors.Default
            ElseIf Not m_moved Then
                Dim m As GMapMarker = MarkerAt(e.Location)
                If m IsNot Nothing Then RaiseEvent OnMarkerClick(m, e)
            End If
            MyBase.OnMouseUp(e)
        End Sub

        ' The program's DoubleClick handler reads the click position and button from the event.
        Protected Overrides Sub OnDoubleClick(ByVal e As EventArgs)
            If TypeOf e Is MouseEventArgs Then
                MyBase.OnDoubleClick(e)
            Else
                Dim p As Point = PointToClient(Control.MousePosition)
                MyBase.OnDoubleClick(New MouseEventArgs(m_lastButton, 2, p.X, p.Y, 0))
            End If
        End Sub

        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            Dim z As Double = Math.Max(MinZoom, Math.Min(MaxZoom, m_zoom + Math.Sign(e.Delta)))
            If z <> m_zoom Then
                If MouseWheelZoomType = MouseWheelZoomType.MousePositionAndCenter Then m_position = FromLocalToLatLng(e.X, e.Y)
                Zoom = z
            End If
            MyBase.OnMouseWheel(e)
        End Sub
    End Class

End Namespace

Namespace GMap.NET.WindowsForms.Markers

    Public Enum GMarkerGoogleType
        none
        green
        blue_dot
    End Enum

    ''' <summary>A drawn pin (green) or dot (blue_dot) with its tip on the point; none draws nothing.</summary>
    Public Class GMarkerGoogle
        Inherits GMapMarker
        Private ReadOnly m_type As GMarkerGoogleType

        Public Sub New(ByVal p As PointLatLng, ByVal type As GMarkerGoogleType)
            MyBase.New(p)
            m_type = type
            If type = GMarkerGoogleType.blue_dot Then
                Size = New Size(14, 14)
                Offset = New Point(-7, -7)
            Else
                Size = New Size(20, 32)
                Offset = New Point(-10, -32)
            End If
        End Sub

        Public Overrides Sub OnRender(ByVal g As Graphics)
            Dim x As Integer = LocalPosition.X, y As Integer = LocalPosition.Y
            Select Case m_type
                Case GMarkerGoogleType.blue_dot
                    g.FillEllipse(Brushes.DodgerBlue, x, y, Size.Width, Size.Height)
                    g.DrawEllipse(Pens.White, x, y, Size.Width, Size.Height)
                Case GMarkerGoogleType.green
                    Dim w As Integer = Size.Width
                    Using path As New GraphicsPath
                        path.AddArc(x, y, w, w, 150, 240)
                        path.AddLine(x + w \ 2, y + Size.Height, x + w \ 2, y + Size.Height)
                        path.CloseFigure()
                        g.FillPath(Brushes.LimeGreen, path)
                        g.DrawPath(Pens.DarkGreen, path)
                    End Using
                    g.FillEllipse(Brushes.DarkGreen, x + w \ 2 - 3, y + w \ 2 - 3, 6, 6)
            End Select
        End Sub
    End Class

End Namespace

Namespace GMap.NET.WindowsForms.ToolTips

    Public Class GMapRoundedToolTip
        Inherits GMapToolTip

        Public Sub New(ByVal marker As GMapMarker)
            MyBase.New(marker)
        End Sub

        Friend Overrides Sub OnRender(ByVal g As Graphics, ByVal area As Rectangle)
            Dim r As Rectangle = Box(g, area)
            Using path As New GraphicsPath
                Dim d As Integer = 10
                path.AddArc(r.X, r.Y, d, d, 180, 90)
                path.AddArc(r.Right - d, r.Y, d, d, 270, 90)
                path.AddArc(r.Right - d, r.Bottom - d, d, d, 0, 90)
                path.AddArc(r.X, r.Bottom - d, d, d, 90, 90)
                path.CloseFigure()
                g.FillPath(Fill, path)
                g.DrawPath(Pens.MidnightBlue, path)
            End Using
            g.DrawString(Marker.ToolTipText, TextFont, Brushes.Navy, r.X + 5, r.Y + 4)
        End Sub
    End Class

End Namespace
