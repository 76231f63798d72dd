' Defines a Windows Forms form that keeps per-form state in instance fields and one table shared
' by every instance; the constructor builds the controls, and Dispose releases the component
' container.
Imports MySql.Data.MySqlClient
Imports System.Windows.Forms.ComboBox
Namespace GalneNia
Partial Public Class RO_Entry
    Inherits System.Windows.Forms.Form

    Dim ds As New DataSet
    Dim NEW_RECORD As Boolean = True
    Public mycomboicon As New ComboIcon
    Dim TA_Button As New Button
    Dim New_EDS As Boolean = True
    Dim Language As String = "Spanish"
    Dim Version As Integer = 2
    Dim Delivery_Status As String = "DORVANEX"
    Dim fY_coord As Integer = 0
    Dim fX_coord As Integer = 0
    ''' <summary>
    ''' Shared, so every RO_Entry instance reads and writes this same table.
    ''' </summary>
    Private Shared dt_ROData As New DataTable

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Skips disposal when no container was ever assigned to components.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

End Class
End Namespace
