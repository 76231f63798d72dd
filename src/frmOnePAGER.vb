' Declares the controls and working fields of a form class derived from Syncfusion's MetroForm:
' labels, text boxes, check boxes, menu items, a picture box, a tooltip, several ComboDORVANEX
' controls, and a small set of form-level variables. Each control field is Friend WithEvents, so
' code anywhere in the assembly can reach it, and any method with a Handles clause naming it is
' wired to its events when the field is assigned. No field has an initializer. Every reference
' field therefore starts as Nothing and each Integer as 0, and all of them must be assigned before
' they are used.
Namespace GalneNia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmOnePAGER
    Inherits Syncfusion.Windows.Forms.MetroForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Assigning a new control to any WithEvents field detaches the Handles-clause handlers from
    ''' the old control and attaches them to the new one. To keep those handlers when a control is
    ''' replaced, assign the field itself, not a local copy.
    ''' </summary>
    Friend WithEvents Label40 As System.Windows.Forms.Label
    ''' <summary>
    ''' The numbers in these field names do not follow their order of declaration, so a number gives
    ''' no ordering among the fields.
    ''' </summary>
    Friend WithEvents TextBox81 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox82 As System.Windows.Forms.TextBox
    Friend WithEvents Label99 As System.Windows.Forms.Label
    ''' <summary>
    ''' With WithEvents, a method declared Handles CheckBox21.CheckedChanged runs on each change of
    ''' that box's Checked value once the field holds a control.
    ''' </summary>
    Friend WithEvents CheckBox21 As System.Windows.Forms.CheckBox
    Friend WithEvents Label84 As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label83 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label82 As System.Windows.Forms.Label
    Friend WithEvents CheckBox22 As System.Windows.Forms.CheckBox
    Friend WithEvents Label81 As System.Windows.Forms.Label
    Friend WithEvents CheckBox23 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox78 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox25 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox76 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox26 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox75 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox27 As System.Windows.Forms.CheckBox
    Friend WithEvents Label80 As System.Windows.Forms.Label
    Friend WithEvents CheckBox28 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox29 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox30 As System.Windows.Forms.CheckBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label98 As System.Windows.Forms.Label
    Friend WithEvents TextBox85 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox46 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox45 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents TextBox26 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox25 As System.Windows.Forms.TextBox
    Friend WithEvents Label97 As System.Windows.Forms.Label
    Friend WithEvents TextBox24 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox33 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox32 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox31 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox30 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox29 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox28 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TextBox40 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox39 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox38 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox37 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox36 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox35 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox7 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox41 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox8 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox42 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox11 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox15 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox12 As System.Windows.Forms.CheckBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents TextBox47 As System.Windows.Forms.TextBox
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents TextBox46 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox45 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox44 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox43 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox18 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox50 As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents TextBox49 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Declaring these ToolStripMenuItem fields does not place them in any menu. A Click handler on
    ''' one can fire only after the item is created, assigned to the field and added to a displayed
    ''' strip.
    ''' </summary>
    Friend WithEvents PrintPreviewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PageSetupToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PPControlToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TextBox73 As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Form_Header As System.Windows.Forms.Label
    ''' <summary>
    ''' One ToolTip instance can hold text for many controls at once. Each control's text is set
    ''' through SetToolTip with that control as the key, and passing Nothing or an empty string
    ''' removes it.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents CheckBox42 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox41 As System.Windows.Forms.CheckBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents CopyClipboardToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TextBox79 As System.Windows.Forms.TextBox
    Friend WithEvents Label109 As System.Windows.Forms.Label
    ''' <summary>
    ''' This is number 15 of the combo set. It carries the ComboDORVANEX prefix instead of combobcg.
    ''' </summary>
    Friend WithEvents ComboDORVANEX15 As ComboDORVANEX
    Friend WithEvents Label70 As System.Windows.Forms.Label
    ''' <summary>
    ''' The ComboDORVANEX fields declared here are numbered 15 and 24 through 29, so the numbering
    ''' has a gap between them.
    ''' </summary>
    Friend WithEvents ComboDORVANEX24 As ComboDORVANEX
    Friend WithEvents ComboDORVANEX25 As ComboDORVANEX
    Friend WithEvents CheckBox58 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox19 As System.Windows.Forms.CheckBox
    Friend WithEvents PrintAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label75 As System.Windows.Forms.Label
    Friend WithEvents ComboDORVANEX26 As ComboDORVANEX
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents ComboDORVANEX27 As ComboDORVANEX
    Friend WithEvents CheckBox20 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox24 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox43 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox44 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox48 As System.Windows.Forms.CheckBox
    Friend WithEvents Label125 As System.Windows.Forms.Label
    Friend WithEvents ComboDORVANEX28 As ComboDORVANEX
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents ComboDORVANEX29 As ComboDORVANEX
    Friend WithEvents Label68 As System.Windows.Forms.Label

    ''' <summary>
    ''' Because cntl is typed as the Control base class, it can refer to any of the controls above.
    ''' Reaching a member specific to TextBox, CheckBox or ComboDORVANEX through it needs a cast, or
    ''' late binding when Option Strict is Off.
    ''' </summary>
    Dim cntl As Control

#Region "GLOBAL VARIABLES FOR THIS FORM"

    ''' <summary>
    ''' combo holds a standard ComboBox and comboBCGa holds a ComboDORVANEX. A control that is not
    ''' of the matching type cannot be assigned to the wrong one of these two fields without a cast.
    ''' </summary>
    Dim combo As ComboBox
    Dim comboBCGa As ComboDORVANEX
    ''' <summary>
    ''' As a class-level Dim, myCheckbox is Private to this class. Whatever control it last referred
    ''' to stays referenced for the life of the form instance until it is reassigned or set to
    ''' Nothing.
    ''' </summary>
    Dim myCheckbox As CheckBox
    ''' <summary>
    ''' DataRow has no public constructor, so dr and dr2 can only hold rows obtained from a
    ''' DataTable, through NewRow or its Rows collection. Each such row stays tied to the table that
    ''' produced it.
    ''' </summary>
    Dim dr As DataRow
    Dim dr2 As DataRow
    ''' <summary>
    ''' myTacticID starts at 0 because it has no initializer. Code that treats 0 as a real
    ''' identifier cannot tell it apart from an unset value.
    ''' </summary>
    Dim myTacticID As Integer
    ''' <summary>
    ''' tabComboDORVANEX is Nothing until it is assigned. Any code that binds or reads the combo
    ''' data from it must run after that assignment.
    ''' </summary>
    Dim tabComboDORVANEX As DataTable
    ''' <summary>
    ''' IprintAll is an Integer field starting at 0. Any counting or indexing that uses it begins
    ''' from that value unless it is reset first.
    ''' </summary>
    Dim IprintAll As Integer
    ''' <summary>
    ''' dtPrintAll stays Nothing until a table is assigned. Reading its Rows or Columns before then
    ''' throws a NullReferenceException rather than returning an empty result.
    ''' </summary>
    Dim dtPrintAll As DataTable

#End Region

End Class
End Namespace
