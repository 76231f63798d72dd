Namespace GalneNia
''' <summary>
''' Asks for the user name and licence key and stores them where frmMain1.verify reads them.
''' </summary>
Public Class frmLicense

    Private Sub butOK_Click(sender As Object, e As EventArgs) Handles butOK.Click
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\DORVANEX_PRICE_OPTIMIZER", "Username", txtUsername.Text)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\DORVANEX_PRICE_OPTIMIZER", "Key", txtKey.Text)
    End Sub
End Class
End Namespace
