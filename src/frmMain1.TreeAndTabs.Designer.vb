Namespace GalneNia
Partial Class frmMain1
    Inherits Syncfusion.Windows.Forms.MetroForm

    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbPreviousNode As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbNextNode As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbLastNode As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbFirstNode As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents tsbCollapse As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbMAIN As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents zg1 As ZedGraph.ZedGraphControl
    Friend WithEvents chbGoal As System.Windows.Forms.CheckBox
    Friend WithEvents chbTarget As System.Windows.Forms.CheckBox
    Friend WithEvents chbVolume As System.Windows.Forms.CheckBox
    Friend WithEvents chbMargin As System.Windows.Forms.CheckBox
    Friend WithEvents chbCost As System.Windows.Forms.CheckBox
    Friend WithEvents KC5 As System.Windows.Forms.CheckBox
    Friend WithEvents KC4 As System.Windows.Forms.CheckBox
    Friend WithEvents KC3 As System.Windows.Forms.CheckBox
    Friend WithEvents KC2 As System.Windows.Forms.CheckBox
    Friend WithEvents KC1 As System.Windows.Forms.CheckBox
    Friend WithEvents Refresh_Graph As System.Windows.Forms.Button
    Friend WithEvents Tab2 As System.Windows.Forms.TabPage
    Friend WithEvents dgvModel As System.Windows.Forms.DataGridView
    Friend WithEvents Tab1 As System.Windows.Forms.TabPage
    Friend WithEvents dgvGeneral As System.Windows.Forms.DataGridView
    Friend WithEvents dgvMyInfoProducts As System.Windows.Forms.DataGridView
    Friend WithEvents dgvCompetitors As System.Windows.Forms.DataGridView
    Friend WithEvents dgvMyInfoMarge As System.Windows.Forms.DataGridView
    Friend WithEvents dgvMyInfoPrice As System.Windows.Forms.DataGridView
    Friend WithEvents dgvMyInfoVolume As System.Windows.Forms.DataGridView
    Friend WithEvents lblPrecio As System.Windows.Forms.Label
    Friend WithEvents Tab3 As System.Windows.Forms.TabPage
    Friend WithEvents cboProducts As System.Windows.Forms.ComboBox
    Friend WithEvents butDataGenerate As System.Windows.Forms.Button
    Friend WithEvents rbPrices As System.Windows.Forms.RadioButton
    Friend WithEvents rbVolumen As System.Windows.Forms.RadioButton
    Friend WithEvents dgvData As System.Windows.Forms.DataGridView
    Friend WithEvents Tab5 As System.Windows.Forms.TabPage
    Friend WithEvents dgvOpt1 As System.Windows.Forms.DataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Tab4 As System.Windows.Forms.TabPage
    Friend WithEvents AdjVolGoal As System.Windows.Forms.Button
    Friend WithEvents UpdateVolGoal As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtAvg_Volume As System.Windows.Forms.TextBox
    Friend WithEvents Tab6 As System.Windows.Forms.TabPage
    Friend WithEvents dgvPricesChanged As System.Windows.Forms.DataGridView
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents tbOptimize As System.Windows.Forms.ToolStripButton
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TabPage9 As System.Windows.Forms.TabPage
End Class
End Namespace
