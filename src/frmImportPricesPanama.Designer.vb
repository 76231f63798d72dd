Namespace GalneNia
Partial Class frmImportPricesPanama
    Inherits Syncfusion.Windows.Forms.MetroForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim CaptionImage1 As Syncfusion.Windows.Forms.CaptionImage = New Syncfusion.Windows.Forms.CaptionImage()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmImportPricesPanama))
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.butStep2 = New System.Windows.Forms.Button()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.butStep3 = New System.Windows.Forms.Button()
        Me.butStep5 = New System.Windows.Forms.Button()
        Me.butStep6 = New System.Windows.Forms.Button()
        Me.butStep4 = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.butUpdateSurveyCodes = New System.Windows.Forms.Button()
        Me.butStep1 = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtSheet3 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtFile3 = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtSheet4 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtFile4 = New System.Windows.Forms.TextBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.dtpTo5 = New System.Windows.Forms.DateTimePicker()
        Me.dtpFrom5 = New System.Windows.Forms.DateTimePicker()
        Me.txtPrecios = New System.Windows.Forms.TextBox()
        Me.txtFile2 = New System.Windows.Forms.TextBox()
        Me.dtpFrom6 = New System.Windows.Forms.DateTimePicker()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.dtpTo6 = New System.Windows.Forms.DateTimePicker()
        Me.SuspendLayout()
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(257, 160)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(32, 23)
        Me.Button2.TabIndex = 12
        Me.Button2.Text = "..."
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(24, 165)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(23, 13)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "File"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(13, 188)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(35, 13)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "Sheet"
        '
        'butStep2
        '
        Me.butStep2.Location = New System.Drawing.Point(291, 158)
        Me.butStep2.Name = "butStep2"
        Me.butStep2.Size = New System.Drawing.Size(99, 44)
        Me.butStep2.TabIndex = 23
        Me.butStep2.Text = "Step 2"
        Me.butStep2.UseVisualStyleBackColor = True
        '
        'butStep3
        '
        Me.butStep3.Location = New System.Drawing.Point(291, 281)
        Me.butStep3.Name = "butStep3"
        Me.butStep3.Size = New System.Drawing.Size(99, 44)
        Me.butStep3.TabIndex = 24
        Me.butStep3.Text = "Step 3"
        Me.butStep3.UseVisualStyleBackColor = True
        '
        'butStep5
        '
        Me.butStep5.Location = New System.Drawing.Point(291, 513)
        Me.butStep5.Name = "butStep5"
        Me.butStep5.Size = New System.Drawing.Size(99, 44)
        Me.butStep5.TabIndex = 26
        Me.butStep5.Text = "Step 5"
        Me.butStep5.UseVisualStyleBackColor = True
        '
        'butStep6
        '
        Me.butStep6.Location = New System.Drawing.Point(291, 612)
        Me.butStep6.Name = "butStep6"
        Me.butStep6.Size = New System.Drawing.Size(99, 44)
        Me.butStep6.TabIndex = 37
        Me.butStep6.Text = "Step 6"
        Me.butStep6.UseVisualStyleBackColor = True
        '
        'butStep4
        '
        Me.butStep4.Location = New System.Drawing.Point(291, 399)
        Me.butStep4.Name = "butStep4"
        Me.butStep4.Size = New System.Drawing.Size(99, 44)
        Me.butStep4.TabIndex = 38
        Me.butStep4.Text = "Step 4"
        Me.butStep4.UseVisualStyleBackColor = True
        '
        'Button10
        '
        Me.Button10.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button10.Location = New System.Drawing.Point(208, 668)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(99, 25)
        Me.Button10.TabIndex = 39
        Me.Button10.Text = "Quality"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'butUpdateSurveyCodes
        '
        Me.butUpdateSurveyCodes.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.butUpdateSurveyCodes.Location = New System.Drawing.Point(50, 668)
        Me.butUpdateSurveyCodes.Name = "butUpdateSurveyCodes"
        Me.butUpdateSurveyCodes.Size = New System.Drawing.Size(128, 25)
        Me.butUpdateSurveyCodes.TabIndex = 40
        Me.butUpdateSurveyCodes.Text = "Update Survey Codes"
        Me.butUpdateSurveyCodes.UseVisualStyleBackColor = True
        '
        'butStep1
        '
        Me.butStep1.Location = New System.Drawing.Point(148, 46)
        Me.butStep1.Name = "butStep1"
        Me.butStep1.Size = New System.Drawing.Size(99, 44)
        Me.butStep1.TabIndex = 41
        Me.butStep1.Text = "Step 1"
        Me.butStep1.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(10, 4)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(309, 30)
        Me.Label3.TabIndex = 42
        Me.Label3.Text = "Data upload process.  You must follow the order:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "1. Import data from manual pric" & _
    "e tracking. (if button red)"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(11, 310)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(35, 13)
        Me.Label4.TabIndex = 47
        Me.Label4.Text = "Sheet"
        '
        'txtSheet3
        '
        Me.txtSheet3.Location = New System.Drawing.Point(49, 307)
        Me.txtSheet3.Name = "txtSheet3"
        Me.txtSheet3.Size = New System.Drawing.Size(204, 20)
        Me.txtSheet3.TabIndex = 46
        Me.txtSheet3.Text = "Afiliadas"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(22, 287)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(23, 13)
        Me.Label5.TabIndex = 45
        Me.Label5.Text = "File"
        '
        'txtFile3
        '
        Me.txtFile3.Location = New System.Drawing.Point(49, 284)
        Me.txtFile3.Name = "txtFile3"
        Me.txtFile3.Size = New System.Drawing.Size(204, 20)
        Me.txtFile3.TabIndex = 44
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(255, 282)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(32, 23)
        Me.Button1.TabIndex = 43
        Me.Button1.Text = "..."
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 428)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(35, 13)
        Me.Label6.TabIndex = 52
        Me.Label6.Text = "Sheet"
        '
        'txtSheet4
        '
        Me.txtSheet4.Location = New System.Drawing.Point(50, 425)
        Me.txtSheet4.Name = "txtSheet4"
        Me.txtSheet4.Size = New System.Drawing.Size(204, 20)
        Me.txtSheet4.TabIndex = 51
        Me.txtSheet4.Text = "Sheet1"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(23, 405)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(23, 13)
        Me.Label7.TabIndex = 50
        Me.Label7.Text = "File"
        '
        'txtFile4
        '
        Me.txtFile4.Location = New System.Drawing.Point(50, 402)
        Me.txtFile4.Name = "txtFile4"
        Me.txtFile4.Size = New System.Drawing.Size(204, 20)
        Me.txtFile4.TabIndex = 49
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(256, 400)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(32, 23)
        Me.Button4.TabIndex = 48
        Me.Button4.Text = "..."
        Me.Button4.UseVisualStyleBackColor = True
        '
        'dtpTo5
        '
        Me.dtpTo5.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpTo5.Location = New System.Drawing.Point(173, 525)
        Me.dtpTo5.Name = "dtpTo5"
        Me.dtpTo5.Size = New System.Drawing.Size(99, 20)
        Me.dtpTo5.TabIndex = 54
        '
        'dtpFrom5
        '
        Me.dtpFrom5.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFrom5.Location = New System.Drawing.Point(68, 525)
        Me.dtpFrom5.Name = "dtpFrom5"
        Me.dtpFrom5.Size = New System.Drawing.Size(99, 20)
        Me.dtpFrom5.TabIndex = 53
        '
        'txtPrecios
        '
        Me.txtPrecios.Location = New System.Drawing.Point(50, 185)
        Me.txtPrecios.Name = "txtPrecios"
        Me.txtPrecios.Size = New System.Drawing.Size(204, 20)
        Me.txtPrecios.TabIndex = 56
        Me.txtPrecios.Text = "DB ACTUAL"
        '
        'txtFile2
        '
        Me.txtFile2.Location = New System.Drawing.Point(50, 162)
        Me.txtFile2.Name = "txtFile2"
        Me.txtFile2.Size = New System.Drawing.Size(204, 20)
        Me.txtFile2.TabIndex = 55
        '
        'dtpFrom6
        '
        Me.dtpFrom6.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFrom6.Location = New System.Drawing.Point(67, 624)
        Me.dtpFrom6.Name = "dtpFrom6"
        Me.dtpFrom6.Size = New System.Drawing.Size(99, 20)
        Me.dtpFrom6.TabIndex = 57
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(1, 554)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(399, 60)
        Me.Label8.TabIndex = 59
        Me.Label8.Text = "________________________________________________________" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "6. Calculate today's forecasting" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                6.1 Select da" & _
    "te" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                6.2 Calculate"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(1, 453)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(399, 60)
        Me.Label9.TabIndex = 60
        Me.Label9.Text = "________________________________________________________" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "5. Calculate 7-day Rolling Avgs and establish Vol Obj" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                5.1 Selec" & _
    "t date range" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                5.2 Calculate "
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(1, 332)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(399, 60)
        Me.Label10.TabIndex = 61
        Me.Label10.Text = "________________________________________________________" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "4. Import Volumes and Costs for Company Stations " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                4.1 Select Ex" & _
    "cel file and sheet" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                4.2 Upload Vols and Costs"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(1, 212)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(399, 60)
        Me.Label11.TabIndex = 62
        Me.Label11.Text = "________________________________________________________" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "3. Import Volumes and Cost for Dealers Stations " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                3.1 Selec" & _
    "t Excel file and sheet" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                3.2 Upload Vol and Cost"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(1, 89)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(399, 60)
        Me.Label12.TabIndex = 63
        Me.Label12.Text = "________________________________________________________" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "2. Import Market prices from Excel" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                2.1 Select Excel file and" & _
    " sheet" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                2.2 Upload Prices and fill out Gaps"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(6, 648)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(399, 15)
        Me.Label13.TabIndex = 64
        Me.Label13.Text = "________________________________________________________"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(420, 24)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(9, 650)
        Me.Label14.TabIndex = 65
        Me.Label14.Text = "|" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "|" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "|" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "|" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "|" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
    "|" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "|" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "|" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "|" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "|" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
    "|" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "|" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "|" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "|" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "|" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
    "|" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "|" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "|" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "|" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "|" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
    "|" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "|" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "|" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "|" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "|" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
    "|" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "|" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "|" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "|" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "|" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
    "|" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "|" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "|" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "|" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "|" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
    "|" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "|" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "|" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "|" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "|" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
    "|" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "|" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "|" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "|" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "|" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
    "|" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "|" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "|" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "|" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "|" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(448, 24)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(115, 15)
        Me.Label15.TabIndex = 66
        Me.Label15.Text = "Insert Ceiling Prices" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(505, 46)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(99, 44)
        Me.Button3.TabIndex = 67
        Me.Button3.Text = "Ceilings"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(50, 207)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(103, 17)
        Me.CheckBox1.TabIndex = 68
        Me.CheckBox1.Text = "Formato Anterior"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'dtpTo6
        '
        Me.dtpTo6.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpTo6.Location = New System.Drawing.Point(172, 625)
        Me.dtpTo6.Name = "dtpTo6"
        Me.dtpTo6.Size = New System.Drawing.Size(99, 20)
        Me.dtpTo6.TabIndex = 58
        '
        'frmImportPricesPanama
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
        Me.ClientSize = New System.Drawing.Size(692, 699)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.butStep5)
        Me.Controls.Add(Me.butStep6)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.dtpTo6)
        Me.Controls.Add(Me.dtpFrom6)
        Me.Controls.Add(Me.txtPrecios)
        Me.Controls.Add(Me.txtFile2)
        Me.Controls.Add(Me.dtpTo5)
        Me.Controls.Add(Me.dtpFrom5)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtSheet4)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtFile4)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtSheet3)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtFile3)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.butStep1)
        Me.Controls.Add(Me.butStep4)
        Me.Controls.Add(Me.butStep3)
        Me.Controls.Add(Me.butStep2)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.butUpdateSurveyCodes)
        Me.Controls.Add(Me.Button10)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MetroColor = System.Drawing.Color.FromArgb(CType(CType(5, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.Name = "frmImportPricesPanama"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Data Import"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents butStep2 As System.Windows.Forms.Button
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents butStep3 As System.Windows.Forms.Button
    Friend WithEvents butStep5 As System.Windows.Forms.Button
    Friend WithEvents butStep6 As System.Windows.Forms.Button
    Friend WithEvents butStep4 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents butUpdateSurveyCodes As System.Windows.Forms.Button
    Friend WithEvents butStep1 As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtSheet3 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtFile3 As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtSheet4 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
End Class
End Namespace
