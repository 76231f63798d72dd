Imports System

Namespace GalneNia
Public Class ctlUsers


  
    Private clsUsu As New clsUSERS

    'Es para no pasar más que VALIDATE y que se ocupe en la clase de empresas
    Public Function autentificar(ByVal login As String, ByVal pass As String) As Integer
        clsUsu._Login = login
        clsUsu._Contrasena = pass
        Dim valor As Integer
        valor = clsUsu.validate
        If valor > 0 Then
            ApplicationEmpresaUser = clsUsu.empresa.ToUpper
            'Utilizo el servidor y el puerto de la aplicación
            BD.ChangeBD(clsUsu.database, clsUsu.SOURCE, clsUsu.UID, clsUsu.PWD, clsUsu.PORT)
            Return clsUsu._UserID
        ElseIf valor = 0 Then
            Return False
        Else
            Return -1
        End If

    End Function
    Public Function autentificarWithMarket(ByVal login As String, ByVal pass As String, ByVal MarketName As String) As Integer
        clsUsu._Login = login
        clsUsu._Contrasena = pass
        Dim valor As Integer

        valor = clsUsu.validateMarketName(MarketName)
        If valor > 0 Then
            ApplicationEmpresaUser = clsUsu.empresa.ToUpper
            'Utilizo el servidor y el puerto de la aplicación
            BD.ChangeBD(clsUsu.database, clsUsu.SOURCE, clsUsu.UID, clsUsu.PWD, clsUsu.PORT)
            Return clsUsu._UserID
        ElseIf valor = 0 Then
            Return False
        Else
            Return -1
        End If

    End Function

    Public Function autentificarModel(ByVal ModelID As Integer) As Integer
        Dim valor As Integer

        valor = clsUsu.validateModel(ModelID)
        If valor > 0 Then
            ApplicationEmpresaUser = clsUsu.empresa.ToUpper
            'Utilizo el servidor y el puerto de la aplicación
            BD.ChangeBD(clsUsu.database, clsUsu.SOURCE, clsUsu.UID, clsUsu.PWD, clsUsu.PORT)
            Return clsUsu._UserID
        Else
            Return False
        End If

    End Function

    Public Function getModels() As DataTable
        getModels = clsUsu.getModels()
    End Function

    Public Function getNombreUser(ByRef nombre As String) As Integer
        nombre = clsUsu._Name
        Return clsUsu._OUTL_ID
    End Function
    Public Function getLog() As DataTable
        Return clsUsu.getLog
    End Function

End Class
End Namespace
