Namespace GalneNia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDORVANEX_MAP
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDORVANEX_MAP))
        Dim CaptionImage1 As Syncfusion.Windows.Forms.CaptionImage = New Syncfusion.Windows.Forms.CaptionImage()
        Me.DORVANEXMap = New GMap.NET.WindowsForms.GMapControl()
        Me.ToolStripEx1 = New Syncfusion.Windows.Forms.Tools.ToolStripEx()
        Me.cboOutlets = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.cboLogoAction = New System.Windows.Forms.ToolStripComboBox()
        Me.cboMapType = New System.Windows.Forms.ToolStripComboBox()
        Me.TS_ZoomContol = New System.Windows.Forms.ToolStrip()
        Me.tsZoomMas = New System.Windows.Forms.ToolStripButton()
        Me.tsZoom21 = New System.Windows.Forms.ToolStripButton()
        Me.tsZoom20 = New System.Windows.Forms.ToolStripButton()
        Me.tsZoom19 = New System.Windows.Forms.ToolStripButton()
        Me.tsZoom18 = New System.Windows.Forms.ToolStripButton()
        Me.tsZoom17 = New System.Windows.Forms.ToolStripButton()
        Me.tsZoom16 = New System.Windows.Forms.ToolStripButton()
        Me.tsZoom15 = New System.Windows.Forms.ToolStripButton()
        Me.tsZoom14 = New System.Windows.Forms.ToolStripButton()
        Me.tsZoom13 = New System.Windows.Forms.ToolStripButton()
        Me.tsZoom12 = New System.Windows.Forms.ToolStripButton()
        Me.tsZoom11 = New System.Windows.Forms.ToolStripButton()
        Me.tsZoom10 = New System.Windows.Forms.ToolStripButton()
        Me.tsZoom9 = New System.Windows.Forms.ToolStripButton()
        Me.tsZoom8 = New System.Windows.Forms.ToolStripButton()
        Me.tsZoom7 = New System.Windows.Forms.ToolStripButton()
        Me.tsZoom6 = New System.Windows.Forms.ToolStripButton()
        Me.tsZoom5 = New System.Windows.Forms.ToolStripButton()
        Me.tsZoom4 = New System.Windows.Forms.ToolStripButton()
        Me.tsZoom3 = New System.Windows.Forms.ToolStripButton()
        Me.tsZoom2 = New System.Windows.Forms.ToolStripButton()
        Me.tsZoom1 = New System.Windows.Forms.ToolStripButton()
        Me.tsZoomMenos = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.timerLoad = New System.Windows.Forms.Timer(Me.components)
        Me.ToDTP = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboProducts = New System.Windows.Forms.ComboBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Ckbx_OUTL_SQUARES = New System.Windows.Forms.CheckBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.ToolStripEx1.SuspendLayout()
        Me.TS_ZoomContol.SuspendLayout()
        Me.SuspendLayout()
        '
        'DORVANEXMap
        '
        Me.DORVANEXMap.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.DORVANEXMap.Bearing = 0!
        Me.DORVANEXMap.CanDragMap = True
        Me.DORVANEXMap.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DORVANEXMap.EmptyTileColor = System.Drawing.Color.Navy
        Me.DORVANEXMap.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DORVANEXMap.ForeColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.DORVANEXMap.GrayScaleMode = False
        Me.DORVANEXMap.HelperLineOption = GMap.NET.WindowsForms.HelperLineOptions.DontShow
        Me.DORVANEXMap.LevelsKeepInMemmory = 5
        Me.DORVANEXMap.Location = New System.Drawing.Point(0, 0)
        Me.DORVANEXMap.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.DORVANEXMap.MarkersEnabled = True
        Me.DORVANEXMap.MaxZoom = 18
        Me.DORVANEXMap.MinZoom = 2
        Me.DORVANEXMap.MouseWheelZoomType = GMap.NET.MouseWheelZoomType.MousePositionAndCenter
        Me.DORVANEXMap.Name = "DORVANEXMap"
        Me.DORVANEXMap.NegativeMode = False
        Me.DORVANEXMap.PolygonsEnabled = True
        Me.DORVANEXMap.RetryLoadTile = 0
        Me.DORVANEXMap.RoutesEnabled = True
        Me.DORVANEXMap.ScaleMode = GMap.NET.WindowsForms.ScaleModes.Integer
        Me.DORVANEXMap.SelectedAreaFillColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(65, Byte), Integer), CType(CType(105, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.DORVANEXMap.ShowTileGridLines = False
        Me.DORVANEXMap.Size = New System.Drawing.Size(1345, 573)
        Me.DORVANEXMap.TabIndex = 103
        Me.DORVANEXMap.Zoom = 5.0R
        '
        'ToolStripEx1
        '
        Me.ToolStripEx1.ForeColor = System.Drawing.Color.MidnightBlue
        Me.ToolStripEx1.Image = Nothing
        Me.ToolStripEx1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cboOutlets, Me.ToolStripLabel1, Me.cboLogoAction, Me.cboMapType})
        Me.ToolStripEx1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripEx1.Name = "ToolStripEx1"
        Me.ToolStripEx1.Size = New System.Drawing.Size(1345, 40)
        Me.ToolStripEx1.TabIndex = 104
        '
        'cboOutlets
        '
        Me.cboOutlets.Name = "cboOutlets"
        Me.cboOutlets.Size = New System.Drawing.Size(121, 25)
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(87, 22)
        Me.ToolStripLabel1.Text = "ToolStripLabel1"
        Me.ToolStripLabel1.Visible = False
        '
        'cboLogoAction
        '
        Me.cboLogoAction.Name = "cboLogoAction"
        Me.cboLogoAction.Size = New System.Drawing.Size(121, 25)
        '
        'cboMapType
        '
        Me.cboMapType.Name = "cboMapType"
        Me.cboMapType.Size = New System.Drawing.Size(121, 25)
        '
        'TS_ZoomContol
        '
        Me.TS_ZoomContol.Dock = System.Windows.Forms.DockStyle.Left
        Me.TS_ZoomContol.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.TS_ZoomContol.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.TS_ZoomContol.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsZoomMas, Me.tsZoom21, Me.tsZoom20, Me.tsZoom19, Me.tsZoom18, Me.tsZoom17, Me.tsZoom16, Me.tsZoom15, Me.tsZoom14, Me.tsZoom13, Me.tsZoom12, Me.tsZoom11, Me.tsZoom10, Me.tsZoom9, Me.tsZoom8, Me.tsZoom7, Me.tsZoom6, Me.tsZoom5, Me.tsZoom4, Me.tsZoom3, Me.tsZoom2, Me.tsZoom1, Me.tsZoomMenos, Me.ToolStripButton2})
        Me.TS_ZoomContol.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.VerticalStackWithOverflow
        Me.TS_ZoomContol.Location = New System.Drawing.Point(0, 40)
        Me.TS_ZoomContol.Name = "TS_ZoomContol"
        Me.TS_ZoomContol.Size = New System.Drawing.Size(30, 533)
        Me.TS_ZoomContol.TabIndex = 105
        Me.TS_ZoomContol.Text = "ToolStrip2"
        '
        'tsZoomMas
        '
        Me.tsZoomMas.AutoSize = False
        Me.tsZoomMas.BackColor = System.Drawing.SystemColors.Control
        Me.tsZoomMas.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsZoomMas.ForeColor = System.Drawing.Color.White
        Me.tsZoomMas.Image = CType(resources.GetObject("tsZoomMas.Image"), System.Drawing.Image)
        Me.tsZoomMas.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsZoomMas.Name = "tsZoomMas"
        Me.tsZoomMas.Size = New System.Drawing.Size(29, 19)
        Me.tsZoomMas.Tag = "+"
        Me.tsZoomMas.Text = "+"
        Me.tsZoomMas.ToolTipText = "Zoom 21"
        '
        'tsZoom21
        '
        Me.tsZoom21.BackColor = System.Drawing.Color.RoyalBlue
        Me.tsZoom21.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsZoom21.ForeColor = System.Drawing.Color.White
        Me.tsZoom21.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsZoom21.Name = "tsZoom21"
        Me.tsZoom21.Size = New System.Drawing.Size(27, 19)
        Me.tsZoom21.Tag = "21"
        Me.tsZoom21.Text = "21"
        Me.tsZoom21.ToolTipText = "Zoom 21"
        '
        'tsZoom20
        '
        Me.tsZoom20.BackColor = System.Drawing.Color.RoyalBlue
        Me.tsZoom20.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsZoom20.ForeColor = System.Drawing.Color.White
        Me.tsZoom20.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsZoom20.Name = "tsZoom20"
        Me.tsZoom20.Size = New System.Drawing.Size(27, 19)
        Me.tsZoom20.Tag = "20"
        Me.tsZoom20.Text = "20"
        Me.tsZoom20.ToolTipText = "Zoom 20"
        '
        'tsZoom19
        '
        Me.tsZoom19.BackColor = System.Drawing.Color.RoyalBlue
        Me.tsZoom19.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsZoom19.ForeColor = System.Drawing.Color.White
        Me.tsZoom19.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsZoom19.Name = "tsZoom19"
        Me.tsZoom19.Size = New System.Drawing.Size(27, 19)
        Me.tsZoom19.Tag = "19"
        Me.tsZoom19.Text = "19"
        Me.tsZoom19.ToolTipText = "Zoom 19"
        '
        'tsZoom18
        '
        Me.tsZoom18.BackColor = System.Drawing.Color.RoyalBlue
        Me.tsZoom18.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsZoom18.ForeColor = System.Drawing.Color.White
        Me.tsZoom18.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsZoom18.Name = "tsZoom18"
        Me.tsZoom18.Size = New System.Drawing.Size(27, 19)
        Me.tsZoom18.Tag = "18"
        Me.tsZoom18.Text = "18"
        Me.tsZoom18.ToolTipText = "Zoom 18"
        '
        'tsZoom17
        '
        Me.tsZoom17.BackColor = System.Drawing.Color.RoyalBlue
        Me.tsZoom17.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsZoom17.ForeColor = System.Drawing.Color.White
        Me.tsZoom17.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsZoom17.Name = "tsZoom17"
        Me.tsZoom17.Size = New System.Drawing.Size(27, 19)
        Me.tsZoom17.Tag = "17"
        Me.tsZoom17.Text = "17"
        Me.tsZoom17.ToolTipText = "Zoom 17"
        '
        'tsZoom16
        '
        Me.tsZoom16.BackColor = System.Drawing.Color.RoyalBlue
        Me.tsZoom16.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsZoom16.ForeColor = System.Drawing.Color.White
        Me.tsZoom16.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsZoom16.Name = "tsZoom16"
        Me.tsZoom16.Size = New System.Drawing.Size(27, 19)
        Me.tsZoom16.Tag = "16"
        Me.tsZoom16.Text = "16"
        Me.tsZoom16.ToolTipText = "Zoom 16"
        '
        'tsZoom15
        '
        Me.tsZoom15.BackColor = System.Drawing.Color.RoyalBlue
        Me.tsZoom15.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsZoom15.ForeColor = System.Drawing.Color.White
        Me.tsZoom15.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsZoom15.Name = "tsZoom15"
        Me.tsZoom15.Size = New System.Drawing.Size(27, 19)
        Me.tsZoom15.Tag = "15"
        Me.tsZoom15.Text = "15"
        Me.tsZoom15.ToolTipText = "Zoom 15"
        '
        'tsZoom14
        '
        Me.tsZoom14.BackColor = System.Drawing.Color.RoyalBlue
        Me.tsZoom14.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsZoom14.ForeColor = System.Drawing.Color.White
        Me.tsZoom14.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsZoom14.Name = "tsZoom14"
        Me.tsZoom14.Size = New System.Drawing.Size(27, 19)
        Me.tsZoom14.Text = "14"
        Me.tsZoom14.ToolTipText = "Zoom 14"
        '
        'tsZoom13
        '
        Me.tsZoom13.BackColor = System.Drawing.Color.RoyalBlue
        Me.tsZoom13.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsZoom13.ForeColor = System.Drawing.Color.White
        Me.tsZoom13.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsZoom13.Name = "tsZoom13"
        Me.tsZoom13.Size = New System.Drawing.Size(27, 19)
        Me.tsZoom13.Text = "13"
        Me.tsZoom13.ToolTipText = "Zoom 13"
        '
        'tsZoom12
        '
        Me.tsZoom12.BackColor = System.Drawing.Color.RoyalBlue
        Me.tsZoom12.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsZoom12.ForeColor = System.Drawing.Color.White
        Me.tsZoom12.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsZoom12.Name = "tsZoom12"
        Me.tsZoom12.Size = New System.Drawing.Size(27, 19)
        Me.tsZoom12.Text = "12"
        Me.tsZoom12.ToolTipText = "Zoom 12"
        '
        'tsZoom11
        '
        Me.tsZoom11.BackColor = System.Drawing.Color.RoyalBlue
        Me.tsZoom11.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsZoom11.ForeColor = System.Drawing.Color.White
        Me.tsZoom11.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsZoom11.Name = "tsZoom11"
        Me.tsZoom11.Size = New System.Drawing.Size(27, 19)
        Me.tsZoom11.Text = "11"
        Me.tsZoom11.ToolTipText = "Zoom 11"
        '
        'tsZoom10
        '
        Me.tsZoom10.BackColor = System.Drawing.Color.RoyalBlue
        Me.tsZoom10.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsZoom10.ForeColor = System.Drawing.Color.White
        Me.tsZoom10.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsZoom10.Name = "tsZoom10"
        Me.tsZoom10.Size = New System.Drawing.Size(27, 19)
        Me.tsZoom10.Text = "10"
        Me.tsZoom10.ToolTipText = "Zoom 10"
        '
        'tsZoom9
        '
        Me.tsZoom9.BackColor = System.Drawing.Color.RoyalBlue
        Me.tsZoom9.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsZoom9.ForeColor = System.Drawing.Color.White
        Me.tsZoom9.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsZoom9.Name = "tsZoom9"
        Me.tsZoom9.Size = New System.Drawing.Size(27, 19)
        Me.tsZoom9.Text = "9"
        Me.tsZoom9.ToolTipText = "Zoom 9"
        '
        'tsZoom8
        '
        Me.tsZoom8.BackColor = System.Drawing.Color.RoyalBlue
        Me.tsZoom8.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsZoom8.ForeColor = System.Drawing.Color.White
        Me.tsZoom8.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsZoom8.Name = "tsZoom8"
        Me.tsZoom8.Size = New System.Drawing.Size(27, 19)
        Me.tsZoom8.Text = "8"
        Me.tsZoom8.ToolTipText = "Zoom 8"
        '
        'tsZoom7
        '
        Me.tsZoom7.BackColor = System.Drawing.Color.RoyalBlue
        Me.tsZoom7.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsZoom7.ForeColor = System.Drawing.Color.White
        Me.tsZoom7.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsZoom7.Name = "tsZoom7"
        Me.tsZoom7.Size = New System.Drawing.Size(27, 19)
        Me.tsZoom7.Text = "7"
        Me.tsZoom7.ToolTipText = "Zoom 7"
        '
        'tsZoom6
        '
        Me.tsZoom6.BackColor = System.Drawing.Color.RoyalBlue
        Me.tsZoom6.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsZoom6.ForeColor = System.Drawing.Color.White
        Me.tsZoom6.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsZoom6.Name = "tsZoom6"
        Me.tsZoom6.Size = New System.Drawing.Size(27, 19)
        Me.tsZoom6.Text = "6"
        Me.tsZoom6.ToolTipText = "Zoom 6"
        '
        'tsZoom5
        '
        Me.tsZoom5.BackColor = System.Drawing.Color.RoyalBlue
        Me.tsZoom5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsZoom5.ForeColor = System.Drawing.Color.White
        Me.tsZoom5.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsZoom5.Name = "tsZoom5"
        Me.tsZoom5.Size = New System.Drawing.Size(27, 19)
        Me.tsZoom5.Tag = "5"
        Me.tsZoom5.Text = "5"
        Me.tsZoom5.ToolTipText = "Zoom 5"
        '
        'tsZoom4
        '
        Me.tsZoom4.BackColor = System.Drawing.Color.RoyalBlue
        Me.tsZoom4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsZoom4.ForeColor = System.Drawing.Color.White
        Me.tsZoom4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsZoom4.Name = "tsZoom4"
        Me.tsZoom4.Size = New System.Drawing.Size(27, 19)
        Me.tsZoom4.Tag = "4"
        Me.tsZoom4.Text = "4"
        Me.tsZoom4.ToolTipText = "Zoom 4"
        '
        'tsZoom3
        '
        Me.tsZoom3.BackColor = System.Drawing.Color.RoyalBlue
        Me.tsZoom3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsZoom3.ForeColor = System.Drawing.Color.White
        Me.tsZoom3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsZoom3.Name = "tsZoom3"
        Me.tsZoom3.Size = New System.Drawing.Size(27, 19)
        Me.tsZoom3.Tag = "3"
        Me.tsZoom3.Text = "3"
        Me.tsZoom3.ToolTipText = "Zoom 3"
        '
        'tsZoom2
        '
        Me.tsZoom2.BackColor = System.Drawing.Color.RoyalBlue
        Me.tsZoom2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsZoom2.ForeColor = System.Drawing.Color.White
        Me.tsZoom2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsZoom2.Name = "tsZoom2"
        Me.tsZoom2.Size = New System.Drawing.Size(27, 19)
        Me.tsZoom2.Tag = "2"
        Me.tsZoom2.Text = "2"
        Me.tsZoom2.ToolTipText = "Zoom 2"
        '
        'tsZoom1
        '
        Me.tsZoom1.BackColor = System.Drawing.Color.RoyalBlue
        Me.tsZoom1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsZoom1.ForeColor = System.Drawing.Color.White
        Me.tsZoom1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsZoom1.Name = "tsZoom1"
        Me.tsZoom1.Size = New System.Drawing.Size(27, 19)
        Me.tsZoom1.Tag = "1"
        Me.tsZoom1.Text = "1"
        Me.tsZoom1.ToolTipText = "Zoom 1"
        '
        'tsZoomMenos
        '
        Me.tsZoomMenos.AutoSize = False
        Me.tsZoomMenos.BackColor = System.Drawing.SystemColors.Control
        Me.tsZoomMenos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsZoomMenos.ForeColor = System.Drawing.Color.White
        Me.tsZoomMenos.Image = CType(resources.GetObject("tsZoomMenos.Image"), System.Drawing.Image)
        Me.tsZoomMenos.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsZoomMenos.Name = "tsZoomMenos"
        Me.tsZoomMenos.Size = New System.Drawing.Size(29, 19)
        Me.tsZoomMenos.Tag = "-"
        Me.tsZoomMenos.Text = "-"
        Me.tsZoomMenos.ToolTipText = "Zoom -"
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton2.Enabled = False
        Me.ToolStripButton2.ForeColor = System.Drawing.SystemColors.ControlLight
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(27, 19)
        Me.ToolStripButton2.Text = " "
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'timerLoad
        '
        '
        'ToDTP
        '
        Me.ToDTP.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.ToDTP.Location = New System.Drawing.Point(790, 17)
        Me.ToDTP.Name = "ToDTP"
        Me.ToDTP.Size = New System.Drawing.Size(99, 20)
        Me.ToDTP.TabIndex = 106
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(756, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(31, 13)
        Me.Label1.TabIndex = 108
        Me.Label1.Text = "Price"
        '
        'cboProducts
        '
        Me.cboProducts.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboProducts.FormattingEnabled = True
        Me.cboProducts.Location = New System.Drawing.Point(892, 17)
        Me.cboProducts.Name = "cboProducts"
        Me.cboProducts.Size = New System.Drawing.Size(114, 21)
        Me.cboProducts.TabIndex = 107
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(1010, 16)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 109
        Me.Button1.Text = "Refresh"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Ckbx_OUTL_SQUARES
        '
        Me.Ckbx_OUTL_SQUARES.AutoSize = True
        Me.Ckbx_OUTL_SQUARES.Checked = True
        Me.Ckbx_OUTL_SQUARES.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Ckbx_OUTL_SQUARES.Location = New System.Drawing.Point(688, 20)
        Me.Ckbx_OUTL_SQUARES.Name = "Ckbx_OUTL_SQUARES"
        Me.Ckbx_OUTL_SQUARES.Size = New System.Drawing.Size(58, 17)
        Me.Ckbx_OUTL_SQUARES.TabIndex = 110
        Me.Ckbx_OUTL_SQUARES.Text = "square"
        Me.Ckbx_OUTL_SQUARES.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(688, 20)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(58, 17)
        Me.CheckBox1.TabIndex = 110
        Me.CheckBox1.Text = "square"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(1115, 17)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(30, 23)
        Me.Button2.TabIndex = 111
        Me.Button2.Text = "..."
        Me.Button2.UseVisualStyleBackColor = True
        '
        'frmDORVANEX_MAP
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BorderColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BorderThickness = 3
        Me.CaptionBarColor = System.Drawing.Color.FromArgb(CType(CType(5, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.CaptionFont = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CaptionForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        CaptionImage1.Image = My.Resources.Resources.optimizer_larger_resolution
        CaptionImage1.Location = New System.Drawing.Point(0, 0)
        CaptionImage1.Name = "CaptionImage1"
        CaptionImage1.Size = New System.Drawing.Size(50, 30)
        Me.CaptionImages.Add(CaptionImage1)
        Me.ClientSize = New System.Drawing.Size(1345, 573)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Ckbx_OUTL_SQUARES)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cboProducts)
        Me.Controls.Add(Me.ToDTP)
        Me.Controls.Add(Me.TS_ZoomContol)
        Me.Controls.Add(Me.ToolStripEx1)
        Me.Controls.Add(Me.DORVANEXMap)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmDORVANEX_MAP"
        Me.Text = "DORVANEX_MAP"
        Me.ToolStripEx1.ResumeLayout(False)
        Me.ToolStripEx1.PerformLayout()
        Me.TS_ZoomContol.ResumeLayout(False)
        Me.TS_ZoomContol.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DORVANEXMap As GMap.NET.WindowsForms.GMapControl
    Friend WithEvents ToolStripEx1 As Syncfusion.Windows.Forms.Tools.ToolStripEx
    Friend WithEvents cboOutlets As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents cboLogoAction As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents cboMapType As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents TS_ZoomContol As System.Windows.Forms.ToolStrip
    Private WithEvents tsZoomMas As System.Windows.Forms.ToolStripButton
    Private WithEvents tsZoom21 As System.Windows.Forms.ToolStripButton
    Private WithEvents tsZoom20 As System.Windows.Forms.ToolStripButton
    Private WithEvents tsZoom19 As System.Windows.Forms.ToolStripButton
    Private WithEvents tsZoom18 As System.Windows.Forms.ToolStripButton
    Private WithEvents tsZoom17 As System.Windows.Forms.ToolStripButton
    Private WithEvents tsZoom16 As System.Windows.Forms.ToolStripButton
    Private WithEvents tsZoom15 As System.Windows.Forms.ToolStripButton
    Private WithEvents tsZoom14 As System.Windows.Forms.ToolStripButton
    Private WithEvents tsZoom13 As System.Windows.Forms.ToolStripButton
    Private WithEvents tsZoom12 As System.Windows.Forms.ToolStripButton
    Private WithEvents tsZoom11 As System.Windows.Forms.ToolStripButton
    Private WithEvents tsZoom10 As System.Windows.Forms.ToolStripButton
    Private WithEvents tsZoom9 As System.Windows.Forms.ToolStripButton
    Private WithEvents tsZoom8 As System.Windows.Forms.ToolStripButton
    Private WithEvents tsZoom7 As System.Windows.Forms.ToolStripButton
    Private WithEvents tsZoom6 As System.Windows.Forms.ToolStripButton
    Private WithEvents tsZoom5 As System.Windows.Forms.ToolStripButton
    Private WithEvents tsZoom4 As System.Windows.Forms.ToolStripButton
    Private WithEvents tsZoom3 As System.Windows.Forms.ToolStripButton
    Private WithEvents tsZoom2 As System.Windows.Forms.ToolStripButton
    Private WithEvents tsZoom1 As System.Windows.Forms.ToolStripButton
    Private WithEvents tsZoomMenos As System.Windows.Forms.ToolStripButton
    Private WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents timerLoad As System.Windows.Forms.Timer
    Friend WithEvents ToDTP As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboProducts As System.Windows.Forms.ComboBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Ckbx_OUTL_SQUARES As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
End Class
End Namespace
