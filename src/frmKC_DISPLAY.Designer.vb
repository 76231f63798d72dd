Namespace GalneNia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKC_DISPLAY
    Inherits System.Windows.Forms.Form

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
        Me.Button1 = New System.Windows.Forms.Button()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.cboProducts = New System.Windows.Forms.ComboBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.MyMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MapaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FotoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DatosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MyMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(12, 5)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Plot in map"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(2, 34)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(669, 173)
        Me.DataGridView1.TabIndex = 1
        '
        'cboProducts
        '
        Me.cboProducts.FormattingEnabled = True
        Me.cboProducts.Items.AddRange(New Object() {"Corriente", "Extra", "DSL", "GNV"})
        Me.cboProducts.Location = New System.Drawing.Point(192, 7)
        Me.cboProducts.Name = "cboProducts"
        Me.cboProducts.Size = New System.Drawing.Size(109, 21)
        Me.cboProducts.TabIndex = 68
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(93, 5)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 69
        Me.Button2.Text = "Save"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'MyMenu
        '
        Me.MyMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MapaToolStripMenuItem, Me.FotoToolStripMenuItem, Me.DatosToolStripMenuItem})
        Me.MyMenu.Name = "ContextMenuStrip1"
        Me.MyMenu.Size = New System.Drawing.Size(105, 70)
        '
        'MapaToolStripMenuItem
        '
        Me.MapaToolStripMenuItem.Name = "MapaToolStripMenuItem"
        Me.MapaToolStripMenuItem.Size = New System.Drawing.Size(104, 22)
        Me.MapaToolStripMenuItem.Text = "Mapa"
        '
        'FotoToolStripMenuItem
        '
        Me.FotoToolStripMenuItem.Name = "FotoToolStripMenuItem"
        Me.FotoToolStripMenuItem.Size = New System.Drawing.Size(104, 22)
        Me.FotoToolStripMenuItem.Text = "Foto"
        '
        'DatosToolStripMenuItem
        '
        Me.DatosToolStripMenuItem.Name = "DatosToolStripMenuItem"
        Me.DatosToolStripMenuItem.Size = New System.Drawing.Size(104, 22)
        Me.DatosToolStripMenuItem.Text = "Datos"
        '
        'frmKC_DISPLAY
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(673, 209)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.cboProducts)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.Button1)
        Me.Name = "frmKC_DISPLAY"
        Me.Text = "Form1"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MyMenu.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents cboProducts As System.Windows.Forms.ComboBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents MyMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents MapaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FotoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DatosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
End Namespace
