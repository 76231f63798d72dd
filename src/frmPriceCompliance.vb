Namespace GalneNia
''' <summary>
''' Form showing, for one outlet or for a group of outlets, how recommended prices compared with the
''' prices actually posted, or a per-day volume and margin summary, with the caller's fields set
''' before the form loads.
''' </summary>
Public Class frmPriceCompliance
    ''' <summary>
    ''' Outlet ID; 0 (which is what Integer Nothing compares as) switches both queries to the group
    ''' of outlets selected by _myWhere.
    ''' </summary>
    Public _myOUTL_ID As Integer
    ''' <summary>
    ''' Used only in the window title.
    ''' </summary>
    Public _myOUTLname As String
    ''' <summary>
    ''' Raw SQL condition on MODEL, inserted as-is into the subquery that picks which EDS_IDs to
    ''' show when _myOUTL_ID is 0.
    ''' </summary>
    Public _myWhere As String

    Private Sub loadTable()

        ' For example, an outlet named North gets the title "North PRICE COMPLIANCE".
        Text = _myOUTLname & " PRICE COMPLIANCE"

        If _myOUTL_ID <> Nothing Then

            ' PRICE is joined twice, at APPROVED.Date plus 1 day and plus 4 days; for a
            ' recommendation dated the 10th, the prices of the 11th and 14th are used. Because the
            ' joins are INNER, a recommendation with no price on either day is left out.
            ' COMPLIANCE is 1 only when the next-day price equals PRICE_RECOM, and it must stay
            ' the thirteenth column (index 12) for the CellFormatting handler.
            DataGridView1.DataSource = BD.QueryView("SELECT APPROVED.DATE AS `CURRENT DATE`,DATE_APPROVED  AS `APPROVED DATE`,EDS_ID,IF(APPROVED ,TRUE,FALSE) as APPROVED,PRODUCT.PROD_NAME AS PROD,METHOD,ROUND(VOLUME_RECOM-VOLUME) AS 'Δ VOLUME',ROUND(MARGE_RECOM-MARGE) 'Δ MARGIN' ,ROUND(MarginCtsGalonRecom -MarginCtsGalon,1) AS 'Δ CAG' ,APPROVED.PRICE AS 'CURRENT PRICE',PRICE_RECOM AS 'RECOM. PRICE',PRICE_RECOM-APPROVED.PRICE AS 'Δ PRICE',IF(PRICE.`PRICE`=PRICE_RECOM ,1,0) AS COMPLIANCE, " & _
   " PRICE.`PRICE` AS '1 DAY LATER PRICE', PRICE_RECOM-PRICE.`PRICE` AS 'Δ 1 DAY LATER', " & _
   " p2.`PRICE` AS '4 DAYS LATER', PRICE_RECOM-p2.`PRICE` AS 'Δ 4 DAYS LATER'" & _
" FROM PRICE" & _
" INNER JOIN APPROVED On APPROVED.EDS_ID= PRICE.KC_ID And APPROVED.PRODUCT_ID = PRICE.PRODUCT_ID And PRICE.Date= DATE_ADD(APPROVED.Date  , INTERVAL 1 DAY) " & _
" INNER JOIN PRICE As p2 On APPROVED.EDS_ID= p2.KC_ID And APPROVED.PRODUCT_ID = p2.PRODUCT_ID And p2.Date= DATE_ADD(APPROVED.Date  , INTERVAL 4 DAY) " & _
" INNER JOIN PRODUCT ON PROD_ID= APPROVED.PRODUCT_ID " & _
" WHERE  " & _
" DATE_APPROVED>='" & Utilities.AssembleDate(fromDTP.Value) & "' " & _
" AND  APPROVED.EDS_ID = " & _myOUTL_ID & _
" order by APPROVED.DATE")

            ' The outlet is fixed in this branch, so its ID column is hidden.
            DataGridView1.Columns("EDS_ID").Visible = False
        Else
            ' The column order matches the single-outlet query, with OUTLET in place of EDS_ID, so
            ' COMPLIANCE is again index 12. The MODEL join supplies the outlet name only from
            ' MODEL rows whose EDS_ID equals their KC_ID.
            DataGridView1.DataSource = BD.QueryView("SELECT APPROVED.DATE AS `CURRENT DATE`,DATE_APPROVED  AS `APPROVED DATE`,MODEL.Name AS OUTLET,IF(APPROVED ,TRUE,FALSE) as APPROVED,PRODUCT.PROD_NAME AS PROD,METHOD,ROUND(VOLUME_RECOM-VOLUME) AS 'Δ VOLUME',ROUND(MARGE_RECOM-MARGE) 'Δ MARGIN' ,ROUND(MarginCtsGalonRecom -MarginCtsGalon,1) AS 'Δ CAG' ,APPROVED.PRICE AS 'CURRENT PRICE',PRICE_RECOM AS 'RECOM. PRICE',PRICE_RECOM-APPROVED.PRICE AS 'Δ PRICE',IF(PRICE.`PRICE`=PRICE_RECOM ,1,0) AS COMPLIANCE, " & _
   " PRICE.`PRICE` AS '1 DAY LATER PRICE', PRICE_RECOM-PRICE.`PRICE` AS 'Δ 1 DAY LATER', " & _
   " p2.`PRICE` AS '4 DAYS LATER', PRICE_RECOM-p2.`PRICE` AS 'Δ 4 DAYS LATER'" & _
" FROM PRICE" & _
" INNER JOIN APPROVED On APPROVED.EDS_ID= PRICE.KC_ID And APPROVED.PRODUCT_ID = PRICE.PRODUCT_ID And PRICE.Date= DATE_ADD(APPROVED.Date  , INTERVAL 1 DAY) " & _
" INNER JOIN PRICE As p2 On APPROVED.EDS_ID= p2.KC_ID And APPROVED.PRODUCT_ID = p2.PRODUCT_ID And p2.Date= DATE_ADD(APPROVED.Date  , INTERVAL 4 DAY) " & _
" INNER JOIN PRODUCT ON PROD_ID= APPROVED.PRODUCT_ID " & _
 "LEFT JOIN MODEL ON MODEL.EDS_ID=MODEL.KC_ID AND MODEL.EDS_ID=APPROVED.EDS_ID WHERE  " & _
" DATE_APPROVED>='" & Utilities.AssembleDate(fromDTP.Value) & "' " & _
" AND  APPROVED.EDS_ID in (select distinct EDS_ID from MODEL where " & _myWhere & ") order by APPROVED.DATE")

        End If

        DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.LightBlue


        ' Starts at 1, so the first date column keeps its default style. For example, an integer
        ' 1234567 shows as "1,234,567" and a decimal 1234.5 as "1,234.5".
        For i As Integer = 1 To DataGridView1.Columns.Count - 1
            If DataGridView1.Columns(i).ValueType.Name.ToString.Contains("Int") Then
                DataGridView1.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                DataGridView1.Columns(i).DefaultCellStyle.Format = "###,###,##0"
            ElseIf DataGridView1.Columns(i).ValueType.Name = "Double" Or DataGridView1.Columns(i).ValueType.Name = "Decimal" Then
                DataGridView1.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                DataGridView1.Columns(i).DefaultCellStyle.Format = "###,###,##0.##"
            End If
        Next


    End Sub

    Private Sub frmPriceCompliance_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The default range covers the last two months of approvals; loadTable reads fromDTP, so
        ' it has to be set first.
        fromDTP.Value = Today.AddMonths(-2)
        loadTable()
    End Sub

    Private Sub DataGridView1_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles DataGridView1.CellFormatting
        ' Index 12 is COMPLIANCE in both loadTable queries, while loadVols has only five columns.
        ' The foreground is set to the background colour, so the 0 or 1 is hidden and only the red
        ' or blue fill shows.
        If e.ColumnIndex = 12 Then
            If CInt(e.Value) = 0 Then
                e.CellStyle.BackColor = Color.LightCoral
                e.CellStyle.SelectionBackColor = Color.DarkRed
                e.CellStyle.ForeColor = Color.LightCoral
            Else
                e.CellStyle.BackColor = Color.Blue
                e.CellStyle.ForeColor = Color.Blue
                e.CellStyle.SelectionBackColor = Color.Blue
            End If
        ElseIf e.ColumnIndex >= 3 And Not IsDBNull(e.Value) Then
            If IsNumeric(e.Value) Then
                If e.Value <= 0 Then
                    e.CellStyle.ForeColor = Color.Red
                    e.CellStyle.SelectionBackColor = Color.DarkRed
                End If
            End If
        End If
    End Sub

    Private Sub butCopyClipboard_Click(sender As Object, e As EventArgs) Handles butCopyClipboard.Click
        ' Runs only if something is selected, but it copies the whole grid rather than the
        ' selection, then clears the selection afterwards.
        If DataGridView1.GetCellCount(DataGridViewElementStates.Selected) > 0 Then
            Try
                ' Add the selection to the clipboard.
                Clipboard.Clear()
                DataGridView1.SelectAll()
                Clipboard.SetDataObject(DataGridView1.GetClipboardContent())
                DataGridView1.ClearSelection()

            Catch ex As System.Runtime.InteropServices.ExternalException
                ' The clipboard can be held by another process, which raises ExternalException
                ' here.
                MsgBox("The Clipboard could not be accessed. Please try again.")

            End Try
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' Both views use the same fromDTP date and outlet fields.
        If RadioButton1.Checked Then
            loadTable()
        Else
            loadVols()
        End If

    End Sub


    Public Sub loadVols()

        ' Keeps only the highest ID in APPROVED for each day, outlet and product, and removes the
        ' others across all outlets before the summary runs. For example, with IDs 5, 8 and 9 on
        ' the same day, 5 and 8 are deleted. The inner SELECT is wrapped in derived table TAB1
        ' because MySQL will not delete from a table that a direct subquery also reads.
        BD.ConsultDelete("APPROVED WHERE ID not IN (SELECT * FROM (" & _
                        "SELECT MAX(id) FROM APPROVED GROUP BY date(DATE), EDS_ID, PRODUCT_ID)" & _
                         " AS TAB1 )")

        If _myOUTL_ID <> Nothing Then
            ' Sums the recommended-minus-actual volume and margin per approval date and product,
            ' skipping rows whose METHOD is ERR. This branch groups by the full APPROVED.Date
            ' value, while the group branch groups by its calendar day.
            DataGridView1.DataSource = BD.QueryView("SELECT DATE(APPROVED.DATE) AS `OPT DATE`, DATE(DATE_APPROVED) AS `APPROVED DATE`, " & _
                " PRODUCT.PROD_NAME AS PROD, ROUND(sum(VOLUME_RECOM-VOLUME)) AS 'Δ VOLUME',ROUND(sum(MARGE_RECOM-MARGE)) 'Δ MARGIN'  " & _
                " FROM  APPROVED" & _
                " INNER JOIN PRODUCT ON PROD_ID= APPROVED.PRODUCT_ID  " & _
                " WHERE DATE_APPROVED>='" & Utilities.AssembleDate(fromDTP.Value) & "' " & _
                " AND  APPROVED.EDS_ID = " & _myOUTL_ID & " AND METHOD <> 'ERR' " & _
                " Group BY APPROVED.Date, PRODUCT.PROD_NAME " & _
                " order by APPROVED.Date, APPROVED.PRODUCT_ID ")

        Else
            DataGridView1.DataSource = BD.QueryView("SELECT DATE(APPROVED.DATE) AS `OPT DATE`, DATE(DATE_APPROVED) AS `APPROVED DATE`, " & _
            " PRODUCT.PROD_NAME AS PROD, ROUND(sum(VOLUME_RECOM-VOLUME)) AS 'Δ VOLUME',ROUND(sum(MARGE_RECOM-MARGE)) 'Δ MARGIN'  " & _
            " FROM  APPROVED" & _
            " INNER JOIN PRODUCT ON PROD_ID= APPROVED.PRODUCT_ID  " & _
            " WHERE DATE_APPROVED>='" & Utilities.AssembleDate(fromDTP.Value) & "' " & _
            "  AND  APPROVED.EDS_ID in (select distinct EDS_ID from MODEL where " & _myWhere & ") AND METHOD <> 'ERR' " & _
            " Group BY DATE(APPROVED.Date), PRODUCT.PROD_NAME " & _
            " order by APPROVED.Date, APPROVED.PRODUCT_ID ")

        End If

        DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.LightBlue


        ' Uses the same number formatting as loadTable, applied to the summary's columns.
        For i As Integer = 1 To DataGridView1.Columns.Count - 1
            If DataGridView1.Columns(i).ValueType.Name.ToString.Contains("Int") Then
                DataGridView1.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                DataGridView1.Columns(i).DefaultCellStyle.Format = "###,###,##0"
            ElseIf DataGridView1.Columns(i).ValueType.Name = "Double" Or DataGridView1.Columns(i).ValueType.Name = "Decimal" Then
                DataGridView1.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                DataGridView1.Columns(i).DefaultCellStyle.Format = "###,###,##0.##"
            End If
        Next
    End Sub


End Class
End Namespace
