Option Strict Off

Imports MySql.Data.MySqlClient

Namespace GalneNia
Partial Public Class frmMain1
    Inherits Syncfusion.Windows.Forms.MetroForm

    Private Sub Logo_Line(ByVal KC_Brand As String, ByVal myCurve As ZedGraph.LineItem)
        Dim C1 As System.Drawing.Bitmap

        ' Look for a brand logo, if not use the pump.
        If System.IO.File.Exists(Logos_Dir & KC_Brand & ".png") Then
            ' FromFile returns an Image that Option Strict Off narrows to Bitmap; the file stays
            ' locked while the image exists.
            C1 = Bitmap.FromFile(Logos_Dir & KC_Brand & ".png", True)
        Else
            C1 = Bitmap.FromFile(Logos_Dir & "Pumpicon.png", True)
        End If
        myCurve.Symbol.Size = 8
        myCurve.Symbol.Border.IsVisible = False
        ' Clamp keeps the logo from tiling across the symbol.
        myCurve.Symbol.Fill = New ZedGraph.Fill(C1, System.Drawing.Drawing2D.WrapMode.Clamp)

    End Sub


End Class
End Namespace
