' Stand-in for the licence-key checker the program calls as License.IsGoodKey (frmMain1.vb, verify and
' verify2). The real checker is not available, so no key can be judged: this stand-in refuses every key.
' It generates no keys and has no way around the check.
Public Class License

    ''' <summary>
    ''' Always returns False: the licence check stays in force and nothing passes it.
    ''' </summary>
    Public Function IsGoodKey(ByVal appName As String, ByVal user As String, ByVal key As String, ByVal mask As String, ByVal alphabet As String) As Boolean
        Return False
    End Function

End Class
