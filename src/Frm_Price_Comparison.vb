' Shows, for one outlet and date, up to 12 outlets from PRICE_TACTICS with volume changes above
' 200 for a chosen product, side by side with their prices on that date. INI stores the outlet id,
' name and date, and it has to run before the form loads, because Load and InitializeDataGridView
' read those fields. Load fills the product combo box, loads the grid for product 1 and sizes the
' window. Button1 reloads the grid for whichever product is picked in the combo box.
Namespace GalneNia
Public Class Frm_Price_Comparison
    ''' <summary>
    ''' Used as PRICE_TACTICS.CO_ID in the query, so a form shown without INI filters on 0.
    ''' </summary>
    Dim _MyID As Integer
    Dim _MyName As String
    Dim _fecha As DateTime

    Public Sub INI(ByVal my_name As String, ByVal my_id As Integer, ByVal my_fecha As DateTime)
        _MyID = my_id
        _MyName = my_name
        _fecha = my_fecha
    End Sub

    Private Sub Frm_Vol_Interplay_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim main As New ctlMain

        ' Lists ref_prod and PROD_NAME from the PRODS_PLANNER view so the user can pick which
        ' product's tactics to load.
        Utilities.FillComboBox(cboProducts, BD.ConsultView("ref_prod, PROD_NAME", "PRODS_PLANNER"), False, "")

        cboProducts.SelectedItem = 1

        ' The first load always uses product 1, whatever the combo box shows.
        InitializeDataGridView(1)
        Me.Text = "Price Comparison for Outlet: " & _MyID & " / " & _MyName & " / " & _fecha
        ' The form is sized to the grid's designer size, and the grid's columns then fill that
        ' width.
        Me.ClientSize = Me.DataGridView1.Size
        Me.DataGridView1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
    End Sub


    ''' <summary>
    ''' prod is matched against PRICE_TACTICS.REF_PROD. Because DataSource is simply replaced,
    ''' calling this again swaps in a fresh table.
    ''' </summary>
    Private Sub InitializeDataGridView(ByVal prod As Integer)
        Try
            ' Set up the DataGridView.
            With Me.DataGridView1
                ' Automatically generate the DataGridView columns.
                .AutoGenerateColumns = True
                ' Each price column is a subquery on PRICE for one PRODUCT_ID at this outlet on
                ' _fecha. Each *_diff column is the full price minus the self price: 6 minus 3,
                ' for example, gives dsl_diff. The combo text becomes part of a quoted column
                ' alias, so backslashes and single quotes are doubled first.
                .DataSource = BD.queryDataTable("Select OUTL_ID,OUTL_NAME, P1_BR_NAME, P1_VOL as 'GAS Vol', P2_VOL as DSL_Vol, PRICE_TACTICS.VOL_CHANGE as 'VOL Change " & cboProducts.Text.Replace("\", "\\").Replace("'", "''") & "',    " & _
                                           "(select PRICE from PRICE where PRODUCT_ID=1 and KC_ID=OUTL_ID and DATE = '" & Utilities.AssembleDate(_fecha) & "') as Reg_self, " & _
                                           "(select PRICE from PRICE where PRODUCT_ID=4 and KC_ID=OUTL_ID and DATE = '" & Utilities.AssembleDate(_fecha) & "') as Reg_full, " & _
                                           "(select PRICE from PRICE where PRODUCT_ID=4 and KC_ID=OUTL_ID and DATE = '" & Utilities.AssembleDate(_fecha) & "') -(select PRICE from PRICE where PRODUCT_ID=1 and KC_ID=OUTL_ID and DATE = '" & Utilities.AssembleDate(_fecha) & "')as Reg_Diff, " & _
                                           "(select PRICE from PRICE where PRODUCT_ID=2 and KC_ID=OUTL_ID and DATE = '" & Utilities.AssembleDate(_fecha) & "') as Sup_self, " & _
                                           "(select PRICE from PRICE where PRODUCT_ID=5 and KC_ID=OUTL_ID and DATE = '" & Utilities.AssembleDate(_fecha) & "') as Sup_full, " & _
                                           "(select PRICE from PRICE where PRODUCT_ID=5 and KC_ID=OUTL_ID and DATE = '" & Utilities.AssembleDate(_fecha) & "')-(select PRICE from PRICE where PRODUCT_ID=2 And KC_ID=OUTL_ID And DATE = '" & Utilities.AssembleDate(_fecha) & "') as Sup_diff, " & _
                                           "(select PRICE from PRICE where PRODUCT_ID=3 and KC_ID=OUTL_ID and DATE = '" & Utilities.AssembleDate(_fecha) & "') as DSL_self, " & _
                                           "(select PRICE from PRICE where PRODUCT_ID=6 and KC_ID=OUTL_ID and DATE = '" & Utilities.AssembleDate(_fecha) & "') as dsl_full, " & _
                                           "(select PRICE from PRICE where PRODUCT_ID=6 and KC_ID=OUTL_ID and DATE = '" & Utilities.AssembleDate(_fecha) & "')- (select PRICE from PRICE where PRODUCT_ID=3 and KC_ID=OUTL_ID and DATE = '" & Utilities.AssembleDate(_fecha) & "') as dsl_diff " & _
                                           "From PRICE_TACTICS Inner Join OUTL on OUTL.OUTL_ID=PRICE_TACTICS.SO_ID  and PRICE_TACTICS.REF_PROD=" & prod & " Where PRICE_TACTICS.CO_ID = " & _MyID & " And VOL_CHANGE > 200  Order by PRICE_TACTICS.VOL_CHANGE desc  Limit 12")
                ' Set property values appropriate for read-only display and 
                ' limited interactivity. 

                .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCellsExceptHeaders
                .BorderStyle = BorderStyle.Fixed3D
                .EditMode = DataGridViewEditMode.EditOnEnter
            End With

        Catch ex As Exception
            ' On failure the grid keeps whatever DataSource it had before.
            MessageBox.Show("Problems: " & ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try


    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Reloads using the selected item's value as the product id.
        InitializeDataGridView(cboProducts.SelectedValue)
    End Sub
End Class
End Namespace
