' Shows the layer name box and the create-layer button on the form's toolbar only while the layer
' checkbox is ticked.
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Imports GMap.NET.WindowsForms.ToolTips

Imports GMap.NET.Projections
Imports GMap.NET.ObjectModel
Imports GMap.NET.Internals
Imports GMap.NET.WindowsForms.Markers
Imports System.Data.SqlClient

Namespace GalneNia
Partial Public Class Frm_NewQuery
    Inherits Syncfusion.Windows.Forms.MetroForm

    ''' <summary>
    ''' Both controls copy the checkbox state on every change, so unticking hides them again.
    ''' </summary>
    Private Sub TS_CkBX_Layer_CheckedChanged(sender As Object, e As EventArgs) Handles TS_CkBX_Layer.CheckedChanged
        TS_TXT_LAYER_NAME.Visible = TS_CkBX_Layer.Checked
        TS_BTN_CREATE_LAYER.Visible = TS_CkBX_Layer.Checked
    End Sub

End Class
End Namespace
