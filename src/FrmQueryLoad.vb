' Shows a dialog listing saved queries from two tables so the user can pick one to load. The
' caller reads the choice from the public fields LoadQueryID and sourceQueryID after the form
' closes. The Load handler builds the list and translates the captions. Button1 or a double-click
' stores the current row's values and closes the form. Button2 closes it with LoadQueryID set to
' 0.
Namespace GalneNia
Public Class FrmQueryLoad
    ''' <summary>
    ''' ID of the chosen query; 0 means nothing was chosen or the read failed.
    ''' </summary>
    Public LoadQueryID As Integer = 0
    ''' <summary>
    ''' Tells which table the chosen ID came from: 1 or 2, matching the origen column.
    ''' </summary>
    Public sourceQueryID As Integer = 0
    Private Sub frmQueryLoad_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.CenterToParent()
        DORVANEX_SKIN.DORVANEX_background(Me, "")
        Me.StartPosition = FormStartPosition.CenterScreen
        DataGridView1.BackgroundColor = DORVANEX_APP_COLOR
        ' Tags rows 1 for QUERIES and 2 for a per-client table, whose name ends with the client
        ' name of product REF_PROD 1 with hyphens removed, so "AB-C" gives QUERIES_ABC.
        Dim SQL As String = "Select 1 As origen,id,Name from QUERIES " & _
                        "union Select 2,id, name from DORVANEX_GENERIC_TBLS.QUERIES_" & NZ(BD.QueryView("Select CLIENT_NAME FROM PRODS WHERE REF_PROD=1;").Rows(0)(0).ToString.Replace("-", ""), "") & _
                        " order by Name"

        Dim dtResults As DataTable = BD.QueryView(SQL)
        Try


            DataGridView1.DataSource = dtResults
            ' Hides origen and id, so only Name shows; the indexes follow the select list order.
            DataGridView1.Columns(0).Visible = False
            DataGridView1.Columns(1).Visible = False
            ' Looks only at top-level controls and the direct children of group boxes; a failed
            ' translation shows a message and the loop moves on.
            For Each C As Object In Me.Controls
                If TypeName(C) = "GroupBox" Then
                    For Each C2 As Object In C.Controls
                        If TypeName(C2) = "Label" Or TypeName(C2) = "Button" Or TypeName(C2) = "CheckBox" Then
                            Try
                                C2.Text = Translated_Str(C2.Text)
                            Catch ex As Exception
                                MsgBox(ex.Message)
                            End Try
                        End If

                    Next
                Else
                    If TypeName(C) = "Label" Or TypeName(C) = "Button" Or TypeName(C) = "CheckBox" Then
                        Try
                            C.Text = Translated_Str(C.Text)
                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try
                    End If
                End If

            Next
            Me.Text = Translated_Str(Me.Text)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        With DataGridView1
            .EnableHeadersVisualStyles = False
            .ColumnHeadersDefaultCellStyle.BackColor = Color.LightSteelBlue
            .RowHeadersDefaultCellStyle.BackColor = Color.LightSteelBlue
        End With
    End Sub
   
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            ' "ID" and "origen" match the SQL column names; with no current row, the catch resets
            ' both fields and the form stays open.
            LoadQueryID = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells("ID").Value
            sourceQueryID = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells("origen").Value
            Me.Close()
        Catch ex As Exception
            LoadQueryID = 0
            sourceQueryID = 0
        End Try
        
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        LoadQueryID = 0
        Me.Close()
    End Sub
    ''' <summary>
    ''' Does the same as Button1.
    ''' </summary>
    Private Sub DataGridView1_CellMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView1.CellMouseDoubleClick
        Try
            LoadQueryID = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells("ID").Value
            sourceQueryID = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells("origen").Value
            Me.Close()
        Catch ex As Exception
            LoadQueryID = 0
            sourceQueryID = 0
        End Try

    End Sub
End Class
End Namespace
