Option Strict Off

Imports MySql.Data.MySqlClient

Namespace GalneNia
Partial Public Class frmMain1
    Inherits Syncfusion.Windows.Forms.MetroForm

    Private Sub Logo_Line(ByVal KC_Brand As String, ByVal myCurve As ZedGraph.LineItem)
        Dim C1 As System.Drawing.Bitmap

        ' Look for a brand logo, if not use the pump.
        If System.IO.File.Exists(Logos_Dir & KC_Brand & ".png") Then
            ' The logo is copied into memory so the file is not kept locked.
            C1 = Load_Logo(Logos_Dir & KC_Brand & ".png")
        Else
            C1 = Load_Logo(Logos_Dir & "Pumpicon.png")
        End If
        myCurve.Symbol.Size = 8
        myCurve.Symbol.Border.IsVisible = False
        ' Clamp keeps the logo from tiling across the symbol.
        myCurve.Symbol.Fill = New ZedGraph.Fill(C1, System.Drawing.Drawing2D.WrapMode.Clamp)

    End Sub

    Private Shared Function Load_Logo(ByVal path As String) As System.Drawing.Bitmap
        Using img As System.Drawing.Image = System.Drawing.Image.FromFile(path, True)
            Return New System.Drawing.Bitmap(img)
        End Using
    End Function


End Class
End Namespace
