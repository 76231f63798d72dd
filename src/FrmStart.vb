Namespace GalneNia
''' <summary>
''' The login. A user who reaches several models picks one of them before going on.
''' </summary>
Public Class FrmStart

    Private ctlUsu As New ctlUsers

    Private Sub butLogin_Click(sender As Object, e As EventArgs) Handles butLogin.Click
        If LogIn() > 0 Then OpenMain()
    End Sub

    ''' <summary>
    ''' Returns the user's ID once BD points at the user's client database, 0 while a model must
    ''' still be picked, and -1 for a wrong user or password.
    ''' </summary>
    Friend Function LogIn() As Integer
        Dim UserID As Integer
        If cboModel.Visible Then
            UserID = ctlUsu.autentificarModel(cboModel.SelectedValue)
        Else
            UserID = ctlUsu.autentificar(txtUser.Text, txtPassword.Text)
            If UserID = 0 Then
                cboModel.DataSource = ctlUsu.getModels
                cboModel.DisplayMember = "name"
                cboModel.ValueMember = "MODEL_ID"
                lblModel.Visible = True
                cboModel.Visible = True
                Return 0
            End If
        End If
        If UserID <= 0 Then
            MsgBox("Wrong user or password", MsgBoxStyle.Exclamation)
            Return -1
        End If
        ApplicationUserID = UserID
        ApplicationUserPassword = txtPassword.Text
        ctlUsu.getNombreUser(ApplicationUserName)
        Return UserID
    End Function

    ' The main window runs its licence check first; this form stays hidden while it is open,
    ' so the program ends when the main window closes.
    Private Sub OpenMain()
        Dim main As New frmMain1
        main.verify()
        AddHandler main.FormClosed, Sub() Me.Close()
        Me.Hide()
        main.Show()
    End Sub

    Private Sub butCancel_Click(sender As Object, e As EventArgs) Handles butCancel.Click
        Me.Close()
    End Sub
End Class
End Namespace
