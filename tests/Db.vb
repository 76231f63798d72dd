Imports MySql.Data.MySqlClient

''' <summary>
''' Rows for the tests, written straight to the local MariaDB through the program's Login connection.
''' </summary>
Module Db
    Public Function Exec(ByVal sql As String, ParamArray values() As Object) As Integer
        Using conn As New MySqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings("Login").ConnectionString)
            conn.Open()
            Using cmd As New MySqlCommand(sql, conn)
                For i As Integer = 0 To values.Length - 1
                    cmd.Parameters.AddWithValue("@p" & i, values(i))
                Next
                Return cmd.ExecuteNonQuery()
            End Using
        End Using
    End Function

    Public Function Scalar(ByVal sql As String) As Object
        Using conn As New MySqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings("Login").ConnectionString)
            conn.Open()
            Using cmd As New MySqlCommand(sql, conn)
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>Points BD at the client database, as a login does.</summary>
    Public Sub UseClient()
        BD.ChangeBD("demo", "127.0.0.1", "root", "", Port)
    End Sub

    ''' <summary>The server's port, as the Login connection names it.</summary>
    Public Function Port() As String
        Return New MySqlConnectionStringBuilder(System.Configuration.ConfigurationManager.ConnectionStrings("Login").ConnectionString).Port.ToString
    End Function

    ''' <summary>Empties the client database's tables named.</summary>
    Public Sub Clear(ParamArray tables() As String)
        For Each t In tables
            Exec("DELETE FROM demo." & t)
        Next
    End Sub

    ''' <summary>
    ''' The code opens BaseDirectory &amp; "winter.dorvanex"; the program's BaseDirectory ends with a
    ''' separator, the test host's does not, so the placeholder is put where the code looks.
    ''' </summary>
    Public Sub PlaceWinterBook()
        Dim book = AppDomain.CurrentDomain.BaseDirectory & "winter.dorvanex"
        If Not IO.File.Exists(book) Then IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "winter.dorvanex"), book)
    End Sub
End Module
