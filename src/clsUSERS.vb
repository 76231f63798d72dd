' Checks a login against the USERS, USERS_MODEL and INFO_ tables and, on a single match, keeps the
' user's id, level, name and the connection fields of the matched INFO_ row. Callers set _Login
' and _Contrasena first; validate then either settles on one row, reports several linked models
' with 0, or fails with -1. After a 0, getModels lists the linked models, and validateModel or
' validateMarketName narrows the same query to one of them. Every credential query is limited to
' APP_ID, which the constructor fixes at 3.
Imports MySql.Data.MySqlClient
Imports System.Data
Namespace GalneNia
Public Class clsUSERS

    Private UserID, TypeUserID, APP_ID As Integer
    Private Login, Contrasena, Name As String
    Private OUTL_ID As Integer
    ''' <summary>
    ''' Filled only when a query returns exactly one row; PWD holds the DesencriptarStr result of
    ''' the PWD_ column.
    ''' </summary>
    Public database, empresa, SOURCE, UID, PWD, PORT As String

    Public Property _UserID() As Integer
        Get
            Return UserID
        End Get
        Set(ByVal Value As Integer)
            UserID = Value
        End Set
    End Property

    Public Property _Login() As String
        Get
            Return Login
        End Get
        Set(ByVal Value As String)
            Login = Value
        End Set
    End Property


    Public Property _Contrasena() As String
        Get
            Return Contrasena
        End Get
        Set(ByVal Value As String)
            Contrasena = Value
        End Set
    End Property


    Public Property _TypeUserID() As Integer
        Get
            Return TypeUserID
        End Get
        Set(ByVal Value As Integer)
            TypeUserID = Value
        End Set
    End Property

    Public Property _OUTL_ID() As Integer
        Get
            Return OUTL_ID
        End Get
        Set(ByVal Value As Integer)
            OUTL_ID = Value
        End Set
    End Property


    Public Property _Name() As String
        Get
            Return Name
        End Get
        Set(ByVal Value As String)
            Name = Value
        End Set
    End Property

    ''' <summary>
    ''' OUTL_ID is left at its default of 0.
    ''' </summary>
    Public Sub New()
        APP_ID = 3
        UserID = 0
        Login = ""
        Contrasena = ""
        TypeUserID = 0
        Name = ""
    End Sub

    ''' <summary>
    ''' Escapes text for a single-quoted SQL literal: backslashes are doubled, then each quote, so
    ''' it's becomes it''s. Nothing is returned as is, and the &amp; operator then joins it as an
    ''' empty string.
    ''' </summary>
    Private Function SqlText(ByVal value As String) As String
        If value Is Nothing Then
            Return value
        End If
        Return value.Replace("\", "\\").Replace("'", "''")
    End Function

    ''' <summary>
    ''' Returns UserID for exactly one row, 0 for several rows (only Name and empresa are then set),
    ''' and -1 for no row or any exception. Column 3 is the literal 0, so OUTL_ID ends as 0, and
    ''' timebomb at index 10 is selected but not read.
    ''' </summary>
    Function validate() As Integer
        Try
            Dim dt As New DataTable
            ' Contrasena goes through EncriptarStr before the comparison, so user_password is
            ' matched against that result rather than the typed text.
            dt = BD.ConsultView("select USERS_id,user_level,user_name,0 as OUTL_ID," &
                                "empresa,Name_, SOURCE_, UID_,PWD_, PORT_, timebomb" &
                                " from USERS inner join USERS_MODEL on USERS.USERS_ID=USERS_MODEL.USER_ID" &
                                " inner join INFO_ on USERS_MODEL.MODEL_ID=INFO_.ID_ " &
                                " where APP_ID= " & APP_ID & " and User_Login = '" & SqlText(Login) & "' and user_password = '" & EncriptarStr(Contrasena) & "'")

            If dt.Rows.Count = 1 Then ' user OK
                ' Columns are read by position, so the order of the select list must not change; a
                ' DBNull in any of them fails the implicit conversion and lands in the Catch.
                UserID = dt.Rows(0)(0)
                TypeUserID = dt.Rows(0)(1)
                Name = dt.Rows(0)(2)
                OUTL_ID = dt.Rows(0)(3)
                empresa = dt.Rows(0)(4)
                database = dt.Rows(0)(5)
                SOURCE = dt.Rows(0)(6)
                UID = dt.Rows(0)(7)
                PWD = DesencriptarStr(dt.Rows(0)(8))
                PORT = dt.Rows(0)(9)
                Return UserID
            ElseIf dt.Rows.Count > 1 Then ' user ok pero hay varios markets asociados
                Name = dt.Rows(0)(2)
                empresa = dt.Rows(0)(4)
                Return 0
            Else
                Return -1
            End If

        Catch ex As Exception
            Return -1
        End Try
    End Function
    ''' <summary>
    ''' Picks one model by INFO_.Name_ when validate returned 0; returns 0 for no match, several
    ''' matches or an exception.
    ''' </summary>
    Function validateMarketName(ByVal MarketName1 As String) As Integer
        Try
            Dim dt As New DataTable
            ' Same filters as validate plus INFO_.Name_, so one market name picks a single row out
            ' of the several that validate found.
            dt = BD.ConsultView("select USERS_id,user_level,user_name,0 as OUTL_ID,empresa,Name_, SOURCE_, UID_,PWD_, PORT_" &
                                " from USERS inner join USERS_MODEL on USERS.USERS_ID=USERS_MODEL.USER_ID" &
                                " inner join INFO_ on USERS_MODEL.MODEL_ID=INFO_.ID_ " &
                                " where APP_ID= " & APP_ID & " and User_Login = '" & SqlText(Login) & "' and user_password = '" & EncriptarStr(Contrasena) & "' and INFO_.Name_='" & SqlText(MarketName1) & "'")

            If dt.Rows.Count = 1 Then ' user OK
                UserID = dt.Rows(0)(0)
                TypeUserID = dt.Rows(0)(1)
                Name = dt.Rows(0)(2)
                OUTL_ID = dt.Rows(0)(3)
                empresa = dt.Rows(0)(4)
                database = dt.Rows(0)(5)
                SOURCE = dt.Rows(0)(6)
                UID = dt.Rows(0)(7)
                PWD = DesencriptarStr(dt.Rows(0)(8))
                PORT = dt.Rows(0)(9)
                Return UserID
            Else
                Return 0
            End If

        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Like validateMarketName but picks the model by USERS_MODEL.MODEL_ID, the id getModels
    ''' returns; 0 covers no match, several matches and exceptions alike.
    ''' </summary>
    Function validateModel(ByVal ModelID As Integer) As Integer
        Try
            Dim dt As New DataTable
            dt = BD.ConsultView("select USERS_id,user_level,user_name,0 as OUTL_ID," &
                                "empresa,Name_, SOURCE_, UID_,PWD_, PORT_,timebomb" &
                                " from USERS inner join USERS_MODEL on USERS.USERS_ID=USERS_MODEL.USER_ID" &
                                " inner join INFO_ on USERS_MODEL.MODEL_ID=INFO_.ID_ " &
                                " where APP_ID= " & APP_ID & " and User_Login = '" & SqlText(Login) & "' and user_password = '" & EncriptarStr(Contrasena) & "' and USERS_MODEL.MODEL_ID=" & ModelID)
            If dt.Rows.Count = 1 Then
                UserID = dt.Rows(0)(0)
                TypeUserID = dt.Rows(0)(1)
                Name = dt.Rows(0)(2)
                OUTL_ID = dt.Rows(0)(3)
                empresa = dt.Rows(0)(4)
                database = dt.Rows(0)(5)
                SOURCE = dt.Rows(0)(6)
                UID = dt.Rows(0)(7)
                PWD = DesencriptarStr(dt.Rows(0)(8))
                PORT = dt.Rows(0)(9)
                Return UserID
            Else
                Return 0
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Lists each model these credentials reach, as MODEL_ID plus name_Display renamed to name and
    ''' sorted by it; the ids feed validateModel.
    ''' </summary>
    Function getModels() As DataTable
        Return BD.ConsultView("select MODEL_ID,name_Display as name" &
                              " from USERS inner join USERS_MODEL on USERS.USERS_ID=USERS_MODEL.USER_ID" &
                              " inner join INFO_ on USERS_MODEL.MODEL_ID=INFO_.ID_" &
                              " where APP_ID= " & APP_ID & " and User_Login = '" & SqlText(Login) & "' and user_password = '" & EncriptarStr(Contrasena) & "' order by name")
    End Function
    ''' <summary>
    ''' Unlike the other queries, this one has no APP_ID or credential filter and returns every
    ''' user.
    ''' </summary>
    Function getLog() As DataTable
        Return BD.ConsultView("select user_name,OUTL_ID,user_last_save, user_email" &
                               " from USERS order by user_name")
    End Function

End Class
End Namespace
