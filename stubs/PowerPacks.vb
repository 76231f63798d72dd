' Stand-in for Microsoft.VisualBasic.PowerPacks (ShapeContainer, Shape, RectangleShape, LineShape), as
' RO_Entry.Designer.vb creates and sets them. The ShapeContainer keeps its Dock/Location/Size but shows no
' window of its own, so it takes no room in the parent's layout and covers no control; it paints its shapes
' on the parent's surface, in its own coordinates (offset by its Location).
Imports System.ComponentModel
Imports System.Drawing.Drawing2D

Namespace Microsoft.VisualBasic.PowerPacks

    Public Enum BackStyle
        Transparent = 0
        Opaque = 1
    End Enum

    ''' <summary>
    ''' Only the transparent and solid fills are defined in this stub, whereas PowerPacks also
    ''' offers hatch-pattern fill styles.
    ''' </summary>
    Public Enum FillStyle
        Transparent = -1
        Solid = -2
    End Enum

    Public Class ShapeContainer
        Inherits System.Windows.Forms.Control

        Private ReadOnly _shapes As ShapeCollection
        Private _host As System.Windows.Forms.Control
        Private _shown As Boolean = True

        Public Sub New()
            _shapes = New ShapeCollection(Me)
            ' The container's window stays hidden, so in this stub neither the container nor its
            ' shapes receive mouse input, whereas PowerPacks shapes raise their own click and
            ' mouse events.
            MyBase.SetVisibleCore(False)
        End Sub

        Public ReadOnly Property Shapes As ShapeCollection
            Get
                Return _shapes
            End Get
        End Property

        ' The window itself is never shown; the requested visibility decides whether shapes are painted.
        Protected Overrides Sub SetVisibleCore(ByVal value As Boolean)
            _shown = value
            MyBase.SetVisibleCore(False)
            Redraw()
        End Sub

        Protected Overrides Sub OnParentChanged(ByVal e As EventArgs)
            If _host IsNot Nothing Then RemoveHandler _host.Paint, AddressOf HostPaint
            _host = Parent
            If _host IsNot Nothing Then AddHandler _host.Paint, AddressOf HostPaint
            MyBase.OnParentChanged(e)
            Redraw()
        End Sub

        Protected Overrides Sub OnLocationChanged(ByVal e As EventArgs)
            MyBase.OnLocationChanged(e)
            Redraw()
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso _host IsNot Nothing Then
                RemoveHandler _host.Paint, AddressOf HostPaint
                _host = Nothing
            End If
            MyBase.Dispose(disposing)
        End Sub

        Friend Sub Redraw()
            If _host IsNot Nothing Then _host.Invalidate()
        End Sub

        Private Sub HostPaint(ByVal sender As Object, ByVal e As PaintEventArgs)
            If Not _shown Then Return
            Dim state As GraphicsState = e.Graphics.Save()
            e.Graphics.TranslateTransform(Left, Top)
            ' The first shape of the collection is the front one, so it is painted last.
            For i As Integer = _shapes.Count - 1 To 0 Step -1
                If _shapes(i).Visible Then _shapes(i).Paint(e.Graphics)
            Next
            e.Graphics.Restore(state)
        End Sub
    End Class

    Public Class ShapeCollection
        Private ReadOnly _owner As ShapeContainer
        Private ReadOnly _items As New List(Of Shape)

        Friend Sub New(ByVal owner As ShapeContainer)
            _owner = owner
        End Sub

        Public Sub AddRange(ByVal shapes As Shape())
            For Each s As Shape In shapes
                If s.Parent IsNot Nothing Then s.Parent.Shapes._items.Remove(s)
                s.Parent = _owner
                _items.Add(s)
            Next
            _owner.Redraw()
        End Sub

        Friend ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property

        Friend Default ReadOnly Property Item(ByVal index As Integer) As Shape
            Get
                Return _items(index)
            End Get
        End Property
    End Class

    Public MustInherit Class Shape
        Inherits Component

        Private _name As String = ""
        Private _visible As Boolean = True
        Private _borderColor As Color = SystemColors.WindowText
        Private _borderWidth As Integer = 1

        Public Property Parent As ShapeContainer

        Public Property Name As String
            Get
                Return _name
            End Get
            Set(value As String)
                _name = value
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                Changed()
            End Set
        End Property

        Public Property BorderColor As Color
            Get
                Return _borderColor
            End Get
            Set(value As Color)
                _borderColor = value
                Changed()
            End Set
        End Property

        Public Property BorderWidth As Integer
            Get
                Return _borderWidth
            End Get
            Set(value As Integer)
                _borderWidth = value
                Changed()
            End Set
        End Property

        Protected Sub Changed()
            If Parent IsNot Nothing Then Parent.Redraw()
        End Sub

        Protected Function BorderPen() As Pen
            Return New Pen(_borderColor, Math.Max(1, _borderWidth))
        End Function

        Friend MustOverride Sub Paint(ByVal g As Graphics)
    End Class

    Public Class RectangleShape
        Inherits Shape

        Private _location As Point
        Private _size As New Size(75, 23)
        Private _backColor As Color = SystemColors.Control
        Private _backStyle As BackStyle = BackStyle.Transparent
        Private _fillColor As Color = Color.Black
        Private _fillStyle As FillStyle = FillStyle.Transparent

        Public Property Location As Point
            Get
                Return _location
            End Get
            Set(value As Point)
                _location = value
                Changed()
            End Set
        End Property

        Public Property Size As Size
            Get
                Return _size
            End Get
            Set(value As Size)
                _size = value
                Changed()
            End Set
        End Property

        Public Property BackColor As Color
            Get
                Return _backColor
            End Get
            Set(value As Color)
                _backColor = value
                Changed()
            End Set
        End Property

        Public Property BackStyle As BackStyle
            Get
                Return _backStyle
            End Get
            Set(value As BackStyle)
                _backStyle = value
                Changed()
            End Set
        End Property

        Public Property FillColor As Color
            Get
                Return _fillColor
            End Get
            Set(value As Color)
                _fillColor = value
                Changed()
            End Set
        End Property

        Public Property FillStyle As FillStyle
            Get
                Return _fillStyle
            End Get
            Set(value As FillStyle)
                _fillStyle = value
                Changed()
            End Set
        End Property

        Friend Overrides Sub Paint(ByVal g As Graphics)
            Dim r As New Rectangle(_location, _size)
            If _backStyle = BackStyle.Opaque Then
                Using b As New SolidBrush(_backColor)
                    g.FillRectangle(b, r)
                End Using
            End If
            If _fillStyle = FillStyle.Solid Then
                Using b As New SolidBrush(_fillColor)
                    g.FillRectangle(b, r)
                End Using
            End If
            Using p As Pen = BorderPen()
                g.DrawRectangle(p, r)
            End Using
        End Sub
    End Class

    Public Class LineShape
        Inherits Shape

        Private _x1, _y1, _x2, _y2 As Integer

        Public Property X1 As Integer
            Get
                Return _x1
            End Get
            Set(value As Integer)
                _x1 = value
                Changed()
            End Set
        End Property

        Public Property Y1 As Integer
            Get
                Return _y1
            End Get
            Set(value As Integer)
                _y1 = value
                Changed()
            End Set
        End Property

        Public Property X2 As Integer
            Get
                Return _x2
            End Get
            Set(value As Integer)
                _x2 = value
                Changed()
            End Set
        End Property

        Public Property Y2 As Integer
            Get
                Return _y2
            End Get
            Set(value As Integer)
                _y2 = value
                Changed()
            End Set
        End Property

        Friend Overrides Sub Paint(ByVal g As Graphics)
            Using p As Pen = BorderPen()
                g.DrawLine(p, _x1, _y1, _x2, _y2)
            End Using
        End Sub
    End Class

End Namespace
