' Gives a Syncfusion MetroForm a fixed olive-and-dark-blue border and caption style, and adds a
' logo image to the caption bar. The logo is loaded from a file under Logos_Dir.
Namespace GalneNia
Module DORVANEX_SKIN

    Public Sub DORVANEX_background(ByVal frm As Syncfusion.Windows.Forms.MetroForm, ByVal frm_Image As String)
        With frm
            .BorderThickness = 4
            .BorderColor = Color.Olive
            .MetroColor = Color.FromArgb(5, 0, 63)
            .CaptionBarColor = Color.FromArgb(5, 0, 63)
            .CaptionForeColor = Color.Olive
            .CaptionFont = New Font("Microsoft Arial", 10, FontStyle.Bold)
            .CaptionAlign = HorizontalAlignment.Center
            .CaptionVerticalAlignment = Syncfusion.Windows.Forms.VerticalAlignment.Middle
            .CaptionButtonColor = Color.Olive
            Dim captionImage1 As Syncfusion.Windows.Forms.CaptionImage = New Syncfusion.Windows.Forms.CaptionImage()
            captionImage1.BackColor = Color.Transparent
            .CaptionButtonHoverColor = Color.White
            ' Image.FromFile throws if the logo file is missing or unreadable. TryCast yields
            ' Nothing for an image that is not a Bitmap.
            Dim bg As Bitmap = TryCast(Image.FromFile(Logos_Dir & "DORVANEXLogo.jpg"), Bitmap)
            captionImage1.Image = bg
            captionImage1.Location = New System.Drawing.Point(0, 0)
            captionImage1.Name = "CaptionImage1"
            captionImage1.Size = New System.Drawing.Size(40, 30)
            ' Each call adds another caption image, so styling the same form twice shows the logo
            ' twice.
            .CaptionImages.Add(captionImage1)
        End With

    End Sub


End Module
End Namespace
