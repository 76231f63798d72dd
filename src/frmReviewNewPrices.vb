' Lets a user review price surveys for the current market, pick which ones to import, and copy the
' picked prices into the PRICE table. The load handler and Button2 both fill DataGridView1 from
' SURVEY joined to EDS, USERS and MARKETS, filtered by the Procesed column, and a Select check box
' column marks the rows to keep. Button1 turns the ticks into Procesed values and then calls
' Import, which copies prices, fills daily gaps and closes the batch. Procesed drives the whole
' flow: the grid lists 0 on load, ticked rows become 1 and unticked rows 3, and Import moves every
' 1 to 2. Each step relies on the value the step before it set.
Imports System.Windows.Forms
Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.Grouping
Imports Syncfusion.Windows.Forms.Grid.Grouping
Namespace GalneNia
Public Class frmReviewNewPrices
 
    Private Sub frmReviewNewPrices_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' PRODS supplies the column headings. With fewer than eight rows, p.Rows(n) throws,
            ' and the Catch below shows the message and leaves the grid unfilled.
            Dim p As DataTable = BD.ConsultView("select * from PRICING_DATA_ENTRY.PRODS order by Prod_id")

            ' Each PRODn column is titled with the name of the nth product in Prod_id order. The
            ' name is escaped by SqlText because it sits inside quotes. Only surveys of the market
            ' named by BD.getBDname, with Procesed=0 and at least one positive price, are listed.
            Dim t As DataTable = BD.ConsultView( _
            "SELECT SURVEY.SURVEY_ID, USERS.NAME as SURVEYOR, " _
            & " EDS.OUTL_ID, " _
            & " EDS.BRAND, EDS.EDS_NAME, SURVEY.SURVEY_DATE,PROD1 as '" & SqlText(p.Rows(0).Item("Name")) & "',PROD2 as '" & SqlText(p.Rows(1).Item("Name")) & "',PROD3 as '" & SqlText(p.Rows(2).Item("Name")) & "', PROD4 as '" & SqlText(p.Rows(3).Item("Name")) & "',PROD5 as '" & SqlText(p.Rows(4).Item("Name")) & "',PROD6 as '" & SqlText(p.Rows(5).Item("Name")) & "',PROD7 as '" & SqlText(p.Rows(6).Item("Name")) & "',PROD8  as '" & SqlText(p.Rows(7).Item("Name")) & "'" _
            & " FROM PRICING_DATA_ENTRY.SURVEY INNER JOIN PRICING_DATA_ENTRY.EDS ON EDS.OUTL_ID= SURVEY.EDS_ID " _
            & " INNER JOIN PRICING_DATA_ENTRY.USERS ON USERS.USER_ID= SURVEY.USER_ID  " _
            & " INNER JOIN PRICING_DATA_ENTRY.MARKETS ON MARKETS.Market_ID= USERS.Market_ID " _
            & " WHERE MARKETS.Name LIKE '" & SqlText(BD.getBDname) & "' AND SURVEY.Procesed=0 AND (PROD1>0 or PROD2>0 or PROD3>0 or PROD4>0  or PROD5>0 or PROD6>0 or PROD7>0 or PROD8>0) order by USERS.NAME,  SURVEY.SURVEY_DATE,EDS.OUTL_ID ")

            Me.DataGridView1.DataSource = t

            Me.DataGridView1.ReadOnly = False
            ' SURVEY_ID stays in the bound table, only hidden, because Button1 reads it from each
            ' row to build its update lists.
            Me.DataGridView1.Columns("SURVEY_ID").Visible = False

            Dim col As DataGridViewCheckBoxColumn
            col = New DataGridViewCheckBoxColumn

            col.AutoSizeMode = DataGridViewAutoSizeColumnMode.ColumnHeader
            col.ThreeState = False
            col.TrueValue = 1
            col.FalseValue = 0
            col.DataPropertyName = "Visible"
            col.HeaderText = "     "
            col.Name = "Select"
            col.ReadOnly = False
            Me.DataGridView1.Columns.Add(col)
            ' The column is added last, after binding, so DisplayIndex 0 is what moves it to the
            ' far left.
            Me.DataGridView1.Columns("Select").DisplayIndex = 0
            Me.DataGridView1.Columns("Select").Width = 20
            ' Every survey starts ticked, so Import takes all rows unless the user unticks some.
            ' Mono's check box ignores TrueValue/FalseValue and draws and stores Booleans.
            For i As Integer = 0 To Me.DataGridView1.RowCount - 1 Step 1
                Me.DataGridView1.Rows(i).Cells("Select").Value = True
            Next

            ' Every column is locked first, then formatted by value type. Any type whose name
            ' contains "Int" gets thousands separators: 1234567 shows as 1,234,567. A zero shows
            ' blank, because every digit in the pattern is an optional #. Doubles keep up to three
            ' decimals, so 1234.5 shows as 1,234.5.
            For i As Integer = 0 To Me.DataGridView1.ColumnCount - 1 Step 1
                Me.DataGridView1.Columns(i).ReadOnly = True
                If Not Me.DataGridView1.Columns(i).ValueType Is Nothing Then
                    If Me.DataGridView1.Columns(i).ValueType.Name.ToString.Contains("Int") Then
                        Me.DataGridView1.Columns(i).DefaultCellStyle.Format = "###,###,###"
                    ElseIf Me.DataGridView1.Columns(i).ValueType.Name = "Double" Then
                        Me.DataGridView1.Columns(i).DefaultCellStyle.Format = "###,###,###.###"
                    End If
                End If
            Next
            ' This must follow the loop above, which also locked the Select column.
            Me.DataGridView1.Columns("Select").ReadOnly = False
        Catch ex As Exception
            ' Any failure, whether too few products or a database error, ends loading with only
            ' this message and leaves the form open.
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Sorts the shown surveys by their ticks into two id lists, stores them as Procesed 1 or 3,
    ''' runs Import, then closes the form.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim s, s2 As String
        s = ""
        s2 = ""
        ' Unticked or cleared cells are not True, so those surveys are marked ignored.
        For i As Integer = 0 To DataGridView1.RowCount - 1 Step 1
            If CBool(DataGridView1.Rows(i).Cells("Select").Value) Then
                If s <> "" Then s = s & ","
                ' Ids are joined with commas. For example, ticked rows 12 and 15 give "12,15",
                ' which becomes "survey_id in (12,15)".
                s = s & DataGridView1.Rows(i).Cells("SURVEY_ID").Value
            Else
                If s2 <> "" Then s2 = s2 & ","
                s2 = s2 & DataGridView1.Rows(i).Cells("SURVEY_ID").Value
            End If
        Next
        ' These updates must run before Import, which selects by Procesed=1. An empty list skips
        ' its update, so an empty grid changes nothing here.
        If s.Length > 0 Then BD.ConsultUpdate("update PRICING_DATA_ENTRY.SURVEY set Procesed=1 where survey_id in (" & s & ")")
        If s2.Length > 0 Then BD.ConsultUpdate("update PRICING_DATA_ENTRY.SURVEY set Procesed=3 where survey_id in (" & s2 & ")")

        ' Import takes every Procesed=1 survey of the market, so any left at 1 by an earlier run
        ' are imported along with this batch.
        Import()

        MsgBox("Finished")
        Me.Close()
    End Sub
    ''' <summary>
    ''' Copies the chosen survey prices into PRICE, carries the last known price forward over days
    ''' with none, and then marks the surveys done. The order of these statements matters.
    ''' </summary>
    Sub Import()
        'changing the query to copy first previous price
        Dim market As String = SqlText(BD.getBDname)
        ' The six inserts map survey columns to product ids as follows: 1 from PROD2, 2 from
        ' PROD1, 3 from PROD4, 4 from PROD6, 5 from PROD5 and 6 from PROD8. PROD3 and PROD7 are
        ' not copied. Prices are scaled by 1000 and rounded, so 1.2344 is stored as 1234. INSERT
        ' IGNORE lets the statement continue past rows MySQL rejects, such as duplicate keys.
        BD.ConsultInsert("INSERT IGNORE INTO PRICE(PRODUCT_ID,KC_ID,DATE,PRICE) " _
        & " SELECT 1 AS PROD, EDS_ID,date(SURVEY_DATE), ROUND(PROD2*1000) AS PR " _
        & " FROM PRICING_DATA_ENTRY.SURVEY WHERE SURVEY_ID IN ( " _
        & " SELECT MAX(SURVEY_ID)  " _
        & " FROM PRICING_DATA_ENTRY.SURVEY INNER JOIN PRICING_DATA_ENTRY.EDS ON EDS.OUTL_ID= SURVEY.EDS_ID " _
        & " INNER JOIN PRICING_DATA_ENTRY.USERS ON USERS.USER_ID= SURVEY.USER_ID  " _
        & " INNER JOIN PRICING_DATA_ENTRY.MARKETS ON MARKETS.Market_ID= USERS.Market_ID " _
        & " WHERE MARKETS.Name LIKE '" & market & "' AND SURVEY.Procesed=1 AND PROD2>0 " _
        & " GROUP BY Date(SURVEY_DATE),SURVEY.EDS_ID) " _
        & " ORDER BY SURVEY_DATE,EDS_ID")
        BD.ConsultInsert("INSERT IGNORE INTO PRICE(PRODUCT_ID,KC_ID,DATE,PRICE) " _
        & " SELECT 2 AS PROD, EDS_ID,date(SURVEY_DATE), ROUND(PROD1*1000) AS PR " _
        & " FROM PRICING_DATA_ENTRY.SURVEY WHERE SURVEY_ID IN ( " _
        & " SELECT MAX(SURVEY_ID)  " _
        & " FROM PRICING_DATA_ENTRY.SURVEY INNER JOIN PRICING_DATA_ENTRY.EDS ON EDS.OUTL_ID= SURVEY.EDS_ID " _
        & " INNER JOIN PRICING_DATA_ENTRY.USERS ON USERS.USER_ID= SURVEY.USER_ID  " _
        & " INNER JOIN PRICING_DATA_ENTRY.MARKETS ON MARKETS.Market_ID= USERS.Market_ID " _
        & " WHERE MARKETS.Name LIKE '" & market & "' AND SURVEY.Procesed=1 AND PROD1>0 " _
        & " GROUP BY Date(SURVEY_DATE),SURVEY.EDS_ID) " _
        & " ORDER BY SURVEY_DATE,EDS_ID")
        BD.ConsultInsert("INSERT IGNORE INTO PRICE(PRODUCT_ID,KC_ID,DATE,PRICE) " _
         & " SELECT 3 AS PROD, EDS_ID,date(SURVEY_DATE), ROUND(PROD4*1000) AS PR " _
         & " FROM PRICING_DATA_ENTRY.SURVEY WHERE SURVEY_ID IN ( " _
         & " SELECT MAX(SURVEY_ID)  " _
         & " FROM PRICING_DATA_ENTRY.SURVEY INNER JOIN PRICING_DATA_ENTRY.EDS ON EDS.OUTL_ID= SURVEY.EDS_ID " _
         & " INNER JOIN PRICING_DATA_ENTRY.USERS ON USERS.USER_ID= SURVEY.USER_ID  " _
         & " INNER JOIN PRICING_DATA_ENTRY.MARKETS ON MARKETS.Market_ID= USERS.Market_ID " _
         & " WHERE MARKETS.Name LIKE '" & market & "' AND SURVEY.Procesed=1 AND PROD4>0 " _
         & " GROUP BY Date(SURVEY_DATE),SURVEY.EDS_ID) " _
         & " ORDER BY SURVEY_DATE,EDS_ID")
        BD.ConsultInsert("INSERT IGNORE INTO PRICE(PRODUCT_ID,KC_ID,DATE,PRICE) " _
         & " SELECT 4 AS PROD, EDS_ID,date(SURVEY_DATE), ROUND(PROD6*1000) AS PR " _
         & " FROM PRICING_DATA_ENTRY.SURVEY WHERE SURVEY_ID IN ( " _
         & " SELECT MAX(SURVEY_ID)  " _
         & " FROM PRICING_DATA_ENTRY.SURVEY INNER JOIN PRICING_DATA_ENTRY.EDS ON EDS.OUTL_ID= SURVEY.EDS_ID " _
         & " INNER JOIN PRICING_DATA_ENTRY.USERS ON USERS.USER_ID= SURVEY.USER_ID  " _
         & " INNER JOIN PRICING_DATA_ENTRY.MARKETS ON MARKETS.Market_ID= USERS.Market_ID " _
         & " WHERE MARKETS.Name LIKE '" & market & "' AND SURVEY.Procesed=1 AND PROD6>0 " _
         & " GROUP BY Date(SURVEY_DATE),SURVEY.EDS_ID) " _
         & " ORDER BY SURVEY_DATE,EDS_ID")
        BD.ConsultInsert("INSERT IGNORE INTO PRICE(PRODUCT_ID,KC_ID,DATE,PRICE) " _
         & " SELECT 5 AS PROD, EDS_ID,date(SURVEY_DATE), ROUND(PROD5*1000) AS PR " _
         & " FROM PRICING_DATA_ENTRY.SURVEY WHERE SURVEY_ID IN ( " _
         & " SELECT MAX(SURVEY_ID)  " _
         & " FROM PRICING_DATA_ENTRY.SURVEY INNER JOIN PRICING_DATA_ENTRY.EDS ON EDS.OUTL_ID= SURVEY.EDS_ID " _
         & " INNER JOIN PRICING_DATA_ENTRY.USERS ON USERS.USER_ID= SURVEY.USER_ID  " _
         & " INNER JOIN PRICING_DATA_ENTRY.MARKETS ON MARKETS.Market_ID= USERS.Market_ID " _
         & " WHERE MARKETS.Name LIKE '" & market & "' AND SURVEY.Procesed=1 AND PROD5>0 " _
         & " GROUP BY Date(SURVEY_DATE),SURVEY.EDS_ID) " _
         & " ORDER BY SURVEY_DATE,EDS_ID")
        BD.ConsultInsert("INSERT IGNORE INTO PRICE(PRODUCT_ID,KC_ID,DATE,PRICE) " _
         & " SELECT 6 AS PROD, EDS_ID,date(SURVEY_DATE), ROUND(PROD8*1000) AS PR " _
         & " FROM PRICING_DATA_ENTRY.SURVEY WHERE SURVEY_ID IN ( " _
         & " SELECT MAX(SURVEY_ID)  " _
         & " FROM PRICING_DATA_ENTRY.SURVEY INNER JOIN PRICING_DATA_ENTRY.EDS ON EDS.OUTL_ID= SURVEY.EDS_ID " _
         & " INNER JOIN PRICING_DATA_ENTRY.USERS ON USERS.USER_ID= SURVEY.USER_ID  " _
         & " INNER JOIN PRICING_DATA_ENTRY.MARKETS ON MARKETS.Market_ID= USERS.Market_ID " _
         & " WHERE MARKETS.Name LIKE '" & market & "' AND SURVEY.Procesed=1 AND PROD8>0 " _
         & " GROUP BY Date(SURVEY_DATE),SURVEY.EDS_ID) " _
         & " ORDER BY SURVEY_DATE,EDS_ID")

        ' This finds the earliest date among the surveys being imported, with Today passed to NZ
        ' as the fallback.
        Dim firstdate As Date = Utilities.NZ(BD.ConsultView("select min(SURVEY_DATE) FROM PRICING_DATA_ENTRY.SURVEY INNER JOIN PRICING_DATA_ENTRY.EDS On EDS.OUTL_ID= SURVEY.EDS_ID " _
         & " INNER JOIN PRICING_DATA_ENTRY.USERS On USERS.USER_ID= SURVEY.USER_ID  " _
         & " INNER JOIN PRICING_DATA_ENTRY.MARKETS On MARKETS.Market_ID= USERS.Market_ID " _
         & " WHERE MARKETS.Name Like '" & market & "' AND SURVEY.Procesed=1 ").Rows(0).Item(0), Today)
        ' Gap filling starts one month before the earliest survey, so days just before the new
        ' prices are also covered.
        firstdate = firstdate.AddMonths(-1)
        ' @i3 counts up from 0, one day per row of MODEL. HAVING keeps the rows while @i3 stays
        ' below the day count to now, so MODEL needs at least that many rows for the dates to
        ' reach the present. For each product and outlet pair in PRICE at an outlet with surveys
        ' being imported, and for each generated date with no price, the latest earlier price is
        ' inserted. This must follow the six inserts so new prices are carried forward, and it
        ' must precede the final update, since its outlet filter still needs Procesed=1.
        BD.ConsultInsert("SET @i3 = -1; " _
         & " INSERT INTO PRICE(PRODUCT_ID,KC_ID,DATE,PRICE) " _
         & " Select product_id, kc_id, DATE1, " _
         & "  (SELECT price FROM PRICE AS p1 WHERE p1.kc_id=tabP.kc_id And p1.product_id=tabP.product_id And p1.DATE< DATE1 order by date desc LIMIT 1) AS anteriorPrice " _
         & " FROM " _
         & " ( SELECT DATE(ADDDATE('" & Utilities.AssembleDate(firstdate) & "', INTERVAL @i3:=@i3+1 DAY)) AS date1 from MODEL  " _
         & " HAVING @i3 < DATEDIFF(now(), '" & Utilities.AssembleDate(firstdate) & "')) as tab2   " _
         & " 	 CROSS JOIN (Select distinct product_id, kc_id from PRICE WHERE PRICE.kc_id IN (SELECT DISTINCT SURVEY.EDS_ID from PRICING_DATA_ENTRY.SURVEY INNER JOIN PRICING_DATA_ENTRY.EDS ON EDS.OUTL_ID= SURVEY.EDS_ID " _
         & " INNER JOIN PRICING_DATA_ENTRY.USERS ON USERS.USER_ID= SURVEY.USER_ID  " _
         & " INNER JOIN PRICING_DATA_ENTRY.MARKETS ON MARKETS.Market_ID= USERS.Market_ID " _
         & " WHERE MARKETS.Name LIKE '" & market & "' AND SURVEY.Procesed=1 ) ) AS tabP " _
         & " WHERE tab2.DATE1 Not IN (SELECT DISTINCT  Date FROM PRICE AS p2 WHERE p2.kc_id= tabP.kc_id AND p2.product_id=tabP.product_id) ;")
        ' This runs last: setting Procesed=2 takes the surveys out of every Procesed=1 filter
        ' above, so a later Import will not copy them again.
        BD.ConsultUpdate("update PRICING_DATA_ENTRY.SURVEY INNER JOIN PRICING_DATA_ENTRY.EDS ON EDS.OUTL_ID= SURVEY.EDS_ID " _
            & " INNER JOIN PRICING_DATA_ENTRY.USERS ON USERS.USER_ID= SURVEY.USER_ID  " _
            & " INNER JOIN PRICING_DATA_ENTRY.MARKETS ON MARKETS.Market_ID= USERS.Market_ID " _
            & " SET SURVEY.Procesed=2 " _
            & " WHERE MARKETS.Name Like '" & market & "' AND SURVEY.Procesed=1")
    End Sub

    ''' <summary>
    ''' Escapes quotes and backslashes for use inside single-quoted SQL literals. Convert.ToString
    ''' turns Nothing or DBNull into an empty string, so it does not throw on them.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As Object) As String
        Return MySql.Data.MySqlClient.MySqlHelper.EscapeString(Convert.ToString(value))
    End Function

    ''' <summary>
    ''' Ticks every row, so Button1 will mark them all Procesed=1.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        For i As Integer = 0 To DataGridView1.RowCount - 1 Step 1
            DataGridView1.Rows(i).Cells("Select").Value = True
        Next
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Unticks every row, so Button1 will mark them all Procesed=3.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        For i As Integer = 0 To DataGridView1.RowCount - 1 Step 1
            DataGridView1.Rows(i).Cells("Select").Value = False
        Next
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Lists the surveys previously set to Procesed=3 in the same layout. Pressing Button1
    ''' afterwards sends the ticked ones to 1, and so imports them, while the unticked ones stay at
    ''' 3.
    ''' </summary>
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        Dim p As DataTable = BD.ConsultView("select * from PRICING_DATA_ENTRY.PRODS order by Prod_id")

        Dim t As DataTable = BD.ConsultView( _
            "SELECT SURVEY.SURVEY_ID, USERS.NAME as SURVEYOR, " _
            & " EDS.OUTL_ID, " _
            & " EDS.BRAND, EDS.EDS_NAME, SURVEY.SURVEY_DATE,PROD1 as '" & SqlText(p.Rows(0).Item("Name")) & "',PROD2 as '" & SqlText(p.Rows(1).Item("Name")) & "',PROD3 as '" & SqlText(p.Rows(2).Item("Name")) & "',PROD4 as '" & SqlText(p.Rows(3).Item("Name")) & "',PROD5 as '" & SqlText(p.Rows(4).Item("Name")) & "',PROD6 as '" & SqlText(p.Rows(5).Item("Name")) & "',PROD7 as '" & SqlText(p.Rows(6).Item("Name")) & "',PROD8  as '" & SqlText(p.Rows(7).Item("Name")) & "'" _
            & " FROM PRICING_DATA_ENTRY.SURVEY INNER JOIN PRICING_DATA_ENTRY.EDS ON EDS.OUTL_ID= SURVEY.EDS_ID " _
            & " INNER JOIN PRICING_DATA_ENTRY.USERS ON USERS.USER_ID= SURVEY.USER_ID  " _
            & " INNER JOIN PRICING_DATA_ENTRY.MARKETS ON MARKETS.Market_ID= USERS.Market_ID " _
            & " WHERE MARKETS.Name LIKE '" & SqlText(BD.getBDname) & "' AND SURVEY.Procesed=3 AND (PROD1>0 or PROD2>0 or PROD3>0 or PROD4>0  or PROD5>0 or PROD6>0 or PROD7>0 or PROD8>0) order by USERS.NAME,  SURVEY.SURVEY_DATE,EDS.OUTL_ID ")

        Me.DataGridView1.DataSource = t
        Me.DataGridView1.Columns("SURVEY_ID").Visible = False
        ' The Select column added at load survives rebinding, so it is left editable while every
        ' bound column is locked.
        For Each c As DataGridViewColumn In Me.DataGridView1.Columns
            c.ReadOnly = (c.Name <> "Select")
        Next
    End Sub
 
End Class
End Namespace
