' Shows a grid of items for one record and one product, plots them on a map page in an embedded
' browser, and saves check-box edits back with update statements. Ini must run before the form
' loads, because Load selects the first product, which fires the selection handler that queries by
' EDS_ID. Edits are tracked by tagging the check-box cell "Changed" in CellValueChanged, while
' flag suppresses that tagging during the grid fill. Tagged rows are saved by the button, or after
' a prompt when the product changes or the form closes. Right-clicking a row stores its index for
' the context-menu actions.
Namespace GalneNia
Public Class frmKC_DISPLAY
    Dim EDS_ID As Integer = 0
    ''' <summary>
    ''' Only while this is False do value changes go unmarked; it is lowered just around the initial
    ''' fill of the check-box column.
    ''' </summary>
    Dim flag As Boolean = True
    ''' <summary>
    ''' Set only by a right-click on a data row and read by the menu handlers.
    ''' </summary>
    Dim RowSelected As Integer
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Clears old markers first so that repeated clicks don't stack duplicates.
        webBrowser.Document.InvokeScript("clear_Overlay")
        Dim args(3) As Object
        Dim p As DataTable

        ' Only the first returned row gives the record's own position.
        p = BD.ConsultView("Select LATY_NUM,LONX_NUM from OUTL where OUTL_ID=" & EDS_ID)

        ' Index 0 marks the record itself, and grid rows use i + 1, so the markers never share an
        ' index; latitude gets 0.00015 added, e.g. 10.0 is sent as 10.00015.
        args(0) = 0
        args(1) = p.Rows(0).Item("LATY_NUM") + 0.00015
        args(2) = p.Rows(0).Item("LONX_NUM")
        args(3) = 0

        webBrowser.Document.InvokeScript("Push_Overlay", args)

        With Me.DataGridView1
            For i As Integer = 0 To Me.DataGridView1.Rows.Count - 1
                ' Rows with a zero or empty coordinate are skipped; KC may hold 1 or True, so both
                ' count as ticked.
                If NZ(.Rows(i).Cells("LATY_NUM").Value, 0) <> 0 And NZ(.Rows(i).Cells("LONX_NUM").Value, 0) <> 0 And (.Rows(i).Cells("KC").Value = 1 Or .Rows(i).Cells("KC").Value = True) Then
                    args(0) = i + 1
                    args(1) = .Rows(i).Cells("LATY_NUM").Value + 0.00015
                    args(2) = .Rows(i).Cells("LONX_NUM").Value
                    args(3) = .Rows(i).Cells("REF_PROD").Value
                    webBrowser.Document.InvokeScript("Push_Overlay", args)
                End If
            Next
        End With

    End Sub

    Public Sub Ini(ByVal KC As Integer, ByVal desc As String)
        EDS_ID = KC
        Me.Text = desc
    End Sub


    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Setting the index raises SelectedIndexChanged, which loads the grid.
            cboProducts.SelectedIndex = 0

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub cboProducts_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboProducts.SelectedIndexChanged
        ' Asks once if any row is tagged; Exit For stops the question from repeating per row.
        For i As Integer = 0 To Me.DataGridView1.Rows.Count - 1
            If DataGridView1.Rows(i).Cells("KC").Tag = "Changed" Then
                If MsgBox("Desea guardar los cambios ? ", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, " Cambiando Producto ") = MsgBoxResult.Yes Then saveIt()
                Exit For
            End If
        Next
        ' Unbinds and then removes every column, including the KC column added last time, so that
        ' adding "KC" again doesn't clash.
        Me.DataGridView1.DataSource = Nothing
        Dim c As Integer = DataGridView1.Columns.Count
        For i As Integer = 1 To c Step 1
            Me.DataGridView1.Columns.RemoveAt(0)
        Next

        ' The product id is the combo index plus one, e.g. the first entry queries REF_PROD=1.
        Me.DataGridView1.DataSource = BD.ConsultView("select KC_ECE.*,LONX_NUM,LATY_NUM from KC_ECE left join OUTL on (OUTL.OUTL_ID=KC_ID) where REF_PROD=" & cboProducts.SelectedIndex + 1 & " and SO=" & EDS_ID)
        Dim dataGridViewColumn As DataGridViewCheckBoxColumn = New DataGridViewCheckBoxColumn()

        Me.DataGridView1.EditMode = DataGridViewEditMode.EditOnKeystroke
        dataGridViewColumn.ReadOnly = False
        dataGridViewColumn.Name = "KC"
        Me.DataGridView1.Columns.Add(dataGridViewColumn)
        flag = False
        ' Mono draws a check box from a Boolean only: KC_YN's 1/0 goes in as True/False.
        For i As Integer = 0 To Me.DataGridView1.RowCount - 1
            Me.DataGridView1.Rows.Item(i).Cells("KC").Value = (Me.DataGridView1.Rows.Item(i).Cells("KC_YN").Value = 1)
        Next
        flag = True
        ' KC_YN is dropped once copied, so KC alone shows the value that saveIt writes back to
        ' KC_YN.
        Me.DataGridView1.Columns.Remove("KC_YN")

        Me.DataGridView1.Columns.Item("LATY_NUM").Visible = False
        Me.DataGridView1.Columns.Item("LONX_NUM").Visible = False
        Me.DataGridView1.Columns.Item("REF_PROD").Visible = False
    End Sub


    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        saveIt()

    End Sub
    Public Sub saveIt()
        For i As Integer = 0 To Me.DataGridView1.Rows.Count - 1
            If DataGridView1.Rows(i).Cells("KC").Tag = "Changed" Then
                ' Each row is keyed by its own SO, KC_ID and REF_PROD values.
                BD.ConsultUpdate("update KC_ECE set KC_YN=" & DataGridView1.Rows(i).Cells("KC").Value & " where SO=" & DataGridView1.Rows(i).Cells("SO").Value & " and KC_ID=" & DataGridView1.Rows(i).Cells("KC_ID").Value & " and REF_PROD=" & DataGridView1.Rows(i).Cells("REF_PROD").Value)
                ' Clearing the tag keeps a later save or prompt from repeating this row.
                DataGridView1.Rows(i).Cells("KC").Tag = ""
            End If
        Next

    End Sub

    Private Sub DataGridView1_CellValueChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellValueChanged
        If flag Then
            ' Only edits in the check-box column are tracked.
            If DataGridView1.Columns(e.ColumnIndex).Name = "KC" Then
                DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Tag = "Changed"
            End If

        End If
    End Sub

    Private Sub Form1_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        For i As Integer = 0 To Me.DataGridView1.Rows.Count - 1
            If DataGridView1.Rows(i).Cells("KC").Tag = "Changed" Then
                ' One prompt covers all changes; answering No discards them, and the close goes
                ' ahead either way.
                Dim msg As MsgBoxResult = MsgBox("Desea guardar los cambios ? ", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, " Cerrando Formulario ")
                If msg = MsgBoxResult.Yes Then
                    saveIt()
                End If
                Exit For
            End If
        Next
    End Sub

    Private Sub MapaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MapaToolStripMenuItem.Click
        Dim args(1) As Object


        ' Centres the map on the right-clicked row, using RowSelected from the last right-click.
        args(0) = DataGridView1.Rows(RowSelected).Cells("LATY_NUM").Value
        args(1) = DataGridView1.Rows(RowSelected).Cells("LONX_NUM").Value

        webBrowser.Document.InvokeScript("CenterMap", args)

    End Sub

    Private Sub FotoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FotoToolStripMenuItem.Click
        Utilities.nSubjectNum = EDS_ID
        Dim a As New MyPhotos
        a.Show()
    End Sub

    Private Sub DatosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DatosToolStripMenuItem.Click
        Utilities.nSubjectNum = EDS_ID
        Dim a As New RO_Entry
        a.changeMycomboicon(DataGridView1.Rows(RowSelected).Cells("KC_ID").Value & " / " & DataGridView1.Rows(RowSelected).Cells("NAME").Value)
        a.Show()
    End Sub

    Private Sub DataGridView1_CellMouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView1.CellMouseClick
        ' A RowIndex of -1 is the header row and gets no menu.
        If e.Button = Windows.Forms.MouseButtons.Right AndAlso e.RowIndex >= 0 Then
            RowSelected = e.RowIndex
            Me.MyMenu.Show(Me.DataGridView1, New Drawing.Point(e.X, e.Y))
        End If
    End Sub
End Class
End Namespace
