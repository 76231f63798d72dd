Imports MySql.Data.MySqlClient
Imports Syncfusion.GroupingGridExcelConverter
Imports Syncfusion.GridExcelConverter
Imports Syncfusion.Grouping
Imports System.Globalization


Namespace GalneNia
Partial Public Class frmMain1
    Inherits Syncfusion.Windows.Forms.MetroForm

#Region "Approved Prices"

    Private Sub butSaveBatchOpt_Click(sender As System.Object, e As System.EventArgs) Handles butSaveBatchOpt.Click
        ' The highest APPROVED id is read before anything is written, so the PRICE update at the
        ' end touches only rows whose id is above it, meaning the rows inserted by this click. On
        ' an empty table NZ turns the null maximum into 0 and every new row qualifies.
        Dim lastApprovedID As Integer = Utilities.NZ(BD.QueryView("select max(id) from APPROVED").Rows(0).Item(0), 0)
        Dim Idz As String = ""


        ' One multi-row INSERT is built: each grid row appends "(...)," after " values ", and the
        ' trailing comma is cut before the statement runs. Two saved rows give "values
        ' (...),(...)".
        Dim SQLinsertBase As String = "insert into APPROVED(DATE_APPROVED, Date,PRODUCT_ID,EDS_ID,METHOD,PRICE,PRICE_RECOM,VOLUME,VOLUME_RECOM,COST,MARGE,MARGE_RECOM,MarginCtsGalon,MarginCtsGalonRecom,APPROVED) values "
        For i As Integer = 0 To dgvOptSub.RowCount - 1
            With dgvOptSub
                ' Only rows with a method in the Metodo cell are saved, and rows without one are
                ' skipped entirely. If no row has a method, nothing is deleted or inserted.
                If Utilities.NZ(.Rows(i).Cells("Metodo").Value, "") <> "" Then
                    Dim Ids As String = .Rows(i).Cells("ProductID").Value.ToString()
                    ' The ProductID cell holds the station id first, separated by slashes, so
                    ' "12/34" saves EDS_ID 12. A value with no slash is used whole.
                    Dim ids_S() As String = Ids.Split("/")

                    ' PRODUCT_ID is looked up by name inside the statement, so a name with no
                    ' match in PRODUCT stores null. DATE_APPROVED holds the moment of saving,
                    ' while Date is the day picked in ToDTP.
                    SQLinsertBase += "('" & Utilities.AssembleDateHour(Now) & "','" & Utilities.AssembleDate(ToDTP.Value) & "',(select Prod_ID from PRODUCT where PROD_NAME='" & MySqlHelper.EscapeString(Convert.ToString(.Rows(i).Cells("ProductName").Value)) & "')," & ids_S(0) & " ,'" &
                        MySqlHelper.EscapeString(Convert.ToString(.Rows(i).Cells("Metodo").Value)) & "'," & Utilities.NZ(.Rows(i).Cells("Price").Value, 0) & " ," & Utilities.NZ(.Rows(i).Cells("PriceRecom").Value, 0) & " ," &
                        Utilities.NZ(.Rows(i).Cells("Volume").Value, 0) & " ," & Utilities.NZ(.Rows(i).Cells("VolumeRecom").Value, 0) & " ," &
                        Utilities.NZ(.Rows(i).Cells("Costo").Value, 0) & " ," & Utilities.NZ(.Rows(i).Cells("Marge").Value, 0) & " ," & Utilities.NZ(.Rows(i).Cells("MargeRecom").Value, 0) & " ," &
                        Utilities.NZ(.Rows(i).Cells("MarginCtsGalon").Value, 0) & " ," &
                        Utilities.NZ(.Rows(i).Cells("MarginCtsGalonRecom").Value, 0) & "," &
                        .Rows(i).Cells("APPROVED").Value & " ),"

                    ' Idz gathers the station ids with a trailing comma. The comma is dropped when
                    ' the list is used in the IN clause of the delete.
                    Idz += ids_S(0) & ","
                End If
            End With
        Next
        If Idz.Length = 0 Then
            Exit Sub
        End If
        ' Existing approvals for the same day and stations are removed first, so saving again
        ' replaces them instead of adding duplicates. The delete filters only by date and station,
        ' so it removes every product of those stations for that day.
        BD.ConsultDelete("APPROVED", "DATE ='" & Utilities.AssembleDate(ToDTP.Value) & "' and eds_id in (" & Idz.Substring(0, Idz.Length - 1) & ")")

        SQLinsertBase = SQLinsertBase.Substring(0, SQLinsertBase.Length - 1)
        BD.ConsultInsert(SQLinsertBase)

        ' Only rows saved with APPROVED true push their recommended price into PRICE, setting both
        ' Approved_Price and Recommended_Price to it. Unapproved rows are still stored in
        ' APPROVED, but PRICE is left unchanged for them.
        BD.ConsultUpdate("update APPROVED inner join PRICE on PRICE.PRODUCT_ID=APPROVED.PRODUCT_ID " & _
                          " and  PRICE.KC_ID=APPROVED.EDS_ID  " & _
                          " and PRICE.DATE=APPROVED.DATE " & _
                         "SET PRICE.Approved_Price = APPROVED.PRICE_RECOM," & _
                         " PRICE.Recommended_Price = APPROVED.PRICE_RECOM" & _
                         " WHERE APPROVED.APPROVED=true and  APPROVED.ID>" & lastApprovedID)

    End Sub

    Private Sub ToolStripButton6_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton6.Click
        For i As Integer = 0 To dgvMyInfoPrice.RowCount - 1
            ' Rows whose ProductId is 0 or less are skipped. Each remaining row overwrites today's
            ' APPROVED_PRICE for that product of the station returned by ctl.GetEDS_ID with the
            ' row's recommended price.
            If dgvMyInfoPrice.Rows(i).Cells("ProductId").Value > 0 Then
                BD.ConsultUpdate("update PRICE set  APPROVED_PRICE=" & dgvMyInfoPrice.Rows(i).Cells("PriceRecom").Value & " where kc_id=" & ctl.GetEDS_ID() & " and Product_id= " & dgvMyInfoPrice.Rows(i).Cells("ProductId").Value & " and date='" & Utilities.AssembleDate(TodayDate) & "'")
            End If
        Next
        Call MsgBox("Save it")
    End Sub

