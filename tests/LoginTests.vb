''' <summary>
''' Checks login against a freshly seeded login database. AddUser leaves one client connection row
''' and one user with a linked model. Each test then types a user and password into the start form
''' and calls LogIn. The right pair must return the user's ID and move the session onto the client
''' database; a wrong one must return -1 and keep the login database.
''' </summary>
Public Class LoginTests

    Private Sub AddUser()
        ' Emptied in reverse of the insert order below.
        Db.Exec("DELETE FROM pricing_login.USERS_MODEL")
        Db.Exec("DELETE FROM pricing_login.USERS")
        Db.Exec("DELETE FROM pricing_login.INFO_")
        Db.Exec("INSERT INTO pricing_login.INFO_ (ID_, Name_, name_Display, SOURCE_, UID_, PWD_, PORT_) VALUES (1, 'demo', 'Demo', '127.0.0.1', 'root', @p0, @p1)", FuncionEncriptacion.EncriptarStr(""), Db.Port)
        Db.Exec("INSERT INTO pricing_login.USERS (USERS_ID, User_Login, user_password, user_level, user_name, empresa, APP_ID) VALUES (7, 'ana', @p0, 1, 'Ana', 'Dorvanex', 3)", FuncionEncriptacion.EncriptarStr("secret"))
        Db.Exec("INSERT INTO pricing_login.USERS_MODEL (USER_ID, MODEL_ID) VALUES (7, 1)")
        BD.ChangeBD("pricing_login", "127.0.0.1", "root", "", Db.Port)
    End Sub

    <Fact>
    Public Sub LoginSwitchesToTheClientDatabase()
        AddUser()
        Using f As New FrmStart
            f.txtUser.Text = "ana"
            f.txtPassword.Text = "secret"
            Assert.Equal(7, f.LogIn())
        End Using
        Assert.Equal("demo", BD.getBDname)
        ' Stored in mixed case, but expected upper-cased.
        Assert.Equal("DORVANEX", ApplicationEmpresaUser)
        Assert.Equal("Ana", ApplicationUserName)
    End Sub

    <Fact>
    Public Sub WrongPasswordIsRefused()
        AddUser()
        Using f As New FrmStart, d As New Dialogs
            f.txtUser.Text = "ana"
            f.txtPassword.Text = "wrong"
            Assert.Equal(-1, f.LogIn())
            Assert.Equal({"Wrong user or password"}, d.Shown)
        End Using
        Assert.Equal("pricing_login", BD.getBDname)
    End Sub
End Class
