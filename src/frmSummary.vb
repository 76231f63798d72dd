Imports MySql.Data.MySqlClient

Namespace GalneNia
''' <summary>
''' The period _from to _To summed up in one grid: for each own station and product, the days with
''' volume, the volume and its target, the average price and cost, and the margin, worked out as the
''' optimisation does ((price - cost) / 1000 * 3.7854118 * volume, day by day).
''' </summary>
Public Class frmSummary
    ''' <summary>
    ''' Both fields must be set before the form is shown. Load reads them for the title and uses
    ''' them as the inclusive BETWEEN bounds of the query.
    ''' </summary>
    Public _from, _To As Date

    Private Sub frmSummary_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Text = "Summary " & _from.ToShortDateString & " - " & _To.ToShortDateString
        Dim dt As New DataTable
        Using cn As New MySqlConnection(BD.getConnecionString())
            ' The LEFT JOINs keep a volume day that has no price row or no cost row. AVG skips
            ' those NULLs, and that day's margin term is NULL, which SUM also skips, so Margin
            ' counts only days that have both. For example, price 2500, cost 2400 and volume 1000
            ' give 100 / 1000 * 3.7854118 * 1000 = 378.54.
            Using da As New MySqlDataAdapter("SELECT MODEL.Region, MODEL.Market, MODEL.Submarket, MODEL.EDS_ID, MODEL.Name AS Outlet, " &
                                             "PRODUCT.PROD_NAME AS Product, COUNT(*) AS Days, SUM(VOLUME.Volume) AS Volume, " &
                                             "SUM(VOLUME.Target_Volume) AS Target, AVG(PRICE.PRICE) AS `Avg price`, AVG(COST.Total_Cost) AS `Avg cost`, " &
                                             "SUM((PRICE.PRICE - COST.Total_Cost) / 1000 * 3.7854118 * VOLUME.Volume) AS Margin " &
                                             "FROM MODEL INNER JOIN VOLUME ON VOLUME.EDS_ID = MODEL.EDS_ID " &
                                             "INNER JOIN PRODUCT ON PRODUCT.Prod_ID = VOLUME.Product_ID " &
                                             "LEFT JOIN PRICE ON PRICE.KC_ID = VOLUME.EDS_ID AND PRICE.Product_ID = VOLUME.Product_ID AND PRICE.Date = VOLUME.Date " &
                                             "LEFT JOIN COST ON COST.EDS_ID = VOLUME.EDS_ID AND COST.Product_ID = VOLUME.Product_ID AND COST.Date = VOLUME.Date " &
                                             "WHERE MODEL.EDS_ID = MODEL.KC_ID AND VOLUME.Date BETWEEN @from AND @to " &
                                             "GROUP BY MODEL.Region, MODEL.Market, MODEL.Submarket, MODEL.EDS_ID, MODEL.Name, PRODUCT.Display_Order, PRODUCT.PROD_NAME " &
                                             "ORDER BY MODEL.Region, MODEL.Market, MODEL.Submarket, MODEL.Name, PRODUCT.Display_Order", cn)
                ' Only the calendar date of each bound is passed, so any time of day in _from or
                ' _To is dropped.
                da.SelectCommand.Parameters.AddWithValue("@from", _from.Date)
                da.SelectCommand.Parameters.AddWithValue("@to", _To.Date)
                da.Fill(dt)
            End Using
        End Using
        ' The column names used below must match the aliases in the query above, so renaming an
        ' alias there breaks these lookups.
        DataGridView1.DataSource = dt
        For Each col As String In {"Volume", "Target", "Margin"}
            ' Shows whole numbers with group separators, so 1234567.6 appears as 1,234,568 in
            ' en-US.
            DataGridView1.Columns(col).DefaultCellStyle.Format = "###,###,##0"
        Next
        For Each col As String In {"Avg price", "Avg cost"}
            ' Shows up to two decimals and drops trailing zeros, so 2.456 appears as 2.46 and 2.5
            ' stays 2.5.
            DataGridView1.Columns(col).DefaultCellStyle.Format = "###,###,##0.##"
        Next
        DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.LightBlue
    End Sub

    Private Sub butClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butClose.Click
        Close()
    End Sub
End Class
End Namespace
