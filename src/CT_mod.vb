Option Compare Text
Imports GalneNia.BD
Namespace GalneNia
Module CT_mod
    ''' <summary>
    ''' Converts a crosstab query written as "TRANSFORM agg(field) ... FROM src GROUP BY g PIVOT
    ''' col;" into a MySQL SELECT that has one conditional aggregate column per distinct value of
    ''' col. When parsing fails or the aggregate is rejected, it shows a message box and returns
    ''' Nothing.
    ''' </summary>
    Function CT(ByRef inSql As String) As String


        On Error GoTo L0
        Dim outSQL As Object
        Dim tmpString, SelectFields, col_name, GroupBy, FromTable As String
        Dim tableAux As New DataTable
        ' Each piece is cut between fixed keywords. For "TRANSFORM Sum(qty) SELECT a FROM t GROUP
        ' BY a PIVOT b;" this gives tmpString "t", col_name "b", GroupBy "a", FromTable "qty" (the
        ' text in the first parentheses) and SelectFields "Sum".
        tmpString = giveBetween(inSql, "FROM", "GROUP BY")
        col_name = giveBetween(inSql, "PIVOT", ";")
        GroupBy = giveBetween(inSql, "GROUP BY", "PIVOT")
        FromTable = giveBetween(inSql, "(", ")")
        SelectFields = giveBetween(inSql, "TRANSFORM", "(")
       

        If tmpString = "" Or col_name = "" Or GroupBy = "" Or FromTable = "" Or SelectFields = "" Then
            MsgBox("Can't read TRANSFORM statement, please check", MsgBoxStyle.Exclamation, "Error")
            Exit Function
        End If

        ' Option Compare Text makes these comparisons case-insensitive, so "StDev" or "COUNT" also
        ' match.
        If SelectFields = "stdev" Or SelectFields = "var" Then
            MsgBox(SelectFields + " is not implemented in mySQL yet.", , "Sorry")
            Exit Function
        End If
        If SelectFields = "First" Or SelectFields = "last" Then
            MsgBox("We don't use " + SelectFields + " in the real world, it's just wrong.(And it's not in mySQL anyway)", , "NO!")
            Exit Function
        End If

        ' The sorted distinct pivot values fetched here become the output columns, so the column
        ' set is fixed when CT runs.
        tableAux = ConsultView("SELECT DISTINCT " + col_name + " FROM " + tmpString + " ORDER BY " + col_name + ";")

        outSQL = "SELECT " + GroupBy
        Dim row As DataRow
        For jj As Integer = 0 To tableAux.Rows.Count - 1
            row = tableAux.Rows(jj)
            ' Backslashes and single quotes are doubled so the value can sit inside the quoted
            ' literal and the alias.
            Dim colValue As String = Replace(Replace(row(0).ToString(), "\", "\\"), "'", "''")
            If SelectFields = "Count" Then

                ' Count becomes a sum of 1/0 flags. For value x this gives SUM(IF(b = 'x',1,0)) AS
                ' 'x'.
                outSQL = outSQL & ", SUM(IF(" & col_name & " = '" & colValue & "',1,0)) AS '" & colValue & "'"
            Else
                ' Other aggregates see Null for rows with another pivot value. SQL aggregates skip
                ' NULL, so Sum(qty) under 'x' totals only rows where b is 'x'.
                outSQL = outSQL & ", " & SelectFields & "(IF(" & col_name & " = '" & colValue & "'," & FromTable & ",Null)) AS '" & colValue & "'"

            End If

        Next

        outSQL = outSQL & " FROM " & tmpString & " GROUP BY " & GroupBy & " ORDER BY " & GroupBy & ";"
        tableAux = Nothing
        Return outSQL
' This is reached only through an error, because the normal path returns earlier. The function
' then returns Nothing.
L0:
        MsgBox(Err.Description)
        Exit Function
    End Function


    Private Function giveBetween(ByRef inString As String, ByRef Point1 As String, ByRef Point2 As String) As String
        On Error Resume Next
        ' x is the position just past the first Point1, and y is the first Point2 searched from
        ' the start. Both searches ignore case, so Point2 must first occur after Point1 for the
        ' slice to be meaningful.
        Dim x As Int16 = InStr(1, inString, Point1, CompareMethod.Text) + Len(Point1)
        Dim y As Int16 = InStr(1, inString, Point2, CompareMethod.Text)
        Return Trim(Mid(inString, x, y - x))

    End Function
End Module
End Namespace
