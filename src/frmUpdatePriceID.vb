' Loads every row of the OUTL table into an editable grid so users can change two code columns,
' then writes the edits back to MySQL. The load handler builds the adapter, command builder and
' DataSet that the save handler later uses, and the closing handler releases the connection and
' adapter.
Imports System.ComponentModel
Imports Syncfusion.Windows.Forms
Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports Syncfusion.Drawing
Imports Syncfusion.Windows.Forms.Tools
Imports MySql.Data
Imports MySql.Data.MySqlClient

Namespace GalneNia
Public Class frmUpdatePriceID
    Dim da As MySqlDataAdapter
    Dim conn As MySqlConnection
    Dim bsource As New BindingSource
    Dim ds As DataSet = Nothing
    Dim sql As String
    Private Sub frmUpdatePriceID_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim s As String = BD.getConnecionString()
        conn = New MySqlConnection(s)
        sql = "SELECT OUTL_ID, P1_BR_NAME, OUTL_NAME, PRICE_ID, CLNT_OUTL_ID FROM OUTL ORDER BY OUTL_ID"
        da = New MySqlDataAdapter(sql, conn)
        conn.Open()
        ds = New DataSet
        ' The command builder generates the update commands that da.Update in the save handler
        ' needs, derived from the SELECT above.
        Dim cb As New MySqlCommandBuilder(da)
        da.Fill(ds, "OUTL")
        bsource.DataSource = ds.Tables("OUTL")
        DataGridView1.DataSource = bsource
        DataGridView1.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        DataGridView1.AllowUserToAddRows = False
        ' Only PRICE_ID and CLNT_OUTL_ID stay editable.
        DataGridView1.Columns("OUTL_ID").ReadOnly = True
        DataGridView1.Columns("P1_BR_NAME").ReadOnly = True
        DataGridView1.Columns("OUTL_NAME").ReadOnly = True
        DataGridView1.Columns("P1_BR_NAME").HeaderText = "Brand"
        DataGridView1.Columns("OUTL_NAME").HeaderText = "Name"
        DataGridView1.Columns("PRICE_ID").HeaderText = "Price COD SPDS"
        DataGridView1.Columns("CLNT_OUTL_ID").HeaderText = "Volume Est Cod"
    End Sub

    Private Sub but_Save_Click(sender As Object, e As EventArgs) Handles but_Save.Click
        Try
            Dim tb As DataTable = ds.Tables("OUTL")
            ' EndEdit commits a cell still being edited into the DataTable, otherwise Update would
            ' miss that change.
            bsource.EndEdit()
            da.Update(tb)
            ' The form closes only after a successful update; on failure the message is shown and
            ' the edits stay in the grid.
            MyBase.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


    End Sub


    Private Sub frmUpdatePriceID_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' conn was opened in the load handler and stays open for the form's lifetime.
        conn.Close()
        da.Dispose()
    End Sub
End Class
End Namespace
