' Draws a combo box whose entries each show an icon from its image list followed by their text.
' Drawing happens per entry in OnDrawItem: entries that are ComboBoxIconItem objects get their
' icon, while any other entry, or the empty edit area, falls back to plain text.
Imports System.Drawing.Drawing2D

Namespace GalneNia
Public Class ComboIcon
    Inherits ComboBox
    Dim ListaImg1 As New Windows.Forms.ImageList
    Public Property ImageList() As Windows.Forms.ImageList
        Get
            Return ListaImg1

        End Get
        Set(ByVal Value As Windows.Forms.ImageList)
            ListaImg1 = Value
        End Set
    End Property

    Sub New()
        MyBase.New()
        ' Owner drawing makes the control call OnDrawItem for each entry; without it the icons
        ' never appear.
        DrawMode = Windows.Forms.DrawMode.OwnerDrawFixed
    End Sub
    Protected Overrides Sub OnDrawItem(ByVal e As System.Windows.Forms.DrawItemEventArgs)
        e.DrawBackground()
        e.DrawFocusRectangle()
        Dim cbItem As New ComboBoxIconItem
        Dim imgSize As New Size
        imgSize = ListaImg1.ImageSize
        Dim textBounds As New Rectangle
        textBounds = e.Bounds
        Dim textBrush As New SolidBrush(e.ForeColor)

        Try
            ' Throws for an index of -1 or for an entry that is not a ComboBoxIconItem, which
            ' sends drawing to the plain-text fallback below.
            cbItem = Items(e.Index)
            If cbItem.ImageIndex <> -1 Then
                ImageList.Draw(e.Graphics, textBounds.Left, textBounds.Top, cbItem.ImageIndex)
                ' The text starts after the icon: with 16 by 16 images it sits 16 pixels right of
                ' the entry's left edge.
                e.Graphics.DrawString(cbItem.Text, e.Font, _
                textBrush, textBounds.Left + imgSize.Width, textBounds.Top)
            Else
                e.Graphics.DrawString(cbItem.Text, e.Font, _
                textBrush, textBounds.Left, textBounds.Top)
            End If
        Catch ex As Exception
            If e.Index <> -1 Then
                e.Graphics.DrawString(Items(e.Index).ToString, e.Font, textBrush, textBounds.Left, textBounds.Top)
            Else
                e.Graphics.DrawString(Text, e.Font, textBrush, textBounds.Left, textBounds.Top)
            End If
        Finally
            textBrush.Dispose()
        End Try

        MyBase.OnDrawItem(e)
    End Sub

End Class

' An entry of ComboIcon: the text and the ImageList index of its icon (-1 = none).
Public Class ComboBoxIconItem
    Public Text As String
    Public ImageIndex As Integer = -1

    Sub New()
    End Sub

    Sub New(ByVal text As String, ByVal imageIndex As Integer)
        Me.Text = text
        Me.ImageIndex = imageIndex
    End Sub

    ' The combo shows and selects its entries by this text.
    Public Overrides Function ToString() As String
        Return Text
    End Function
End Class
End Namespace
