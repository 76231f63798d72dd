Namespace GalneNia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class RO_Entry
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RO_Entry))
        Me.RectangleShape4 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.RectangleShape3 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TextBox34 = New System.Windows.Forms.TextBox()
        Me.TextBox62 = New System.Windows.Forms.TextBox()
        Me.TextBox84 = New System.Windows.Forms.TextBox()
        Me.TextBox86 = New System.Windows.Forms.TextBox()
        Me.TextBox13 = New System.Windows.Forms.TextBox()
        Me.TextBox57 = New System.Windows.Forms.TextBox()
        Me.ComboBox19 = New System.Windows.Forms.ComboBox()
        Me.TextBox71 = New System.Windows.Forms.TextBox()
        Me.TextBox69 = New System.Windows.Forms.TextBox()
        Me.TextBox68 = New System.Windows.Forms.TextBox()
        Me.TextBox67 = New System.Windows.Forms.TextBox()
        Me.TextBox66 = New System.Windows.Forms.TextBox()
        Me.TextBox65 = New System.Windows.Forms.TextBox()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.TextBox85 = New System.Windows.Forms.TextBox()
        Me.CheckBox50 = New System.Windows.Forms.CheckBox()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.RectangleShape1 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.RectangleShape2 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.RectangleShape8 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.RectangleShape9 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.RectangleShape10 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.RectangleShape11 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.RectangleShape12 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.RectangleShape13 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.RectangleShape5 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.RectangleShape6 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.RectangleShape7 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.RectangleShape14 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.LineShape1 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.RectangleShape15 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.RectangleShape16 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.RectangleShape17 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.RectangleShape18 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.LineShape2 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.RectangleShape19 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.TextBox70 = New System.Windows.Forms.TextBox()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.TextBox104 = New System.Windows.Forms.TextBox()
        Me.TextBox105 = New System.Windows.Forms.TextBox()
        Me.TextBox106 = New System.Windows.Forms.TextBox()
        Me.TextBox107 = New System.Windows.Forms.TextBox()
        Me.TextBox108 = New System.Windows.Forms.TextBox()
        Me.TextBox99 = New System.Windows.Forms.TextBox()
        Me.TextBox100 = New System.Windows.Forms.TextBox()
        Me.TextBox101 = New System.Windows.Forms.TextBox()
        Me.TextBox103 = New System.Windows.Forms.TextBox()
        Me.TextBox98 = New System.Windows.Forms.TextBox()
        Me.TextBox97 = New System.Windows.Forms.TextBox()
        Me.TextBox93 = New System.Windows.Forms.TextBox()
        Me.Label115 = New System.Windows.Forms.Label()
        Me.Label114 = New System.Windows.Forms.Label()
        Me.Label112 = New System.Windows.Forms.Label()
        Me.Label111 = New System.Windows.Forms.Label()
        Me.Label110 = New System.Windows.Forms.Label()
        Me.Label109 = New System.Windows.Forms.Label()
        Me.Label108 = New System.Windows.Forms.Label()
        Me.Label107 = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.CheckBox48 = New System.Windows.Forms.CheckBox()
        Me.CheckBox49 = New System.Windows.Forms.CheckBox()
        Me.CheckBox30 = New System.Windows.Forms.CheckBox()
        Me.CheckBox29 = New System.Windows.Forms.CheckBox()
        Me.CheckBox28 = New System.Windows.Forms.CheckBox()
        Me.CheckBox27 = New System.Windows.Forms.CheckBox()
        Me.CheckBox26 = New System.Windows.Forms.CheckBox()
        Me.CheckBox25 = New System.Windows.Forms.CheckBox()
        Me.CheckBox23 = New System.Windows.Forms.CheckBox()
        Me.CheckBox22 = New System.Windows.Forms.CheckBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.TextBox94 = New System.Windows.Forms.TextBox()
        Me.TextBox92 = New System.Windows.Forms.TextBox()
        Me.TextBox91 = New System.Windows.Forms.TextBox()
        Me.TextBox88 = New System.Windows.Forms.TextBox()
        Me.TextBox87 = New System.Windows.Forms.TextBox()
        Me.TextBox74 = New System.Windows.Forms.TextBox()
        Me.TextBox73 = New System.Windows.Forms.TextBox()
        Me.TextBox72 = New System.Windows.Forms.TextBox()
        Me.TextBox64 = New System.Windows.Forms.TextBox()
        Me.TextBox63 = New System.Windows.Forms.TextBox()
        Me.TextBox61 = New System.Windows.Forms.TextBox()
        Me.TextBox60 = New System.Windows.Forms.TextBox()
        Me.TextBox59 = New System.Windows.Forms.TextBox()
        Me.TextBox58 = New System.Windows.Forms.TextBox()
        Me.TextBox56 = New System.Windows.Forms.TextBox()
        Me.TextBox27 = New System.Windows.Forms.TextBox()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.Label85 = New System.Windows.Forms.Label()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.CheckBox40 = New System.Windows.Forms.CheckBox()
        Me.CheckBox39 = New System.Windows.Forms.CheckBox()
        Me.CheckBox38 = New System.Windows.Forms.CheckBox()
        Me.CheckBox37 = New System.Windows.Forms.CheckBox()
        Me.CheckBox36 = New System.Windows.Forms.CheckBox()
        Me.CheckBox35 = New System.Windows.Forms.CheckBox()
        Me.CheckBox34 = New System.Windows.Forms.CheckBox()
        Me.CheckBox33 = New System.Windows.Forms.CheckBox()
        Me.CheckBox32 = New System.Windows.Forms.CheckBox()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.CheckBox31 = New System.Windows.Forms.CheckBox()
        Me.CheckBox17 = New System.Windows.Forms.CheckBox()
        Me.CheckBox16 = New System.Windows.Forms.CheckBox()
        Me.CheckBox10 = New System.Windows.Forms.CheckBox()
        Me.ComboBox21 = New System.Windows.Forms.ComboBox()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.ComboBox20 = New System.Windows.Forms.ComboBox()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.CheckBox14 = New System.Windows.Forms.CheckBox()
        Me.CheckBox13 = New System.Windows.Forms.CheckBox()
        Me.CheckBox9 = New System.Windows.Forms.CheckBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.ComboBox18 = New System.Windows.Forms.ComboBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.ComboBox17 = New System.Windows.Forms.ComboBox()
        Me.ComboBox16 = New System.Windows.Forms.ComboBox()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Label106 = New System.Windows.Forms.Label()
        Me.ComboBox15 = New System.Windows.Forms.ComboBox()
        Me.Label105 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.TextBox83 = New System.Windows.Forms.TextBox()
        Me.TextBox81 = New System.Windows.Forms.TextBox()
        Me.TextBox82 = New System.Windows.Forms.TextBox()
        Me.TextBox78 = New System.Windows.Forms.TextBox()
        Me.TextBox76 = New System.Windows.Forms.TextBox()
        Me.TextBox75 = New System.Windows.Forms.TextBox()
        Me.TextBox41 = New System.Windows.Forms.TextBox()
        Me.TextBox42 = New System.Windows.Forms.TextBox()
        Me.TextBox51 = New System.Windows.Forms.TextBox()
        Me.TextBox50 = New System.Windows.Forms.TextBox()
        Me.TextBox49 = New System.Windows.Forms.TextBox()
        Me.TextBox48 = New System.Windows.Forms.TextBox()
        Me.TextBox43 = New System.Windows.Forms.TextBox()
        Me.TextBox44 = New System.Windows.Forms.TextBox()
        Me.TextBox45 = New System.Windows.Forms.TextBox()
        Me.TextBox46 = New System.Windows.Forms.TextBox()
        Me.TextBox47 = New System.Windows.Forms.TextBox()
        Me.TextBox35 = New System.Windows.Forms.TextBox()
        Me.TextBox36 = New System.Windows.Forms.TextBox()
        Me.TextBox37 = New System.Windows.Forms.TextBox()
        Me.TextBox38 = New System.Windows.Forms.TextBox()
        Me.TextBox39 = New System.Windows.Forms.TextBox()
        Me.TextBox40 = New System.Windows.Forms.TextBox()
        Me.TextBox28 = New System.Windows.Forms.TextBox()
        Me.TextBox29 = New System.Windows.Forms.TextBox()
        Me.TextBox30 = New System.Windows.Forms.TextBox()
        Me.TextBox31 = New System.Windows.Forms.TextBox()
        Me.TextBox32 = New System.Windows.Forms.TextBox()
        Me.TextBox33 = New System.Windows.Forms.TextBox()
        Me.TextBox20 = New System.Windows.Forms.TextBox()
        Me.TextBox21 = New System.Windows.Forms.TextBox()
        Me.TextBox22 = New System.Windows.Forms.TextBox()
        Me.TextBox23 = New System.Windows.Forms.TextBox()
        Me.TextBox24 = New System.Windows.Forms.TextBox()
        Me.TextBox25 = New System.Windows.Forms.TextBox()
        Me.TextBox26 = New System.Windows.Forms.TextBox()
        Me.TextBox19 = New System.Windows.Forms.TextBox()
        Me.TextBox18 = New System.Windows.Forms.TextBox()
        Me.TextBox17 = New System.Windows.Forms.TextBox()
        Me.TextBox16 = New System.Windows.Forms.TextBox()
        Me.TextBox15 = New System.Windows.Forms.TextBox()
        Me.TextBox14 = New System.Windows.Forms.TextBox()
        Me.CheckBox46 = New System.Windows.Forms.CheckBox()
        Me.CheckBox45 = New System.Windows.Forms.CheckBox()
        Me.Label102 = New System.Windows.Forms.Label()
        Me.Label101 = New System.Windows.Forms.Label()
        Me.ComboBox23 = New System.Windows.Forms.ComboBox()
        Me.Label99 = New System.Windows.Forms.Label()
        Me.Label98 = New System.Windows.Forms.Label()
        Me.Label97 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label84 = New System.Windows.Forms.Label()
        Me.Label83 = New System.Windows.Forms.Label()
        Me.Label82 = New System.Windows.Forms.Label()
        Me.Label81 = New System.Windows.Forms.Label()
        Me.Label80 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.CheckBox24 = New System.Windows.Forms.CheckBox()
        Me.CheckBox21 = New System.Windows.Forms.CheckBox()
        Me.CheckBox20 = New System.Windows.Forms.CheckBox()
        Me.CheckBox19 = New System.Windows.Forms.CheckBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.ComboBox14 = New System.Windows.Forms.ComboBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.CheckBox18 = New System.Windows.Forms.CheckBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.CheckBox12 = New System.Windows.Forms.CheckBox()
        Me.CheckBox15 = New System.Windows.Forms.CheckBox()
        Me.CheckBox11 = New System.Windows.Forms.CheckBox()
        Me.CheckBox8 = New System.Windows.Forms.CheckBox()
        Me.CheckBox7 = New System.Windows.Forms.CheckBox()
        Me.CheckBox6 = New System.Windows.Forms.CheckBox()
        Me.CheckBox5 = New System.Windows.Forms.CheckBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.ShapeContainer3 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.txtEDS = New System.Windows.Forms.TextBox()
        Me.TextBox77 = New System.Windows.Forms.TextBox()
        Me.TextBox80 = New System.Windows.Forms.TextBox()
        Me.TextBox79 = New System.Windows.Forms.TextBox()
        Me.TextBox55 = New System.Windows.Forms.TextBox()
        Me.TextBox54 = New System.Windows.Forms.TextBox()
        Me.TextBox53 = New System.Windows.Forms.TextBox()
        Me.TextBox52 = New System.Windows.Forms.TextBox()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.Outlet_ID = New System.Windows.Forms.TextBox()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label104 = New System.Windows.Forms.Label()
        Me.CheckBox47 = New System.Windows.Forms.CheckBox()
        Me.Label103 = New System.Windows.Forms.Label()
        Me.Label100 = New System.Windows.Forms.Label()
        Me.ComboBox22 = New System.Windows.Forms.ComboBox()
        Me.Label96 = New System.Windows.Forms.Label()
        Me.Label95 = New System.Windows.Forms.Label()
        Me.Label94 = New System.Windows.Forms.Label()
        Me.Label93 = New System.Windows.Forms.Label()
        Me.CheckBox44 = New System.Windows.Forms.CheckBox()
        Me.CheckBox43 = New System.Windows.Forms.CheckBox()
        Me.CheckBox42 = New System.Windows.Forms.CheckBox()
        Me.CheckBox41 = New System.Windows.Forms.CheckBox()
        Me.Label92 = New System.Windows.Forms.Label()
        Me.Label91 = New System.Windows.Forms.Label()
        Me.Label90 = New System.Windows.Forms.Label()
        Me.Label89 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label88 = New System.Windows.Forms.Label()
        Me.Label87 = New System.Windows.Forms.Label()
        Me.Label86 = New System.Windows.Forms.Label()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.ComboBox13 = New System.Windows.Forms.ComboBox()
        Me.CheckBox4 = New System.Windows.Forms.CheckBox()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.ComboBox12 = New System.Windows.Forms.ComboBox()
        Me.ComboBox11 = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.ComboBox10 = New System.Windows.Forms.ComboBox()
        Me.ComboBox9 = New System.Windows.Forms.ComboBox()
        Me.ComboBox8 = New System.Windows.Forms.ComboBox()
        Me.ComboBox7 = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.ComboBox6 = New System.Windows.Forms.ComboBox()
        Me.ComboBox5 = New System.Windows.Forms.ComboBox()
        Me.ComboBox4 = New System.Windows.Forms.ComboBox()
        Me.ComboBox3 = New System.Windows.Forms.ComboBox()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ShapeContainer2 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.tcOptions = New System.Windows.Forms.TabControl()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.TabPage4.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'RectangleShape4
        '
        resources.ApplyResources(Me.RectangleShape4, "RectangleShape4")
        Me.RectangleShape4.Name = "RectangleShape4"
        '
        'RectangleShape3
        '
        resources.ApplyResources(Me.RectangleShape3, "RectangleShape3")
        Me.RectangleShape3.Name = "RectangleShape3"
        '
        'TextBox34
        '
        Me.TextBox34.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        resources.ApplyResources(Me.TextBox34, "TextBox34")
        Me.TextBox34.Name = "TextBox34"
        Me.TextBox34.Tag = "#CST_COOLER_DOORS"
        Me.ToolTip1.SetToolTip(Me.TextBox34, resources.GetString("TextBox34.ToolTip"))
        '
        'TextBox62
        '
        Me.TextBox62.BackColor = System.Drawing.Color.Thistle
        resources.ApplyResources(Me.TextBox62, "TextBox62")
        Me.TextBox62.Name = "TextBox62"
        Me.TextBox62.Tag = "QSR_CHAIN1"
        Me.ToolTip1.SetToolTip(Me.TextBox62, resources.GetString("TextBox62.ToolTip"))
        '
        'TextBox84
        '
        Me.TextBox84.BackColor = System.Drawing.Color.LightSalmon
        resources.ApplyResources(Me.TextBox84, "TextBox84")
        Me.TextBox84.Name = "TextBox84"
        Me.TextBox84.Tag = "P3_BR_NAME"
        Me.ToolTip1.SetToolTip(Me.TextBox84, resources.GetString("TextBox84.ToolTip"))
        '
        'TextBox86
        '
        Me.TextBox86.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        resources.ApplyResources(Me.TextBox86, "TextBox86")
        Me.TextBox86.Name = "TextBox86"
        Me.TextBox86.Tag = "#CST_SEATS"
        Me.ToolTip1.SetToolTip(Me.TextBox86, resources.GetString("TextBox86.ToolTip"))
        '
        'TextBox13
        '
        Me.TextBox13.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        resources.ApplyResources(Me.TextBox13, "TextBox13")
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Tag = "#GAS_ATTD_PUMPS"
        Me.ToolTip1.SetToolTip(Me.TextBox13, resources.GetString("TextBox13.ToolTip"))
        '
        'TextBox57
        '
        Me.TextBox57.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        resources.ApplyResources(Me.TextBox57, "TextBox57")
        Me.TextBox57.Name = "TextBox57"
        Me.TextBox57.Tag = "#CST_GONDOLAS"
        Me.ToolTip1.SetToolTip(Me.TextBox57, resources.GetString("TextBox57.ToolTip"))
        '
        'ComboBox19
        '
        Me.ComboBox19.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ComboBox19.FormattingEnabled = True
        resources.ApplyResources(Me.ComboBox19, "ComboBox19")
        Me.ComboBox19.Name = "ComboBox19"
        Me.ComboBox19.Tag = "CST_GONDOLAS_SIZE"
        Me.ToolTip1.SetToolTip(Me.ComboBox19, resources.GetString("ComboBox19.ToolTip"))
        '
        'TextBox71
        '
        resources.ApplyResources(Me.TextBox71, "TextBox71")
        Me.TextBox71.Name = "TextBox71"
        Me.TextBox71.Tag = "#P1_VOL"
        Me.ToolTip1.SetToolTip(Me.TextBox71, resources.GetString("TextBox71.ToolTip"))
        '
        'TextBox69
        '
        Me.TextBox69.BackColor = System.Drawing.Color.Thistle
        resources.ApplyResources(Me.TextBox69, "TextBox69")
        Me.TextBox69.Name = "TextBox69"
        Me.TextBox69.Tag = "#WSH_VOL"
        Me.ToolTip1.SetToolTip(Me.TextBox69, resources.GetString("TextBox69.ToolTip"))
        '
        'TextBox68
        '
        Me.TextBox68.BackColor = System.Drawing.Color.Thistle
        resources.ApplyResources(Me.TextBox68, "TextBox68")
        Me.TextBox68.Name = "TextBox68"
        Me.TextBox68.Tag = "#QSR_SALES"
        Me.ToolTip1.SetToolTip(Me.TextBox68, resources.GetString("TextBox68.ToolTip"))
        '
        'TextBox67
        '
        Me.TextBox67.BackColor = System.Drawing.Color.Thistle
        resources.ApplyResources(Me.TextBox67, "TextBox67")
        Me.TextBox67.Name = "TextBox67"
        Me.TextBox67.Tag = "#P3_VOL"
        Me.ToolTip1.SetToolTip(Me.TextBox67, resources.GetString("TextBox67.ToolTip"))
        '
        'TextBox66
        '
        resources.ApplyResources(Me.TextBox66, "TextBox66")
        Me.TextBox66.Name = "TextBox66"
        Me.TextBox66.Tag = "#P4_VOL"
        Me.ToolTip1.SetToolTip(Me.TextBox66, resources.GetString("TextBox66.ToolTip"))
        '
        'TextBox65
        '
        resources.ApplyResources(Me.TextBox65, "TextBox65")
        Me.TextBox65.Name = "TextBox65"
        Me.TextBox65.Tag = "#P2_VOL"
        Me.ToolTip1.SetToolTip(Me.TextBox65, resources.GetString("TextBox65.ToolTip"))
        '
        'Label74
        '
        Me.Label74.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label74, "Label74")
        Me.Label74.Name = "Label74"
        Me.ToolTip1.SetToolTip(Me.Label74, resources.GetString("Label74.ToolTip"))
        '
        'TextBox85
        '
        Me.TextBox85.BackColor = System.Drawing.Color.LightSalmon
        resources.ApplyResources(Me.TextBox85, "TextBox85")
        Me.TextBox85.Name = "TextBox85"
        Me.TextBox85.Tag = "P4_BR_NAME"
        Me.ToolTip1.SetToolTip(Me.TextBox85, resources.GetString("TextBox85.ToolTip"))
        '
        'CheckBox50
        '
        Me.CheckBox50.BackColor = System.Drawing.Color.Thistle
        resources.ApplyResources(Me.CheckBox50, "CheckBox50")
        Me.CheckBox50.Name = "CheckBox50"
        Me.CheckBox50.Tag = "SERV_CHECK_CASHING"
        Me.ToolTip1.SetToolTip(Me.CheckBox50, resources.GetString("CheckBox50.ToolTip"))
        Me.CheckBox50.UseVisualStyleBackColor = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(22, 23)
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.Name = "ToolStrip1"
        '
        'RectangleShape1
        '
        resources.ApplyResources(Me.RectangleShape1, "RectangleShape1")
        Me.RectangleShape1.Name = "RectangleShape1"
        '
        'RectangleShape2
        '
        resources.ApplyResources(Me.RectangleShape2, "RectangleShape2")
        Me.RectangleShape2.Name = "RectangleShape2"
        '
        'RectangleShape8
        '
        resources.ApplyResources(Me.RectangleShape8, "RectangleShape8")
        Me.RectangleShape8.Name = "RectangleShape8"
        '
        'RectangleShape9
        '
        resources.ApplyResources(Me.RectangleShape9, "RectangleShape9")
        Me.RectangleShape9.Name = "RectangleShape9"
        '
        'RectangleShape10
        '
        resources.ApplyResources(Me.RectangleShape10, "RectangleShape10")
        Me.RectangleShape10.Name = "RectangleShape10"
        '
        'RectangleShape11
        '
        resources.ApplyResources(Me.RectangleShape11, "RectangleShape11")
        Me.RectangleShape11.Name = "RectangleShape11"
        '
        'RectangleShape12
        '
        resources.ApplyResources(Me.RectangleShape12, "RectangleShape12")
        Me.RectangleShape12.Name = "RectangleShape12"
        '
        'RectangleShape13
        '
        resources.ApplyResources(Me.RectangleShape13, "RectangleShape13")
        Me.RectangleShape13.Name = "RectangleShape13"
        '
        'RectangleShape5
        '
        resources.ApplyResources(Me.RectangleShape5, "RectangleShape5")
        Me.RectangleShape5.Name = "RectangleShape5"
        '
        'RectangleShape6
        '
        resources.ApplyResources(Me.RectangleShape6, "RectangleShape6")
        Me.RectangleShape6.Name = "RectangleShape6"
        '
        'RectangleShape7
        '
        resources.ApplyResources(Me.RectangleShape7, "RectangleShape7")
        Me.RectangleShape7.Name = "RectangleShape7"
        '
        'RectangleShape14
        '
        resources.ApplyResources(Me.RectangleShape14, "RectangleShape14")
        Me.RectangleShape14.Name = "RectangleShape14"
        '
        'LineShape1
        '
        resources.ApplyResources(Me.LineShape1, "LineShape1")
        Me.LineShape1.Name = "LineShape1"
        '
        'RectangleShape15
        '
        resources.ApplyResources(Me.RectangleShape15, "RectangleShape15")
        Me.RectangleShape15.Name = "RectangleShape15"
        '
        'RectangleShape16
        '
        resources.ApplyResources(Me.RectangleShape16, "RectangleShape16")
        Me.RectangleShape16.Name = "RectangleShape16"
        '
        'RectangleShape17
        '
        resources.ApplyResources(Me.RectangleShape17, "RectangleShape17")
        Me.RectangleShape17.Name = "RectangleShape17"
        '
        'RectangleShape18
        '
        resources.ApplyResources(Me.RectangleShape18, "RectangleShape18")
        Me.RectangleShape18.Name = "RectangleShape18"
        '
        'LineShape2
        '
        Me.LineShape2.Name = "LineShape2"
        resources.ApplyResources(Me.LineShape2, "LineShape2")
        '
        'RectangleShape19
        '
        resources.ApplyResources(Me.RectangleShape19, "RectangleShape19")
        Me.RectangleShape19.Name = "RectangleShape19"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.TextBox71)
        Me.TabPage4.Controls.Add(Me.TextBox70)
        Me.TabPage4.Controls.Add(Me.TextBox69)
        Me.TabPage4.Controls.Add(Me.TextBox68)
        Me.TabPage4.Controls.Add(Me.TextBox67)
        Me.TabPage4.Controls.Add(Me.TextBox66)
        Me.TabPage4.Controls.Add(Me.TextBox65)
        Me.TabPage4.Controls.Add(Me.Label75)
        Me.TabPage4.Controls.Add(Me.Label74)
        Me.TabPage4.Controls.Add(Me.Label73)
        Me.TabPage4.Controls.Add(Me.Label72)
        Me.TabPage4.Controls.Add(Me.Label71)
        Me.TabPage4.Controls.Add(Me.Label70)
        Me.TabPage4.Controls.Add(Me.Label69)
        Me.TabPage4.Controls.Add(Me.Label68)
        Me.TabPage4.Controls.Add(Me.TextBox104)
        Me.TabPage4.Controls.Add(Me.TextBox105)
        Me.TabPage4.Controls.Add(Me.TextBox106)
        Me.TabPage4.Controls.Add(Me.TextBox107)
        Me.TabPage4.Controls.Add(Me.TextBox108)
        Me.TabPage4.Controls.Add(Me.TextBox99)
        Me.TabPage4.Controls.Add(Me.TextBox100)
        Me.TabPage4.Controls.Add(Me.TextBox101)
        Me.TabPage4.Controls.Add(Me.TextBox103)
        Me.TabPage4.Controls.Add(Me.TextBox98)
        Me.TabPage4.Controls.Add(Me.TextBox97)
        Me.TabPage4.Controls.Add(Me.TextBox93)
        Me.TabPage4.Controls.Add(Me.Label115)
        Me.TabPage4.Controls.Add(Me.Label114)
        Me.TabPage4.Controls.Add(Me.Label112)
        Me.TabPage4.Controls.Add(Me.Label111)
        Me.TabPage4.Controls.Add(Me.Label110)
        Me.TabPage4.Controls.Add(Me.Label109)
        Me.TabPage4.Controls.Add(Me.Label108)
        Me.TabPage4.Controls.Add(Me.Label107)
        resources.ApplyResources(Me.TabPage4, "TabPage4")
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'TextBox70
        '
        Me.TextBox70.BackColor = System.Drawing.Color.Thistle
        resources.ApplyResources(Me.TextBox70, "TextBox70")
        Me.TextBox70.Name = "TextBox70"
        Me.TextBox70.Tag = "#OIL_CHANGE_VOL"
        '
        'Label75
        '
        Me.Label75.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label75, "Label75")
        Me.Label75.Name = "Label75"
        '
        'Label73
        '
        Me.Label73.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label73, "Label73")
        Me.Label73.Name = "Label73"
        '
        'Label72
        '
        Me.Label72.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label72, "Label72")
        Me.Label72.Name = "Label72"
        Me.Label72.Tag = " "
        '
        'Label71
        '
        Me.Label71.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label71, "Label71")
        Me.Label71.Name = "Label71"
        '
        'Label70
        '
        Me.Label70.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label70, "Label70")
        Me.Label70.Name = "Label70"
        '
        'Label69
        '
        Me.Label69.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label69, "Label69")
        Me.Label69.Name = "Label69"
        '
        'Label68
        '
        Me.Label68.BackColor = System.Drawing.Color.Gainsboro
        Me.Label68.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label68, "Label68")
        Me.Label68.Name = "Label68"
        '
        'TextBox104
        '
        Me.TextBox104.BackColor = System.Drawing.Color.LightSalmon
        resources.ApplyResources(Me.TextBox104, "TextBox104")
        Me.TextBox104.Name = "TextBox104"
        Me.TextBox104.Tag = "#P2_GM_OVRD"
        '
        'TextBox105
        '
        Me.TextBox105.BackColor = System.Drawing.Color.LightSalmon
        resources.ApplyResources(Me.TextBox105, "TextBox105")
        Me.TextBox105.Name = "TextBox105"
        Me.TextBox105.Tag = "#P4_GM_OVRD"
        '
        'TextBox106
        '
        Me.TextBox106.BackColor = System.Drawing.Color.LightSalmon
        resources.ApplyResources(Me.TextBox106, "TextBox106")
        Me.TextBox106.Name = "TextBox106"
        Me.TextBox106.Tag = "#P3_GM_OVRD"
        '
        'TextBox107
        '
        Me.TextBox107.BackColor = System.Drawing.Color.PaleTurquoise
        resources.ApplyResources(Me.TextBox107, "TextBox107")
        Me.TextBox107.Name = "TextBox107"
        Me.TextBox107.Tag = "#P1_A_OVRD"
        '
        'TextBox108
        '
        Me.TextBox108.BackColor = System.Drawing.Color.PaleTurquoise
        resources.ApplyResources(Me.TextBox108, "TextBox108")
        Me.TextBox108.Name = "TextBox108"
        Me.TextBox108.Tag = "#P2_A_OVRD"
        '
        'TextBox99
        '
        Me.TextBox99.BackColor = System.Drawing.Color.PaleTurquoise
        resources.ApplyResources(Me.TextBox99, "TextBox99")
        Me.TextBox99.Name = "TextBox99"
        Me.TextBox99.Tag = "#P3_A_OVRD"
        '
        'TextBox100
        '
        Me.TextBox100.BackColor = System.Drawing.Color.PaleTurquoise
        resources.ApplyResources(Me.TextBox100, "TextBox100")
        Me.TextBox100.Name = "TextBox100"
        Me.TextBox100.Tag = "#P4_A_OVRD"
        '
        'TextBox101
        '
        Me.TextBox101.BackColor = System.Drawing.Color.Black
        Me.TextBox101.ForeColor = System.Drawing.Color.White
        resources.ApplyResources(Me.TextBox101, "TextBox101")
        Me.TextBox101.Name = "TextBox101"
        Me.TextBox101.Tag = "#P4_O_OVRD"
        '
        'TextBox103
        '
        Me.TextBox103.BackColor = System.Drawing.Color.Black
        Me.TextBox103.ForeColor = System.Drawing.Color.White
        resources.ApplyResources(Me.TextBox103, "TextBox103")
        Me.TextBox103.Name = "TextBox103"
        Me.TextBox103.Tag = "#P3_O_OVRD"
        '
        'TextBox98
        '
        Me.TextBox98.BackColor = System.Drawing.Color.Black
        Me.TextBox98.ForeColor = System.Drawing.Color.White
        resources.ApplyResources(Me.TextBox98, "TextBox98")
        Me.TextBox98.Name = "TextBox98"
        Me.TextBox98.Tag = "#P1_O_OVRD"
        '
        'TextBox97
        '
        Me.TextBox97.BackColor = System.Drawing.Color.Black
        Me.TextBox97.ForeColor = System.Drawing.Color.White
        resources.ApplyResources(Me.TextBox97, "TextBox97")
        Me.TextBox97.Name = "TextBox97"
        Me.TextBox97.Tag = "#P2_O_OVRD"
        '
        'TextBox93
        '
        Me.TextBox93.BackColor = System.Drawing.Color.LightSalmon
        resources.ApplyResources(Me.TextBox93, "TextBox93")
        Me.TextBox93.Name = "TextBox93"
        Me.TextBox93.Tag = "#P1_GM_OVRD"
        '
        'Label115
        '
        resources.ApplyResources(Me.Label115, "Label115")
        Me.Label115.Name = "Label115"
        '
        'Label114
        '
        resources.ApplyResources(Me.Label114, "Label114")
        Me.Label114.Name = "Label114"
        '
        'Label112
        '
        resources.ApplyResources(Me.Label112, "Label112")
        Me.Label112.Name = "Label112"
        '
        'Label111
        '
        resources.ApplyResources(Me.Label111, "Label111")
        Me.Label111.Name = "Label111"
        '
        'Label110
        '
        resources.ApplyResources(Me.Label110, "Label110")
        Me.Label110.Name = "Label110"
        '
        'Label109
        '
        resources.ApplyResources(Me.Label109, "Label109")
        Me.Label109.Name = "Label109"
        '
        'Label108
        '
        resources.ApplyResources(Me.Label108, "Label108")
        Me.Label108.Name = "Label108"
        '
        'Label107
        '
        Me.Label107.BackColor = System.Drawing.Color.Gainsboro
        Me.Label107.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label107, "Label107")
        Me.Label107.Name = "Label107"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.CheckBox50)
        Me.TabPage3.Controls.Add(Me.CheckBox48)
        Me.TabPage3.Controls.Add(Me.CheckBox49)
        Me.TabPage3.Controls.Add(Me.CheckBox30)
        Me.TabPage3.Controls.Add(Me.CheckBox29)
        Me.TabPage3.Controls.Add(Me.CheckBox28)
        Me.TabPage3.Controls.Add(Me.CheckBox27)
        Me.TabPage3.Controls.Add(Me.CheckBox26)
        Me.TabPage3.Controls.Add(Me.CheckBox25)
        Me.TabPage3.Controls.Add(Me.CheckBox23)
        Me.TabPage3.Controls.Add(Me.CheckBox22)
        Me.TabPage3.Controls.Add(Me.Label42)
        Me.TabPage3.Controls.Add(Me.TextBox94)
        Me.TabPage3.Controls.Add(Me.TextBox92)
        Me.TabPage3.Controls.Add(Me.TextBox91)
        Me.TabPage3.Controls.Add(Me.TextBox88)
        Me.TabPage3.Controls.Add(Me.TextBox87)
        Me.TabPage3.Controls.Add(Me.TextBox86)
        Me.TabPage3.Controls.Add(Me.TextBox84)
        Me.TabPage3.Controls.Add(Me.TextBox74)
        Me.TabPage3.Controls.Add(Me.TextBox73)
        Me.TabPage3.Controls.Add(Me.TextBox72)
        Me.TabPage3.Controls.Add(Me.TextBox64)
        Me.TabPage3.Controls.Add(Me.TextBox63)
        Me.TabPage3.Controls.Add(Me.TextBox62)
        Me.TabPage3.Controls.Add(Me.TextBox61)
        Me.TabPage3.Controls.Add(Me.TextBox60)
        Me.TabPage3.Controls.Add(Me.TextBox59)
        Me.TabPage3.Controls.Add(Me.TextBox58)
        Me.TabPage3.Controls.Add(Me.TextBox57)
        Me.TabPage3.Controls.Add(Me.TextBox56)
        Me.TabPage3.Controls.Add(Me.TextBox34)
        Me.TabPage3.Controls.Add(Me.TextBox27)
        Me.TabPage3.Controls.Add(Me.Label66)
        Me.TabPage3.Controls.Add(Me.Label85)
        Me.TabPage3.Controls.Add(Me.Label79)
        Me.TabPage3.Controls.Add(Me.Label78)
        Me.TabPage3.Controls.Add(Me.Label77)
        Me.TabPage3.Controls.Add(Me.Label76)
        Me.TabPage3.Controls.Add(Me.Label67)
        Me.TabPage3.Controls.Add(Me.Label65)
        Me.TabPage3.Controls.Add(Me.CheckBox40)
        Me.TabPage3.Controls.Add(Me.CheckBox39)
        Me.TabPage3.Controls.Add(Me.CheckBox38)
        Me.TabPage3.Controls.Add(Me.CheckBox37)
        Me.TabPage3.Controls.Add(Me.CheckBox36)
        Me.TabPage3.Controls.Add(Me.CheckBox35)
        Me.TabPage3.Controls.Add(Me.CheckBox34)
        Me.TabPage3.Controls.Add(Me.CheckBox33)
        Me.TabPage3.Controls.Add(Me.CheckBox32)
        Me.TabPage3.Controls.Add(Me.Label64)
        Me.TabPage3.Controls.Add(Me.Label63)
        Me.TabPage3.Controls.Add(Me.Label25)
        Me.TabPage3.Controls.Add(Me.Label61)
        Me.TabPage3.Controls.Add(Me.Label60)
        Me.TabPage3.Controls.Add(Me.CheckBox31)
        Me.TabPage3.Controls.Add(Me.CheckBox17)
        Me.TabPage3.Controls.Add(Me.CheckBox16)
        Me.TabPage3.Controls.Add(Me.CheckBox10)
        Me.TabPage3.Controls.Add(Me.ComboBox21)
        Me.TabPage3.Controls.Add(Me.Label59)
        Me.TabPage3.Controls.Add(Me.Label58)
        Me.TabPage3.Controls.Add(Me.Label57)
        Me.TabPage3.Controls.Add(Me.ComboBox20)
        Me.TabPage3.Controls.Add(Me.ComboBox19)
        Me.TabPage3.Controls.Add(Me.Label55)
        Me.TabPage3.Controls.Add(Me.CheckBox14)
        Me.TabPage3.Controls.Add(Me.CheckBox13)
        Me.TabPage3.Controls.Add(Me.CheckBox9)
        Me.TabPage3.Controls.Add(Me.Label54)
        Me.TabPage3.Controls.Add(Me.ComboBox18)
        Me.TabPage3.Controls.Add(Me.Label53)
        Me.TabPage3.Controls.Add(Me.Label52)
        Me.TabPage3.Controls.Add(Me.Label51)
        Me.TabPage3.Controls.Add(Me.Label50)
        Me.TabPage3.Controls.Add(Me.Label48)
        Me.TabPage3.Controls.Add(Me.Label19)
        Me.TabPage3.Controls.Add(Me.Label11)
        Me.TabPage3.Controls.Add(Me.ComboBox17)
        Me.TabPage3.Controls.Add(Me.ComboBox16)
        Me.TabPage3.Controls.Add(Me.ShapeContainer1)
        resources.ApplyResources(Me.TabPage3, "TabPage3")
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'CheckBox48
        '
        resources.ApplyResources(Me.CheckBox48, "CheckBox48")
        Me.CheckBox48.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CheckBox48.Name = "CheckBox48"
        Me.CheckBox48.Tag = "WSH_UNDERBODY"
        Me.CheckBox48.UseVisualStyleBackColor = False
        '
        'CheckBox49
        '
        resources.ApplyResources(Me.CheckBox49, "CheckBox49")
        Me.CheckBox49.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CheckBox49.Name = "CheckBox49"
        Me.CheckBox49.Tag = "WSH_WAX"
        Me.CheckBox49.UseVisualStyleBackColor = False
        '
        'CheckBox30
        '
        Me.CheckBox30.BackColor = System.Drawing.Color.Thistle
        resources.ApplyResources(Me.CheckBox30, "CheckBox30")
        Me.CheckBox30.Name = "CheckBox30"
        Me.CheckBox30.Tag = "SERV_RESTAURANT"
        Me.CheckBox30.UseVisualStyleBackColor = False
        '
        'CheckBox29
        '
        Me.CheckBox29.BackColor = System.Drawing.Color.Thistle
        resources.ApplyResources(Me.CheckBox29, "CheckBox29")
        Me.CheckBox29.Name = "CheckBox29"
        Me.CheckBox29.Tag = "SERV_LUNCH_BAR"
        Me.CheckBox29.UseVisualStyleBackColor = False
        '
        'CheckBox28
        '
        Me.CheckBox28.BackColor = System.Drawing.Color.Thistle
        resources.ApplyResources(Me.CheckBox28, "CheckBox28")
        Me.CheckBox28.Name = "CheckBox28"
        Me.CheckBox28.Tag = "SERV_TBA"
        Me.CheckBox28.UseVisualStyleBackColor = False
        '
        'CheckBox27
        '
        Me.CheckBox27.BackColor = System.Drawing.Color.Thistle
        resources.ApplyResources(Me.CheckBox27, "CheckBox27")
        Me.CheckBox27.Name = "CheckBox27"
        Me.CheckBox27.Tag = "SERV_TIRE_REPAIR"
        Me.CheckBox27.UseVisualStyleBackColor = False
        '
        'CheckBox26
        '
        Me.CheckBox26.BackColor = System.Drawing.Color.Thistle
        resources.ApplyResources(Me.CheckBox26, "CheckBox26")
        Me.CheckBox26.Name = "CheckBox26"
        Me.CheckBox26.Tag = "SERV_TRUCK_OIL_CHG"
        Me.CheckBox26.UseVisualStyleBackColor = False
        '
        'CheckBox25
        '
        Me.CheckBox25.BackColor = System.Drawing.Color.Thistle
        resources.ApplyResources(Me.CheckBox25, "CheckBox25")
        Me.CheckBox25.Name = "CheckBox25"
        Me.CheckBox25.Tag = "SERV_OTHER"
        Me.CheckBox25.UseVisualStyleBackColor = False
        '
        'CheckBox23
        '
        Me.CheckBox23.BackColor = System.Drawing.Color.Thistle
        resources.ApplyResources(Me.CheckBox23, "CheckBox23")
        Me.CheckBox23.Name = "CheckBox23"
        Me.CheckBox23.Tag = "SERV_ATM"
        Me.CheckBox23.UseVisualStyleBackColor = False
        '
        'CheckBox22
        '
        Me.CheckBox22.BackColor = System.Drawing.Color.Thistle
        resources.ApplyResources(Me.CheckBox22, "CheckBox22")
        Me.CheckBox22.Name = "CheckBox22"
        Me.CheckBox22.Tag = "SERV_KIOSK"
        Me.CheckBox22.UseVisualStyleBackColor = False
        '
        'Label42
        '
        Me.Label42.BackColor = System.Drawing.Color.Gainsboro
        Me.Label42.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label42, "Label42")
        Me.Label42.Name = "Label42"
        '
        'TextBox94
        '
        resources.ApplyResources(Me.TextBox94, "TextBox94")
        Me.TextBox94.Name = "TextBox94"
        Me.TextBox94.Tag = "#PMT_PRE_PAY"
        '
        'TextBox92
        '
        resources.ApplyResources(Me.TextBox92, "TextBox92")
        Me.TextBox92.Name = "TextBox92"
        Me.TextBox92.Tag = "#INTERSTATE_CONVENIENCE_RATING"
        '
        'TextBox91
        '
        resources.ApplyResources(Me.TextBox91, "TextBox91")
        Me.TextBox91.Name = "TextBox91"
        Me.TextBox91.Tag = "#INTERSTATE_AWARENESS_RATING"
        '
        'TextBox88
        '
        resources.ApplyResources(Me.TextBox88, "TextBox88")
        Me.TextBox88.Name = "TextBox88"
        Me.TextBox88.Tag = "#LONX_NUM"
        '
        'TextBox87
        '
        resources.ApplyResources(Me.TextBox87, "TextBox87")
        Me.TextBox87.Name = "TextBox87"
        Me.TextBox87.Tag = "#LATY_NUM"
        '
        'TextBox74
        '
        Me.TextBox74.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        resources.ApplyResources(Me.TextBox74, "TextBox74")
        Me.TextBox74.Name = "TextBox74"
        Me.TextBox74.Tag = "#SERV_AUTO_REPAIR_BAYS"
        '
        'TextBox73
        '
        Me.TextBox73.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        resources.ApplyResources(Me.TextBox73, "TextBox73")
        Me.TextBox73.Name = "TextBox73"
        Me.TextBox73.Tag = "#NORMAL_OIL_CHANGE_BAYS"
        '
        'TextBox72
        '
        Me.TextBox72.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        resources.ApplyResources(Me.TextBox72, "TextBox72")
        Me.TextBox72.Name = "TextBox72"
        Me.TextBox72.Tag = "#QUICK_OIL_CHANGE_BAYS"
        '
        'TextBox64
        '
        Me.TextBox64.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        resources.ApplyResources(Me.TextBox64, "TextBox64")
        Me.TextBox64.Name = "TextBox64"
        Me.TextBox64.Tag = "#QSR_INSIDE_SEATS"
        '
        'TextBox63
        '
        Me.TextBox63.BackColor = System.Drawing.Color.Thistle
        resources.ApplyResources(Me.TextBox63, "TextBox63")
        Me.TextBox63.Name = "TextBox63"
        Me.TextBox63.Tag = "QSR_CHAIN2"
        '
        'TextBox61
        '
        Me.TextBox61.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        resources.ApplyResources(Me.TextBox61, "TextBox61")
        Me.TextBox61.Name = "TextBox61"
        Me.TextBox61.Tag = "#WSH_BAYS"
        '
        'TextBox60
        '
        Me.TextBox60.BackColor = System.Drawing.Color.PaleTurquoise
        resources.ApplyResources(Me.TextBox60, "TextBox60")
        Me.TextBox60.Name = "TextBox60"
        Me.TextBox60.Tag = "#CST_PRICE_1"
        '
        'TextBox59
        '
        Me.TextBox59.BackColor = System.Drawing.Color.PaleTurquoise
        resources.ApplyResources(Me.TextBox59, "TextBox59")
        Me.TextBox59.Name = "TextBox59"
        Me.TextBox59.Tag = "#CST_PRICE_2"
        '
        'TextBox58
        '
        Me.TextBox58.BackColor = System.Drawing.Color.PaleTurquoise
        resources.ApplyResources(Me.TextBox58, "TextBox58")
        Me.TextBox58.Name = "TextBox58"
        Me.TextBox58.Tag = "#CST_PRICE_3"
        '
        'TextBox56
        '
        Me.TextBox56.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        resources.ApplyResources(Me.TextBox56, "TextBox56")
        Me.TextBox56.Name = "TextBox56"
        Me.TextBox56.Tag = "#NO_OF_REGISTERS"
        '
        'TextBox27
        '
        Me.TextBox27.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        resources.ApplyResources(Me.TextBox27, "TextBox27")
        Me.TextBox27.Name = "TextBox27"
        Me.TextBox27.Tag = "#CST_DED_PARK_SPACES"
        '
        'Label66
        '
        Me.Label66.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label66, "Label66")
        Me.Label66.Name = "Label66"
        '
        'Label85
        '
        Me.Label85.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label85, "Label85")
        Me.Label85.Name = "Label85"
        '
        'Label79
        '
        Me.Label79.BackColor = System.Drawing.Color.Gainsboro
        Me.Label79.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label79, "Label79")
        Me.Label79.Name = "Label79"
        '
        'Label78
        '
        Me.Label78.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label78, "Label78")
        Me.Label78.Name = "Label78"
        '
        'Label77
        '
        Me.Label77.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label77, "Label77")
        Me.Label77.Name = "Label77"
        '
        'Label76
        '
        Me.Label76.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label76, "Label76")
        Me.Label76.Name = "Label76"
        '
        'Label67
        '
        Me.Label67.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label67, "Label67")
        Me.Label67.Name = "Label67"
        '
        'Label65
        '
        Me.Label65.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label65, "Label65")
        Me.Label65.Name = "Label65"
        '
        'CheckBox40
        '
        resources.ApplyResources(Me.CheckBox40, "CheckBox40")
        Me.CheckBox40.BackColor = System.Drawing.Color.Thistle
        Me.CheckBox40.Name = "CheckBox40"
        Me.CheckBox40.Tag = "QSR_OTHER"
        Me.CheckBox40.UseVisualStyleBackColor = False
        '
        'CheckBox39
        '
        resources.ApplyResources(Me.CheckBox39, "CheckBox39")
        Me.CheckBox39.BackColor = System.Drawing.Color.Thistle
        Me.CheckBox39.Name = "CheckBox39"
        Me.CheckBox39.Tag = "QSR_PIZZA"
        Me.CheckBox39.UseVisualStyleBackColor = False
        '
        'CheckBox38
        '
        resources.ApplyResources(Me.CheckBox38, "CheckBox38")
        Me.CheckBox38.BackColor = System.Drawing.Color.Thistle
        Me.CheckBox38.Name = "CheckBox38"
        Me.CheckBox38.Tag = "QSR_CHICKEN"
        Me.CheckBox38.UseVisualStyleBackColor = False
        '
        'CheckBox37
        '
        resources.ApplyResources(Me.CheckBox37, "CheckBox37")
        Me.CheckBox37.BackColor = System.Drawing.Color.Thistle
        Me.CheckBox37.Name = "CheckBox37"
        Me.CheckBox37.Tag = "QSR_SANDWICH"
        Me.CheckBox37.UseVisualStyleBackColor = False
        '
        'CheckBox36
        '
        Me.CheckBox36.BackColor = System.Drawing.Color.Thistle
        resources.ApplyResources(Me.CheckBox36, "CheckBox36")
        Me.CheckBox36.Name = "CheckBox36"
        Me.CheckBox36.Tag = "QSR_HAMBURGER"
        Me.CheckBox36.UseVisualStyleBackColor = False
        '
        'CheckBox35
        '
        Me.CheckBox35.BackColor = System.Drawing.Color.Thistle
        resources.ApplyResources(Me.CheckBox35, "CheckBox35")
        Me.CheckBox35.Name = "CheckBox35"
        Me.CheckBox35.Tag = "QSR_DONUTS"
        Me.CheckBox35.UseVisualStyleBackColor = False
        '
        'CheckBox34
        '
        resources.ApplyResources(Me.CheckBox34, "CheckBox34")
        Me.CheckBox34.BackColor = System.Drawing.Color.Thistle
        Me.CheckBox34.Name = "CheckBox34"
        Me.CheckBox34.Tag = "QSR_DINNER_SERVED"
        Me.CheckBox34.UseVisualStyleBackColor = False
        '
        'CheckBox33
        '
        resources.ApplyResources(Me.CheckBox33, "CheckBox33")
        Me.CheckBox33.BackColor = System.Drawing.Color.Thistle
        Me.CheckBox33.Name = "CheckBox33"
        Me.CheckBox33.Tag = "QSR_LUNCH_SERVED"
        Me.CheckBox33.UseVisualStyleBackColor = False
        '
        'CheckBox32
        '
        Me.CheckBox32.BackColor = System.Drawing.Color.Thistle
        resources.ApplyResources(Me.CheckBox32, "CheckBox32")
        Me.CheckBox32.Name = "CheckBox32"
        Me.CheckBox32.Tag = "QSR_BREAKFAST_SERVED"
        Me.CheckBox32.UseVisualStyleBackColor = False
        '
        'Label64
        '
        Me.Label64.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label64, "Label64")
        Me.Label64.Name = "Label64"
        '
        'Label63
        '
        Me.Label63.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label63, "Label63")
        Me.Label63.Name = "Label63"
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.Gainsboro
        Me.Label25.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label25, "Label25")
        Me.Label25.Name = "Label25"
        '
        'Label61
        '
        Me.Label61.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label61, "Label61")
        Me.Label61.Name = "Label61"
        '
        'Label60
        '
        Me.Label60.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label60, "Label60")
        Me.Label60.Name = "Label60"
        '
        'CheckBox31
        '
        resources.ApplyResources(Me.CheckBox31, "CheckBox31")
        Me.CheckBox31.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CheckBox31.Name = "CheckBox31"
        Me.CheckBox31.Tag = "WSH_BY_HAND"
        Me.CheckBox31.UseVisualStyleBackColor = False
        '
        'CheckBox17
        '
        resources.ApplyResources(Me.CheckBox17, "CheckBox17")
        Me.CheckBox17.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CheckBox17.Name = "CheckBox17"
        Me.CheckBox17.Tag = "WSH_BRUSH"
        Me.CheckBox17.UseVisualStyleBackColor = False
        '
        'CheckBox16
        '
        resources.ApplyResources(Me.CheckBox16, "CheckBox16")
        Me.CheckBox16.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CheckBox16.Name = "CheckBox16"
        Me.CheckBox16.Tag = "WSH_DRYER"
        Me.CheckBox16.UseVisualStyleBackColor = False
        '
        'CheckBox10
        '
        resources.ApplyResources(Me.CheckBox10, "CheckBox10")
        Me.CheckBox10.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CheckBox10.Name = "CheckBox10"
        Me.CheckBox10.Tag = "WSH_TRUCKS"
        Me.CheckBox10.UseVisualStyleBackColor = False
        '
        'ComboBox21
        '
        Me.ComboBox21.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ComboBox21.FormattingEnabled = True
        resources.ApplyResources(Me.ComboBox21, "ComboBox21")
        Me.ComboBox21.Name = "ComboBox21"
        Me.ComboBox21.Tag = "WSH_FAC_TYPE"
        '
        'Label59
        '
        Me.Label59.BackColor = System.Drawing.Color.Gainsboro
        Me.Label59.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label59, "Label59")
        Me.Label59.Name = "Label59"
        '
        'Label58
        '
        Me.Label58.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label58, "Label58")
        Me.Label58.Name = "Label58"
        '
        'Label57
        '
        Me.Label57.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label57, "Label57")
        Me.Label57.Name = "Label57"
        '
        'ComboBox20
        '
        Me.ComboBox20.BackColor = System.Drawing.Color.LightGreen
        Me.ComboBox20.FormattingEnabled = True
        resources.ApplyResources(Me.ComboBox20, "ComboBox20")
        Me.ComboBox20.Name = "ComboBox20"
        Me.ComboBox20.Tag = "CST_PED_RATE"
        '
        'Label55
        '
        Me.Label55.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label55, "Label55")
        Me.Label55.Name = "Label55"
        '
        'CheckBox14
        '
        resources.ApplyResources(Me.CheckBox14, "CheckBox14")
        Me.CheckBox14.BackColor = System.Drawing.Color.Thistle
        Me.CheckBox14.Name = "CheckBox14"
        Me.CheckBox14.Tag = "CST_HOT_DRINKS"
        Me.CheckBox14.UseVisualStyleBackColor = False
        '
        'CheckBox13
        '
        resources.ApplyResources(Me.CheckBox13, "CheckBox13")
        Me.CheckBox13.BackColor = System.Drawing.Color.Thistle
        Me.CheckBox13.Name = "CheckBox13"
        Me.CheckBox13.Tag = "CST_FF_MODULE"
        Me.CheckBox13.UseVisualStyleBackColor = False
        '
        'CheckBox9
        '
        resources.ApplyResources(Me.CheckBox9, "CheckBox9")
        Me.CheckBox9.BackColor = System.Drawing.Color.Thistle
        Me.CheckBox9.Name = "CheckBox9"
        Me.CheckBox9.Tag = "CST_WINE_LIQUOR"
        Me.CheckBox9.UseVisualStyleBackColor = False
        '
        'Label54
        '
        Me.Label54.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label54, "Label54")
        Me.Label54.Name = "Label54"
        '
        'ComboBox18
        '
        Me.ComboBox18.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ComboBox18.FormattingEnabled = True
        resources.ApplyResources(Me.ComboBox18, "ComboBox18")
        Me.ComboBox18.Name = "ComboBox18"
        Me.ComboBox18.Tag = "CST_INSIDE_APPEARANCE"
        '
        'Label53
        '
        Me.Label53.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label53, "Label53")
        Me.Label53.Name = "Label53"
        '
        'Label52
        '
        Me.Label52.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label52, "Label52")
        Me.Label52.Name = "Label52"
        '
        'Label51
        '
        Me.Label51.BackColor = System.Drawing.Color.Gainsboro
        Me.Label51.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label51, "Label51")
        Me.Label51.Name = "Label51"
        '
        'Label50
        '
        Me.Label50.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label50, "Label50")
        Me.Label50.Name = "Label50"
        '
        'Label48
        '
        Me.Label48.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label48, "Label48")
        Me.Label48.Name = "Label48"
        '
        'Label19
        '
        Me.Label19.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label19, "Label19")
        Me.Label19.Name = "Label19"
        '
        'Label11
        '
        Me.Label11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
        '
        'ComboBox17
        '
        Me.ComboBox17.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ComboBox17.FormattingEnabled = True
        resources.ApplyResources(Me.ComboBox17, "ComboBox17")
        Me.ComboBox17.Name = "ComboBox17"
        Me.ComboBox17.Tag = "CST_SELLING_AREA"
        '
        'ComboBox16
        '
        Me.ComboBox16.BackColor = System.Drawing.Color.Thistle
        Me.ComboBox16.FormattingEnabled = True
        resources.ApplyResources(Me.ComboBox16, "ComboBox16")
        Me.ComboBox16.Name = "ComboBox16"
        Me.ComboBox16.Tag = "CST_STORE_TYPE"
        '
        'ShapeContainer1
        '
        resources.ApplyResources(Me.ShapeContainer1, "ShapeContainer1")
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.RectangleShape10, Me.RectangleShape9, Me.RectangleShape8, Me.RectangleShape2, Me.RectangleShape1})
        Me.ShapeContainer1.TabStop = False
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Label106)
        Me.TabPage2.Controls.Add(Me.ComboBox15)
        Me.TabPage2.Controls.Add(Me.Label105)
        Me.TabPage2.Controls.Add(Me.Label22)
        Me.TabPage2.Controls.Add(Me.TextBox85)
        Me.TabPage2.Controls.Add(Me.TextBox83)
        Me.TabPage2.Controls.Add(Me.TextBox81)
        Me.TabPage2.Controls.Add(Me.TextBox82)
        Me.TabPage2.Controls.Add(Me.TextBox78)
        Me.TabPage2.Controls.Add(Me.TextBox76)
        Me.TabPage2.Controls.Add(Me.TextBox75)
        Me.TabPage2.Controls.Add(Me.TextBox41)
        Me.TabPage2.Controls.Add(Me.TextBox42)
        Me.TabPage2.Controls.Add(Me.TextBox51)
        Me.TabPage2.Controls.Add(Me.TextBox50)
        Me.TabPage2.Controls.Add(Me.TextBox49)
        Me.TabPage2.Controls.Add(Me.TextBox48)
        Me.TabPage2.Controls.Add(Me.TextBox43)
        Me.TabPage2.Controls.Add(Me.TextBox44)
        Me.TabPage2.Controls.Add(Me.TextBox45)
        Me.TabPage2.Controls.Add(Me.TextBox46)
        Me.TabPage2.Controls.Add(Me.TextBox47)
        Me.TabPage2.Controls.Add(Me.TextBox35)
        Me.TabPage2.Controls.Add(Me.TextBox36)
        Me.TabPage2.Controls.Add(Me.TextBox37)
        Me.TabPage2.Controls.Add(Me.TextBox38)
        Me.TabPage2.Controls.Add(Me.TextBox39)
        Me.TabPage2.Controls.Add(Me.TextBox40)
        Me.TabPage2.Controls.Add(Me.TextBox28)
        Me.TabPage2.Controls.Add(Me.TextBox29)
        Me.TabPage2.Controls.Add(Me.TextBox30)
        Me.TabPage2.Controls.Add(Me.TextBox31)
        Me.TabPage2.Controls.Add(Me.TextBox32)
        Me.TabPage2.Controls.Add(Me.TextBox33)
        Me.TabPage2.Controls.Add(Me.TextBox20)
        Me.TabPage2.Controls.Add(Me.TextBox21)
        Me.TabPage2.Controls.Add(Me.TextBox22)
        Me.TabPage2.Controls.Add(Me.TextBox23)
        Me.TabPage2.Controls.Add(Me.TextBox24)
        Me.TabPage2.Controls.Add(Me.TextBox25)
        Me.TabPage2.Controls.Add(Me.TextBox26)
        Me.TabPage2.Controls.Add(Me.TextBox19)
        Me.TabPage2.Controls.Add(Me.TextBox18)
        Me.TabPage2.Controls.Add(Me.TextBox17)
        Me.TabPage2.Controls.Add(Me.TextBox16)
        Me.TabPage2.Controls.Add(Me.TextBox15)
        Me.TabPage2.Controls.Add(Me.TextBox14)
        Me.TabPage2.Controls.Add(Me.TextBox13)
        Me.TabPage2.Controls.Add(Me.CheckBox46)
        Me.TabPage2.Controls.Add(Me.CheckBox45)
        Me.TabPage2.Controls.Add(Me.Label102)
        Me.TabPage2.Controls.Add(Me.Label101)
        Me.TabPage2.Controls.Add(Me.ComboBox23)
        Me.TabPage2.Controls.Add(Me.Label99)
        Me.TabPage2.Controls.Add(Me.Label98)
        Me.TabPage2.Controls.Add(Me.Label97)
        Me.TabPage2.Controls.Add(Me.Label12)
        Me.TabPage2.Controls.Add(Me.Label84)
        Me.TabPage2.Controls.Add(Me.Label83)
        Me.TabPage2.Controls.Add(Me.Label82)
        Me.TabPage2.Controls.Add(Me.Label81)
        Me.TabPage2.Controls.Add(Me.Label80)
        Me.TabPage2.Controls.Add(Me.Label36)
        Me.TabPage2.Controls.Add(Me.Label7)
        Me.TabPage2.Controls.Add(Me.Label45)
        Me.TabPage2.Controls.Add(Me.CheckBox24)
        Me.TabPage2.Controls.Add(Me.CheckBox21)
        Me.TabPage2.Controls.Add(Me.CheckBox20)
        Me.TabPage2.Controls.Add(Me.CheckBox19)
        Me.TabPage2.Controls.Add(Me.Label44)
        Me.TabPage2.Controls.Add(Me.Label43)
        Me.TabPage2.Controls.Add(Me.Label40)
        Me.TabPage2.Controls.Add(Me.Label39)
        Me.TabPage2.Controls.Add(Me.ComboBox14)
        Me.TabPage2.Controls.Add(Me.Label38)
        Me.TabPage2.Controls.Add(Me.Label37)
        Me.TabPage2.Controls.Add(Me.Label35)
        Me.TabPage2.Controls.Add(Me.Label34)
        Me.TabPage2.Controls.Add(Me.Label33)
        Me.TabPage2.Controls.Add(Me.Label32)
        Me.TabPage2.Controls.Add(Me.Label31)
        Me.TabPage2.Controls.Add(Me.CheckBox18)
        Me.TabPage2.Controls.Add(Me.Label30)
        Me.TabPage2.Controls.Add(Me.Label29)
        Me.TabPage2.Controls.Add(Me.Label28)
        Me.TabPage2.Controls.Add(Me.CheckBox12)
        Me.TabPage2.Controls.Add(Me.CheckBox15)
        Me.TabPage2.Controls.Add(Me.CheckBox11)
        Me.TabPage2.Controls.Add(Me.CheckBox8)
        Me.TabPage2.Controls.Add(Me.CheckBox7)
        Me.TabPage2.Controls.Add(Me.CheckBox6)
        Me.TabPage2.Controls.Add(Me.CheckBox5)
        Me.TabPage2.Controls.Add(Me.CheckBox1)
        Me.TabPage2.Controls.Add(Me.Label27)
        Me.TabPage2.Controls.Add(Me.Label26)
        Me.TabPage2.Controls.Add(Me.Label24)
        Me.TabPage2.Controls.Add(Me.ShapeContainer3)
        resources.ApplyResources(Me.TabPage2, "TabPage2")
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Label106
        '
        Me.Label106.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label106, "Label106")
        Me.Label106.Name = "Label106"
        '
        'ComboBox15
        '
        Me.ComboBox15.BackColor = System.Drawing.Color.Thistle
        Me.ComboBox15.FormattingEnabled = True
        resources.ApplyResources(Me.ComboBox15, "ComboBox15")
        Me.ComboBox15.Name = "ComboBox15"
        Me.ComboBox15.Tag = "PAYMENT_LOCATION"
        '
        'Label105
        '
        Me.Label105.BackColor = System.Drawing.Color.Gainsboro
        Me.Label105.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label105, "Label105")
        Me.Label105.Name = "Label105"
        '
        'Label22
        '
        resources.ApplyResources(Me.Label22, "Label22")
        Me.Label22.Name = "Label22"
        '
        'TextBox83
        '
        Me.TextBox83.BackColor = System.Drawing.Color.Thistle
        resources.ApplyResources(Me.TextBox83, "TextBox83")
        Me.TextBox83.Name = "TextBox83"
        Me.TextBox83.Tag = "#DSL_BSNS_CREDIT_DAYS"
        '
        'TextBox81
        '
        Me.TextBox81.BackColor = System.Drawing.Color.Thistle
        resources.ApplyResources(Me.TextBox81, "TextBox81")
        Me.TextBox81.Name = "TextBox81"
        Me.TextBox81.Tag = "#GNV_CREDITO_DIAS"
        '
        'TextBox82
        '
        Me.TextBox82.BackColor = System.Drawing.Color.Thistle
        resources.ApplyResources(Me.TextBox82, "TextBox82")
        Me.TextBox82.Name = "TextBox82"
        Me.TextBox82.Tag = "#GNV_CREDITO_PERCENT"
        '
        'TextBox78
        '
        Me.TextBox78.BackColor = System.Drawing.Color.Thistle
        resources.ApplyResources(Me.TextBox78, "TextBox78")
        Me.TextBox78.Name = "TextBox78"
        Me.TextBox78.Tag = "#DSL_BSNS_CREDIT_PCT"
        '
        'TextBox76
        '
        Me.TextBox76.BackColor = System.Drawing.Color.Thistle
        resources.ApplyResources(Me.TextBox76, "TextBox76")
        Me.TextBox76.Name = "TextBox76"
        Me.TextBox76.Tag = "#GAS_CREDIT_DAYS"
        '
        'TextBox75
        '
        Me.TextBox75.BackColor = System.Drawing.Color.Thistle
        resources.ApplyResources(Me.TextBox75, "TextBox75")
        Me.TextBox75.Name = "TextBox75"
        Me.TextBox75.Tag = "#GAS_CREDIT_PCT"
        '
        'TextBox41
        '
        Me.TextBox41.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        resources.ApplyResources(Me.TextBox41, "TextBox41")
        Me.TextBox41.Name = "TextBox41"
        Me.TextBox41.Tag = "#DSL_GRD2_SFP"
        '
        'TextBox42
        '
        Me.TextBox42.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        resources.ApplyResources(Me.TextBox42, "TextBox42")
        Me.TextBox42.Name = "TextBox42"
        Me.TextBox42.Tag = "#DSL_GRD1_SFP"
        '
        'TextBox51
        '
        Me.TextBox51.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        resources.ApplyResources(Me.TextBox51, "TextBox51")
        Me.TextBox51.Name = "TextBox51"
        Me.TextBox51.Tag = "#BYPASS_LANES"
        '
        'TextBox50
        '
        Me.TextBox50.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        resources.ApplyResources(Me.TextBox50, "TextBox50")
        Me.TextBox50.Name = "TextBox50"
        Me.TextBox50.Tag = "#GAS_OCT3_SFP"
        '
        'TextBox49
        '
        Me.TextBox49.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        resources.ApplyResources(Me.TextBox49, "TextBox49")
        Me.TextBox49.Name = "TextBox49"
        Me.TextBox49.Tag = "#GAS_OCT2_SFP"
        '
        'TextBox48
        '
        Me.TextBox48.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        resources.ApplyResources(Me.TextBox48, "TextBox48")
        Me.TextBox48.Name = "TextBox48"
        Me.TextBox48.Tag = "#GAS_OCT1_SFP"
        '
        'TextBox43
        '
        Me.TextBox43.BackColor = System.Drawing.Color.PaleTurquoise
        resources.ApplyResources(Me.TextBox43, "TextBox43")
        Me.TextBox43.Name = "TextBox43"
        Me.TextBox43.Tag = "#CNG_PRICE"
        '
        'TextBox44
        '
        Me.TextBox44.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        resources.ApplyResources(Me.TextBox44, "TextBox44")
        Me.TextBox44.Name = "TextBox44"
        Me.TextBox44.Tag = "#CNG_NOZ"
        '
        'TextBox45
        '
        Me.TextBox45.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        resources.ApplyResources(Me.TextBox45, "TextBox45")
        Me.TextBox45.Name = "TextBox45"
        Me.TextBox45.Tag = "#CNG_NO_CANOPY_SFP"
        '
        'TextBox46
        '
        Me.TextBox46.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        resources.ApplyResources(Me.TextBox46, "TextBox46")
        Me.TextBox46.Name = "TextBox46"
        Me.TextBox46.Tag = "#CNG_CANOPY_SFP"
        '
        'TextBox47
        '
        Me.TextBox47.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        resources.ApplyResources(Me.TextBox47, "TextBox47")
        Me.TextBox47.Name = "TextBox47"
        Me.TextBox47.Tag = "#CNG_PUMPS"
        '
        'TextBox35
        '
        Me.TextBox35.BackColor = System.Drawing.Color.PaleTurquoise
        resources.ApplyResources(Me.TextBox35, "TextBox35")
        Me.TextBox35.Name = "TextBox35"
        Me.TextBox35.Tag = "#DSL_SELF_GRD2_PRICE"
        '
        'TextBox36
        '
        Me.TextBox36.BackColor = System.Drawing.Color.PaleTurquoise
        resources.ApplyResources(Me.TextBox36, "TextBox36")
        Me.TextBox36.Name = "TextBox36"
        Me.TextBox36.Tag = "#DSL_SELF_GRD1_PRICE"
        '
        'TextBox37
        '
        Me.TextBox37.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        resources.ApplyResources(Me.TextBox37, "TextBox37")
        Me.TextBox37.Name = "TextBox37"
        Me.TextBox37.Tag = "#DSL_SELF_NOZ"
        '
        'TextBox38
        '
        Me.TextBox38.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        resources.ApplyResources(Me.TextBox38, "TextBox38")
        Me.TextBox38.Name = "TextBox38"
        Me.TextBox38.Tag = "#DSL_SELF_NO_CANOPY_SFP"
        '
        'TextBox39
        '
        Me.TextBox39.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        resources.ApplyResources(Me.TextBox39, "TextBox39")
        Me.TextBox39.Name = "TextBox39"
        Me.TextBox39.Tag = "#DSL_SELF_CANOPY_SFP"
        '
        'TextBox40
        '
        Me.TextBox40.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        resources.ApplyResources(Me.TextBox40, "TextBox40")
        Me.TextBox40.Name = "TextBox40"
        Me.TextBox40.Tag = "#DSL_SELF_PUMPS"
        '
        'TextBox28
        '
        Me.TextBox28.BackColor = System.Drawing.Color.PaleTurquoise
        resources.ApplyResources(Me.TextBox28, "TextBox28")
        Me.TextBox28.Name = "TextBox28"
        Me.TextBox28.Tag = "#DSL_ATTD_GRD2_PRICE"
        '
        'TextBox29
        '
        Me.TextBox29.BackColor = System.Drawing.Color.PaleTurquoise
        resources.ApplyResources(Me.TextBox29, "TextBox29")
        Me.TextBox29.Name = "TextBox29"
        Me.TextBox29.Tag = "#DSL_ATTD_GRD1_PRICE"
        '
        'TextBox30
        '
        Me.TextBox30.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        resources.ApplyResources(Me.TextBox30, "TextBox30")
        Me.TextBox30.Name = "TextBox30"
        Me.TextBox30.Tag = "#DSL_ATTD_NOZ"
        '
        'TextBox31
        '
        Me.TextBox31.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        resources.ApplyResources(Me.TextBox31, "TextBox31")
        Me.TextBox31.Name = "TextBox31"
        Me.TextBox31.Tag = "#DSL_ATTD_NO_CANOPY_SFP"
        '
        'TextBox32
        '
        Me.TextBox32.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        resources.ApplyResources(Me.TextBox32, "TextBox32")
        Me.TextBox32.Name = "TextBox32"
        Me.TextBox32.Tag = "#DSL_ATTD_CANOPY_SFP"
        '
        'TextBox33
        '
        Me.TextBox33.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        resources.ApplyResources(Me.TextBox33, "TextBox33")
        Me.TextBox33.Name = "TextBox33"
        Me.TextBox33.Tag = "#DSL_ATTD_PUMPS"
        '
        'TextBox20
        '
        Me.TextBox20.BackColor = System.Drawing.Color.PaleTurquoise
        resources.ApplyResources(Me.TextBox20, "TextBox20")
        Me.TextBox20.Name = "TextBox20"
        Me.TextBox20.Tag = "#GAS_SELF_GRD3_PRICE"
        '
        'TextBox21
        '
        Me.TextBox21.BackColor = System.Drawing.Color.PaleTurquoise
        resources.ApplyResources(Me.TextBox21, "TextBox21")
        Me.TextBox21.Name = "TextBox21"
        Me.TextBox21.Tag = "#GAS_SELF_GRD2_PRICE"
        '
        'TextBox22
        '
        Me.TextBox22.BackColor = System.Drawing.Color.PaleTurquoise
        resources.ApplyResources(Me.TextBox22, "TextBox22")
        Me.TextBox22.Name = "TextBox22"
        Me.TextBox22.Tag = "#GAS_SELF_GRD1_PRICE"
        '
        'TextBox23
        '
        Me.TextBox23.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        resources.ApplyResources(Me.TextBox23, "TextBox23")
        Me.TextBox23.Name = "TextBox23"
        Me.TextBox23.Tag = "#GAS_SELF_NOZZLES"
        '
        'TextBox24
        '
        Me.TextBox24.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        resources.ApplyResources(Me.TextBox24, "TextBox24")
        Me.TextBox24.Name = "TextBox24"
        Me.TextBox24.Tag = "#GAS_SELF_NO_CANOPY_FP"
        '
        'TextBox25
        '
        Me.TextBox25.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        resources.ApplyResources(Me.TextBox25, "TextBox25")
        Me.TextBox25.Name = "TextBox25"
        Me.TextBox25.Tag = "#GAS_SELF_CANOPY_FP"
        '
        'TextBox26
        '
        Me.TextBox26.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        resources.ApplyResources(Me.TextBox26, "TextBox26")
        Me.TextBox26.Name = "TextBox26"
        Me.TextBox26.Tag = "#GAS_SELF_PUMPS"
        '
        'TextBox19
        '
        Me.TextBox19.BackColor = System.Drawing.Color.PaleTurquoise
        resources.ApplyResources(Me.TextBox19, "TextBox19")
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.Tag = "#GAS_ATTD_GRD3_PRICE"
        '
        'TextBox18
        '
        Me.TextBox18.BackColor = System.Drawing.Color.PaleTurquoise
        resources.ApplyResources(Me.TextBox18, "TextBox18")
        Me.TextBox18.Name = "TextBox18"
        Me.TextBox18.Tag = "#GAS_ATTD_GRD2_PRICE"
        '
        'TextBox17
        '
        Me.TextBox17.BackColor = System.Drawing.Color.PaleTurquoise
        resources.ApplyResources(Me.TextBox17, "TextBox17")
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.Tag = "#GAS_ATTD_GRD1_PRICE"
        '
        'TextBox16
        '
        Me.TextBox16.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        resources.ApplyResources(Me.TextBox16, "TextBox16")
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.Tag = "#GAS_ATTD_NOZZLES"
        '
        'TextBox15
        '
        Me.TextBox15.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        resources.ApplyResources(Me.TextBox15, "TextBox15")
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Tag = "#GAS_ATTD_NO_CANOPY_FP"
        '
        'TextBox14
        '
        Me.TextBox14.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        resources.ApplyResources(Me.TextBox14, "TextBox14")
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Tag = "#GAS_ATTD_CANOPY_FP"
        '
        'CheckBox46
        '
        resources.ApplyResources(Me.CheckBox46, "CheckBox46")
        Me.CheckBox46.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CheckBox46.Name = "CheckBox46"
        Me.CheckBox46.Tag = "DSL_SELF_GRD2_PRICE_POST"
        Me.CheckBox46.UseVisualStyleBackColor = False
        '
        'CheckBox45
        '
        resources.ApplyResources(Me.CheckBox45, "CheckBox45")
        Me.CheckBox45.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CheckBox45.Name = "CheckBox45"
        Me.CheckBox45.Tag = "DSL_ATTD_GRD2_PRICE_POST"
        Me.CheckBox45.UseVisualStyleBackColor = False
        '
        'Label102
        '
        Me.Label102.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label102, "Label102")
        Me.Label102.Name = "Label102"
        '
        'Label101
        '
        Me.Label101.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label101, "Label101")
        Me.Label101.Name = "Label101"
        '
        'ComboBox23
        '
        Me.ComboBox23.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ComboBox23.FormattingEnabled = True
        resources.ApplyResources(Me.ComboBox23, "ComboBox23")
        Me.ComboBox23.Name = "ComboBox23"
        Me.ComboBox23.Tag = "Disposicion_Islas_GNV"
        '
        'Label99
        '
        Me.Label99.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label99, "Label99")
        Me.Label99.Name = "Label99"
        '
        'Label98
        '
        resources.ApplyResources(Me.Label98, "Label98")
        Me.Label98.Name = "Label98"
        '
        'Label97
        '
        resources.ApplyResources(Me.Label97, "Label97")
        Me.Label97.Name = "Label97"
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Gainsboro
        Me.Label12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Name = "Label12"
        '
        'Label84
        '
        Me.Label84.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label84, "Label84")
        Me.Label84.Name = "Label84"
        '
        'Label83
        '
        Me.Label83.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label83, "Label83")
        Me.Label83.Name = "Label83"
        '
        'Label82
        '
        Me.Label82.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label82, "Label82")
        Me.Label82.Name = "Label82"
        '
        'Label81
        '
        Me.Label81.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label81, "Label81")
        Me.Label81.Name = "Label81"
        '
        'Label80
        '
        Me.Label80.BackColor = System.Drawing.Color.Gainsboro
        Me.Label80.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label80, "Label80")
        Me.Label80.Name = "Label80"
        '
        'Label36
        '
        Me.Label36.BackColor = System.Drawing.Color.Gainsboro
        Me.Label36.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label36, "Label36")
        Me.Label36.Name = "Label36"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'Label45
        '
        Me.Label45.BackColor = System.Drawing.Color.Gainsboro
        resources.ApplyResources(Me.Label45, "Label45")
        Me.Label45.Name = "Label45"
        '
        'CheckBox24
        '
        resources.ApplyResources(Me.CheckBox24, "CheckBox24")
        Me.CheckBox24.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CheckBox24.Name = "CheckBox24"
        Me.CheckBox24.Tag = "MULTI_HOSE_MPD"
        Me.CheckBox24.UseVisualStyleBackColor = False
        '
        'CheckBox21
        '
        resources.ApplyResources(Me.CheckBox21, "CheckBox21")
        Me.CheckBox21.BackColor = System.Drawing.Color.Thistle
        Me.CheckBox21.Name = "CheckBox21"
        Me.CheckBox21.Tag = "CREDIT_CARD_BANK"
        Me.CheckBox21.UseVisualStyleBackColor = False
        '
        'CheckBox20
        '
        resources.ApplyResources(Me.CheckBox20, "CheckBox20")
        Me.CheckBox20.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CheckBox20.Name = "CheckBox20"
        Me.CheckBox20.Tag = "ELECTRONIC_PUMPS"
        Me.CheckBox20.UseVisualStyleBackColor = False
        '
        'CheckBox19
        '
        resources.ApplyResources(Me.CheckBox19, "CheckBox19")
        Me.CheckBox19.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CheckBox19.Name = "CheckBox19"
        Me.CheckBox19.Tag = "MECHANICAL_PUMPS"
        Me.CheckBox19.UseVisualStyleBackColor = False
        '
        'Label44
        '
        resources.ApplyResources(Me.Label44, "Label44")
        Me.Label44.Name = "Label44"
        '
        'Label43
        '
        resources.ApplyResources(Me.Label43, "Label43")
        Me.Label43.Name = "Label43"
        '
        'Label40
        '
        Me.Label40.BackColor = System.Drawing.Color.Gainsboro
        Me.Label40.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label40, "Label40")
        Me.Label40.Name = "Label40"
        '
        'Label39
        '
        Me.Label39.BackColor = System.Drawing.Color.Gainsboro
        Me.Label39.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label39, "Label39")
        Me.Label39.Name = "Label39"
        '
        'ComboBox14
        '
        Me.ComboBox14.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ComboBox14.FormattingEnabled = True
        resources.ApplyResources(Me.ComboBox14, "ComboBox14")
        Me.ComboBox14.Name = "ComboBox14"
        Me.ComboBox14.Tag = "FORECOURT_LAYOUT"
        '
        'Label38
        '
        resources.ApplyResources(Me.Label38, "Label38")
        Me.Label38.Name = "Label38"
        '
        'Label37
        '
        resources.ApplyResources(Me.Label37, "Label37")
        Me.Label37.Name = "Label37"
        '
        'Label35
        '
        resources.ApplyResources(Me.Label35, "Label35")
        Me.Label35.Name = "Label35"
        '
        'Label34
        '
        resources.ApplyResources(Me.Label34, "Label34")
        Me.Label34.Name = "Label34"
        '
        'Label33
        '
        resources.ApplyResources(Me.Label33, "Label33")
        Me.Label33.Name = "Label33"
        '
        'Label32
        '
        resources.ApplyResources(Me.Label32, "Label32")
        Me.Label32.Name = "Label32"
        '
        'Label31
        '
        resources.ApplyResources(Me.Label31, "Label31")
        Me.Label31.Name = "Label31"
        '
        'CheckBox18
        '
        resources.ApplyResources(Me.CheckBox18, "CheckBox18")
        Me.CheckBox18.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CheckBox18.Name = "CheckBox18"
        Me.CheckBox18.Tag = "CNG_PRICE_POST"
        Me.CheckBox18.UseVisualStyleBackColor = False
        '
        'Label30
        '
        resources.ApplyResources(Me.Label30, "Label30")
        Me.Label30.Name = "Label30"
        '
        'Label29
        '
        resources.ApplyResources(Me.Label29, "Label29")
        Me.Label29.Name = "Label29"
        '
        'Label28
        '
        resources.ApplyResources(Me.Label28, "Label28")
        Me.Label28.Name = "Label28"
        '
        'CheckBox12
        '
        resources.ApplyResources(Me.CheckBox12, "CheckBox12")
        Me.CheckBox12.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CheckBox12.Name = "CheckBox12"
        Me.CheckBox12.Tag = "GAS_SELF_OCT3_POST"
        Me.CheckBox12.UseVisualStyleBackColor = False
        '
        'CheckBox15
        '
        resources.ApplyResources(Me.CheckBox15, "CheckBox15")
        Me.CheckBox15.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CheckBox15.Name = "CheckBox15"
        Me.CheckBox15.Tag = "GAS_ATTD_OCT3_POSTED"
        Me.CheckBox15.UseVisualStyleBackColor = False
        '
        'CheckBox11
        '
        resources.ApplyResources(Me.CheckBox11, "CheckBox11")
        Me.CheckBox11.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CheckBox11.Name = "CheckBox11"
        Me.CheckBox11.Tag = "GAS_SELF_OCT2_POST"
        Me.CheckBox11.UseVisualStyleBackColor = False
        '
        'CheckBox8
        '
        resources.ApplyResources(Me.CheckBox8, "CheckBox8")
        Me.CheckBox8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CheckBox8.Name = "CheckBox8"
        Me.CheckBox8.Tag = "GAS_SELF_OCT1_POST"
        Me.CheckBox8.UseVisualStyleBackColor = False
        '
        'CheckBox7
        '
        resources.ApplyResources(Me.CheckBox7, "CheckBox7")
        Me.CheckBox7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CheckBox7.Name = "CheckBox7"
        Me.CheckBox7.Tag = "DSL_ATTD_GRD1_PRICE_POST"
        Me.CheckBox7.UseVisualStyleBackColor = False
        '
        'CheckBox6
        '
        resources.ApplyResources(Me.CheckBox6, "CheckBox6")
        Me.CheckBox6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CheckBox6.Name = "CheckBox6"
        Me.CheckBox6.Tag = "DSL_SELF_GRD1_PRICE_POST"
        Me.CheckBox6.UseVisualStyleBackColor = False
        '
        'CheckBox5
        '
        resources.ApplyResources(Me.CheckBox5, "CheckBox5")
        Me.CheckBox5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.Tag = "GAS_ATTD_OCT2_POSTED"
        Me.CheckBox5.UseVisualStyleBackColor = False
        '
        'CheckBox1
        '
        resources.ApplyResources(Me.CheckBox1, "CheckBox1")
        Me.CheckBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Tag = "GAS_ATTD_OCT1_POSTED"
        Me.CheckBox1.UseVisualStyleBackColor = False
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.Gainsboro
        Me.Label27.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label27, "Label27")
        Me.Label27.Name = "Label27"
        '
        'Label26
        '
        resources.ApplyResources(Me.Label26, "Label26")
        Me.Label26.Name = "Label26"
        '
        'Label24
        '
        resources.ApplyResources(Me.Label24, "Label24")
        Me.Label24.Name = "Label24"
        '
        'ShapeContainer3
        '
        resources.ApplyResources(Me.ShapeContainer3, "ShapeContainer3")
        Me.ShapeContainer3.Name = "ShapeContainer3"
        Me.ShapeContainer3.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.LineShape1, Me.RectangleShape14, Me.RectangleShape7, Me.RectangleShape6, Me.RectangleShape5, Me.RectangleShape13, Me.RectangleShape12, Me.RectangleShape11})
        Me.ShapeContainer3.TabStop = False
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.txtEDS)
        Me.TabPage1.Controls.Add(Me.TextBox77)
        Me.TabPage1.Controls.Add(Me.TextBox80)
        Me.TabPage1.Controls.Add(Me.TextBox79)
        Me.TabPage1.Controls.Add(Me.TextBox55)
        Me.TabPage1.Controls.Add(Me.TextBox54)
        Me.TabPage1.Controls.Add(Me.TextBox53)
        Me.TabPage1.Controls.Add(Me.TextBox52)
        Me.TabPage1.Controls.Add(Me.TextBox11)
        Me.TabPage1.Controls.Add(Me.TextBox12)
        Me.TabPage1.Controls.Add(Me.TextBox9)
        Me.TabPage1.Controls.Add(Me.TextBox10)
        Me.TabPage1.Controls.Add(Me.TextBox8)
        Me.TabPage1.Controls.Add(Me.TextBox7)
        Me.TabPage1.Controls.Add(Me.Outlet_ID)
        Me.TabPage1.Controls.Add(Me.TextBox6)
        Me.TabPage1.Controls.Add(Me.TextBox5)
        Me.TabPage1.Controls.Add(Me.TextBox4)
        Me.TabPage1.Controls.Add(Me.TextBox3)
        Me.TabPage1.Controls.Add(Me.TextBox2)
        Me.TabPage1.Controls.Add(Me.TextBox1)
        Me.TabPage1.Controls.Add(Me.PictureBox1)
        Me.TabPage1.Controls.Add(Me.Label104)
        Me.TabPage1.Controls.Add(Me.CheckBox47)
        Me.TabPage1.Controls.Add(Me.Label103)
        Me.TabPage1.Controls.Add(Me.Label100)
        Me.TabPage1.Controls.Add(Me.ComboBox22)
        Me.TabPage1.Controls.Add(Me.Label96)
        Me.TabPage1.Controls.Add(Me.Label95)
        Me.TabPage1.Controls.Add(Me.Label94)
        Me.TabPage1.Controls.Add(Me.Label93)
        Me.TabPage1.Controls.Add(Me.CheckBox44)
        Me.TabPage1.Controls.Add(Me.CheckBox43)
        Me.TabPage1.Controls.Add(Me.CheckBox42)
        Me.TabPage1.Controls.Add(Me.CheckBox41)
        Me.TabPage1.Controls.Add(Me.Label92)
        Me.TabPage1.Controls.Add(Me.Label91)
        Me.TabPage1.Controls.Add(Me.Label90)
        Me.TabPage1.Controls.Add(Me.Label89)
        Me.TabPage1.Controls.Add(Me.Label41)
        Me.TabPage1.Controls.Add(Me.Label88)
        Me.TabPage1.Controls.Add(Me.Label87)
        Me.TabPage1.Controls.Add(Me.Label86)
        Me.TabPage1.Controls.Add(Me.Label62)
        Me.TabPage1.Controls.Add(Me.Label47)
        Me.TabPage1.Controls.Add(Me.Label46)
        Me.TabPage1.Controls.Add(Me.Label23)
        Me.TabPage1.Controls.Add(Me.ComboBox13)
        Me.TabPage1.Controls.Add(Me.CheckBox4)
        Me.TabPage1.Controls.Add(Me.CheckBox3)
        Me.TabPage1.Controls.Add(Me.Label21)
        Me.TabPage1.Controls.Add(Me.Label56)
        Me.TabPage1.Controls.Add(Me.Label20)
        Me.TabPage1.Controls.Add(Me.Label18)
        Me.TabPage1.Controls.Add(Me.Label17)
        Me.TabPage1.Controls.Add(Me.Label16)
        Me.TabPage1.Controls.Add(Me.CheckBox2)
        Me.TabPage1.Controls.Add(Me.Label15)
        Me.TabPage1.Controls.Add(Me.Label14)
        Me.TabPage1.Controls.Add(Me.ComboBox12)
        Me.TabPage1.Controls.Add(Me.ComboBox11)
        Me.TabPage1.Controls.Add(Me.Label13)
        Me.TabPage1.Controls.Add(Me.Label49)
        Me.TabPage1.Controls.Add(Me.ComboBox10)
        Me.TabPage1.Controls.Add(Me.ComboBox9)
        Me.TabPage1.Controls.Add(Me.ComboBox8)
        Me.TabPage1.Controls.Add(Me.ComboBox7)
        Me.TabPage1.Controls.Add(Me.Label10)
        Me.TabPage1.Controls.Add(Me.ComboBox6)
        Me.TabPage1.Controls.Add(Me.ComboBox5)
        Me.TabPage1.Controls.Add(Me.ComboBox4)
        Me.TabPage1.Controls.Add(Me.ComboBox3)
        Me.TabPage1.Controls.Add(Me.ComboBox2)
        Me.TabPage1.Controls.Add(Me.Label9)
        Me.TabPage1.Controls.Add(Me.Label8)
        Me.TabPage1.Controls.Add(Me.ComboBox1)
        Me.TabPage1.Controls.Add(Me.Label6)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.ShapeContainer2)
        resources.ApplyResources(Me.TabPage1, "TabPage1")
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'txtEDS
        '
        Me.txtEDS.BackColor = System.Drawing.Color.LightSalmon
        resources.ApplyResources(Me.txtEDS, "txtEDS")
        Me.txtEDS.Name = "txtEDS"
        Me.txtEDS.Tag = "#EDS_ID"
        '
        'TextBox77
        '
        Me.TextBox77.AcceptsReturn = True
        resources.ApplyResources(Me.TextBox77, "TextBox77")
        Me.TextBox77.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TextBox77.Name = "TextBox77"
        Me.TextBox77.Tag = "Comentarios"
        '
        'TextBox80
        '
        Me.TextBox80.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.TextBox80, "TextBox80")
        Me.TextBox80.Name = "TextBox80"
        Me.TextBox80.Tag = "SITE_LOCATION_DIRECTION"
        '
        'TextBox79
        '
        Me.TextBox79.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.TextBox79, "TextBox79")
        Me.TextBox79.Name = "TextBox79"
        Me.TextBox79.Tag = "#Area_Venta"
        '
        'TextBox55
        '
        Me.TextBox55.BackColor = System.Drawing.Color.Thistle
        resources.ApplyResources(Me.TextBox55, "TextBox55")
        Me.TextBox55.Name = "TextBox55"
        Me.TextBox55.Tag = "#HOURS_CST_NOT_OFRD"
        '
        'TextBox54
        '
        Me.TextBox54.BackColor = System.Drawing.Color.Thistle
        resources.ApplyResources(Me.TextBox54, "TextBox54")
        Me.TextBox54.Name = "TextBox54"
        Me.TextBox54.Tag = "#HOURS_OPEN_SUN"
        '
        'TextBox53
        '
        Me.TextBox53.BackColor = System.Drawing.Color.Thistle
        resources.ApplyResources(Me.TextBox53, "TextBox53")
        Me.TextBox53.Name = "TextBox53"
        Me.TextBox53.Tag = "#HOURS_OPEN_SAT"
        '
        'TextBox52
        '
        Me.TextBox52.BackColor = System.Drawing.Color.Thistle
        resources.ApplyResources(Me.TextBox52, "TextBox52")
        Me.TextBox52.Name = "TextBox52"
        Me.TextBox52.Tag = "#HOURS_OPEN_MON_FRI"
        '
        'TextBox11
        '
        Me.TextBox11.BackColor = System.Drawing.Color.LightGreen
        resources.ApplyResources(Me.TextBox11, "TextBox11")
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Tag = "#CNG_ADDR2_TRAFF"
        '
        'TextBox12
        '
        Me.TextBox12.BackColor = System.Drawing.Color.LightGreen
        resources.ApplyResources(Me.TextBox12, "TextBox12")
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Tag = "#CNG_ADDR1_TRAFF"
        '
        'TextBox9
        '
        Me.TextBox9.BackColor = System.Drawing.Color.LightGreen
        resources.ApplyResources(Me.TextBox9, "TextBox9")
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Tag = "#DSL_ADR2_AADT_TRAFF"
        '
        'TextBox10
        '
        Me.TextBox10.BackColor = System.Drawing.Color.LightGreen
        resources.ApplyResources(Me.TextBox10, "TextBox10")
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Tag = "#DSL_ADR1_AADT_TRAFF"
        '
        'TextBox8
        '
        Me.TextBox8.BackColor = System.Drawing.Color.LightGreen
        resources.ApplyResources(Me.TextBox8, "TextBox8")
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Tag = "#ADDRESS2_TRAFFIC"
        '
        'TextBox7
        '
        resources.ApplyResources(Me.TextBox7, "TextBox7")
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Tag = "OUTL_NAME"
        '
        'Outlet_ID
        '
        Me.Outlet_ID.BackColor = System.Drawing.Color.LightGreen
        resources.ApplyResources(Me.Outlet_ID, "Outlet_ID")
        Me.Outlet_ID.Name = "Outlet_ID"
        Me.Outlet_ID.Tag = "#ADDRESS1_TRAFFIC"
        '
        'TextBox6
        '
        Me.TextBox6.BackColor = System.Drawing.Color.LightGreen
        resources.ApplyResources(Me.TextBox6, "TextBox6")
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Tag = "#ADDRESS2_THRU_LANES"
        '
        'TextBox5
        '
        Me.TextBox5.BackColor = System.Drawing.Color.LightGreen
        resources.ApplyResources(Me.TextBox5, "TextBox5")
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Tag = "#ADDRESS1_THRU_LANES"
        '
        'TextBox4
        '
        resources.ApplyResources(Me.TextBox4, "TextBox4")
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Tag = "SUBURB"
        '
        'TextBox3
        '
        Me.TextBox3.BackColor = System.Drawing.Color.LightGreen
        resources.ApplyResources(Me.TextBox3, "TextBox3")
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Tag = "Calle_Secundaria"
        '
        'TextBox2
        '
        Me.TextBox2.BackColor = System.Drawing.Color.LightGreen
        resources.ApplyResources(Me.TextBox2, "TextBox2")
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Tag = "Calle_Principal"
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.Color.LightSalmon
        resources.ApplyResources(Me.TextBox1, "TextBox1")
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Tag = "P1_BR_NAME"
        '
        'PictureBox1
        '
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'Label104
        '
        resources.ApplyResources(Me.Label104, "Label104")
        Me.Label104.Name = "Label104"
        '
        'CheckBox47
        '
        resources.ApplyResources(Me.CheckBox47, "CheckBox47")
        Me.CheckBox47.BackColor = System.Drawing.Color.LightGreen
        Me.CheckBox47.Name = "CheckBox47"
        Me.CheckBox47.Tag = "ACCESS_TO_3RD_STREET"
        Me.CheckBox47.UseVisualStyleBackColor = False
        '
        'Label103
        '
        resources.ApplyResources(Me.Label103, "Label103")
        Me.Label103.Name = "Label103"
        '
        'Label100
        '
        Me.Label100.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label100, "Label100")
        Me.Label100.Name = "Label100"
        '
        'ComboBox22
        '
        Me.ComboBox22.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ComboBox22.FormattingEnabled = True
        resources.ApplyResources(Me.ComboBox22, "ComboBox22")
        Me.ComboBox22.Name = "ComboBox22"
        Me.ComboBox22.Tag = "GNV_Accesibilidad"
        '
        'Label96
        '
        resources.ApplyResources(Me.Label96, "Label96")
        Me.Label96.Name = "Label96"
        '
        'Label95
        '
        resources.ApplyResources(Me.Label95, "Label95")
        Me.Label95.Name = "Label95"
        '
        'Label94
        '
        resources.ApplyResources(Me.Label94, "Label94")
        Me.Label94.Name = "Label94"
        '
        'Label93
        '
        Me.Label93.BackColor = System.Drawing.Color.Gainsboro
        Me.Label93.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label93, "Label93")
        Me.Label93.Name = "Label93"
        '
        'CheckBox44
        '
        Me.CheckBox44.BackColor = System.Drawing.Color.Thistle
        resources.ApplyResources(Me.CheckBox44, "CheckBox44")
        Me.CheckBox44.Name = "CheckBox44"
        Me.CheckBox44.Tag = "P3_OFFR_ANS"
        Me.CheckBox44.UseVisualStyleBackColor = False
        '
        'CheckBox43
        '
        Me.CheckBox43.BackColor = System.Drawing.Color.Thistle
        resources.ApplyResources(Me.CheckBox43, "CheckBox43")
        Me.CheckBox43.Name = "CheckBox43"
        Me.CheckBox43.Tag = "P4_OFFR_ANS"
        Me.CheckBox43.UseVisualStyleBackColor = False
        '
        'CheckBox42
        '
        Me.CheckBox42.BackColor = System.Drawing.Color.Thistle
        resources.ApplyResources(Me.CheckBox42, "CheckBox42")
        Me.CheckBox42.Name = "CheckBox42"
        Me.CheckBox42.Tag = "P2_OFFR_ANS"
        Me.CheckBox42.UseVisualStyleBackColor = False
        '
        'CheckBox41
        '
        Me.CheckBox41.BackColor = System.Drawing.Color.Thistle
        resources.ApplyResources(Me.CheckBox41, "CheckBox41")
        Me.CheckBox41.Name = "CheckBox41"
        Me.CheckBox41.Tag = "P1_OFFR_ANS"
        Me.CheckBox41.UseVisualStyleBackColor = False
        '
        'Label92
        '
        Me.Label92.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label92, "Label92")
        Me.Label92.Name = "Label92"
        '
        'Label91
        '
        Me.Label91.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label91, "Label91")
        Me.Label91.Name = "Label91"
        '
        'Label90
        '
        Me.Label90.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label90, "Label90")
        Me.Label90.Name = "Label90"
        '
        'Label89
        '
        Me.Label89.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label89, "Label89")
        Me.Label89.Name = "Label89"
        '
        'Label41
        '
        Me.Label41.BackColor = System.Drawing.Color.Gainsboro
        Me.Label41.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label41, "Label41")
        Me.Label41.Name = "Label41"
        '
        'Label88
        '
        Me.Label88.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label88, "Label88")
        Me.Label88.Name = "Label88"
        '
        'Label87
        '
        Me.Label87.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label87, "Label87")
        Me.Label87.Name = "Label87"
        '
        'Label86
        '
        Me.Label86.BackColor = System.Drawing.Color.Gainsboro
        Me.Label86.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label86, "Label86")
        Me.Label86.Name = "Label86"
        '
        'Label62
        '
        Me.Label62.BackColor = System.Drawing.Color.Gainsboro
        Me.Label62.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label62, "Label62")
        Me.Label62.Name = "Label62"
        '
        'Label47
        '
        resources.ApplyResources(Me.Label47, "Label47")
        Me.Label47.Name = "Label47"
        '
        'Label46
        '
        resources.ApplyResources(Me.Label46, "Label46")
        Me.Label46.Name = "Label46"
        '
        'Label23
        '
        resources.ApplyResources(Me.Label23, "Label23")
        Me.Label23.Name = "Label23"
        '
        'ComboBox13
        '
        Me.ComboBox13.BackColor = System.Drawing.Color.LightGreen
        Me.ComboBox13.FormattingEnabled = True
        resources.ApplyResources(Me.ComboBox13, "ComboBox13")
        Me.ComboBox13.Name = "ComboBox13"
        Me.ComboBox13.Tag = "NEAR_FAR_CORNER"
        '
        'CheckBox4
        '
        resources.ApplyResources(Me.CheckBox4, "CheckBox4")
        Me.CheckBox4.BackColor = System.Drawing.Color.LightGreen
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.Tag = "ADDRESS1_NEAR_TRAFFIC_CONTROL"
        Me.CheckBox4.UseVisualStyleBackColor = False
        '
        'CheckBox3
        '
        resources.ApplyResources(Me.CheckBox3, "CheckBox3")
        Me.CheckBox3.BackColor = System.Drawing.Color.LightGreen
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Tag = "ADDRESS2_NEAR_TRAFFIC_CONTROL"
        Me.CheckBox3.UseVisualStyleBackColor = False
        '
        'Label21
        '
        resources.ApplyResources(Me.Label21, "Label21")
        Me.Label21.Name = "Label21"
        '
        'Label56
        '
        Me.Label56.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label56, "Label56")
        Me.Label56.Name = "Label56"
        '
        'Label20
        '
        resources.ApplyResources(Me.Label20, "Label20")
        Me.Label20.Name = "Label20"
        '
        'Label18
        '
        resources.ApplyResources(Me.Label18, "Label18")
        Me.Label18.Name = "Label18"
        '
        'Label17
        '
        resources.ApplyResources(Me.Label17, "Label17")
        Me.Label17.Name = "Label17"
        '
        'Label16
        '
        resources.ApplyResources(Me.Label16, "Label16")
        Me.Label16.Name = "Label16"
        '
        'CheckBox2
        '
        resources.ApplyResources(Me.CheckBox2, "CheckBox2")
        Me.CheckBox2.BackColor = System.Drawing.Color.LightGreen
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Tag = "ACCESS_2_PRIMARY_ST"
        Me.CheckBox2.UseVisualStyleBackColor = False
        '
        'Label15
        '
        resources.ApplyResources(Me.Label15, "Label15")
        Me.Label15.Name = "Label15"
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        Me.Label14.Name = "Label14"
        '
        'ComboBox12
        '
        Me.ComboBox12.BackColor = System.Drawing.Color.LightGreen
        Me.ComboBox12.FormattingEnabled = True
        resources.ApplyResources(Me.ComboBox12, "ComboBox12")
        Me.ComboBox12.Name = "ComboBox12"
        Me.ComboBox12.Tag = "ADDRESS1_BARRIER"
        '
        'ComboBox11
        '
        Me.ComboBox11.BackColor = System.Drawing.Color.LightGreen
        Me.ComboBox11.FormattingEnabled = True
        resources.ApplyResources(Me.ComboBox11, "ComboBox11")
        Me.ComboBox11.Name = "ComboBox11"
        Me.ComboBox11.Tag = "ADDRESS2_BARRIER"
        '
        'Label13
        '
        Me.Label13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.Name = "Label13"
        '
        'Label49
        '
        Me.Label49.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label49, "Label49")
        Me.Label49.Name = "Label49"
        '
        'ComboBox10
        '
        Me.ComboBox10.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ComboBox10.FormattingEnabled = True
        resources.ApplyResources(Me.ComboBox10, "ComboBox10")
        Me.ComboBox10.Name = "ComboBox10"
        Me.ComboBox10.Tag = "DSL_ACCESS_RATE"
        '
        'ComboBox9
        '
        Me.ComboBox9.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ComboBox9.FormattingEnabled = True
        resources.ApplyResources(Me.ComboBox9, "ComboBox9")
        Me.ComboBox9.Name = "ComboBox9"
        Me.ComboBox9.Tag = "ACCESSIBILITY_RATING"
        '
        'ComboBox8
        '
        Me.ComboBox8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ComboBox8.FormattingEnabled = True
        resources.ApplyResources(Me.ComboBox8, "ComboBox8")
        Me.ComboBox8.Name = "ComboBox8"
        Me.ComboBox8.Tag = "VISIBILITY_RATING"
        '
        'ComboBox7
        '
        Me.ComboBox7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ComboBox7.FormattingEnabled = True
        resources.ApplyResources(Me.ComboBox7, "ComboBox7")
        Me.ComboBox7.Name = "ComboBox7"
        Me.ComboBox7.Tag = "APPEARANCE_RATING"
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'ComboBox6
        '
        Me.ComboBox6.FormattingEnabled = True
        resources.ApplyResources(Me.ComboBox6, "ComboBox6")
        Me.ComboBox6.Name = "ComboBox6"
        Me.ComboBox6.Tag = "TYPE_LOCATION"
        '
        'ComboBox5
        '
        Me.ComboBox5.FormattingEnabled = True
        resources.ApplyResources(Me.ComboBox5, "ComboBox5")
        Me.ComboBox5.Name = "ComboBox5"
        Me.ComboBox5.Tag = "SITE_LOCATION"
        '
        'ComboBox4
        '
        Me.ComboBox4.BackColor = System.Drawing.Color.Thistle
        Me.ComboBox4.FormattingEnabled = True
        resources.ApplyResources(Me.ComboBox4, "ComboBox4")
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Tag = "HYPERMARKET_TYPE"
        '
        'ComboBox3
        '
        Me.ComboBox3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ComboBox3.FormattingEnabled = True
        resources.ApplyResources(Me.ComboBox3, "ComboBox3")
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Tag = "LOTFRONT"
        '
        'ComboBox2
        '
        Me.ComboBox2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ComboBox2.FormattingEnabled = True
        resources.ApplyResources(Me.ComboBox2, "ComboBox2")
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Tag = "LOTDEPTH"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        resources.ApplyResources(Me.ComboBox1, "ComboBox1")
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Tag = "TYPE_OF_OPERATION"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Gainsboro
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'ShapeContainer2
        '
        resources.ApplyResources(Me.ShapeContainer2, "ShapeContainer2")
        Me.ShapeContainer2.Name = "ShapeContainer2"
        Me.ShapeContainer2.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.RectangleShape19, Me.LineShape2, Me.RectangleShape18, Me.RectangleShape17, Me.RectangleShape16, Me.RectangleShape15})
        Me.ShapeContainer2.TabStop = False
        '
        'tcOptions
        '
        Me.tcOptions.Controls.Add(Me.TabPage1)
        Me.tcOptions.Controls.Add(Me.TabPage2)
        Me.tcOptions.Controls.Add(Me.TabPage3)
        Me.tcOptions.Controls.Add(Me.TabPage4)
        resources.ApplyResources(Me.tcOptions, "tcOptions")
        Me.tcOptions.Name = "tcOptions"
        Me.tcOptions.SelectedIndex = 0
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
        'RO_Entry
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.tcOptions)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "RO_Entry"
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcOptions.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents RectangleShape4 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents RectangleShape3 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents TextBox34 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox62 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox84 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox86 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox57 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox19 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox71 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox69 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox68 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox67 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox66 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox65 As System.Windows.Forms.TextBox
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents TextBox85 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox50 As System.Windows.Forms.CheckBox
    Friend WithEvents RectangleShape1 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents RectangleShape2 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents RectangleShape8 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents RectangleShape9 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents RectangleShape10 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents RectangleShape11 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents RectangleShape12 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents RectangleShape13 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents RectangleShape5 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents RectangleShape6 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents RectangleShape7 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents RectangleShape14 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents LineShape1 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents RectangleShape15 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents RectangleShape16 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents RectangleShape17 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents RectangleShape18 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents LineShape2 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents RectangleShape19 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents TextBox70 As System.Windows.Forms.TextBox
    Friend WithEvents Label75 As System.Windows.Forms.Label
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents Label72 As System.Windows.Forms.Label
    Friend WithEvents Label71 As System.Windows.Forms.Label
    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents Label69 As System.Windows.Forms.Label
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents TextBox104 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox105 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox106 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox107 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox108 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox99 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox100 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox101 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox103 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox98 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox97 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox93 As System.Windows.Forms.TextBox
    Friend WithEvents Label115 As System.Windows.Forms.Label
    Friend WithEvents Label114 As System.Windows.Forms.Label
    Friend WithEvents Label112 As System.Windows.Forms.Label
    Friend WithEvents Label111 As System.Windows.Forms.Label
    Friend WithEvents Label110 As System.Windows.Forms.Label
    Friend WithEvents Label109 As System.Windows.Forms.Label
    Friend WithEvents Label108 As System.Windows.Forms.Label
    Friend WithEvents Label107 As System.Windows.Forms.Label
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents CheckBox48 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox49 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox30 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox29 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox28 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox27 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox26 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox25 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox23 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox22 As System.Windows.Forms.CheckBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents TextBox94 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox92 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox91 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox88 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox87 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox74 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox73 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox72 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox64 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox63 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox61 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox60 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox59 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox58 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox56 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox27 As System.Windows.Forms.TextBox
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents Label85 As System.Windows.Forms.Label
    Friend WithEvents Label79 As System.Windows.Forms.Label
    Friend WithEvents Label78 As System.Windows.Forms.Label
    Friend WithEvents Label77 As System.Windows.Forms.Label
    Friend WithEvents Label76 As System.Windows.Forms.Label
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents CheckBox40 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox39 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox38 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox37 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox36 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox35 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox34 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox33 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox32 As System.Windows.Forms.CheckBox
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents CheckBox31 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox17 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox16 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox10 As System.Windows.Forms.CheckBox
    Friend WithEvents ComboBox21 As System.Windows.Forms.ComboBox
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents ComboBox20 As System.Windows.Forms.ComboBox
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents CheckBox14 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox13 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox9 As System.Windows.Forms.CheckBox
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents ComboBox18 As System.Windows.Forms.ComboBox
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents ComboBox17 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox16 As System.Windows.Forms.ComboBox
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Label106 As System.Windows.Forms.Label
    Friend WithEvents ComboBox15 As System.Windows.Forms.ComboBox
    Friend WithEvents Label105 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents TextBox83 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox81 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox82 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox78 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox76 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox75 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox41 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox42 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox51 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox50 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox49 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox48 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox43 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox44 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox45 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox46 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox47 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox35 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox36 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox37 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox38 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox39 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox40 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox28 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox29 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox30 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox31 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox32 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox33 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox24 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox25 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox26 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox46 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox45 As System.Windows.Forms.CheckBox
    Friend WithEvents Label102 As System.Windows.Forms.Label
    Friend WithEvents Label101 As System.Windows.Forms.Label
    Friend WithEvents ComboBox23 As System.Windows.Forms.ComboBox
    Friend WithEvents Label99 As System.Windows.Forms.Label
    Friend WithEvents Label98 As System.Windows.Forms.Label
    Friend WithEvents Label97 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label84 As System.Windows.Forms.Label
    Friend WithEvents Label83 As System.Windows.Forms.Label
    Friend WithEvents Label82 As System.Windows.Forms.Label
    Friend WithEvents Label81 As System.Windows.Forms.Label
    Friend WithEvents Label80 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents CheckBox24 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox21 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox20 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox19 As System.Windows.Forms.CheckBox
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents ComboBox14 As System.Windows.Forms.ComboBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents CheckBox18 As System.Windows.Forms.CheckBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents CheckBox12 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox15 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox11 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox8 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox7 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents ShapeContainer3 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TextBox77 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox80 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox79 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox55 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox54 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox53 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox52 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Outlet_ID As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label104 As System.Windows.Forms.Label
    Friend WithEvents CheckBox47 As System.Windows.Forms.CheckBox
    Friend WithEvents Label103 As System.Windows.Forms.Label
    Friend WithEvents Label100 As System.Windows.Forms.Label
    Friend WithEvents ComboBox22 As System.Windows.Forms.ComboBox
    Friend WithEvents Label96 As System.Windows.Forms.Label
    Friend WithEvents Label95 As System.Windows.Forms.Label
    Friend WithEvents Label94 As System.Windows.Forms.Label
    Friend WithEvents Label93 As System.Windows.Forms.Label
    Friend WithEvents CheckBox44 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox43 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox42 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox41 As System.Windows.Forms.CheckBox
    Friend WithEvents Label92 As System.Windows.Forms.Label
    Friend WithEvents Label91 As System.Windows.Forms.Label
    Friend WithEvents Label90 As System.Windows.Forms.Label
    Friend WithEvents Label89 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label88 As System.Windows.Forms.Label
    Friend WithEvents Label87 As System.Windows.Forms.Label
    Friend WithEvents Label86 As System.Windows.Forms.Label
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents ComboBox13 As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents ComboBox12 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox11 As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents ComboBox10 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox9 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox8 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ShapeContainer2 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
End Class
End Namespace
