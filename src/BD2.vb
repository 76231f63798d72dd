Imports System.Data.OleDb

Namespace GalneNia
''' <summary>
''' Access to the local Access file Pricing.mdb (current directory) through Jet, used by the
''' price and volume imports. A class with Shared members, not a Module, so that unqualified
''' calls in files that import GalneNia.BD stay bound to BD.
''' Views and updates throw on errors, ConsultDelete returns 0 instead.
''' </summary>
Public NotInheritable Class BD2

    Private Const strConexion As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=Pricing.mdb"

    Private Sub New()
    End Sub

    Public Shared Function ConsultView(ByVal sql As String) As DataTable
        Dim dt As New DataTable
        Using cn As New OleDbConnection(strConexion)
            Using da As New OleDbDataAdapter(sql, cn)
                da.Fill(dt)
            End Using
        End Using
        Return dt
    End Function

    Public Shared Function ConsultUpdate(ByVal sql As String) As Integer
        Dim rows As Integer
        Return ConsultUpdate(sql, rows)
    End Function

    ''' <summary>
    ''' rows receives the number of rows affected, which is also returned.
    ''' </summary>
    Public Shared Function ConsultUpdate(ByVal sql As String, ByRef rows As Integer) As Integer
        Using cn As New OleDbConnection(strConexion)
            cn.Open()
            Using cmd As New OleDbCommand(sql, cn)
                rows = cmd.ExecuteNonQuery()
            End Using
        End Using
        Return rows
    End Function

    Public Shared Function ConsultUpdate(ByVal table As String, ByVal setClause As String, ByVal where As String, ByRef rows As Integer) As Integer
        Return ConsultUpdate("UPDATE " & table & " SET " & setClause & " WHERE " & where, rows)
    End Function

    Public Shared Function ConsultInsert(ByVal sql As String) As Integer
        Return ConsultUpdate(sql)
    End Function

    ''' <summary>
    ''' The value list comes first: ConsultInsert("1,'a'", "TABLE(ID,Name)").
    ''' </summary>
    Public Shared Function ConsultInsert(ByVal values As String, ByVal tableColumns As String) As Integer
        Return ConsultUpdate("INSERT INTO " & tableColumns & " VALUES (" & values & ")")
    End Function

    ''' <summary>
    ''' ConsultDelete("TABLE where ..."). Returns the rows deleted, 0 when the delete fails.
    ''' </summary>
    Public Shared Function ConsultDelete(ByVal tableWhere As String) As Integer
        Try
            Return ConsultUpdate("DELETE FROM " & tableWhere)
        Catch ex As Exception
            Return 0
        End Try
    End Function

End Class
End Namespace