#End Region

    Private Sub ToolStripStatusLabel2_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripStatusLabel2.Click
        ' The "-" placeholder is cleared so that the input box opens empty. An empty answer,
        ' including Cancel, leaves the stored comment as it was, so a comment cannot be cleared to
        ' nothing here.
        If ToolStripStatusLabel2.Text = "-" Then ToolStripStatusLabel2.Text = ""
        Dim comm As String = InputBox("Fill the comments", "", ToolStripStatusLabel2.Text)
        If comm.Length > 0 Then
            ' Only the station's own MODEL row, the one where EDS_ID equals KC_ID, receives the
            ' comment.
            BD.ConsultUpdate("update MODEL set Comments='" & MySqlHelper.EscapeString(comm) & "' where EDS_ID=" & Estacion & " and EDS_ID=KC_ID")
            ToolStripStatusLabel2.Text = comm
        End If
    End Sub

    Private Sub butImportData_Click(sender As System.Object, e As System.EventArgs) Handles butImportData.Click
        Dim _frmImportPricesPanama As New frmImportPricesPanama()
        ' ShowDialog blocks until the import form closes, so the new-price indicator is recounted
        ' only after the import has run.
        _frmImportPricesPanama.ShowDialog()
        checkNewPrices()
    End Sub

    Private Sub Button6_Click(sender As System.Object, e As System.EventArgs) Handles Button6.Click
        For i As Integer = 0 To dgvOptSub.RowCount - 1
            ' Every grid row is marked approved, and butSaveBatchOpt reads this cell when it
            ' writes the APPROVED column.
            dgvOptSub.Rows(i).Cells("Approved").Value = True
        Next
    End Sub

    Private Sub Button7_Click(sender As System.Object, e As System.EventArgs) Handles Button7.Click
        Dim outl_id As String = InputBox("Please, Input the ID of the KC to be remove.")
        If outl_id.Length = 0 Then
            Exit Sub
        End If
        Dim outl_idNum As Integer
        ' Text that is not an integer is reported with the same message as an id that does not
        ' exist.
        If Not Integer.TryParse(outl_id, outl_idNum) Then
            MsgBox("no existe esa EDS")
            Exit Sub
        End If
        outl_id = outl_idNum.ToString()

        Dim dt As DataTable = BD.QueryView("Select outl_name, p1_br_name, laty_num, lonx_num from OUTL where OUTL_id=" & outl_id)
        If dt.Rows.Count = 0 Then
            MsgBox("no existe esa EDS")
            Exit Sub
        End If

        ' The removal is refused while any rule of the current station uses this outlet as its
        ' benchmark, because deleting the MODEL link would leave that rule pointing at a removed
        ' competitor.
        Dim dt2 As DataTable = BD.ConsultView("select count(*) from RULES where eds_id=" & Estacion & " and benchmark=" & outl_id)
        If dt2.Rows(0).Item(0) > 0 Then
            MsgBox("this eds is use as benchmark in the Rules, please remove it first")
            Exit Sub
        End If
        ' Only the MODEL row linking the current station to this KC is deleted. ClearAll and
        ' What_to_Graph then rebuild the view without it.
        BD.ConsultDelete("MODEL where eds_id=" & Estacion & " and KC_ID=" & outl_id)
        MsgBox("Done")
        ClearAll()
        What_to_Graph()


    End Sub

    Private Sub butUpdateVolOBJ_Click(sender As System.Object, e As System.EventArgs) Handles butUpdateVolOBJ.Click
        Dim avgVolume As Double
        ' The text must parse as a number above zero, but CInt then rounds it with banker's
        ' rounding. "2.5" is passed as 2 and "0.4" as 0. The range covers the day before ToDTP
        ' through ToDTP.
        If txtAvg_Volume.Text.Length > 0 AndAlso Double.TryParse(txtAvg_Volume.Text, avgVolume) AndAlso avgVolume > 0 Then
            ctl.UpdateVolObj(cboProducts.SelectedValue, CInt(txtAvg_Volume.Text), ToDTP.Value.AddDays(-1), ToDTP.Value)
        Else
            MsgBox("Por favor llene la casilla de texto.")
        End If
    End Sub

    Private Sub butCalcElasticity_Click(sender As System.Object, e As System.EventArgs) Handles butCalcElasticity.Click
        ' All six coefficients on the station's competitor rows are zeroed first. Any competitor
        ' row that the next join does not match keeps 0 instead of an older value.
        BD.ConsultUpdate("update MODEL set E_EC1=0,E_EC2=0,E_EC3=0,E_EC4=0,E_EC5=0,E_EC6=0 where eds_id=" & Estacion & " and eds_id<>kc_id")
        ' For each competitor, Regular = Impact_SO / (sum of Impact_SO over all the station's
        ' competitor rows) × percent, where percent is the negated E_EC1 of the station's own row.
        ' Sup scales Regular by 4.5/6.5, and Dsl scales it by 5.4/6.5. Example: Impact_SO 30,
        ' total 100, own E_EC1 −0.5 gives Regular 0.15, Sup 0.1038 and Dsl 0.1246. E_EC4 to E_EC6
        ' repeat the same three values.
        BD.ConsultUpdate("update MODEL inner join (" _
                        & "		 	 select tab2.*, round(tab2.vol_change/sumTot*percent ,4) as Regular," _
                        & "		 	 round((4.5/6.5)* tab2.vol_change/sumTot*percent ,4) as Sup," _
                        & "		 	 round((5.4/4.5)* (4.5/6.5)* tab2.vol_change/sumTot*percent ,4) as Dsl" _
                        & "		 	 from( " _
                        & "		 	 select tab1.outl_id, tab1.outl_name, tab1.ref_prod, tab1.percent*-1 as percent, " _
                        & " 	 MODEL.KC_ID , m1.Impact_SO AS VOL_CHANGE, m1.SORT_ORDER, (select sum(p1.Impact_SO) from MODEL as p1 where p1.KC_ID<>p1.EDS_ID and p1.EDS_ID=m1.EDS_ID " _
                        & "		 	 group by p1.EDS_ID) as SumTot		 	 " _
                        & "		 	 from MODEL inner join ( " _
                        & "		 	 SELECT EDS_ID AS OUTL_id, NAME AS OUTL_NAME, 1 AS REF_PROD, E_EC1 AS PERCENT " _
                        & " 	 FROM MODEL WHERE EDS_ID=KC_ID " _
                        & "		 	 ) as tab1 on MODEL.EDS_ID=tab1.outl_id" _
                        & "		 	 inner join MODEL as m1 on m1.EDS_ID = tab1.outl_id and m1.KC_ID= MODEL.KC_ID " _
                        & " 	 where m1.EDS_ID <> m1.kc_id " _
                        & "		 	 ) as tab2 " _
                        & "		 	 ) as tab3 on tab3.outl_id=MODEL.EDS_ID and MODEL.KC_ID = tab3.KC_ID " _
                        & " 	 set E_EC1=tab3.Regular,E_EC2=tab3.Sup,E_EC3=tab3.Dsl,E_EC4=tab3.Regular,E_EC5=tab3.Sup,E_EC6=tab3.Dsl" _
                        & " 		 	 where OUTL_ID=" & Estacion)


        ' The station's own row receives the negated sums over its active competitors for E_EC2 to
        ' E_EC6. E_EC1 is not written, so it keeps the percent that the previous statement read.
        ' The sums count only ACTIVE=1 rows, while the earlier total counted every competitor row.
        BD.ConsultUpdate("update MODEL inner join ( " _
                         & " select EDS_ID, sum(E_EC1) as E_EC1, sum(E_EC2) as E_EC2, sum(E_EC3) as E_EC3," _
                         & "sum(E_EC4) as E_EC4, sum(E_EC5) as E_EC5, sum(E_EC6) as E_EC6 " _
                         & " from MODEL where EDS_ID=" & Estacion & " and EDS_ID<> KC_ID and ACTIVE=1 " _
                         & " group by EDS_ID) As tab1 On tab1.EDS_ID= MODEL.eds_id And MODEL.EDS_ID = MODEL.KC_ID " _
                         & " set  MODEL.E_EC2= tab1.E_EC2 * -1, MODEL.E_EC3= tab1.E_EC3 * -1," _
                         & " MODEL.E_EC4= tab1.E_EC4 * -1, MODEL.E_EC5= tab1.E_EC5 * -1,MODEL.E_EC6= tab1.E_EC6 * -1")

        MsgBox("Done")
    End Sub

    Private Sub converter_QueryExportPreviewRowInfo(ByVal sender As Object, ByVal e As GroupingGridExportPreviewRowQueryInfoEventArgs)

        'If the Element is a GroupCaption.
        If e.Element.Kind = DisplayElementKind.Caption Then

            'Get the Group and assign the preview notes.
            Dim captionElement As Element = e.Element
            ' Caption rows of the export preview show the group's name and category, and Handled
            ' stops the default preview text.
            e.Style.CellValue = "Preview notes for Group (" & captionElement.ParentGroup.Name & ": " & captionElement.ParentGroup.Category.ToString() & ")"
            e.Style.BackColor = Color.MistyRose
            e.Handled = True
        End If

        'If the Element is a Record.
        If e.Element.Kind = DisplayElementKind.Record Then

            'Get the Record and assign the preview notes.
            Dim recordElement As Element = e.Element
            ' Record rows show the name and value of the table's first field.
            e.Style.CellValue = "Preview notes for Record (" & recordElement.ParentTableDescriptor.Fields(0).Name & ": " & CStr(recordElement.ParentRecord.GetValue(recordElement.ParentTableDescriptor.Fields(0).Name)) & ")"
            e.Style.BackColor = Color.MistyRose
            e.Handled = True
        End If
    End Sub

    Private Sub AutomaticRulesToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AutomaticRulesToolStripMenuItem.Click
        Dim _frmAutomaticsRules As New frmAutomaticsRules()
        ' ini_ receives the image list before Show, and the form opens without blocking this one.
        _frmAutomaticsRules.ini_(ImageList1)
        _frmAutomaticsRules.Show()
    End Sub

    Private Sub ChangeFolderToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ChangeFolderToolStripMenuItem.Click
        ' The node's Tag is converted to an Integer station id, and the update reaches every MODEL
        ' row with that EDS_ID, competitor rows included.
        Dim _id As Integer = TreeView1.SelectedNode.Tag
        Dim _submarket As String = InputBox("Please, Write the subfolder.")
        If _submarket.Length = 0 Then
            Exit Sub
        End If

        BD.ConsultUpdate("UPDATE MODEL SET Submarket='" & MySqlHelper.EscapeString(_submarket) & "' WHERE  EDS_ID=" & _id)
        MsgBox("Done")
    End Sub

    Private Sub ComplianceToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ComplianceToolStripMenuItem.Click
        Dim _frmPriceCompliance As New frmPriceCompliance()
        _frmPriceCompliance._myOUTL_ID = TreeView1.SelectedNode.Tag
        _frmPriceCompliance._myOUTLname = TreeView1.SelectedNode.Text
        _frmPriceCompliance.Show()
    End Sub

    ''' <summary>
    ''' Each timer tick recounts pending surveys, so the indicator follows new entries without user
    ''' action.
    ''' </summary>
    Private Sub TimerPrices_Tick(sender As System.Object, e As System.EventArgs) Handles TimerPrices.Tick
        checkNewPrices()
    End Sub
    Sub checkNewPrices()
        'Check New Prices'
        Try
            ' Counts surveys in the PRICING_DATA_ENTRY schema that are not yet processed, come
            ' from users of the market whose name matches the current database name, and carry at
            ' least one product price above zero. LIKE treats % and _ in that name as wildcards.
            Dim rs As DataTable = BD.ConsultView("SELECT count(*)  FROM PRICING_DATA_ENTRY.SURVEY INNER JOIN PRICING_DATA_ENTRY.EDS ON EDS.OUTL_ID= SURVEY.EDS_ID  " _
                                                 & "INNER JOIN PRICING_DATA_ENTRY.USERS ON USERS.USER_ID= SURVEY.USER_ID  " _
                                                 & " INNER JOIN PRICING_DATA_ENTRY.MARKETS ON MARKETS.Market_ID= USERS.Market_ID  WHERE MARKETS.Name LIKE '" & BD.getBDname() & "' AND SURVEY.Procesed=0 AND (PROD1>0 or PROD2>0 or PROD3>0 or PROD4>0 " _
                                                 & " or PROD5>0 or PROD6>0 or PROD7>0 or PROD8>0)")
            If rs.Rows(0).Item(0) > 0 Then
                lblNewPrices.Visible = True
            Else
                lblNewPrices.Visible = False
            End If


        Catch ex As Exception
            ' Errors are shown rather than rethrown. Because the timer also calls this method, a
            ' lasting failure can raise one message box per tick.
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub lblNewPrices_Click(sender As System.Object, e As System.EventArgs) Handles lblNewPrices.Click
        Dim _frmReviewNewPrices As New frmReviewNewPrices()
        _frmReviewNewPrices.ShowDialog()
        ' The review form is modal, so the recount sees the surveys it has just processed.
        checkNewPrices()
    End Sub

    Private Sub SummaryToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SummaryToolStripMenuItem.Click
        Dim _frmSummary As New frmSummary()
        ' The summary form receives the same date range that is shown in this form's pickers.
        _frmSummary._from = fromDTP.Value
        _frmSummary._To = ToDTP.Value
        _frmSummary.Show()
    End Sub

    Private Sub butBrands_Click(sender As System.Object, e As System.EventArgs) Handles butBrands.Click
        CheckedListBox1.Visible = True
    End Sub

    ''' <summary>
    ''' Runs five independent checks for the station and day, each writing its own status label. ok
    ''' ends up True when any check finds a problem, and it then shows the error strip with the
    ''' station's name.
    ''' </summary>
    Public Sub CheckErrores(edS_id As Integer, TodaysDate As Date, EDS_NOMBRE As String)
        Dim ok As Boolean = False
        Dim s As String = ""
        ' A rule counts only if Benchmark, Range1 and Range2 are all filled, so a station whose
        ' rules all lack one of them is reported as having no price rule.
        Dim dt_rule As DataTable = BD.ConsultView("Select Product_ID, Benchmark, Range1, Range2, ChangeMin, RULE_PROD from " _
                                                 & "RULES where (Benchmark is not null and Range1 is not null and Range2 is not null) and EDS_ID=" & edS_id.ToString)
        If dt_rule.Rows.Count = 0 Then
            tslErrores1.Text = " No price rule have been indicated "
            tslErrores1.Visible = True
            ok = True
        End If
        Dim cultureInfo As System.Globalization.CultureInfo = New CultureInfo("en-US", False)
        Dim textInfo As TextInfo = cultureInfo.TextInfo
        Sql_Strg = "SELECT *  FROM PRICE  Where KC_ID=" & edS_id.ToString & "  and Date = '" & Utilities.AssembleDate(TodaysDate) & "' Order by Date Desc ;"

        Dim dt As DataTable = BD.ConsultView(Sql_Strg)
        If dt.Rows.Count = 0 Then
            tslErrores2.Text = " Today's price is missing "
            tslErrores2.Visible = True
            ok = True
        End If
        ' The target counts as calculated when any VOLUME row exists for the station that day,
        ' whatever its Target_Volume value.
        Dim dt2 As DataTable = BD.ConsultView("SELECT Target_Volume, Product_ID FROM VOLUME where EDS_ID=" & edS_id.ToString & " AND VOLUME.Date = '" & Utilities.AssembleDate(TodaysDate) & "'")
        If dt2.Rows.Count = 0 Then
            tslErrores3.Text = " Today's target is not calculated "
            tslErrores3.Visible = True
            ok = True
        End If

        ' Check if both products from EDS and from Every KC are set in the model.
        Dim dtComp As DataTable = BD.ConsultView("SET @outlid=" & edS_id.ToString & ";  SELECT *  FROM(  " _
                                                & "SELECT MODEL.KC_ID , Price " _
                                                & "FROM MODEL left JOIN PRICE ON PRICE.KC_ID = MODEL.KC_ID And  DATE = '" & Utilities.AssembleDate(TodaysDate) & "' AND Product_id=1  " _
                                                & "WHERE MODEL.eds_Id=@outlid  AND  MODEL.eds_Id<>MODEL.kc_id AND Active=1 AND KC_P1=1  union  " _
                                                & "SELECT MODEL.KC_ID , Price " _
                                                & "FROM MODEL left JOIN PRICE ON PRICE.KC_ID = MODEL.KC_ID AND  DATE = '" & Utilities.AssembleDate(TodaysDate) & "' AND Product_id=2  " _
                                                & "WHERE MODEL.eds_Id=@outlid  And  MODEL.eds_Id<>MODEL.kc_id And Active=1 And KC_P2=1  union  " _
                                                & "SELECT MODEL.KC_ID , Price " _
                                                & "FROM MODEL left JOIN PRICE ON PRICE.KC_ID = MODEL.KC_ID And  DATE = '" & Utilities.AssembleDate(TodaysDate) & "' AND Product_id=3  " _
                                                & "WHERE MODEL.eds_Id=@outlid  AND  MODEL.eds_Id<>MODEL.kc_id AND Active=1 AND KC_P3=1  union  " _
                                                & "SELECT MODEL.KC_ID , Price " _
                                                & "FROM MODEL left JOIN PRICE ON PRICE.KC_ID = MODEL.KC_ID AND  DATE = '" & Utilities.AssembleDate(TodaysDate) & "' AND Product_id=4  " _
                                                & "WHERE MODEL.eds_Id=@outlid  And  MODEL.eds_Id<>MODEL.kc_id And Active=1 And KC_P4=1  union  " _
                                                & "SELECT MODEL.KC_ID , Price " _
                                                & "FROM MODEL left JOIN PRICE ON PRICE.KC_ID = MODEL.KC_ID And  DATE = '" & Utilities.AssembleDate(TodaysDate) & "' AND Product_id=5  " _
                                                & "WHERE MODEL.eds_Id=@outlid  AND  MODEL.eds_Id<>MODEL.kc_id AND Active=1 AND KC_P5=1  union  " _
                                                & "Select MODEL.KC_ID ,  Price " _
                                                & "FROM MODEL left JOIN PRICE ON PRICE.KC_ID = MODEL.KC_ID And  DATE = '" & Utilities.AssembleDate(TodaysDate) & "' AND Product_id=6   " _
                                                & "WHERE MODEL.eds_Id=@outlid  And  MODEL.eds_Id<>MODEL.kc_id And Active=1 And KC_P6=1 " _
                                                & ") AS tab1  WHERE tab1.price Is null")

        ' Each union branch left-joins an active competitor that tracks that product (KC_Pn=1) to
        ' today's price, and the outer filter keeps only missing prices. UNION drops duplicate
        ' rows, so a competitor missing several products is listed once. The list ends with ", ".
        If dtComp.Rows.Count > 0 Then
            Dim kcnames As String = ""
            For i = 0 To dtComp.Rows.Count - 1
                kcnames += dtComp.Rows(i).Item(0) & ", "
            Next
            tsErrors4.Text = " Competitors prices are missing: " & kcnames
            ok = True
        End If

        Dim dt3 As DataTable = BD.ConsultView("SELECT Cost_Before_Taxes FROM COST where EDS_ID=" & edS_id.ToString & " AND Date = '" & Utilities.AssembleDate(TodaysDate) & "'")
        If dt3.Rows.Count = 0 Then
            tsErrors5.Text = " Today's cost is missing"
            tsErrors5.Visible = True
            ok = True

        End If

        If ok Then
            StatusStrip2.Visible = True

            ' The name is lowered before title-casing, so "ESTACION NORTE" shows as "Estacion
            ' Norte". ToTitleCase leaves words that are entirely upper case unchanged.
            tslErroresMain.Text = textInfo.ToTitleCase(EDS_NOMBRE.ToLower()) & " errors:  "
            tslErroresMain.Visible = True
        Else
            ' With no problem found, the strip is hidden and every message text is emptied.
            StatusStrip2.Visible = False
            tslErrores1.Text = ""
            tslErrores2.Text = ""
            tslErrores3.Text = ""
            tsErrors5.Text = ""
            tsErrors4.Text = ""
            tslErroresMain.Text = ""
        End If

    End Sub

    Private Sub PriceComplianceToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles PriceComplianceToolStripMenuItem.Click
        ' The tree level selects the column for the filter: level 0 Country, 1 Region, 2 Market, 3
        ' Submarket. A node at level 4 has no entry in this array.
        Dim fields As String() = New String() {"Country", "Region", "Market", "Submarket"}
        Dim select_ As TreeNode = TreeView1.SelectedNode
        ' Submarket and Tree_Level are form fields and keep the selection after the compliance
        ' form opens.
        Submarket = select_.Text
        Tree_Level = select_.Level
        Dim _frmPriceCompliance As New frmPriceCompliance()
        ' An id of 0 together with _myWhere passes a whole tree branch instead of a single outlet.
        _frmPriceCompliance._myOUTL_ID = 0
        _frmPriceCompliance._myOUTLname = TreeView1.SelectedNode.Text
        _frmPriceCompliance._myWhere = fields(Tree_Level) & "='" & MySqlHelper.EscapeString(select_.Text.Trim) & "'"
        _frmPriceCompliance.Show()

    End Sub

    Private Sub butCopyClipboard_Click(sender As System.Object, e As System.EventArgs) Handles butCopyClipboard.Click
        ' Verify that the grid has rows: all of them are copied, whatever is selected.
        If dgvPricesChanged.RowCount > 0 Then
            Try
                ' Add the selection to the clipboard.
                Clipboard.Clear()
                ' GetClipboardContent copies only selected cells, so the whole grid is selected
                ' first and the selection is cleared again afterwards.
                dgvPricesChanged.SelectAll()
                Clipboard.SetDataObject(dgvPricesChanged.GetClipboardContent())
                dgvPricesChanged.ClearSelection()
            Catch ex As System.Runtime.InteropServices.ExternalException
                ' ExternalException is what the clipboard raises when another process holds it.
                MsgBox("The Clipboard could not be accessed. Please try again.")
            End Try
        End If
    End Sub

    Private Sub SearchTextBox1_TextChanged(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub butSearch_Click(sender As System.Object, e As System.EventArgs) Handles butSearch.Click
        searchNode()
    End Sub

    Sub searchNode()
        Try
            ' At least two characters are required. The empty-string test is already covered by
            ' the length test.
            If SearchTextBox1.Text = "" Or SearchTextBox1.Text.Length < 2 Then
                Exit Sub
            End If
            TreeView1.BeginUpdate()
            TreeView1.CollapseAll()
            Dim tNode As TreeNode
            ' Only nodes exactly five levels deep are compared and recolored. Shallower nodes keep
            ' their colors.
            For i As Integer = 0 To TreeView1.Nodes.Count - 1
                For j = 0 To TreeView1.Nodes(i).Nodes.Count - 1
                    For k = 0 To TreeView1.Nodes(i).Nodes(j).Nodes.Count - 1
                        For m = 0 To TreeView1.Nodes(i).Nodes(j).Nodes(k).Nodes.Count - 1
                            For n = 0 To TreeView1.Nodes(i).Nodes(j).Nodes(k).Nodes(m).Nodes.Count - 1
                                ' The text is wrapped in asterisks so Like matches it anywhere in
                                ' the node text. ?, # and [ typed by the user still act as Like
                                ' pattern characters.
                                Dim cad As String = "*" + SearchTextBox1.Text + "*"
                                tNode = TreeView1.Nodes(i).Nodes(j).Nodes(k).Nodes(m).Nodes(n)

                                ' Both sides are upper-cased, so the match ignores case whatever
                                ' the Option Compare setting.
                                If tNode.Text.ToString.ToUpper Like cad.ToUpper Then
                                    tNode.BackColor = Color.Aquamarine
                                    ' The four ancestors are expanded one by one, because
                                    ' CollapseAll above closed them all, and a match would stay
                                    ' hidden otherwise.
                                    tNode.Parent.Expand()
                                    tNode.Parent.Parent.Expand()
                                    tNode.Parent.Parent.Parent.Expand()
                                    tNode.Parent.Parent.Parent.Parent.Expand()

                                Else
                                    ' Non-matching nodes are reset, so highlights from an earlier
                                    ' search do not remain.
                                    tNode.BackColor = Color.WhiteSmoke
                                End If
                            Next
                        Next
                    Next
                Next
            Next
            TreeView1.EndUpdate()
            TreeView1.Refresh()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Children are collapsed before their parent, so the whole subtree is closed when it is
    ''' expanded again.
    ''' </summary>
    Private Sub CollapseNode(node As TreeNode)
        For Each childNode As TreeNode In node.Nodes
            CollapseNode(childNode)
        Next
        node.Collapse()
    End Sub

    Private Sub SearchTextBox1_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles SearchTextBox1.KeyPress
        ' Enter, character 13, runs the same search as the button.
        If e.KeyChar = Chr(13) Then
            searchNode()
        End If
    End Sub

    Private Sub tsbRefreshTree_Click(sender As System.Object, e As System.EventArgs) Handles tsbRefreshTree.Click
        Load2()
    End Sub

    Private Sub ToolStripButton3_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton3.Click
        ' The map form is opened only once per run. The shared flag stays True afterwards, so
        ' later clicks open only a new query form.
        If Utilities.IS_MAP_LOADED Then
        Else
            Dim _frmDORVANEX_MAP As New frmDORVANEX_MAP
            _frmDORVANEX_MAP.Show()
            Utilities.IS_MAP_LOADED = True
        End If

        Dim _Frm_NewQuery As New Frm_NewQuery()

        With _Frm_NewQuery
            .StartPosition = FormStartPosition.CenterParent
            ' Show(Me) makes this form the owner, and INI is called only after the query form is
            ' visible.
            .Show(Me)
            .INI(Utilities.MyBCGMAP)
        End With
    End Sub
End Class
End Namespace
