Namespace GalneNia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain1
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain1))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim CaptionImage1 As Syncfusion.Windows.Forms.CaptionImage = New Syncfusion.Windows.Forms.CaptionImage()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.butSearch = New System.Windows.Forms.Button()
        Me.SearchTextBox1 = New System.Windows.Forms.TextBox()
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.lblStationName = New System.Windows.Forms.Label()
        Me.tsbMAIN = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusStrip2 = New System.Windows.Forms.StatusStrip()
        Me.tslErroresMain = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tslErrores1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tslErrores2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tslErrores3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsErrors5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsErrors4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.chbAllPricesFull = New System.Windows.Forms.CheckBox()
        Me.chbEnableGraph2 = New System.Windows.Forms.CheckBox()
        Me.chbEnableGraph1 = New System.Windows.Forms.CheckBox()
        Me.zg1 = New ZedGraph.ZedGraphControl()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.chb7dayRollingAVG = New System.Windows.Forms.CheckBox()
        Me.chbGoal = New System.Windows.Forms.CheckBox()
        Me.chbTarget = New System.Windows.Forms.CheckBox()
        Me.chbVolume = New System.Windows.Forms.CheckBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.chbSO = New System.Windows.Forms.CheckBox()
        Me.KC9 = New System.Windows.Forms.CheckBox()
        Me.KC8 = New System.Windows.Forms.CheckBox()
        Me.KC7 = New System.Windows.Forms.CheckBox()
        Me.KC6 = New System.Windows.Forms.CheckBox()
        Me.chbMargin = New System.Windows.Forms.CheckBox()
        Me.chbCost = New System.Windows.Forms.CheckBox()
        Me.KC5 = New System.Windows.Forms.CheckBox()
        Me.KC4 = New System.Windows.Forms.CheckBox()
        Me.KC3 = New System.Windows.Forms.CheckBox()
        Me.KC2 = New System.Windows.Forms.CheckBox()
        Me.KC1 = New System.Windows.Forms.CheckBox()
        Me.Refresh_Graph = New System.Windows.Forms.Button()
        Me.Tab1 = New System.Windows.Forms.TabPage()
        Me.lblRevenue = New System.Windows.Forms.Label()
        Me.lblMargen = New System.Windows.Forms.Label()
        Me.lblVolumen = New System.Windows.Forms.Label()
        Me.lblPrecio = New System.Windows.Forms.Label()
        Me.rbOptVolumen = New System.Windows.Forms.RadioButton()
        Me.rbOptMargin = New System.Windows.Forms.RadioButton()
        Me.dgvMyInfoRevenue = New System.Windows.Forms.DataGridView()
        Me.dgvOptimizeRules = New System.Windows.Forms.DataGridView()
        Me.dgvMyInfoMarge = New System.Windows.Forms.DataGridView()
        Me.dgvMyInfoVolume = New System.Windows.Forms.DataGridView()
        Me.ToolStrip6 = New System.Windows.Forms.ToolStrip()
        Me.tbOpt = New System.Windows.Forms.ToolStripButton()
        Me.tbReCalc = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton6 = New System.Windows.Forms.ToolStripButton()
        Me.dgvMyInfoProducts = New System.Windows.Forms.DataGridView()
        Me.dgvCompetitors = New System.Windows.Forms.DataGridView()
        Me.dgvMyInfoPrice = New System.Windows.Forms.DataGridView()
        Me.dgvGeneral = New System.Windows.Forms.DataGridView()
        Me.Tab5 = New System.Windows.Forms.TabPage()
        Me.chbOptTableAll = New System.Windows.Forms.CheckBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.dgvOpt1 = New System.Windows.Forms.DataGridView()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.dgvOpt2 = New System.Windows.Forms.DataGridView()
        Me.TabPage7 = New System.Windows.Forms.TabPage()
        Me.dgvOpt3 = New System.Windows.Forms.DataGridView()
        Me.TabPage10 = New System.Windows.Forms.TabPage()
        Me.dgvOpt4 = New System.Windows.Forms.DataGridView()
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.tbOptimize = New System.Windows.Forms.ToolStripButton()
        Me.TabPage8 = New System.Windows.Forms.TabPage()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.btn_Generate_Excel = New System.Windows.Forms.Button()
        Me.GridGroupingControl2 = New Syncfusion.Windows.Forms.Grid.Grouping.GridGroupingControl()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.butSaveBatchOpt = New System.Windows.Forms.Button()
        Me.dgvOptSub = New System.Windows.Forms.DataGridView()
        Me.ButOPTGeneral = New System.Windows.Forms.Button()
        Me.Tab2 = New System.Windows.Forms.TabPage()
        Me.butCalcElasticity = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.butAddModel = New System.Windows.Forms.Button()
        Me.dgvModelBenchmark = New System.Windows.Forms.DataGridView()
        Me.ToolStrip5 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.tbSave = New System.Windows.Forms.ToolStripButton()
        Me.dgvModel = New System.Windows.Forms.DataGridView()
        Me.Tab3 = New System.Windows.Forms.TabPage()
        Me.butDataSave = New System.Windows.Forms.Button()
        Me.butDataEdit = New System.Windows.Forms.Button()
        Me.rbPrices = New System.Windows.Forms.RadioButton()
        Me.rbVolumen = New System.Windows.Forms.RadioButton()
        Me.dgvData = New System.Windows.Forms.DataGridView()
        Me.butDataGenerate = New System.Windows.Forms.Button()
        Me.Tab4 = New System.Windows.Forms.TabPage()
        Me.butUpdateVolOBJ = New System.Windows.Forms.Button()
        Me.butUpdateModelVolOBJ = New System.Windows.Forms.Button()
        Me.zcgVolumenObjetivo = New ZedGraph.ZedGraphControl()
        Me.UpdateVolGoal = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtAvg_Volume = New System.Windows.Forms.TextBox()
        Me.AdjVolGoal = New System.Windows.Forms.Button()
        Me.Tab6 = New System.Windows.Forms.TabPage()
        Me.butCopyClipboard = New System.Windows.Forms.Button()
        Me.butBrands = New System.Windows.Forms.Button()
        Me.CheckedListBox1 = New System.Windows.Forms.CheckedListBox()
        Me.dgvPricesChanged = New System.Windows.Forms.DataGridView()
        Me.butAlarm = New System.Windows.Forms.Button()
        Me.TabPage9 = New System.Windows.Forms.TabPage()
        Me.dgvDataEnter = New System.Windows.Forms.DataGridView()
        Me.tbEmail = New System.Windows.Forms.Button()
        Me.tbAlarm2 = New System.Windows.Forms.Button()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rbTotalMargin = New System.Windows.Forms.RadioButton()
        Me.rbReportUnitMargin = New System.Windows.Forms.RadioButton()
        Me.dgvReport = New System.Windows.Forms.DataGridView()
        Me.cboReportYear = New System.Windows.Forms.ComboBox()
        Me.cboReportMonth = New System.Windows.Forms.ComboBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.rbMonthlyCumplimientos = New System.Windows.Forms.RadioButton()
        Me.rbMonthlyMargin = New System.Windows.Forms.RadioButton()
        Me.rbMonthlyVolumen = New System.Windows.Forms.RadioButton()
        Me.dgvMonthlyMargin = New System.Windows.Forms.DataGridView()
        Me.cboMonthlyMarginYear = New System.Windows.Forms.ComboBox()
        Me.cboMonthlyMarginMonth = New System.Windows.Forms.ComboBox()
        Me.butMontlyMargin = New System.Windows.Forms.Button()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.chbVsOSMensual = New System.Windows.Forms.CheckBox()
        Me.chbVsSOProyeccion = New System.Windows.Forms.CheckBox()
        Me.dgvVsSO = New System.Windows.Forms.DataGridView()
        Me.butZeroAxes = New System.Windows.Forms.Button()
        Me.butImportData = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsbCollapse = New System.Windows.Forms.ToolStripButton()
        Me.tsbRefreshTree = New System.Windows.Forms.ToolStripButton()
        Me.tsbCheckBox = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbFirstNode = New System.Windows.Forms.ToolStripButton()
        Me.tsbPreviousNode = New System.Windows.Forms.ToolStripButton()
        Me.tsbNextNode = New System.Windows.Forms.ToolStripButton()
        Me.tsbLastNode = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.TS_CKBX_Legend = New Syncfusion.Windows.Forms.Tools.ToolStripCheckBox()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cboProducts = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.menuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DisplayToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmbGraficar = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmbGrafi = New System.Windows.Forms.ToolStripMenuItem()
        Me.VolumeImpactToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PriceImpactToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChangeFolderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ComplianceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsSubmercado = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmSubmercadoGraficar = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmSubmercadoOptimizar = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmSubmercadoExport = New System.Windows.Forms.ToolStripMenuItem()
        Me.SummaryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PriceComplianceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.cmsBatchOPT = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiBatchDetalle = New System.Windows.Forms.ToolStripMenuItem()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.fromDTP = New System.Windows.Forms.DateTimePicker()
        Me.ToDTP = New System.Windows.Forms.DateTimePicker()
        Me.Prod_Menu = New System.Windows.Forms.MenuStrip()
        Me.menuProduction = New System.Windows.Forms.ToolStripMenuItem()
        Me.CalcElastToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DayRollinAVGToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UpdateVolOIbjToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KEYCcmpAfterElastToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FillPriceGapsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WinterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AutomaticRulesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.lblNewPrices = New System.Windows.Forms.Label()
        Me.TimerPrices = New System.Windows.Forms.Timer(Me.components)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.tsbMAIN.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.StatusStrip2.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Tab1.SuspendLayout()
        CType(Me.dgvMyInfoRevenue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvOptimizeRules, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvMyInfoMarge, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvMyInfoVolume, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip6.SuspendLayout()
        CType(Me.dgvMyInfoProducts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvCompetitors, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvMyInfoPrice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvGeneral, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Tab5.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        CType(Me.dgvOpt1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage5.SuspendLayout()
        CType(Me.dgvOpt2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage7.SuspendLayout()
        CType(Me.dgvOpt3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage10.SuspendLayout()
        CType(Me.dgvOpt4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip2.SuspendLayout()
        Me.TabPage8.SuspendLayout()
        CType(Me.GridGroupingControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvOptSub, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Tab2.SuspendLayout()
        CType(Me.dgvModelBenchmark, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip5.SuspendLayout()
        CType(Me.dgvModel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Tab3.SuspendLayout()
        CType(Me.dgvData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Tab4.SuspendLayout()
        Me.Tab6.SuspendLayout()
        CType(Me.dgvPricesChanged, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage9.SuspendLayout()
        CType(Me.dgvDataEnter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage6.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.dgvReport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.dgvMonthlyMargin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        CType(Me.dgvVsSO, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.menuStrip.SuspendLayout()
        Me.cmsSubmercado.SuspendLayout()
        Me.cmsBatchOPT.SuspendLayout()
        Me.Prod_Menu.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.butSearch)
        Me.SplitContainer1.Panel1.Controls.Add(Me.SearchTextBox1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TreeView1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.lblStationName)
        Me.SplitContainer1.Panel2.Controls.Add(Me.tsbMAIN)
        '
        'butSearch
        '
        resources.ApplyResources(Me.butSearch, "butSearch")
        Me.butSearch.BackgroundImage = My.Resources.Resources.Search
        Me.butSearch.Name = "butSearch"
        Me.butSearch.UseVisualStyleBackColor = True
        '
        'SearchTextBox1
        '
        resources.ApplyResources(Me.SearchTextBox1, "SearchTextBox1")
        Me.SearchTextBox1.Name = "SearchTextBox1"
        '
        'TreeView1
        '
        resources.ApplyResources(Me.TreeView1, "TreeView1")
        Me.TreeView1.HideSelection = False
        Me.TreeView1.Name = "TreeView1"
        '
        'lblStationName
        '
        resources.ApplyResources(Me.lblStationName, "lblStationName")
        Me.lblStationName.BackColor = System.Drawing.Color.FromArgb(CType(CType(5, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.lblStationName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblStationName.Name = "lblStationName"
        '
        'tsbMAIN
        '
        resources.ApplyResources(Me.tsbMAIN, "tsbMAIN")
        Me.tsbMAIN.Controls.Add(Me.TabPage1)
        Me.tsbMAIN.Controls.Add(Me.Tab1)
        Me.tsbMAIN.Controls.Add(Me.Tab5)
        Me.tsbMAIN.Controls.Add(Me.TabPage8)
        Me.tsbMAIN.Controls.Add(Me.Tab2)
        Me.tsbMAIN.Controls.Add(Me.Tab3)
        Me.tsbMAIN.Controls.Add(Me.Tab4)
        Me.tsbMAIN.Controls.Add(Me.Tab6)
        Me.tsbMAIN.Controls.Add(Me.TabPage9)
        Me.tsbMAIN.Controls.Add(Me.TabPage6)
        Me.tsbMAIN.Controls.Add(Me.TabPage2)
        Me.tsbMAIN.Controls.Add(Me.TabPage3)
        Me.tsbMAIN.Name = "tsbMAIN"
        Me.tsbMAIN.SelectedIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.StatusStrip1)
        Me.TabPage1.Controls.Add(Me.StatusStrip2)
        Me.TabPage1.Controls.Add(Me.chbAllPricesFull)
        Me.TabPage1.Controls.Add(Me.chbEnableGraph2)
        Me.TabPage1.Controls.Add(Me.chbEnableGraph1)
        Me.TabPage1.Controls.Add(Me.zg1)
        Me.TabPage1.Controls.Add(Me.Panel2)
        Me.TabPage1.Controls.Add(Me.Panel1)
        Me.TabPage1.Controls.Add(Me.Refresh_Graph)
        resources.ApplyResources(Me.TabPage1, "TabPage1")
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2})
        resources.ApplyResources(Me.StatusStrip1, "StatusStrip1")
        Me.StatusStrip1.Name = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        resources.ApplyResources(Me.ToolStripStatusLabel1, "ToolStripStatusLabel1")
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        resources.ApplyResources(Me.ToolStripStatusLabel2, "ToolStripStatusLabel2")
        '
        'StatusStrip2
        '
        Me.StatusStrip2.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.StatusStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslErroresMain, Me.tslErrores1, Me.tslErrores2, Me.tslErrores3, Me.tsErrors5, Me.tsErrors4})
        resources.ApplyResources(Me.StatusStrip2, "StatusStrip2")
        Me.StatusStrip2.Name = "StatusStrip2"
        '
        'tslErroresMain
        '
        Me.tslErroresMain.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.tslErroresMain.ForeColor = System.Drawing.Color.Red
        Me.tslErroresMain.Name = "tslErroresMain"
        resources.ApplyResources(Me.tslErroresMain, "tslErroresMain")
        '
        'tslErrores1
        '
        Me.tslErrores1.BorderSides = CType((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.tslErrores1.Name = "tslErrores1"
        resources.ApplyResources(Me.tslErrores1, "tslErrores1")
        '
        'tslErrores2
        '
        Me.tslErrores2.BorderSides = CType((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.tslErrores2.Name = "tslErrores2"
        resources.ApplyResources(Me.tslErrores2, "tslErrores2")
        '
        'tslErrores3
        '
        Me.tslErrores3.BorderSides = CType((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.tslErrores3.Name = "tslErrores3"
        resources.ApplyResources(Me.tslErrores3, "tslErrores3")
        '
        'tsErrors5
        '
        Me.tsErrors5.BorderSides = CType((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.tsErrors5.Name = "tsErrors5"
        resources.ApplyResources(Me.tsErrors5, "tsErrors5")
        '
        'tsErrors4
        '
        Me.tsErrors4.BorderSides = CType((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.tsErrors4.Name = "tsErrors4"
        resources.ApplyResources(Me.tsErrors4, "tsErrors4")
        '
        'chbAllPricesFull
        '
        resources.ApplyResources(Me.chbAllPricesFull, "chbAllPricesFull")
        Me.chbAllPricesFull.Name = "chbAllPricesFull"
        Me.chbAllPricesFull.UseVisualStyleBackColor = True
        '
        'chbEnableGraph2
        '
        resources.ApplyResources(Me.chbEnableGraph2, "chbEnableGraph2")
        Me.chbEnableGraph2.Name = "chbEnableGraph2"
        Me.chbEnableGraph2.UseVisualStyleBackColor = True
        '
        'chbEnableGraph1
        '
        resources.ApplyResources(Me.chbEnableGraph1, "chbEnableGraph1")
        Me.chbEnableGraph1.Name = "chbEnableGraph1"
        Me.chbEnableGraph1.UseVisualStyleBackColor = True
        '
        'zg1
        '
        resources.ApplyResources(Me.zg1, "zg1")
        Me.zg1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.zg1.EditButtons = System.Windows.Forms.MouseButtons.Left
        Me.zg1.Name = "zg1"
        Me.zg1.PanModifierKeys = System.Windows.Forms.Keys.Shift
        Me.zg1.ScrollGrace = 0.0R
        Me.zg1.ScrollMaxX = 0.0R
        Me.zg1.ScrollMaxY = 0.0R
        Me.zg1.ScrollMaxY2 = 0.0R
        Me.zg1.ScrollMinX = 0.0R
        Me.zg1.ScrollMinY = 0.0R
        Me.zg1.ScrollMinY2 = 0.0R
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Panel2.Controls.Add(Me.chb7dayRollingAVG)
        Me.Panel2.Controls.Add(Me.chbGoal)
        Me.Panel2.Controls.Add(Me.chbTarget)
        Me.Panel2.Controls.Add(Me.chbVolume)
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Name = "Panel2"
        '
        'chb7dayRollingAVG
        '
        resources.ApplyResources(Me.chb7dayRollingAVG, "chb7dayRollingAVG")
        Me.chb7dayRollingAVG.Checked = True
        Me.chb7dayRollingAVG.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chb7dayRollingAVG.Name = "chb7dayRollingAVG"
        Me.chb7dayRollingAVG.UseVisualStyleBackColor = True
        '
        'chbGoal
        '
        resources.ApplyResources(Me.chbGoal, "chbGoal")
        Me.chbGoal.Checked = True
        Me.chbGoal.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chbGoal.Name = "chbGoal"
        Me.chbGoal.UseVisualStyleBackColor = True
        '
        'chbTarget
        '
        resources.ApplyResources(Me.chbTarget, "chbTarget")
        Me.chbTarget.Name = "chbTarget"
        Me.chbTarget.UseVisualStyleBackColor = True
        '
        'chbVolume
        '
        resources.ApplyResources(Me.chbVolume, "chbVolume")
        Me.chbVolume.Checked = True
        Me.chbVolume.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chbVolume.Name = "chbVolume"
        Me.chbVolume.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Panel1.Controls.Add(Me.chbSO)
        Me.Panel1.Controls.Add(Me.KC9)
        Me.Panel1.Controls.Add(Me.KC8)
        Me.Panel1.Controls.Add(Me.KC7)
        Me.Panel1.Controls.Add(Me.KC6)
        Me.Panel1.Controls.Add(Me.chbMargin)
        Me.Panel1.Controls.Add(Me.chbCost)
        Me.Panel1.Controls.Add(Me.KC5)
        Me.Panel1.Controls.Add(Me.KC4)
        Me.Panel1.Controls.Add(Me.KC3)
        Me.Panel1.Controls.Add(Me.KC2)
        Me.Panel1.Controls.Add(Me.KC1)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'chbSO
        '
        resources.ApplyResources(Me.chbSO, "chbSO")
        Me.chbSO.Checked = True
        Me.chbSO.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chbSO.Name = "chbSO"
        Me.chbSO.UseVisualStyleBackColor = True
        '
        'KC9
        '
        resources.ApplyResources(Me.KC9, "KC9")
        Me.KC9.Checked = True
        Me.KC9.CheckState = System.Windows.Forms.CheckState.Checked
        Me.KC9.Name = "KC9"
        Me.KC9.UseVisualStyleBackColor = True
        '
        'KC8
        '
        resources.ApplyResources(Me.KC8, "KC8")
        Me.KC8.Checked = True
        Me.KC8.CheckState = System.Windows.Forms.CheckState.Checked
        Me.KC8.Name = "KC8"
        Me.KC8.UseVisualStyleBackColor = True
        '
        'KC7
        '
        resources.ApplyResources(Me.KC7, "KC7")
        Me.KC7.Checked = True
        Me.KC7.CheckState = System.Windows.Forms.CheckState.Checked
        Me.KC7.Name = "KC7"
        Me.KC7.UseVisualStyleBackColor = True
        '
        'KC6
        '
        resources.ApplyResources(Me.KC6, "KC6")
        Me.KC6.Checked = True
        Me.KC6.CheckState = System.Windows.Forms.CheckState.Checked
        Me.KC6.Name = "KC6"
        Me.KC6.UseVisualStyleBackColor = True
        '
        'chbMargin
        '
        resources.ApplyResources(Me.chbMargin, "chbMargin")
        Me.chbMargin.Name = "chbMargin"
        Me.chbMargin.UseVisualStyleBackColor = True
        '
        'chbCost
        '
        resources.ApplyResources(Me.chbCost, "chbCost")
        Me.chbCost.Name = "chbCost"
        Me.chbCost.UseVisualStyleBackColor = True
        '
        'KC5
        '
        resources.ApplyResources(Me.KC5, "KC5")
        Me.KC5.Checked = True
        Me.KC5.CheckState = System.Windows.Forms.CheckState.Checked
        Me.KC5.Name = "KC5"
        Me.KC5.UseVisualStyleBackColor = True
        '
        'KC4
        '
        resources.ApplyResources(Me.KC4, "KC4")
        Me.KC4.Checked = True
        Me.KC4.CheckState = System.Windows.Forms.CheckState.Checked
        Me.KC4.Name = "KC4"
        Me.KC4.UseVisualStyleBackColor = True
        '
        'KC3
        '
        resources.ApplyResources(Me.KC3, "KC3")
        Me.KC3.Checked = True
        Me.KC3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.KC3.Name = "KC3"
        Me.KC3.UseVisualStyleBackColor = True
        '
        'KC2
        '
        resources.ApplyResources(Me.KC2, "KC2")
        Me.KC2.Checked = True
        Me.KC2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.KC2.Name = "KC2"
        Me.KC2.UseVisualStyleBackColor = True
        '
        'KC1
        '
        resources.ApplyResources(Me.KC1, "KC1")
        Me.KC1.Checked = True
        Me.KC1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.KC1.Name = "KC1"
        Me.ToolTip1.SetToolTip(Me.KC1, resources.GetString("KC1.ToolTip"))
        Me.KC1.UseVisualStyleBackColor = True
        '
        'Refresh_Graph
        '
        Me.Refresh_Graph.BackgroundImage = My.Resources.Resources.refresh_icon
        resources.ApplyResources(Me.Refresh_Graph, "Refresh_Graph")
        Me.Refresh_Graph.Name = "Refresh_Graph"
        Me.Refresh_Graph.UseVisualStyleBackColor = True
        '
        'Tab1
        '
        resources.ApplyResources(Me.Tab1, "Tab1")
        Me.Tab1.Controls.Add(Me.lblRevenue)
        Me.Tab1.Controls.Add(Me.lblMargen)
        Me.Tab1.Controls.Add(Me.lblVolumen)
        Me.Tab1.Controls.Add(Me.lblPrecio)
        Me.Tab1.Controls.Add(Me.rbOptVolumen)
        Me.Tab1.Controls.Add(Me.rbOptMargin)
        Me.Tab1.Controls.Add(Me.dgvMyInfoRevenue)
        Me.Tab1.Controls.Add(Me.dgvOptimizeRules)
        Me.Tab1.Controls.Add(Me.dgvMyInfoMarge)
        Me.Tab1.Controls.Add(Me.dgvMyInfoVolume)
        Me.Tab1.Controls.Add(Me.ToolStrip6)
        Me.Tab1.Controls.Add(Me.dgvMyInfoProducts)
        Me.Tab1.Controls.Add(Me.dgvCompetitors)
        Me.Tab1.Controls.Add(Me.dgvMyInfoPrice)
        Me.Tab1.Controls.Add(Me.dgvGeneral)
        Me.Tab1.Name = "Tab1"
        Me.Tab1.UseVisualStyleBackColor = True
        '
        'lblRevenue
        '
        Me.lblRevenue.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblRevenue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblRevenue, "lblRevenue")
        Me.lblRevenue.Name = "lblRevenue"
        '
        'lblMargen
        '
        Me.lblMargen.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblMargen.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblMargen, "lblMargen")
        Me.lblMargen.Name = "lblMargen"
        '
        'lblVolumen
        '
        Me.lblVolumen.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblVolumen.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblVolumen, "lblVolumen")
        Me.lblVolumen.Name = "lblVolumen"
        '
        'lblPrecio
        '
        Me.lblPrecio.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblPrecio.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblPrecio, "lblPrecio")
        Me.lblPrecio.Name = "lblPrecio"
        '
        'rbOptVolumen
        '
        resources.ApplyResources(Me.rbOptVolumen, "rbOptVolumen")
        Me.rbOptVolumen.Name = "rbOptVolumen"
        Me.rbOptVolumen.UseVisualStyleBackColor = True
        '
        'rbOptMargin
        '
        resources.ApplyResources(Me.rbOptMargin, "rbOptMargin")
        Me.rbOptMargin.Checked = True
        Me.rbOptMargin.Name = "rbOptMargin"
        Me.rbOptMargin.TabStop = True
        Me.rbOptMargin.UseVisualStyleBackColor = True
        '
        'dgvMyInfoRevenue
        '
        Me.dgvMyInfoRevenue.AllowUserToAddRows = False
        Me.dgvMyInfoRevenue.AllowUserToDeleteRows = False
        Me.dgvMyInfoRevenue.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvMyInfoRevenue.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvMyInfoRevenue.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        resources.ApplyResources(Me.dgvMyInfoRevenue, "dgvMyInfoRevenue")
        Me.dgvMyInfoRevenue.Name = "dgvMyInfoRevenue"
        Me.dgvMyInfoRevenue.ReadOnly = True
        Me.dgvMyInfoRevenue.RowHeadersVisible = False
        Me.dgvMyInfoRevenue.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'dgvOptimizeRules
        '
        Me.dgvOptimizeRules.AllowUserToAddRows = False
        Me.dgvOptimizeRules.AllowUserToDeleteRows = False
        resources.ApplyResources(Me.dgvOptimizeRules, "dgvOptimizeRules")
        Me.dgvOptimizeRules.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvOptimizeRules.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvOptimizeRules.Name = "dgvOptimizeRules"
        Me.dgvOptimizeRules.ReadOnly = True
        Me.dgvOptimizeRules.RowHeadersVisible = False
        Me.dgvOptimizeRules.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'dgvMyInfoMarge
        '
        Me.dgvMyInfoMarge.AllowUserToAddRows = False
        Me.dgvMyInfoMarge.AllowUserToDeleteRows = False
        Me.dgvMyInfoMarge.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvMyInfoMarge.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvMyInfoMarge.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        resources.ApplyResources(Me.dgvMyInfoMarge, "dgvMyInfoMarge")
        Me.dgvMyInfoMarge.Name = "dgvMyInfoMarge"
        Me.dgvMyInfoMarge.ReadOnly = True
        Me.dgvMyInfoMarge.RowHeadersVisible = False
        Me.dgvMyInfoMarge.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'dgvMyInfoVolume
        '
        Me.dgvMyInfoVolume.AllowUserToAddRows = False
        Me.dgvMyInfoVolume.AllowUserToDeleteRows = False
        Me.dgvMyInfoVolume.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvMyInfoVolume.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvMyInfoVolume.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        resources.ApplyResources(Me.dgvMyInfoVolume, "dgvMyInfoVolume")
        Me.dgvMyInfoVolume.Name = "dgvMyInfoVolume"
        Me.dgvMyInfoVolume.ReadOnly = True
        Me.dgvMyInfoVolume.RowHeadersVisible = False
        Me.dgvMyInfoVolume.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'ToolStrip6
        '
        Me.ToolStrip6.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip6.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tbOpt, Me.tbReCalc, Me.ToolStripButton6})
        resources.ApplyResources(Me.ToolStrip6, "ToolStrip6")
        Me.ToolStrip6.Name = "ToolStrip6"
        '
        'tbOpt
        '
        Me.tbOpt.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.tbOpt, "tbOpt")
        Me.tbOpt.Name = "tbOpt"
        '
        'tbReCalc
        '
        Me.tbReCalc.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.tbReCalc, "tbReCalc")
        Me.tbReCalc.Name = "tbReCalc"
        '
        'ToolStripButton6
        '
        Me.ToolStripButton6.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.ToolStripButton6, "ToolStripButton6")
        Me.ToolStripButton6.Name = "ToolStripButton6"
        '
        'dgvMyInfoProducts
        '
        Me.dgvMyInfoProducts.AllowUserToAddRows = False
        Me.dgvMyInfoProducts.AllowUserToDeleteRows = False
        Me.dgvMyInfoProducts.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvMyInfoProducts.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvMyInfoProducts.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        resources.ApplyResources(Me.dgvMyInfoProducts, "dgvMyInfoProducts")
        Me.dgvMyInfoProducts.Name = "dgvMyInfoProducts"
        Me.dgvMyInfoProducts.ReadOnly = True
        Me.dgvMyInfoProducts.RowHeadersVisible = False
        Me.dgvMyInfoProducts.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'dgvCompetitors
        '
        Me.dgvCompetitors.AllowUserToAddRows = False
        Me.dgvCompetitors.AllowUserToDeleteRows = False
        resources.ApplyResources(Me.dgvCompetitors, "dgvCompetitors")
        Me.dgvCompetitors.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvCompetitors.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvCompetitors.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvCompetitors.Name = "dgvCompetitors"
        Me.dgvCompetitors.ReadOnly = True
        Me.dgvCompetitors.RowHeadersVisible = False
        Me.dgvCompetitors.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'dgvMyInfoPrice
        '
        Me.dgvMyInfoPrice.AllowUserToAddRows = False
        Me.dgvMyInfoPrice.AllowUserToDeleteRows = False
        Me.dgvMyInfoPrice.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvMyInfoPrice.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvMyInfoPrice.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        resources.ApplyResources(Me.dgvMyInfoPrice, "dgvMyInfoPrice")
        Me.dgvMyInfoPrice.Name = "dgvMyInfoPrice"
        Me.dgvMyInfoPrice.ReadOnly = True
        Me.dgvMyInfoPrice.RowHeadersVisible = False
        Me.dgvMyInfoPrice.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'dgvGeneral
        '
        Me.dgvGeneral.AllowUserToAddRows = False
        Me.dgvGeneral.AllowUserToDeleteRows = False
        Me.dgvGeneral.AllowUserToOrderColumns = True
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.Navy
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.White
        Me.dgvGeneral.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvGeneral.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvGeneral.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
        Me.dgvGeneral.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvGeneral.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvGeneral.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvGeneral.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        resources.ApplyResources(Me.dgvGeneral, "dgvGeneral")
        Me.dgvGeneral.Name = "dgvGeneral"
        Me.dgvGeneral.ReadOnly = True
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvGeneral.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle4.NullValue = Nothing
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.RoyalBlue
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.White
        Me.dgvGeneral.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvGeneral.RowTemplate.Height = 18
        Me.dgvGeneral.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'Tab5
        '
        Me.Tab5.Controls.Add(Me.chbOptTableAll)
        Me.Tab5.Controls.Add(Me.TabControl1)
        Me.Tab5.Controls.Add(Me.ToolStrip2)
        resources.ApplyResources(Me.Tab5, "Tab5")
        Me.Tab5.Name = "Tab5"
        Me.Tab5.UseVisualStyleBackColor = True
        '
        'chbOptTableAll
        '
        resources.ApplyResources(Me.chbOptTableAll, "chbOptTableAll")
        Me.chbOptTableAll.Name = "chbOptTableAll"
        Me.chbOptTableAll.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        resources.ApplyResources(Me.TabControl1, "TabControl1")
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Controls.Add(Me.TabPage7)
        Me.TabControl1.Controls.Add(Me.TabPage10)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.dgvOpt1)
        resources.ApplyResources(Me.TabPage4, "TabPage4")
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'dgvOpt1
        '
        Me.dgvOpt1.AllowUserToAddRows = False
        Me.dgvOpt1.AllowUserToDeleteRows = False
        resources.ApplyResources(Me.dgvOpt1, "dgvOpt1")
        Me.dgvOpt1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvOpt1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvOpt1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvOpt1.Name = "dgvOpt1"
        Me.dgvOpt1.ReadOnly = True
        Me.dgvOpt1.RowHeadersVisible = False
        Me.dgvOpt1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.dgvOpt2)
        resources.ApplyResources(Me.TabPage5, "TabPage5")
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'dgvOpt2
        '
        Me.dgvOpt2.AllowUserToAddRows = False
        Me.dgvOpt2.AllowUserToDeleteRows = False
        resources.ApplyResources(Me.dgvOpt2, "dgvOpt2")
        Me.dgvOpt2.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvOpt2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvOpt2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvOpt2.Name = "dgvOpt2"
        Me.dgvOpt2.ReadOnly = True
        Me.dgvOpt2.RowHeadersVisible = False
        Me.dgvOpt2.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'TabPage7
        '
        Me.TabPage7.Controls.Add(Me.dgvOpt3)
        resources.ApplyResources(Me.TabPage7, "TabPage7")
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.UseVisualStyleBackColor = True
        '
        'dgvOpt3
        '
        Me.dgvOpt3.AllowUserToAddRows = False
        Me.dgvOpt3.AllowUserToDeleteRows = False
        resources.ApplyResources(Me.dgvOpt3, "dgvOpt3")
        Me.dgvOpt3.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvOpt3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvOpt3.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvOpt3.Name = "dgvOpt3"
        Me.dgvOpt3.ReadOnly = True
        Me.dgvOpt3.RowHeadersVisible = False
        Me.dgvOpt3.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'TabPage10
        '
        Me.TabPage10.Controls.Add(Me.dgvOpt4)
        resources.ApplyResources(Me.TabPage10, "TabPage10")
        Me.TabPage10.Name = "TabPage10"
        Me.TabPage10.UseVisualStyleBackColor = True
        '
        'dgvOpt4
        '
        Me.dgvOpt4.AllowUserToAddRows = False
        Me.dgvOpt4.AllowUserToDeleteRows = False
        resources.ApplyResources(Me.dgvOpt4, "dgvOpt4")
        Me.dgvOpt4.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvOpt4.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvOpt4.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvOpt4.Name = "dgvOpt4"
        Me.dgvOpt4.ReadOnly = True
        Me.dgvOpt4.RowHeadersVisible = False
        Me.dgvOpt4.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'ToolStrip2
        '
        Me.ToolStrip2.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tbOptimize})
        resources.ApplyResources(Me.ToolStrip2, "ToolStrip2")
        Me.ToolStrip2.Name = "ToolStrip2"
        '
        'tbOptimize
        '
        Me.tbOptimize.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.tbOptimize, "tbOptimize")
        Me.tbOptimize.Name = "tbOptimize"
        '
        'TabPage8
        '
        Me.TabPage8.Controls.Add(Me.Button2)
        Me.TabPage8.Controls.Add(Me.btn_Generate_Excel)
        Me.TabPage8.Controls.Add(Me.GridGroupingControl2)
        Me.TabPage8.Controls.Add(Me.Button6)
        Me.TabPage8.Controls.Add(Me.butSaveBatchOpt)
        Me.TabPage8.Controls.Add(Me.dgvOptSub)
        Me.TabPage8.Controls.Add(Me.ButOPTGeneral)
        resources.ApplyResources(Me.TabPage8, "TabPage8")
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.UseVisualStyleBackColor = True
        '
        'Button2
        '
        resources.ApplyResources(Me.Button2, "Button2")
        Me.Button2.Name = "Button2"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'btn_Generate_Excel
        '
        resources.ApplyResources(Me.btn_Generate_Excel, "btn_Generate_Excel")
        Me.btn_Generate_Excel.Name = "btn_Generate_Excel"
        Me.btn_Generate_Excel.UseVisualStyleBackColor = True
        '
        'GridGroupingControl2
        '
        Me.GridGroupingControl2.AlphaBlendSelectionColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        resources.ApplyResources(Me.GridGroupingControl2, "GridGroupingControl2")
        Me.GridGroupingControl2.Appearance.AnyCell.Font.Facename = "Verdana"
        Me.GridGroupingControl2.Appearance.AnyCell.TextColor = System.Drawing.Color.MidnightBlue
        Me.GridGroupingControl2.BackColor = System.Drawing.SystemColors.Window
        Me.GridGroupingControl2.ChildGroupOptions.ShowAddNewRecordBeforeDetails = False
        Me.GridGroupingControl2.GridVisualStyles = Syncfusion.Windows.Forms.GridVisualStyles.Office2007Blue
        Me.GridGroupingControl2.Name = "GridGroupingControl2"
        Me.GridGroupingControl2.NestedTableGroupOptions.ShowAddNewRecordBeforeDetails = False
        Me.GridGroupingControl2.ShowCurrentCellBorderBehavior = Syncfusion.Windows.Forms.Grid.GridShowCurrentCellBorder.GrayWhenLostFocus
        Me.GridGroupingControl2.ShowGroupDropArea = True
        Me.GridGroupingControl2.TableOptions.GridLineBorder = New Syncfusion.Windows.Forms.Grid.GridBorder(Syncfusion.Windows.Forms.Grid.GridBorderStyle.Standard, System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(229, Byte), Integer)))
        Me.GridGroupingControl2.TopLevelGroupOptions.ShowAddNewRecordBeforeDetails = False
        Me.GridGroupingControl2.TopLevelGroupOptions.ShowCaption = False
        Me.GridGroupingControl2.UseInvariantCulture = True
        Me.GridGroupingControl2.UseRightToLeftCompatibleTextBox = True
        Me.GridGroupingControl2.VersionInfo = "4.301.0.0"
        '
        'Button6
        '
        resources.ApplyResources(Me.Button6, "Button6")
        Me.Button6.Name = "Button6"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'butSaveBatchOpt
        '
        resources.ApplyResources(Me.butSaveBatchOpt, "butSaveBatchOpt")
        Me.butSaveBatchOpt.Name = "butSaveBatchOpt"
        Me.butSaveBatchOpt.UseVisualStyleBackColor = True
        '
        'dgvOptSub
        '
        Me.dgvOptSub.AllowUserToAddRows = False
        Me.dgvOptSub.AllowUserToDeleteRows = False
        resources.ApplyResources(Me.dgvOptSub, "dgvOptSub")
        Me.dgvOptSub.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvOptSub.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvOptSub.Name = "dgvOptSub"
        Me.dgvOptSub.ReadOnly = True
        '
        'ButOPTGeneral
        '
        Me.ButOPTGeneral.BackgroundImage = My.Resources.Resources.refresh_icon
        resources.ApplyResources(Me.ButOPTGeneral, "ButOPTGeneral")
        Me.ButOPTGeneral.Name = "ButOPTGeneral"
        Me.ButOPTGeneral.UseVisualStyleBackColor = True
        '
        'Tab2
        '
        Me.Tab2.Controls.Add(Me.butCalcElasticity)
        Me.Tab2.Controls.Add(Me.Button7)
        Me.Tab2.Controls.Add(Me.Button4)
        Me.Tab2.Controls.Add(Me.butAddModel)
        Me.Tab2.Controls.Add(Me.dgvModelBenchmark)
        Me.Tab2.Controls.Add(Me.ToolStrip5)
        Me.Tab2.Controls.Add(Me.dgvModel)
        resources.ApplyResources(Me.Tab2, "Tab2")
        Me.Tab2.Name = "Tab2"
        Me.Tab2.UseVisualStyleBackColor = True
        '
        'butCalcElasticity
        '
        resources.ApplyResources(Me.butCalcElasticity, "butCalcElasticity")
        Me.butCalcElasticity.Name = "butCalcElasticity"
        Me.butCalcElasticity.UseVisualStyleBackColor = True
        '
        'Button7
        '
        resources.ApplyResources(Me.Button7, "Button7")
        Me.Button7.Name = "Button7"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Button4
        '
        resources.ApplyResources(Me.Button4, "Button4")
        Me.Button4.Name = "Button4"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'butAddModel
        '
        resources.ApplyResources(Me.butAddModel, "butAddModel")
        Me.butAddModel.Name = "butAddModel"
        Me.butAddModel.UseVisualStyleBackColor = True
        '
        'dgvModelBenchmark
        '
        resources.ApplyResources(Me.dgvModelBenchmark, "dgvModelBenchmark")
        Me.dgvModelBenchmark.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvModelBenchmark.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvModelBenchmark.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvModelBenchmark.Name = "dgvModelBenchmark"
        Me.dgvModelBenchmark.RowHeadersVisible = False
        Me.dgvModelBenchmark.RowTemplate.Height = 24
        '
        'ToolStrip5
        '
        Me.ToolStrip5.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip5.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1, Me.tbSave})
        resources.ApplyResources(Me.ToolStrip5, "ToolStrip5")
        Me.ToolStrip5.Name = "ToolStrip5"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.ToolStripButton1, "ToolStripButton1")
        Me.ToolStripButton1.Name = "ToolStripButton1"
        '
        'tbSave
        '
        Me.tbSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.tbSave, "tbSave")
        Me.tbSave.Name = "tbSave"
        '
        'dgvModel
        '
        resources.ApplyResources(Me.dgvModel, "dgvModel")
        Me.dgvModel.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvModel.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvModel.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Sunken
        Me.dgvModel.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvModel.Name = "dgvModel"
        Me.dgvModel.RowHeadersVisible = False
        Me.dgvModel.RowTemplate.Height = 24
        '
        'Tab3
        '
        Me.Tab3.Controls.Add(Me.butDataSave)
        Me.Tab3.Controls.Add(Me.butDataEdit)
        Me.Tab3.Controls.Add(Me.rbPrices)
        Me.Tab3.Controls.Add(Me.rbVolumen)
        Me.Tab3.Controls.Add(Me.dgvData)
        Me.Tab3.Controls.Add(Me.butDataGenerate)
        resources.ApplyResources(Me.Tab3, "Tab3")
        Me.Tab3.Name = "Tab3"
        Me.Tab3.UseVisualStyleBackColor = True
        '
        'butDataSave
        '
        resources.ApplyResources(Me.butDataSave, "butDataSave")
        Me.butDataSave.Name = "butDataSave"
        Me.butDataSave.UseVisualStyleBackColor = True
        '
        'butDataEdit
        '
        resources.ApplyResources(Me.butDataEdit, "butDataEdit")
        Me.butDataEdit.Name = "butDataEdit"
        Me.butDataEdit.UseVisualStyleBackColor = True
        '
        'rbPrices
        '
        resources.ApplyResources(Me.rbPrices, "rbPrices")
        Me.rbPrices.Name = "rbPrices"
        Me.rbPrices.TabStop = True
        Me.rbPrices.UseVisualStyleBackColor = True
        '
        'rbVolumen
        '
        resources.ApplyResources(Me.rbVolumen, "rbVolumen")
        Me.rbVolumen.Name = "rbVolumen"
        Me.rbVolumen.TabStop = True
        Me.rbVolumen.UseVisualStyleBackColor = True
        '
        'dgvData
        '
        Me.dgvData.AllowUserToAddRows = False
        Me.dgvData.AllowUserToDeleteRows = False
        resources.ApplyResources(Me.dgvData, "dgvData")
        Me.dgvData.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvData.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvData.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvData.Name = "dgvData"
        Me.dgvData.ReadOnly = True
        Me.dgvData.RowHeadersVisible = False
        Me.dgvData.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'butDataGenerate
        '
        Me.butDataGenerate.BackgroundImage = My.Resources.Resources.refresh_icon
        resources.ApplyResources(Me.butDataGenerate, "butDataGenerate")
        Me.butDataGenerate.Name = "butDataGenerate"
        Me.butDataGenerate.UseVisualStyleBackColor = True
        '
        'Tab4
        '
        Me.Tab4.Controls.Add(Me.butUpdateVolOBJ)
        Me.Tab4.Controls.Add(Me.butUpdateModelVolOBJ)
        Me.Tab4.Controls.Add(Me.zcgVolumenObjetivo)
        Me.Tab4.Controls.Add(Me.UpdateVolGoal)
        Me.Tab4.Controls.Add(Me.Label5)
        Me.Tab4.Controls.Add(Me.txtAvg_Volume)
        Me.Tab4.Controls.Add(Me.AdjVolGoal)
        resources.ApplyResources(Me.Tab4, "Tab4")
        Me.Tab4.Name = "Tab4"
        Me.Tab4.UseVisualStyleBackColor = True
        '
        'butUpdateVolOBJ
        '
        resources.ApplyResources(Me.butUpdateVolOBJ, "butUpdateVolOBJ")
        Me.butUpdateVolOBJ.Name = "butUpdateVolOBJ"
        Me.ToolTip1.SetToolTip(Me.butUpdateVolOBJ, resources.GetString("butUpdateVolOBJ.ToolTip"))
        Me.butUpdateVolOBJ.UseVisualStyleBackColor = True
        '
        'butUpdateModelVolOBJ
        '
        resources.ApplyResources(Me.butUpdateModelVolOBJ, "butUpdateModelVolOBJ")
        Me.butUpdateModelVolOBJ.Name = "butUpdateModelVolOBJ"
        Me.ToolTip1.SetToolTip(Me.butUpdateModelVolOBJ, resources.GetString("butUpdateModelVolOBJ.ToolTip"))
        Me.butUpdateModelVolOBJ.UseVisualStyleBackColor = True
        '
        'zcgVolumenObjetivo
        '
        resources.ApplyResources(Me.zcgVolumenObjetivo, "zcgVolumenObjetivo")
        Me.zcgVolumenObjetivo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.zcgVolumenObjetivo.EditButtons = System.Windows.Forms.MouseButtons.Left
        Me.zcgVolumenObjetivo.Name = "zcgVolumenObjetivo"
        Me.zcgVolumenObjetivo.PanModifierKeys = System.Windows.Forms.Keys.Shift
        Me.zcgVolumenObjetivo.ScrollGrace = 0.0R
        Me.zcgVolumenObjetivo.ScrollMaxX = 0.0R
        Me.zcgVolumenObjetivo.ScrollMaxY = 0.0R
        Me.zcgVolumenObjetivo.ScrollMaxY2 = 0.0R
        Me.zcgVolumenObjetivo.ScrollMinX = 0.0R
        Me.zcgVolumenObjetivo.ScrollMinY = 0.0R
        Me.zcgVolumenObjetivo.ScrollMinY2 = 0.0R
        '
        'UpdateVolGoal
        '
        resources.ApplyResources(Me.UpdateVolGoal, "UpdateVolGoal")
        Me.UpdateVolGoal.Name = "UpdateVolGoal"
        Me.ToolTip1.SetToolTip(Me.UpdateVolGoal, resources.GetString("UpdateVolGoal.ToolTip"))
        Me.UpdateVolGoal.UseVisualStyleBackColor = True
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'txtAvg_Volume
        '
        resources.ApplyResources(Me.txtAvg_Volume, "txtAvg_Volume")
        Me.txtAvg_Volume.Name = "txtAvg_Volume"
        '
        'AdjVolGoal
        '
        Me.AdjVolGoal.BackgroundImage = My.Resources.Resources.refresh_icon
        resources.ApplyResources(Me.AdjVolGoal, "AdjVolGoal")
        Me.AdjVolGoal.Name = "AdjVolGoal"
        Me.AdjVolGoal.UseVisualStyleBackColor = True
        '
        'Tab6
        '
        Me.Tab6.Controls.Add(Me.butCopyClipboard)
        Me.Tab6.Controls.Add(Me.butBrands)
        Me.Tab6.Controls.Add(Me.CheckedListBox1)
        Me.Tab6.Controls.Add(Me.dgvPricesChanged)
        Me.Tab6.Controls.Add(Me.butAlarm)
        resources.ApplyResources(Me.Tab6, "Tab6")
        Me.Tab6.Name = "Tab6"
        Me.Tab6.UseVisualStyleBackColor = True
        '
        'butCopyClipboard
        '
        Me.butCopyClipboard.BackColor = System.Drawing.Color.FromArgb(CType(CType(211, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(229, Byte), Integer))
        Me.butCopyClipboard.FlatAppearance.BorderColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.butCopyClipboard, "butCopyClipboard")
        Me.butCopyClipboard.Name = "butCopyClipboard"
        Me.butCopyClipboard.UseVisualStyleBackColor = False
        '
        'butBrands
        '
        resources.ApplyResources(Me.butBrands, "butBrands")
        Me.butBrands.Name = "butBrands"
        Me.butBrands.UseVisualStyleBackColor = True
        '
        'CheckedListBox1
        '
        Me.CheckedListBox1.FormattingEnabled = True
        resources.ApplyResources(Me.CheckedListBox1, "CheckedListBox1")
        Me.CheckedListBox1.MultiColumn = True
        Me.CheckedListBox1.Name = "CheckedListBox1"
        '
        'dgvPricesChanged
        '
        Me.dgvPricesChanged.AllowUserToAddRows = False
        Me.dgvPricesChanged.AllowUserToDeleteRows = False
        resources.ApplyResources(Me.dgvPricesChanged, "dgvPricesChanged")
        Me.dgvPricesChanged.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvPricesChanged.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvPricesChanged.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.dgvPricesChanged.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvPricesChanged.Name = "dgvPricesChanged"
        Me.dgvPricesChanged.ReadOnly = True
        Me.dgvPricesChanged.RowHeadersVisible = False
        Me.dgvPricesChanged.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'butAlarm
        '
        Me.butAlarm.BackgroundImage = My.Resources.Resources.refresh_icon
        resources.ApplyResources(Me.butAlarm, "butAlarm")
        Me.butAlarm.Name = "butAlarm"
        Me.butAlarm.UseVisualStyleBackColor = True
        '
        'TabPage9
        '
        Me.TabPage9.Controls.Add(Me.dgvDataEnter)
        Me.TabPage9.Controls.Add(Me.tbEmail)
        Me.TabPage9.Controls.Add(Me.tbAlarm2)
        resources.ApplyResources(Me.TabPage9, "TabPage9")
        Me.TabPage9.Name = "TabPage9"
        Me.TabPage9.UseVisualStyleBackColor = True
        '
        'dgvDataEnter
        '
        Me.dgvDataEnter.AllowUserToAddRows = False
        Me.dgvDataEnter.AllowUserToDeleteRows = False
        resources.ApplyResources(Me.dgvDataEnter, "dgvDataEnter")
        Me.dgvDataEnter.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvDataEnter.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvDataEnter.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvDataEnter.Name = "dgvDataEnter"
        Me.dgvDataEnter.RowHeadersVisible = False
        Me.dgvDataEnter.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'tbEmail
        '
        resources.ApplyResources(Me.tbEmail, "tbEmail")
        Me.tbEmail.Name = "tbEmail"
        Me.tbEmail.UseVisualStyleBackColor = True
        '
        'tbAlarm2
        '
        Me.tbAlarm2.BackgroundImage = My.Resources.Resources.refresh_icon
        resources.ApplyResources(Me.tbAlarm2, "tbAlarm2")
        Me.tbAlarm2.Name = "tbAlarm2"
        Me.tbAlarm2.UseVisualStyleBackColor = True
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.GroupBox1)
        Me.TabPage6.Controls.Add(Me.dgvReport)
        Me.TabPage6.Controls.Add(Me.cboReportYear)
        Me.TabPage6.Controls.Add(Me.cboReportMonth)
        Me.TabPage6.Controls.Add(Me.Button1)
        resources.ApplyResources(Me.TabPage6, "TabPage6")
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbTotalMargin)
        Me.GroupBox1.Controls.Add(Me.rbReportUnitMargin)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'rbTotalMargin
        '
        resources.ApplyResources(Me.rbTotalMargin, "rbTotalMargin")
        Me.rbTotalMargin.Name = "rbTotalMargin"
        Me.rbTotalMargin.UseVisualStyleBackColor = True
        '
        'rbReportUnitMargin
        '
        resources.ApplyResources(Me.rbReportUnitMargin, "rbReportUnitMargin")
        Me.rbReportUnitMargin.Checked = True
        Me.rbReportUnitMargin.Name = "rbReportUnitMargin"
        Me.rbReportUnitMargin.TabStop = True
        Me.rbReportUnitMargin.UseVisualStyleBackColor = True
        '
        'dgvReport
        '
        Me.dgvReport.AllowUserToAddRows = False
        Me.dgvReport.AllowUserToDeleteRows = False
        resources.ApplyResources(Me.dgvReport, "dgvReport")
        Me.dgvReport.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvReport.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvReport.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvReport.Name = "dgvReport"
        Me.dgvReport.ReadOnly = True
        Me.dgvReport.RowHeadersVisible = False
        Me.dgvReport.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'cboReportYear
        '
        Me.cboReportYear.FormattingEnabled = True
        Me.cboReportYear.Items.AddRange(New Object() {resources.GetString("cboReportYear.Items"), resources.GetString("cboReportYear.Items1"), resources.GetString("cboReportYear.Items2")})
        resources.ApplyResources(Me.cboReportYear, "cboReportYear")
        Me.cboReportYear.Name = "cboReportYear"
        Me.ToolTip1.SetToolTip(Me.cboReportYear, resources.GetString("cboReportYear.ToolTip"))
        '
        'cboReportMonth
        '
        Me.cboReportMonth.FormattingEnabled = True
        Me.cboReportMonth.Items.AddRange(New Object() {resources.GetString("cboReportMonth.Items"), resources.GetString("cboReportMonth.Items1"), resources.GetString("cboReportMonth.Items2"), resources.GetString("cboReportMonth.Items3"), resources.GetString("cboReportMonth.Items4"), resources.GetString("cboReportMonth.Items5"), resources.GetString("cboReportMonth.Items6"), resources.GetString("cboReportMonth.Items7"), resources.GetString("cboReportMonth.Items8"), resources.GetString("cboReportMonth.Items9"), resources.GetString("cboReportMonth.Items10"), resources.GetString("cboReportMonth.Items11")})
        resources.ApplyResources(Me.cboReportMonth, "cboReportMonth")
        Me.cboReportMonth.Name = "cboReportMonth"
        Me.ToolTip1.SetToolTip(Me.cboReportMonth, resources.GetString("cboReportMonth.ToolTip"))
        '
        'Button1
        '
        Me.Button1.BackgroundImage = My.Resources.Resources.refresh_icon
        resources.ApplyResources(Me.Button1, "Button1")
        Me.Button1.Name = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GroupBox2)
        Me.TabPage2.Controls.Add(Me.dgvMonthlyMargin)
        Me.TabPage2.Controls.Add(Me.cboMonthlyMarginYear)
        Me.TabPage2.Controls.Add(Me.cboMonthlyMarginMonth)
        Me.TabPage2.Controls.Add(Me.butMontlyMargin)
        resources.ApplyResources(Me.TabPage2, "TabPage2")
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rbMonthlyCumplimientos)
        Me.GroupBox2.Controls.Add(Me.rbMonthlyMargin)
        Me.GroupBox2.Controls.Add(Me.rbMonthlyVolumen)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'rbMonthlyCumplimientos
        '
        resources.ApplyResources(Me.rbMonthlyCumplimientos, "rbMonthlyCumplimientos")
        Me.rbMonthlyCumplimientos.Name = "rbMonthlyCumplimientos"
        Me.rbMonthlyCumplimientos.UseVisualStyleBackColor = True
        '
        'rbMonthlyMargin
        '
        resources.ApplyResources(Me.rbMonthlyMargin, "rbMonthlyMargin")
        Me.rbMonthlyMargin.Name = "rbMonthlyMargin"
        Me.rbMonthlyMargin.UseVisualStyleBackColor = True
        '
        'rbMonthlyVolumen
        '
        resources.ApplyResources(Me.rbMonthlyVolumen, "rbMonthlyVolumen")
        Me.rbMonthlyVolumen.Checked = True
        Me.rbMonthlyVolumen.Name = "rbMonthlyVolumen"
        Me.rbMonthlyVolumen.TabStop = True
        Me.rbMonthlyVolumen.UseVisualStyleBackColor = True
        '
        'dgvMonthlyMargin
        '
        Me.dgvMonthlyMargin.AllowUserToAddRows = False
        Me.dgvMonthlyMargin.AllowUserToDeleteRows = False
        resources.ApplyResources(Me.dgvMonthlyMargin, "dgvMonthlyMargin")
        Me.dgvMonthlyMargin.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvMonthlyMargin.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvMonthlyMargin.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvMonthlyMargin.Name = "dgvMonthlyMargin"
        Me.dgvMonthlyMargin.ReadOnly = True
        Me.dgvMonthlyMargin.RowHeadersVisible = False
        Me.dgvMonthlyMargin.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'cboMonthlyMarginYear
        '
        Me.cboMonthlyMarginYear.FormattingEnabled = True
        Me.cboMonthlyMarginYear.Items.AddRange(New Object() {resources.GetString("cboMonthlyMarginYear.Items"), resources.GetString("cboMonthlyMarginYear.Items1"), resources.GetString("cboMonthlyMarginYear.Items2")})
        resources.ApplyResources(Me.cboMonthlyMarginYear, "cboMonthlyMarginYear")
        Me.cboMonthlyMarginYear.Name = "cboMonthlyMarginYear"
        Me.ToolTip1.SetToolTip(Me.cboMonthlyMarginYear, resources.GetString("cboMonthlyMarginYear.ToolTip"))
        '
        'cboMonthlyMarginMonth
        '
        Me.cboMonthlyMarginMonth.FormattingEnabled = True
        Me.cboMonthlyMarginMonth.Items.AddRange(New Object() {resources.GetString("cboMonthlyMarginMonth.Items"), resources.GetString("cboMonthlyMarginMonth.Items1"), resources.GetString("cboMonthlyMarginMonth.Items2"), resources.GetString("cboMonthlyMarginMonth.Items3"), resources.GetString("cboMonthlyMarginMonth.Items4"), resources.GetString("cboMonthlyMarginMonth.Items5"), resources.GetString("cboMonthlyMarginMonth.Items6"), resources.GetString("cboMonthlyMarginMonth.Items7"), resources.GetString("cboMonthlyMarginMonth.Items8"), resources.GetString("cboMonthlyMarginMonth.Items9"), resources.GetString("cboMonthlyMarginMonth.Items10"), resources.GetString("cboMonthlyMarginMonth.Items11")})
        resources.ApplyResources(Me.cboMonthlyMarginMonth, "cboMonthlyMarginMonth")
        Me.cboMonthlyMarginMonth.Name = "cboMonthlyMarginMonth"
        Me.ToolTip1.SetToolTip(Me.cboMonthlyMarginMonth, resources.GetString("cboMonthlyMarginMonth.ToolTip"))
        '
        'butMontlyMargin
        '
        Me.butMontlyMargin.BackgroundImage = My.Resources.Resources.refresh_icon
        resources.ApplyResources(Me.butMontlyMargin, "butMontlyMargin")
        Me.butMontlyMargin.Name = "butMontlyMargin"
        Me.butMontlyMargin.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.chbVsOSMensual)
        Me.TabPage3.Controls.Add(Me.chbVsSOProyeccion)
        Me.TabPage3.Controls.Add(Me.dgvVsSO)
        Me.TabPage3.Controls.Add(Me.butZeroAxes)
        resources.ApplyResources(Me.TabPage3, "TabPage3")
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'chbVsOSMensual
        '
        resources.ApplyResources(Me.chbVsOSMensual, "chbVsOSMensual")
        Me.chbVsOSMensual.Checked = True
        Me.chbVsOSMensual.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chbVsOSMensual.Name = "chbVsOSMensual"
        Me.chbVsOSMensual.UseVisualStyleBackColor = True
        '
        'chbVsSOProyeccion
        '
        resources.ApplyResources(Me.chbVsSOProyeccion, "chbVsSOProyeccion")
        Me.chbVsSOProyeccion.Name = "chbVsSOProyeccion"
        Me.chbVsSOProyeccion.UseVisualStyleBackColor = True
        '
        'dgvVsSO
        '
        Me.dgvVsSO.AllowUserToAddRows = False
        Me.dgvVsSO.AllowUserToDeleteRows = False
        resources.ApplyResources(Me.dgvVsSO, "dgvVsSO")
        Me.dgvVsSO.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvVsSO.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvVsSO.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvVsSO.Name = "dgvVsSO"
        Me.dgvVsSO.ReadOnly = True
        Me.dgvVsSO.RowHeadersVisible = False
        Me.dgvVsSO.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'butZeroAxes
        '
        Me.butZeroAxes.BackgroundImage = My.Resources.Resources.refresh_icon
        resources.ApplyResources(Me.butZeroAxes, "butZeroAxes")
        Me.butZeroAxes.Name = "butZeroAxes"
        Me.butZeroAxes.UseVisualStyleBackColor = True
        '
        'butImportData
        '
        resources.ApplyResources(Me.butImportData, "butImportData")
        Me.butImportData.Name = "butImportData"
        Me.butImportData.UseVisualStyleBackColor = True
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "cerrado.png")
        Me.ImageList1.Images.SetKeyName(1, "ECOS.png")
        Me.ImageList1.Images.SetKeyName(2, "ESSO.png")
        Me.ImageList1.Images.SetKeyName(3, "gazel.png")
        Me.ImageList1.Images.SetKeyName(4, "MOBIL.png")
        Me.ImageList1.Images.SetKeyName(5, "PETROMIL.png")
        Me.ImageList1.Images.SetKeyName(6, "PUNTO GAS.png")
        Me.ImageList1.Images.SetKeyName(7, "SAVE.png")
        Me.ImageList1.Images.SetKeyName(8, "SHELL.png")
        Me.ImageList1.Images.SetKeyName(9, "TERPEL.png")
        Me.ImageList1.Images.SetKeyName(10, "TEXACO.png")
        Me.ImageList1.Images.SetKeyName(11, "PETROBRAS.png")
        Me.ImageList1.Images.SetKeyName(12, "BIOMAX.png")
        Me.ImageList1.Images.SetKeyName(13, "BRIO.png")
        Me.ImageList1.Images.SetKeyName(14, "CARREFOUR.png")
        Me.ImageList1.Images.SetKeyName(15, "GASV.png")
        Me.ImageList1.Images.SetKeyName(16, "INDEPENDIENTES.gif")
        Me.ImageList1.Images.SetKeyName(17, "SIN MARCA.gif")
        Me.ImageList1.Images.SetKeyName(18, "The-World.ico")
        Me.ImageList1.Images.SetKeyName(19, "EXITO.png")
        Me.ImageList1.Images.SetKeyName(20, "ECOSPetroleo.png")
        Me.ImageList1.Images.SetKeyName(21, "DORVANEX 1.jpg")
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbCollapse, Me.tsbRefreshTree, Me.tsbCheckBox, Me.ToolStripButton2, Me.ToolStripSeparator1, Me.tsbFirstNode, Me.tsbPreviousNode, Me.tsbNextNode, Me.tsbLastNode, Me.ToolStripSeparator2, Me.TS_CKBX_Legend, Me.ToolStripButton3})
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.Name = "ToolStrip1"
        '
        'tsbCollapse
        '
        Me.tsbCollapse.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbCollapse.Image = My.Resources.Resources.collapse
        resources.ApplyResources(Me.tsbCollapse, "tsbCollapse")
        Me.tsbCollapse.Name = "tsbCollapse"
        Me.tsbCollapse.Tag = "1"
        '
        'tsbRefreshTree
        '
        Me.tsbRefreshTree.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbRefreshTree.Image = My.Resources.Resources.refresh_icon
        resources.ApplyResources(Me.tsbRefreshTree, "tsbRefreshTree")
        Me.tsbRefreshTree.Name = "tsbRefreshTree"
        Me.tsbRefreshTree.Tag = "0"
        '
        'tsbCheckBox
        '
        Me.tsbCheckBox.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbCheckBox.Image = My.Resources.Resources.Check
        resources.ApplyResources(Me.tsbCheckBox, "tsbCheckBox")
        Me.tsbCheckBox.Name = "tsbCheckBox"
        Me.tsbCheckBox.Tag = "1"
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton2.Image = My.Resources.Resources.map
        resources.ApplyResources(Me.ToolStripButton2, "ToolStripButton2")
        Me.ToolStripButton2.Name = "ToolStripButton2"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'tsbFirstNode
        '
        Me.tsbFirstNode.BackgroundImage = My.Resources.Resources.arrow_icon12
        resources.ApplyResources(Me.tsbFirstNode, "tsbFirstNode")
        Me.tsbFirstNode.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbFirstNode.Name = "tsbFirstNode"
        '
        'tsbPreviousNode
        '
        Me.tsbPreviousNode.BackgroundImage = My.Resources.Resources.Back212
        resources.ApplyResources(Me.tsbPreviousNode, "tsbPreviousNode")
        Me.tsbPreviousNode.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPreviousNode.Name = "tsbPreviousNode"
        '
        'tsbNextNode
        '
        Me.tsbNextNode.BackgroundImage = My.Resources.Resources.FORWARD212
        resources.ApplyResources(Me.tsbNextNode, "tsbNextNode")
        Me.tsbNextNode.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbNextNode.Name = "tsbNextNode"
        '
        'tsbLastNode
        '
        Me.tsbLastNode.BackgroundImage = My.Resources.Resources.arrow_icon12b
        resources.ApplyResources(Me.tsbLastNode, "tsbLastNode")
        Me.tsbLastNode.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbLastNode.Name = "tsbLastNode"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'TS_CKBX_Legend
        '
        Me.TS_CKBX_Legend.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TS_CKBX_Legend.Name = "TS_CKBX_Legend"
        resources.ApplyResources(Me.TS_CKBX_Legend, "TS_CKBX_Legend")
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButton3, "ToolStripButton3")
        Me.ToolStripButton3.Name = "ToolStripButton3"
        '
        'cboProducts
        '
        Me.cboProducts.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboProducts.FormattingEnabled = True
        resources.ApplyResources(Me.cboProducts, "cboProducts")
        Me.cboProducts.Name = "cboProducts"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'menuStrip
        '
        Me.menuStrip.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.menuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DisplayToolStripMenuItem, Me.tsmbGraficar, Me.tsmbGrafi, Me.VolumeImpactToolStripMenuItem, Me.PriceImpactToolStripMenuItem, Me.ChangeFolderToolStripMenuItem, Me.ComplianceToolStripMenuItem})
        Me.menuStrip.Name = "ContextMenuStrip1"
        resources.ApplyResources(Me.menuStrip, "menuStrip")
        '
        'DisplayToolStripMenuItem
        '
        Me.DisplayToolStripMenuItem.Name = "DisplayToolStripMenuItem"
        resources.ApplyResources(Me.DisplayToolStripMenuItem, "DisplayToolStripMenuItem")
        '
        'tsmbGraficar
        '
        Me.tsmbGraficar.Name = "tsmbGraficar"
        resources.ApplyResources(Me.tsmbGraficar, "tsmbGraficar")
        '
        'tsmbGrafi
        '
        Me.tsmbGrafi.Name = "tsmbGrafi"
        resources.ApplyResources(Me.tsmbGrafi, "tsmbGrafi")
        '
        'VolumeImpactToolStripMenuItem
        '
        Me.VolumeImpactToolStripMenuItem.Name = "VolumeImpactToolStripMenuItem"
        resources.ApplyResources(Me.VolumeImpactToolStripMenuItem, "VolumeImpactToolStripMenuItem")
        '
        'PriceImpactToolStripMenuItem
        '
        Me.PriceImpactToolStripMenuItem.Name = "PriceImpactToolStripMenuItem"
        resources.ApplyResources(Me.PriceImpactToolStripMenuItem, "PriceImpactToolStripMenuItem")
        '
        'ChangeFolderToolStripMenuItem
        '
        Me.ChangeFolderToolStripMenuItem.Name = "ChangeFolderToolStripMenuItem"
        resources.ApplyResources(Me.ChangeFolderToolStripMenuItem, "ChangeFolderToolStripMenuItem")
        '
        'ComplianceToolStripMenuItem
        '
        Me.ComplianceToolStripMenuItem.Name = "ComplianceToolStripMenuItem"
        resources.ApplyResources(Me.ComplianceToolStripMenuItem, "ComplianceToolStripMenuItem")
        '
        'cmsSubmercado
        '
        Me.cmsSubmercado.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.cmsSubmercado.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmSubmercadoGraficar, Me.tsmSubmercadoOptimizar, Me.tsmSubmercadoExport, Me.SummaryToolStripMenuItem, Me.PriceComplianceToolStripMenuItem})
        Me.cmsSubmercado.Name = "ContextMenuStrip1"
        resources.ApplyResources(Me.cmsSubmercado, "cmsSubmercado")
        '
        'tsmSubmercadoGraficar
        '
        Me.tsmSubmercadoGraficar.Name = "tsmSubmercadoGraficar"
        resources.ApplyResources(Me.tsmSubmercadoGraficar, "tsmSubmercadoGraficar")
        '
        'tsmSubmercadoOptimizar
        '
        Me.tsmSubmercadoOptimizar.Name = "tsmSubmercadoOptimizar"
        resources.ApplyResources(Me.tsmSubmercadoOptimizar, "tsmSubmercadoOptimizar")
        '
        'tsmSubmercadoExport
        '
        Me.tsmSubmercadoExport.Name = "tsmSubmercadoExport"
        resources.ApplyResources(Me.tsmSubmercadoExport, "tsmSubmercadoExport")
        '
        'SummaryToolStripMenuItem
        '
        Me.SummaryToolStripMenuItem.Name = "SummaryToolStripMenuItem"
        resources.ApplyResources(Me.SummaryToolStripMenuItem, "SummaryToolStripMenuItem")
        '
        'PriceComplianceToolStripMenuItem
        '
        Me.PriceComplianceToolStripMenuItem.Name = "PriceComplianceToolStripMenuItem"
        resources.ApplyResources(Me.PriceComplianceToolStripMenuItem, "PriceComplianceToolStripMenuItem")
        '
        'RadioButton1
        '
        resources.ApplyResources(Me.RadioButton1, "RadioButton1")
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        resources.ApplyResources(Me.RadioButton2, "RadioButton2")
        Me.RadioButton2.Checked = True
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'cmsBatchOPT
        '
        Me.cmsBatchOPT.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.cmsBatchOPT.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiBatchDetalle})
        Me.cmsBatchOPT.Name = "ContextMenuStrip1"
        resources.ApplyResources(Me.cmsBatchOPT, "cmsBatchOPT")
        '
        'tsmiBatchDetalle
        '
        Me.tsmiBatchDetalle.Name = "tsmiBatchDetalle"
        resources.ApplyResources(Me.tsmiBatchDetalle, "tsmiBatchDetalle")
        '
        'Button3
        '
        resources.ApplyResources(Me.Button3, "Button3")
        Me.Button3.Name = "Button3"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'fromDTP
        '
        Me.fromDTP.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        resources.ApplyResources(Me.fromDTP, "fromDTP")
        Me.fromDTP.Name = "fromDTP"
        '
        'ToDTP
        '
        Me.ToDTP.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        resources.ApplyResources(Me.ToDTP, "ToDTP")
        Me.ToDTP.Name = "ToDTP"
        '
        'Prod_Menu
        '
        resources.ApplyResources(Me.Prod_Menu, "Prod_Menu")
        Me.Prod_Menu.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.Prod_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuProduction})
        Me.Prod_Menu.Name = "Prod_Menu"
        '
        'menuProduction
        '
        Me.menuProduction.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CalcElastToolStripMenuItem, Me.DayRollinAVGToolStripMenuItem, Me.UpdateVolOIbjToolStripMenuItem, Me.KEYCcmpAfterElastToolStripMenuItem, Me.FillPriceGapsToolStripMenuItem, Me.WinterToolStripMenuItem, Me.ImportToolStripMenuItem, Me.AutomaticRulesToolStripMenuItem})
        Me.menuProduction.Name = "menuProduction"
        resources.ApplyResources(Me.menuProduction, "menuProduction")
        '
        'CalcElastToolStripMenuItem
        '
        Me.CalcElastToolStripMenuItem.Name = "CalcElastToolStripMenuItem"
        resources.ApplyResources(Me.CalcElastToolStripMenuItem, "CalcElastToolStripMenuItem")
        '
        'DayRollinAVGToolStripMenuItem
        '
        Me.DayRollinAVGToolStripMenuItem.Name = "DayRollinAVGToolStripMenuItem"
        resources.ApplyResources(Me.DayRollinAVGToolStripMenuItem, "DayRollinAVGToolStripMenuItem")
        '
        'UpdateVolOIbjToolStripMenuItem
        '
        Me.UpdateVolOIbjToolStripMenuItem.Name = "UpdateVolOIbjToolStripMenuItem"
        resources.ApplyResources(Me.UpdateVolOIbjToolStripMenuItem, "UpdateVolOIbjToolStripMenuItem")
        '
        'KEYCcmpAfterElastToolStripMenuItem
        '
        Me.KEYCcmpAfterElastToolStripMenuItem.Name = "KEYCcmpAfterElastToolStripMenuItem"
        resources.ApplyResources(Me.KEYCcmpAfterElastToolStripMenuItem, "KEYCcmpAfterElastToolStripMenuItem")
        '
        'FillPriceGapsToolStripMenuItem
        '
        Me.FillPriceGapsToolStripMenuItem.Name = "FillPriceGapsToolStripMenuItem"
        resources.ApplyResources(Me.FillPriceGapsToolStripMenuItem, "FillPriceGapsToolStripMenuItem")
        '
        'WinterToolStripMenuItem
        '
        Me.WinterToolStripMenuItem.Name = "WinterToolStripMenuItem"
        resources.ApplyResources(Me.WinterToolStripMenuItem, "WinterToolStripMenuItem")
        '
        'ImportToolStripMenuItem
        '
        Me.ImportToolStripMenuItem.Name = "ImportToolStripMenuItem"
        resources.ApplyResources(Me.ImportToolStripMenuItem, "ImportToolStripMenuItem")
        '
        'AutomaticRulesToolStripMenuItem
        '
        Me.AutomaticRulesToolStripMenuItem.Name = "AutomaticRulesToolStripMenuItem"
        resources.ApplyResources(Me.AutomaticRulesToolStripMenuItem, "AutomaticRulesToolStripMenuItem")
        '
        'Timer1
        '
        Me.Timer1.Interval = 30000
        '
        'lblNewPrices
        '
        resources.ApplyResources(Me.lblNewPrices, "lblNewPrices")
        Me.lblNewPrices.ForeColor = System.Drawing.Color.DarkRed
        Me.lblNewPrices.Name = "lblNewPrices"
        '
        'TimerPrices
        '
        Me.TimerPrices.Enabled = True
        Me.TimerPrices.Interval = 900000
        '
        'frmMain1
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BorderColor = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(106, Byte), Integer))
        Me.BorderThickness = 3
        Me.CaptionBarColor = System.Drawing.Color.FromArgb(CType(CType(5, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.CaptionFont = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CaptionForeColor = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(106, Byte), Integer))
        CaptionImage1.Image = My.Resources.Resources.optimizer_larger_resolution2
        CaptionImage1.Location = New System.Drawing.Point(0, 0)
        CaptionImage1.Name = "CaptionImage1"
        CaptionImage1.Size = New System.Drawing.Size(45, 35)
        Me.CaptionImages.Add(CaptionImage1)
        Me.Controls.Add(Me.butImportData)
        Me.Controls.Add(Me.lblNewPrices)
        Me.Controls.Add(Me.Prod_Menu)
        Me.Controls.Add(Me.ToDTP)
        Me.Controls.Add(Me.fromDTP)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cboProducts)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.MainMenuStrip = Me.Prod_Menu
        Me.MetroColor = System.Drawing.Color.FromArgb(CType(CType(5, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.Name = "frmMain1"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.tsbMAIN.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.StatusStrip2.ResumeLayout(False)
        Me.StatusStrip2.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Tab1.ResumeLayout(False)
        Me.Tab1.PerformLayout()
        CType(Me.dgvMyInfoRevenue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvOptimizeRules, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvMyInfoMarge, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvMyInfoVolume, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip6.ResumeLayout(False)
        Me.ToolStrip6.PerformLayout()
        CType(Me.dgvMyInfoProducts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvCompetitors, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvMyInfoPrice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvGeneral, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Tab5.ResumeLayout(False)
        Me.Tab5.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        CType(Me.dgvOpt1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage5.ResumeLayout(False)
        CType(Me.dgvOpt2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage7.ResumeLayout(False)
        CType(Me.dgvOpt3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage10.ResumeLayout(False)
        CType(Me.dgvOpt4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.TabPage8.ResumeLayout(False)
        CType(Me.GridGroupingControl2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvOptSub, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Tab2.ResumeLayout(False)
        Me.Tab2.PerformLayout()
        CType(Me.dgvModelBenchmark, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip5.ResumeLayout(False)
        Me.ToolStrip5.PerformLayout()
        CType(Me.dgvModel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Tab3.ResumeLayout(False)
        Me.Tab3.PerformLayout()
        CType(Me.dgvData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Tab4.ResumeLayout(False)
        Me.Tab4.PerformLayout()
        Me.Tab6.ResumeLayout(False)
        CType(Me.dgvPricesChanged, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage9.ResumeLayout(False)
        CType(Me.dgvDataEnter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage6.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.dgvReport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.dgvMonthlyMargin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        CType(Me.dgvVsSO, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.menuStrip.ResumeLayout(False)
        Me.cmsSubmercado.ResumeLayout(False)
        Me.cmsBatchOPT.ResumeLayout(False)
        Me.Prod_Menu.ResumeLayout(False)
        Me.Prod_Menu.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
