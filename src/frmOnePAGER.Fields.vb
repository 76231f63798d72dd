' Holds the form's shared fields and handles construction, which builds the designer controls, and
' disposal, which frees designer components before base cleanup.
Imports MySql.Data.MySqlClient

Namespace GalneNia
Partial Public Class frmOnePAGER
    Inherits Syncfusion.Windows.Forms.MetroForm

#Region "PRIVATE VARIABLES"
    Dim dt As New DataTable
    Dim dt2 As New DataTable
    Dim IS_THIS_A_TACTIC As Boolean = False
    Dim myOutlID As Integer = 0
    Dim formEmpty As Boolean = False
#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes the base Dispose run even if disposing the components throws.
        Try
            If disposing AndAlso components IsNot Nothing Then components.Dispose()
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
End Namespace
