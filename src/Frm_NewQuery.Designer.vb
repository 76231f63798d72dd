Namespace GalneNia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_NewQuery
    Inherits Syncfusion.Windows.Forms.MetroForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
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

    Friend WithEvents SplitContainerAdv1 As Syncfusion.Windows.Forms.Tools.SplitContainerAdv
    Friend WithEvents SplitContainerAdv2 As Syncfusion.Windows.Forms.Tools.SplitContainerAdv
    Friend WithEvents SplitContainerAdv3 As Syncfusion.Windows.Forms.Tools.SplitContainerAdv
    Friend WithEvents SplitContainerAdv4 As Syncfusion.Windows.Forms.Tools.SplitContainerAdv
    Friend WithEvents Select_str_RT As System.Windows.Forms.RichTextBox
    Friend WithEvents Label_Select As System.Windows.Forms.Label
    Friend WithEvents FROM_STR_RT As System.Windows.Forms.RichTextBox
    Friend WithEvents Where_str As System.Windows.Forms.TextBox
    Friend WithEvents having_Str As System.Windows.Forms.TextBox
    Friend WithEvents Orderby_str As System.Windows.Forms.TextBox
    Friend WithEvents SET_VAR_TXT As System.Windows.Forms.TextBox
    Friend WithEvents Label_Having As System.Windows.Forms.Label
    Friend WithEvents Label_OrderBy As System.Windows.Forms.Label
    Friend WithEvents ToolStripEx_Top As Syncfusion.Windows.Forms.Tools.ToolStripEx
    Friend WithEvents TS_btn_Collapse As System.Windows.Forms.ToolStripButton
    Friend WithEvents TS_DDButton1 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents TS_mnu_load As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TS_Mnu_Save As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TS_Mnu_SAVE_AS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripEx_Bottom As Syncfusion.Windows.Forms.Tools.ToolStripEx
    Friend WithEvents TS_CKBX_GEO As Syncfusion.Windows.Forms.Tools.ToolStripCheckBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Groupby_str As System.Windows.Forms.TextBox
    Friend WithEvents Label_GroupBy As System.Windows.Forms.Label
    Friend WithEvents MiMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CM_ROUTING As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TS_mnu_Route As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DMD_MENU As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GetCoordinatesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuStrip_GeoCode As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CenterMapToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PlotToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents TS_Mnu_Clear As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TS_Mnu_SyntaxT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TS_DDB_Map_Actions As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents CirclesToSelectionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CreateLayerToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TS_btn_Font As System.Windows.Forms.ToolStripButton
    Friend WithEvents CreateAreaToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TS_MNU_MAP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip4 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TS_btn_Run_Query As System.Windows.Forms.ToolStripButton
    Friend WithEvents TS_MNU_Item_FindAddress As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TS_MENU_HIGHWAY As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TS_MENUItem_SAVE_TABLE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TS_btn_CollapseGrid As System.Windows.Forms.ToolStripButton
    Friend WithEvents TS_ProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents Label_Where As System.Windows.Forms.Label
    Friend WithEvents TS_CBO_SITES As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents TS_StatusLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TS_btn_copytoClipboard As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents MapaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FotoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DatosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PlotToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PhotoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StreetViewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TS_CKBX_PROD As Syncfusion.Windows.Forms.Tools.ToolStripCheckBox
    Friend WithEvents RouteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PlotToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TS_btn_leaflet As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label_From As System.Windows.Forms.Label
    Friend WithEvents Label_setvars As System.Windows.Forms.Label
    Friend WithEvents NewSiteSearchToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectedItems As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents TS_CkBX_Layer As Syncfusion.Windows.Forms.Tools.ToolStripCheckBox
    Friend WithEvents TS_TXT_LAYER_NAME As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TS_BTN_CREATE_LAYER As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator

End Class
End Namespace
