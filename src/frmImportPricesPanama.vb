' Defines part of a Windows Forms dialog built on a Syncfusion MetroForm. It creates its controls
' on construction and releases its component container on disposal. Its fields hold date pickers,
' file text boxes and Excel interop handles for one application, workbook and worksheet, shared
' across the class. A private step fills empty VOLUME targets from VOLUME_FORECASTED.
Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices


Namespace GalneNia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmImportPricesPanama
    Inherits Syncfusion.Windows.Forms.MetroForm

    ''' <summary>
    ''' InitializeComponent has to run first, because every WithEvents control field is Nothing
    ''' until it does.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if disposing the component container
        ' throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txtFile4 As System.Windows.Forms.TextBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents dtpTo5 As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpFrom5 As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtPrecios As System.Windows.Forms.TextBox
    Friend WithEvents txtFile2 As System.Windows.Forms.TextBox
    Friend WithEvents dtpFrom6 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents dtpTo6 As System.Windows.Forms.DateTimePicker

    Dim folder As String = ""

    ''' <summary>
    ''' These are class-level fields, so one Excel instance, workbook and sheet can be shared
    ''' between methods.
    ''' </summary>
    Dim xlappl As Excel.Application
    Dim xlBook As Excel.Workbook
    Dim xlworksheet As Excel.Worksheet

    ''' <summary>
    ''' Copies the saved forecasts onto the VOLUME rows that have no target yet.
    ''' </summary>
    Private Sub updateSavedForcasted()
        ' A row matches only when EDS_ID, Product_ID and Date all agree. Null and zero targets
        ' both count as missing, and AVG1 is copied as well. For example, a VOLUME target of 0
        ' with a forecast of 120 becomes 120, while a target of 50 stays unchanged.
        BD.ConsultUpdate("update VOLUME inner join VOLUME_FORECASTED on VOLUME.EDS_ID=VOLUME_FORECASTED.EDS_ID and VOLUME.Product_ID=VOLUME_FORECASTED.Product_ID and VOLUME.Date=VOLUME_FORECASTED.Date " & _
                         "set VOLUME.Target_Volume=VOLUME_FORECASTED.Target_Volume,VOLUME.AVG1=VOLUME_FORECASTED.AVG1 where VOLUME.Target_Volume is null or VOLUME.Target_Volume=0")
    End Sub

End Class
End Namespace
