Namespace GalneNia
Partial Class frmMain1
    Inherits Syncfusion.Windows.Forms.MetroForm

    Friend WithEvents chbVsSOProyeccion As System.Windows.Forms.CheckBox
    Friend WithEvents dgvOptimizeRules As System.Windows.Forms.DataGridView
    Friend WithEvents chbEnableGraph2 As System.Windows.Forms.CheckBox
    Friend WithEvents chbEnableGraph1 As System.Windows.Forms.CheckBox
    Friend WithEvents chbVsOSMensual As System.Windows.Forms.CheckBox
    Friend WithEvents dgvMyInfoRevenue As System.Windows.Forms.DataGridView
    Friend WithEvents lblRevenue As System.Windows.Forms.Label
    Friend WithEvents chbOptTableAll As System.Windows.Forms.CheckBox
    Friend WithEvents rbOptVolumen As System.Windows.Forms.RadioButton
    Friend WithEvents rbOptMargin As System.Windows.Forms.RadioButton
    Friend WithEvents lblStationName As System.Windows.Forms.Label
    Friend WithEvents TabPage8 As System.Windows.Forms.TabPage
    Friend WithEvents dgvOptSub As System.Windows.Forms.DataGridView
    Friend WithEvents ButOPTGeneral As System.Windows.Forms.Button
    Friend WithEvents cmsBatchOPT As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiBatchDetalle As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents butAlarm As System.Windows.Forms.Button
    Friend WithEvents tbEmail As System.Windows.Forms.Button
    Friend WithEvents tbAlarm2 As System.Windows.Forms.Button
    Friend WithEvents fromDTP As System.Windows.Forms.DateTimePicker
    Friend WithEvents ToDTP As System.Windows.Forms.DateTimePicker
    Friend WithEvents DisplayToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Prod_Menu As System.Windows.Forms.MenuStrip
    Friend WithEvents menuProduction As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CalcElastToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DayRollinAVGToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UpdateVolOIbjToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KEYCcmpAfterElastToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents butAddModel As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents VolumeImpactToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FillPriceGapsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PriceImpactToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents WinterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TS_CKBX_Legend As Syncfusion.Windows.Forms.Tools.ToolStripCheckBox
    Friend WithEvents ImportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabPage10 As System.Windows.Forms.TabPage
    Friend WithEvents dgvOpt4 As System.Windows.Forms.DataGridView
    Friend WithEvents butSaveBatchOpt As System.Windows.Forms.Button
    Friend WithEvents chbAllPricesFull As System.Windows.Forms.CheckBox
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents butImportData As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents butUpdateVolOBJ As System.Windows.Forms.Button
    Friend WithEvents butCalcElasticity As System.Windows.Forms.Button
    Public WithEvents GridGroupingControl2 As Syncfusion.Windows.Forms.Grid.Grouping.GridGroupingControl

End Class
End Namespace
