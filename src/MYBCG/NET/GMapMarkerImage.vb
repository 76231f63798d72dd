' Draws a bitmap as a map marker, optionally outlined by a rectangle and an inscribed ellipse. The
' constructor sizes the marker from the image and may shift it so the image is centred on its
' coordinate; OnRender then paints the image into the rectangle at LocalPosition with that Size,
' followed by the Pen and OutPen outlines on the same rectangle.
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports System.Drawing
Namespace GalneNia.MYBCG.NET

Class GMapMarkerImage
    Inherits GMapMarker
    Private m_image As Image
    Private m_Pen As System.Drawing.Pen
    Private m_OutPen As System.Drawing.Pen
    Public Property Image() As Image
        Get
            Return m_image
        End Get
        Set(ByVal value As Image)
            m_image = value
            ' Assigning Nothing keeps the previous Size, and Offset is not recomputed when the
            ' image changes.
            If Not (m_image Is Nothing) Then
                Size = New Size(m_image.Width, m_image.Height)
            End If
        End Set
    End Property

    Public Property Pen() As System.Drawing.Pen
        Get
            Return m_Pen
        End Get
        Set(ByVal value As System.Drawing.Pen)
            m_Pen = value
        End Set
    End Property

    Public Property OutPen() As System.Drawing.Pen
        Get
            Return m_OutPen
        End Get
        Set(ByVal value As System.Drawing.Pen)
            m_OutPen = value
        End Set
    End Property

    Public Sub New(ByVal p As PointLatLng, ByVal image As Image, Optional Adj_offset As Boolean = False)
        MyBase.New(p)
        Size = New Size(image.Width, image.Height)
        If Adj_offset = True Then
            ' Centres the image on the point: a 33 by 20 image gets Offset (-16, -10), because \
            ' truncates.
            Offset = New Point(-Size.Width \ 2, -Size.Height \ 2)
        Else
            Offset = New Point(0, 0)
        End If
        m_image = image
        Pen = Nothing
        OutPen = Nothing
    End Sub

    Public Overrides Sub OnRender(ByVal g As System.Drawing.Graphics)
        If m_image Is Nothing Then
            Return
        End If

        Try
            Dim rect As New Rectangle(LocalPosition.X, LocalPosition.Y, Size.Width, Size.Height)
            g.DrawImage(m_image, rect)
            If Not (m_Pen Is Nothing) Then
                g.DrawRectangle(m_Pen, rect)
            End If
            If Not (m_OutPen Is Nothing) Then
                ' The ellipse is inscribed in the same rectangle, so OutPen draws a circle only
                ' for a square image; drawing errors are swallowed by the Catch below.
                g.DrawEllipse(m_OutPen, rect)
            End If

        Catch ex As Exception

        End Try
    End Sub
End Class
End Namespace
