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
    ''' Relative path; it resolves against the current working directory, not the executable's
    ''' folder.
    ''' </summary>
    Dim Resources_Dir As String = "Resources\"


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

    Public Sub INI(ByVal map As GMapControl)
        _myDORVANEXMap = map
    End Sub

    Private Function Build_Query() As String
        Return ""
    End Function

    Private Sub Load_DGWV1()
    End Sub

End Class
End Namespace
