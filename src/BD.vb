Imports System.Configuration
Imports MySql.Data.MySqlClient

Namespace GalneNia
''' <summary>
''' MySQL access for the whole program. It starts on the login database named "Login" in
''' App.config; ChangeBD moves every later call to the client database of the user.
''' Views and updates throw on errors, ConsultDelete returns 0 instead.
''' </summary>
Public Module BD

    Private strConexion As String

    Public Function getConnecionString() As String
        If strConexion Is Nothing Then
            strConexion = ConfigurationManager.ConnectionStrings("Login").ConnectionString
        End If
        Return strConexion
    End Function

    Private Function Conexion() As MySqlConnection
        Return New MySqlConnection(getConnecionString())
    End Function

    ''' <summary>
    ''' Points the connection at another database and server. The other options of the login
    ''' connection string (user variables, LOAD DATA LOCAL, dates, tiny ints, charset) are kept.
    ''' </summary>
    Public Sub ChangeBD(ByVal database As String, ByVal server As String, ByVal uid As String, ByVal pwd As String, ByVal port As String)
        Dim csb As New MySqlConnectionStringBuilder(getConnecionString())
        csb.Database = database
        csb.Server = server
        csb.UserID = uid
        csb.Password = pwd
        csb.Port = CUInt(port)
        strConexion = csb.ConnectionString
    End Sub

    Public Function getBDname() As String
        Return New MySqlConnectionStringBuilder(getConnecionString()).Database
    End Function

#Region "Views"
    Public Function ConsultView(ByVal sql As String) As DataTable
        Dim dt As New DataTable
        Using cn As MySqlConnection = Conexion()
            Using da As New MySqlDataAdapter(sql, cn)
                da.Fill(dt)
            End Using
        End Using
        Return dt
    End Function

    Public Function ConsultView(ByVal fields As String, ByVal table As String) As DataTable
        Return ConsultView("SELECT " & fields & " FROM " & table)
    End Function

    Public Function ConsultView(ByVal fields As String, ByVal table As String, ByVal where As String) As DataTable
        Return ConsultView("SELECT " & fields & " FROM " & table & " WHERE " & where)
    End Function

    ''' <summary>
    ''' WHERE is left out when where is empty.
    ''' </summary>
    Public Function ConsultView(ByVal fields As String, ByVal table As String, ByVal where As String, ByVal orderBy As String) As DataTable
        Dim sql As String = "SELECT " & fields & " FROM " & table
        If where <> "" Then sql &= " WHERE " & where
        Return ConsultView(sql & " ORDER BY " & orderBy)
    End Function

    Public Function QueryView(ByVal sql As String) As DataTable
        Return ConsultView(sql)
    End Function

    Public Function queryDataTable(ByVal sql As String) As DataTable
        Return ConsultView(sql)
    End Function

    ''' <summary>
    ''' One table per result set: NuevaTabla, NuevaTabla1, ... A statement with no result set
    ''' gives no table.
    ''' </summary>
    Public Function ConsultViewDataSet(ByVal sql As String) As DataSet
        Dim ds As New DataSet
        Using cn As MySqlConnection = Conexion()
            Using da As New MySqlDataAdapter(sql, cn)
                da.Fill(ds, "NuevaTabla")
            End Using
        End Using
        Return ds
    End Function

    Public Function QueryViewDataSet(ByVal sql As String) As DataSet
        Return ConsultViewDataSet(sql)
    End Function
#End Region

#Region "Updates"
    ''' <summary>
    ''' Runs any statement text (UPDATE, DELETE, LOAD DATA LOCAL INFILE, several statements with
    ''' user variables) and returns the rows affected.
    ''' </summary>
    Public Function ConsultUpdate(ByVal sql As String) As Integer
        Using cn As MySqlConnection = Conexion()
            cn.Open()
            Using cmd As New MySqlCommand(sql, cn)
                Return cmd.ExecuteNonQuery()
            End Using
        End Using
    End Function

    Public Function ConsultUpdate(ByVal table As String, ByVal setClause As String, ByVal where As String) As Integer
        Return ConsultUpdate("UPDATE " & table & " SET " & setClause & " WHERE " & where)
    End Function

    Public Function QueryUpdate(ByVal sql As String) As Integer
        Return ConsultUpdate(sql)
    End Function

    Public Function QueryInsert(ByVal sql As String) As Integer
        Return ConsultUpdate(sql)
    End Function

    Public Function ConsultInsert(ByVal sql As String) As Integer
        Return ConsultUpdate(sql)
    End Function

    ''' <summary>
    ''' The value list comes first: ConsultInsert("1,'a'", "TABLE (ID,Name)").
    ''' </summary>
    Public Function ConsultInsert(ByVal values As String, ByVal tableColumns As String) As Integer
        Return ConsultUpdate("INSERT INTO " & tableColumns & " VALUES (" & values & ")")
    End Function

    ''' <summary>
    ''' ConsultDelete("TABLE where ..."). Returns the rows deleted, 0 when the delete fails (for
    ''' example a row still referenced by a foreign key).
    ''' </summary>
    Public Function ConsultDelete(ByVal tableWhere As String) As Integer
        Try
            Return ConsultUpdate("DELETE FROM " & tableWhere)
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Public Function ConsultDelete(ByVal table As String, ByVal where As String) As Integer
        Return ConsultDelete(table & " WHERE " & where)
    End Function
#End Region

End Module
End Namespace
