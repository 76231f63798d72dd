Namespace GalneNia
Partial Class frmMain1
    Inherits Syncfusion.Windows.Forms.MetroForm

    Friend WithEvents dgvDataEnter As System.Windows.Forms.DataGridView
    Friend WithEvents ToolStrip5 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip6 As System.Windows.Forms.ToolStrip
    Friend WithEvents tbOpt As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbReCalc As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton6 As System.Windows.Forms.ToolStripButton
    Friend WithEvents lblMargen As System.Windows.Forms.Label
    Friend WithEvents lblVolumen As System.Windows.Forms.Label
    Friend WithEvents KC9 As System.Windows.Forms.CheckBox
    Friend WithEvents KC8 As System.Windows.Forms.CheckBox
    Friend WithEvents KC7 As System.Windows.Forms.CheckBox
    Friend WithEvents KC6 As System.Windows.Forms.CheckBox
    Friend WithEvents dgvModelBenchmark As System.Windows.Forms.DataGridView
    Friend WithEvents tbSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents cboReportYear As System.Windows.Forms.ComboBox
    Friend WithEvents cboReportMonth As System.Windows.Forms.ComboBox
    Friend WithEvents butDataSave As System.Windows.Forms.Button
    Friend WithEvents butDataEdit As System.Windows.Forms.Button
    Friend WithEvents rbTotalMargin As System.Windows.Forms.RadioButton
    Friend WithEvents rbReportUnitMargin As System.Windows.Forms.RadioButton
    Friend WithEvents dgvReport As System.Windows.Forms.DataGridView
    Friend WithEvents tsbCheckBox As System.Windows.Forms.ToolStripButton
    Friend WithEvents menuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmbGraficar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmbGrafi As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsSubmercado As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmSubmercadoGraficar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmSubmercadoOptimizar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmSubmercadoExport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents dgvMonthlyMargin As System.Windows.Forms.DataGridView
    Friend WithEvents cboMonthlyMarginYear As System.Windows.Forms.ComboBox
    Friend WithEvents cboMonthlyMarginMonth As System.Windows.Forms.ComboBox
    Friend WithEvents butMontlyMargin As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents rbMonthlyCumplimientos As System.Windows.Forms.RadioButton
    Friend WithEvents rbMonthlyMargin As System.Windows.Forms.RadioButton
    Friend WithEvents rbMonthlyVolumen As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents zcgVolumenObjetivo As ZedGraph.ZedGraphControl
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents butUpdateModelVolOBJ As Button
    Friend WithEvents dgvOpt3 As DataGridView
    Friend WithEvents dgvOpt2 As DataGridView
    Friend WithEvents chb7dayRollingAVG As CheckBox
    Friend WithEvents chbSO As CheckBox
    Friend WithEvents TabPage3 As TabPage
    Friend WithEvents butZeroAxes As Button
    Friend WithEvents dgvVsSO As DataGridView
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage4 As TabPage
    Friend WithEvents TabPage5 As TabPage
    Friend WithEvents TabPage7 As TabPage
End Class
End Namespace
