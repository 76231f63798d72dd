Imports Syncfusion.Windows.Forms
Imports MySql.Data.MySqlClient
Imports Syncfusion.Windows.Forms.Tools
Imports GMap.NET.WindowsForms
Namespace GalneNia
Partial Public Class Frm_NewQuery
    Public LoadQueryID As Integer = 0
    Public sourceQueryID As Integer = 0
    Dim focusIn As String = "select"
    Private _myDORVANEXMap As GMapControl
    ''' <summary>
    ''' The Resources folder beside the executable.
    ''' </summary>
    Dim Resources_Dir As String = System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Resources") & System.IO.Path.DirectorySeparatorChar


    Dim da As MySqlDataAdapter
    Dim conn As MySqlConnection
    Dim bsource As New BindingSource
    Dim ds As DataSet = Nothing
    Dim sql As String
    Dim Flag As Boolean = True
    Dim kie_down As Boolean = False
    Private _Occurences As Integer
    Private mouseLocation As DataGridViewCellEventArgs
    Dim cbo_DT As DataTable
    Dim tbAutoComplete As New DataTable

    ''' <summary>
    ''' InitializeComponent must run first; until then every designer-declared control is Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The map this form draws on and centres; the main window hands it in after Show.
    ''' </summary>
    Public Sub INI(ByVal map As GMapControl)
        _myDORVANEXMap = map
    End Sub

    ''' <summary>
    ''' Starts as Clear leaves the form, and fills the outlet picker as the map form fills its own.
    ''' The map is not known yet here: INI hands it in after Show.
    ''' </summary>
    Private Sub Frm_NewQuery_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Text = "DORVANEX QUERY GENERATOR"
        TS_Mnu_Save.Enabled = False
        TS_btn_Collapse.Tag = 1
        Load_Dt_OUTL_Markers(Active_Product, tbAutoComplete, SelectedItems, photoList, "")
        AddHandler SelectedItems.ComboBox.SelectedValueChanged, AddressOf SelectItems_SelectedValueChanged
        AddHandler ListBox1.SelectedIndexChanged, AddressOf ListBox1_SelectedIndexChanged
        AddHandler SelectedItems.KeyUp, AddressOf cboOutlets_KeyUp
    End Sub

    ''' <summary>
    ''' The statement from the boxes: [SET variables;] SELECT .. FROM .. [WHERE ..] [GROUP BY ..]
    ''' [HAVING ..] [ORDER BY ..]. An empty box leaves its part out; the variables box may be
    ''' written with or without its SET.
    ''' </summary>
    Private Function Build_Query() As String
        Dim qry As String = ""
        Dim vars As String = SET_VAR_TXT.Text.Trim.TrimEnd(";"c)
        If vars <> "" Then
            If Not vars.ToUpper.StartsWith("SET ") Then vars = "SET " & vars
            qry = vars & "; "
        End If
        qry &= "SELECT " & Select_str_RT.Text & " FROM " & FROM_STR_RT.Text
        If Where_str.Text.Trim <> "" Then qry &= " WHERE " & Where_str.Text
        If Groupby_str.Text.Trim <> "" Then qry &= " GROUP BY " & Groupby_str.Text
        If having_Str.Text.Trim <> "" Then qry &= " HAVING " & having_Str.Text
        If Orderby_str.Text.Trim <> "" Then qry &= " ORDER BY " & Orderby_str.Text
        Return qry
    End Function

    ''' <summary>
    ''' Fills the grid from sql through an adapter with a command builder, so that Save Table can
    ''' write the edited rows back. The DataSet table is named by the FROM box, as Save Table
    ''' looks it up.
    ''' </summary>
    Private Sub Load_DGWV1()
        conn = New MySqlConnection(BD.getConnecionString())
        da = New MySqlDataAdapter(sql, conn)
        Dim cmdBuilder As New MySqlCommandBuilder(da)
        ds = New DataSet
        da.Fill(ds, FROM_STR_RT.Text)
        bsource.DataSource = ds.Tables(FROM_STR_RT.Text)
        DataGridView1.DataSource = bsource
    End Sub

    ''' <summary>
    ''' Collapses and restores the query-editor pane, as TS_btn_CollapseGrid does for the grid:
    ''' Tag 1 means the pane is showing.
    ''' </summary>
    Private Sub TS_btn_Collapse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TS_btn_Collapse.Click
        If TS_btn_Collapse.Tag = 1 Then
            SplitContainerAdv1.Panel1Collapsed = True
            TS_btn_Collapse.Image = System.Drawing.Image.FromFile(Resources_Dir & "collapse.png")
            TS_btn_Collapse.Tag = 0
        Else
            SplitContainerAdv1.Panel1Collapsed = False
            TS_btn_Collapse.Image = System.Drawing.Image.FromFile(Resources_Dir & "restore.png")
            TS_btn_Collapse.Tag = 1
        End If
    End Sub

End Class
End Namespace
