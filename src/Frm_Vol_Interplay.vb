' Lists, for one outlet, up to 12 outlets from PRICE_TACTICS whose volume change is above 200,
' largest first. INI stores the id and name, and Load reads them to run the query and set the
' title, so INI has to be called before the form is shown. Each row also flags whether the outlet
' has a positive full-service and a positive self-service grade 1 gas price.
Namespace GalneNia
Public Class Frm_Vol_Interplay
    Dim _MyID As Integer
    Dim _MyName As String
  

    Public Sub INI(ByVal my_name As String, ByVal my_id As Integer)
        _MyID = my_id
        _MyName = my_name

    End Sub

  
    Private Sub Frm_Vol_Interplay_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitializeDataGridView()
        Me.Text = "Tactic Volume Impact for Outlet: " & _MyID & " / " & _MyName
        Me.ClientSize = Me.DataGridView1.Size
        ' Columns are sized once to their cell contents, ignoring headers. They do not refit
        ' later.
        Me.DataGridView1.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCellsExceptHeader)
    End Sub


    Private Sub InitializeDataGridView()
        Try
            ' Set up the DataGridView.
            With Me.DataGridView1
                ' Automatically generate the DataGridView columns.
                .AutoGenerateColumns = True

                ' The Full and Self columns are 'Y' when the matching OUTL price is above 0 and
                ' 'N' otherwise, including zero.
                .DataSource = BD.queryDataTable("Select OUTL_ID,OUTL_NAME, P1_BR_NAME, PRICE_TACTICS.VOL_CHANGE, if(OUTL.GAS_ATTD_GRD1_PRICE>0,'Y','N') as Full,  If (OUTL.GAS_SELF_GRD1_PRICE > 0,'Y','N') as Self , OUTL.PRICE_ID From PRICE_TACTICS Inner Join OUTL on OUTL.OUTL_ID=PRICE_TACTICS.SO_ID  Where PRICE_TACTICS.CO_ID = " & _MyID & " And VOL_CHANGE > 200  Order by PRICE_TACTICS.VOL_CHANGE desc  Limit 12")
                ' Set property values appropriate for read-only display and 
                ' limited interactivity. 

                .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCellsExceptHeaders
                .BorderStyle = BorderStyle.Fixed3D
                .EditMode = DataGridViewEditMode.EditOnEnter
            End With

        Catch ex As Exception
            ' If the query fails, the grid is left without a data source and the form still opens.
            MessageBox.Show("Problems: " & ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End Try


    End Sub


End Class
End Namespace
