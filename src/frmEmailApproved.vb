Imports MySql.Data.MySqlClient

Namespace GalneNia
''' <summary>
''' The prices approved for the day _fecha (APPROVED), one row per station and product, with the
''' station's e-mail address (MODEL.Email, filled from the survey users by the alarms tab). Send
''' email opens a mailto: to the station of the selected row with its approved prices.
''' </summary>
Public Class frmEmailApproved
    Public _fecha As Date

    Private Sub frmEmailApproved_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Text = "Approved prices " & _fecha.ToShortDateString
        Dim dt As New DataTable
        Using cn As New MySqlConnection(BD.getConnecionString())
            Using da As New MySqlDataAdapter("SELECT APPROVED.EDS_ID, MODEL.Name AS Outlet, MODEL.Email, PRODUCT.PROD_NAME AS Product, " &
                                             "APPROVED.PRICE_RECOM AS `Approved price` FROM APPROVED " &
                                             "LEFT JOIN MODEL ON MODEL.EDS_ID = APPROVED.EDS_ID AND MODEL.KC_ID = APPROVED.EDS_ID " &
                                             "LEFT JOIN PRODUCT ON PRODUCT.Prod_ID = APPROVED.PRODUCT_ID " &
                                             "WHERE APPROVED.Date = @fecha AND APPROVED.APPROVED = 1 " &
                                             "ORDER BY MODEL.Name, APPROVED.EDS_ID, APPROVED.PRODUCT_ID", cn)
                da.SelectCommand.Parameters.AddWithValue("@fecha", _fecha.Date)
                da.Fill(dt)
            End Using
        End Using
        DataGridView1.DataSource = dt
        DataGridView1.Columns("Approved price").DefaultCellStyle.Format = "###,###,##0.##"
        DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.LightBlue
    End Sub

    ''' <summary>The mailto: link for the station eds: its address, and its approved prices in the body.</summary>
    Friend Function MailTo(ByVal eds As Integer) As String
        Dim email As String = ""
        Dim body As String = "Precios aprobados para el " & _fecha.ToShortDateString & ":" & vbCrLf
        For Each r As DataGridViewRow In DataGridView1.Rows
            If r.Cells("EDS_ID").Value = eds Then
                email = NZ(r.Cells("Email").Value, "")
                body &= NZ(r.Cells("Product").Value, "") & ": " & r.Cells("Approved price").FormattedValue & vbCrLf
            End If
        Next
        Return "mailto:" & email & "?subject=" & Uri.EscapeDataString("Precios aprobados " & _fecha.ToShortDateString) & "&body=" & Uri.EscapeDataString(body)
    End Function

    Private Sub butSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butSend.Click
        If DataGridView1.CurrentRow Is Nothing Then Exit Sub
        Try
            Process.Start(MailTo(DataGridView1.CurrentRow.Cells("EDS_ID").Value))
        Catch ex As Exception
            MsgBox("Couldn't start default email application" & vbCrLf & ex.Message)
        End Try
    End Sub
End Class
End Namespace
