' Draws a map marker as a dashed blue square centred on its point, with two caption boxes drawn
' next to it on every render. Captions_BOT is drawn in a box that sits just above the square and
' is centred on its left edge. Captions_TOP is drawn in a box to the right of the square, filled
' with a colour chosen by Color_Tranp_Code. Pen and InnerMarker are kept out of serialization and
' are released in Dispose.
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports System.Drawing.Drawing2D
Imports System.Runtime.Serialization

Namespace GalneNia

    <Serializable()> Public Class BGGmapMarkerRect
        Inherits GMapMarker
        ''' <summary>
        ''' Each constructor re-creates this pen through the field initializer, but only the point
        ''' constructor sets it to dashed.
        ''' </summary>
        <NonSerialized()>
        Public Pen As Pen = New Pen(Brushes.Blue, 5)
        <NonSerialized()>
        Public InnerMarker As GMarkerGoogle
        Public Captions_TOP As String = ""
        Public Captions_BOT As String = ""
        ''' <summary>
        ''' 1 selects translucent red and 2 translucent blue for the top caption box; any other
        ''' value gives half-transparent white.
        ''' </summary>
        Public Color_Tranp_Code As Integer = 0

        Public Sub New(p As PointLatLng)
            MyBase.New(p)
            Me.Pen.DashStyle = DashStyle.Dash
            Size = New Size(24, 24)
            ' Size 24 gives an offset of -12 - 2 = -14 on each axis, which shifts the square up
            ' and left so it is roughly centred on the point.
            Offset = New Point(-Size.Width \ 2 - 2, -Size.Height \ 2 - 2)
        End Sub
        Public Overrides Sub OnRender(g As Graphics)
            Dim FuentePequena As Font = New Font("ARIAL", 10, FontStyle.Bold)
            Dim FuenteGrande As Font = New Font("ARIAL", 10, FontStyle.Bold)
            Dim Col_TR As New SolidBrush(Color.FromArgb(28, 255, 0, 0))
            Dim Col_R As New SolidBrush(Color.FromArgb(30, 0, 0, 255))
            Dim Col_N As New SolidBrush(Color.FromArgb(128, 255, 255, 255))
            Dim col As SolidBrush
            If Me.Color_Tranp_Code = 1 Then
                col = Col_TR
            ElseIf Me.Color_Tranp_Code = 2 Then
                col = Col_R
            Else
                col = Col_N
            End If
            Dim NFuente As SolidBrush = Nothing
            Dim ALine As StringFormat = Nothing
            Dim fcolor As SolidBrush = Nothing
            Dim lightbrush As SolidBrush = Nothing
            Dim FuenteSuperior As Font = Nothing
            Try
                ' The square uses the marker's own Size, so changing Size in the constructor also
                ' resizes what is drawn here.
                g.DrawRectangle(Me.Pen, New Rectangle(LocalPosition.X, LocalPosition.Y, Size.Width, Size.Height))

                NFuente = New SolidBrush(Color.Black)
                ALine = New StringFormat
                Dim CSize As Integer = g.MeasureString(Captions_BOT, FuentePequena).ToSize.Width
                fcolor = New SolidBrush(Color.Gray)
                ' The box starts half a caption-width left of the square and sits one text height
                ' above it. Its width adds Size.Width / 10. For example, a 60 px caption gives X -
                ' 30 and a width of about 62.
                Dim rc2 As Rectangle = New Rectangle(LocalPosition.X - CSize / 2, LocalPosition.Y - g.MeasureString(Captions_BOT, FuentePequena).ToSize.Height, CSize + Size.Width / 10, g.MeasureString(Captions_BOT, FuentePequena).ToSize.Height)
                lightbrush = New SolidBrush(Color.WhiteSmoke)
                ALine.Alignment = StringAlignment.Center
                ' This box is always filled with the half-white brush, whatever Color_Tranp_Code
                ' is, and it is filled even when the caption is empty.
                g.FillRectangle(Col_N, rc2)
                g.DrawString(Captions_BOT, FuentePequena, NFuente, rc2, ALine)
                FuenteSuperior = New Font("ARIAL", 10, FontStyle.Bold)
                Dim CSize2 As Integer = g.MeasureString(Captions_TOP, FuenteSuperior).ToSize.Width
                ' The box sits right of the square, 10 px below its top. It is Size.Width / 3 (8
                ' px) wider than the text.
                Dim rc3 As Rectangle = New Rectangle(LocalPosition.X + Size.Width, LocalPosition.Y + 10, CSize2 + Size.Width / 3, g.MeasureString(Captions_TOP, FuenteSuperior).ToSize.Height)
                g.FillRectangle(col, rc3)
                ' The coloured background is filled first, so an empty top caption still leaves a
                ' coloured strip.
                If Captions_TOP <> "" Then g.DrawString(Captions_TOP, FuenteSuperior, NFuente, rc3, ALine)


            Catch x As Exception
                ' Any drawing failure is swallowed after resetting the transform, so one bad
                ' marker does not stop the map from rendering.
                g.ResetTransform()
            Finally
                ' The Nothing checks are needed because a failure can happen before some of these
                ' objects exist.
                If NFuente IsNot Nothing Then NFuente.Dispose()
                If ALine IsNot Nothing Then ALine.Dispose()
                If fcolor IsNot Nothing Then fcolor.Dispose()
                If lightbrush IsNot Nothing Then lightbrush.Dispose()
                If FuenteSuperior IsNot Nothing Then FuenteSuperior.Dispose()
                FuentePequena.Dispose()
                FuenteGrande.Dispose()
                Col_TR.Dispose()
                Col_R.Dispose()
                Col_N.Dispose()
            End Try

        End Sub
        ''' <summary>
        ''' Both fields are set to Nothing after disposal, so a second call skips them and only
        ''' reaches the base Dispose.
        ''' </summary>
        Public Overrides Sub Dispose()
            If Not Pen Is Nothing Then
                Me.Pen.Dispose()
                Pen = Nothing
            End If
            If Not InnerMarker Is Nothing Then
                Me.InnerMarker.Dispose()
                Me.InnerMarker = Nothing
            End If
            MyBase.Dispose()
        End Sub

        ''' <summary>
        ''' This is the serialization constructor. It passes all work to the base class and reads no
        ''' fields of its own.
        ''' </summary>
        Protected Sub New(info As SerializationInfo, context As StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class

End Namespace
