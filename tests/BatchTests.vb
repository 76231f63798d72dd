Imports System.IO
Imports System.Xml

''' <summary>
''' The batch jobs of the main window: batch optimisation, approvals, the Excel export, e-mail of the
''' approved prices, the summary, price compliance, change folder, automatic rules and the Production menu.
''' </summary>
Public Class BatchTests

    ' Own stations 100 (submarket CENTRO) and 200 (SUR), competitors 101, 102 of 100 and 201 of 200,
    ' 30 days of prices, volumes and costs up to yesterday, three products, rules on the average.
    Private Sub Seed()
        ' Every test in this class calls Seed first, so each one starts from the same rows;
        ' UseClient points BD at the demo database before any row is written or any form is built.
        Db.UseClient()
        ' Emptying these tables leaves the inserts below as their only rows. The counts asserted
        ' later (six approvals, seven export rows) and the compliance test's single-row subquery
        ' on APPROVED depend on that.
        Db.Clear("MODEL", "PRICE", "VOLUME", "COST", "RULES", "PRODUCT", "VOLUME_OBJ", "APPROVED", "OUTL")
        ' Products 1 to 3 are Regular, Super and Diesel. The e-mail test looks for "Super: " on
        ' product 2 and the summary test looks for "Diesel" on product 3.
        Db.Exec("INSERT INTO demo.PRODUCT (Prod_ID, PROD_NAME, Split, Display_Order) VALUES (1,'Regular',1,1),(2,'Super',2,2),(3,'Diesel',3,3)")
        ' Each own station has KC_ID equal to its EDS_ID, and its competitors share that EDS_ID.
        ' Only the two own stations carry an Email, which the mailto test reads for 200. Submarket
        ' CENTRO/SUR is the level the summary and change-folder tests select.
        Db.Exec("INSERT INTO demo.MODEL (Country,Region,Market,Submarket,EDS_ID,KC_ID,Brand,Name,SORT_ORDER,Active,KC_P1,KC_P2,KC_P3,E_EC1,E_EC2,E_EC3,Lower_Bound,Upper_Bound,Impact_SO,Email) VALUES " &
                "('PANAMA','NORTE','DEMO','CENTRO',100,100,'DEMO','Estacion Centro',0,1,1,1,1,-3.5,-3.5,-3,0.9,1.1,1,'centro@example.com')," &
                "('PANAMA','NORTE','DEMO','CENTRO',100,101,'SHELL','Shell Avenida',1,1,1,1,1,0.5,0.5,0.5,0.9,1.1,1,NULL)," &
                "('PANAMA','NORTE','DEMO','CENTRO',100,102,'TEXACO','Texaco Plaza',2,1,1,1,1,0.4,0.4,0.4,0.9,1.1,1,NULL)," &
                "('PANAMA','NORTE','DEMO','SUR',200,200,'DEMO','Estacion Sur',0,1,1,1,1,-3.5,-3.5,-3,0.9,1.1,1,'sur@example.com')," &
                "('PANAMA','NORTE','DEMO','SUR',200,201,'ESSO','Esso Puerto',1,1,1,1,1,0.5,0.5,0.5,0.9,1.1,1,NULL)")
        ' The OUTL ids are the same five values used as KC_ID in MODEL, giving each outlet a name,
        ' a brand and coordinates.
        Db.Exec("INSERT INTO demo.OUTL (OUTL_ID, OUTL_NAME, P1_BR_NAME, TYPE_OF_OPERATION, LATY_NUM, LONX_NUM) VALUES " &
                "(100,'Estacion Centro','DEMO',5,8.98,-79.52),(101,'Shell Avenida','SHELL',5,8.99,-79.51),(102,'Texaco Plaza','TEXACO',5,8.97,-79.53)," &
                "(200,'Estacion Sur','DEMO',5,8.90,-79.60),(201,'Esso Puerto','ESSO',5,8.91,-79.61)")
        ' There is one rule per own station and product, all with ranges -50..50 and changes
        ' 10..100. The automatic-rules test expects only station 200's Regular range to move, to
        ' -55..55.
        Db.Exec("INSERT INTO demo.RULES (EDS_ID,Product_ID,Benchmark,RULE_PROD,Range1,Range2,ChangeMin,ChangeMax) VALUES " &
                "(100,1,'Average',1,-50,50,10,100),(100,2,'LOWEST',2,-50,50,10,100),(100,3,'Average',3,-50,50,10,100)," &
                "(200,1,'Average',1,-50,50,10,100),(200,2,'Average',2,-50,50,10,100),(200,3,'LOWEST',3,-50,50,10,100)")
        ' The recursive d yields n = 1..30, so prices cover the 30 days before today and none for
        ' today. That is 30 × 5 outlets × 3 products = 450 rows. The price is 3500 + 150·product +
        ' the outlet offset + 5·(n MOD 7). For example, KC 100 Super yesterday is 3500 + 300 + 0 +
        ' 5 = 3805.
        Db.Exec("INSERT INTO demo.PRICE (KC_ID, Product_ID, Date, PRICE) WITH RECURSIVE d(n) AS (SELECT 1 UNION ALL SELECT n+1 FROM d WHERE n<30) " &
                "SELECT k.kc, p.pid, CURDATE() - INTERVAL n DAY, 3500 + p.pid*150 + k.off + (n MOD 7)*5 FROM d, " &
                "(SELECT 100 kc, 0 off UNION SELECT 101, 20 UNION SELECT 102, -10 UNION SELECT 200, 5 UNION SELECT 201, 15) k, (SELECT 1 pid UNION SELECT 2 UNION SELECT 3) p")
        ' Volume is 4000 + 2·EDS − 500·product + 40·(n MOD 7). For EDS 100 Regular that runs from
        ' 3700 to 3940, and for Super from 3200 to 3440. Target and rolling average are constant
        ' for a station and product.
        Db.Exec("INSERT INTO demo.VOLUME (EDS_ID, Product_ID, Date, Volume, Target_Volume, Rolling_Avg_Volume) WITH RECURSIVE d(n) AS (SELECT 1 UNION ALL SELECT n+1 FROM d WHERE n<30) " &
                "SELECT e.eds, p.pid, CURDATE() - INTERVAL n DAY, 4000 + e.eds*2 - p.pid*500 + (n MOD 7)*40, 4100 + e.eds*2 - p.pid*500, 4050 + e.eds*2 - p.pid*500 " &
                "FROM d, (SELECT 100 eds UNION SELECT 200) e, (SELECT 1 pid UNION SELECT 2 UNION SELECT 3) p")
        ' Costs do not vary by day: the total is 3000 + 100·product and the before-tax cost is 100
        ' less, so Super costs 3200 in total.
        Db.Exec("INSERT INTO demo.COST (EDS_ID, Product_ID, Date, Total_Cost, Cost_Before_Taxes) WITH RECURSIVE d(n) AS (SELECT 1 UNION ALL SELECT n+1 FROM d WHERE n<30) " &
                "SELECT e.eds, p.pid, CURDATE() - INTERVAL n DAY, 3000 + p.pid*100, 2900 + p.pid*100 FROM d, (SELECT 100 eds UNION SELECT 200) e, (SELECT 1 pid UNION SELECT 2 UNION SELECT 3) p")
        ' ApplicationEmpresaUser is set here, inside Seed, so it is already in place when each
        ' test builds its main window.
        ApplicationEmpresaUser = "DORVANEX"
    End Sub

    ''' <summary>The main window, loaded, on the last price day.</summary>
    Private Function Main(ByVal d As Dialogs) As frmMain1
        ' The Dialogs argument is not used here. Taking it makes the caller create the Dialogs,
        ' whose timer answers modal boxes, before Show runs.
        Dim f As New frmMain1
        f.Show()
        ' Pending window messages from Show are processed before the test reads the window's
        ' controls.
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>
    ''' The station node is the first node at depth 4 whose Tag, as text, equals the id. First
    ''' throws when no such node exists, which fails the test at once. Submarket nodes such as "SUR"
    ''' sit one level up, at 3.
    ''' </summary>
    Private Function Station(ByVal f As frmMain1, ByVal id As Integer) As TreeNode
        Return Nodes(f.TreeView1.Nodes).First(Function(n) n.Level = 4 AndAlso CStr(n.Tag) = CStr(id))
    End Function

    Private Function Nodes(ByVal c As TreeNodeCollection) As IEnumerable(Of TreeNode)
        ' The tree is flattened in pre-order: each node, then all of its descendants, recursively.
        ' The sequence is lazy and re-reads the tree each time it is enumerated.
        Return c.Cast(Of TreeNode).SelectMany(Function(n) {n}.Concat(Nodes(n.Nodes)))
    End Function

    ''' <summary>The main window after a batch optimisation of both own stations.</summary>
    Private Function Optimised(ByVal d As Dialogs) As frmMain1
        Dim f = Main(d)
        ' Both own stations are checked before ButOPTGeneral is clicked, so the run covers 2
        ' stations × 3 products. The later tests rely on that count of six.
        Station(f, 100).Checked = True
        Station(f, 200).Checked = True
        f.tsbMAIN.SelectedTab = f.TabPage8
        f.ButOPTGeneral.PerformClick()
        Return f
    End Function

    Private Function Yesterday(ByVal sql As String) As Object
        ' Every "@day" in the text becomes yesterday's date expression, inlined because Db.Scalar
        ' binds no parameters. Yesterday is the newest seeded day.
        Return Db.Scalar(sql.Replace("@day", "CURDATE() - INTERVAL 1 DAY"))
    End Function

    <Fact>
    Public Sub BatchOptimisationFillsBothGrids()
        Seed()
        Using d As New Dialogs, f = Optimised(d)
            ' Rows labelled "100/Estacion Centro" are the station's result rows, one for each of
            ' the three products.
            Dim rows = f.dgvOptSub.Rows.Cast(Of DataGridViewRow).Where(Function(r) Convert.ToString(r.Cells("ProductID").Value) = "100/Estacion Centro").ToList
            Assert.Equal(3, rows.Count)
            Assert.Equal("OPT", rows(0).Cells("Metodo").Value)
            ' Only the result rows carry a method, so six non-empty values means three for each of
            ' the two stations.
            Assert.Equal(6, f.dgvOptSub.Rows.Cast(Of DataGridViewRow).Count(Function(r) Convert.ToString(r.Cells("Metodo").Value) <> ""))
            ' The whole run showed exactly one box, "FINISHED", so no error message was answered
            ' silently by Dialogs.
            Assert.Equal({"FINISHED"}, d.Shown)
            ' Assert.Same requires both grids to be bound to one and the same data source object.
            Assert.Same(f.dgvOptSub.DataSource, f.GridGroupingControl2.DataSource)
        End Using
    End Sub

    <Fact>
    Public Sub BatchDriverOfAGradeOneRuleIsTheRuleProduct()
        Seed()
        ' Station 100's Regular rule is switched to a Grade1 benchmark driven by product 2, Super.
        Db.Exec("UPDATE demo.RULES SET Benchmark='Grade1', RULE_PROD=2 WHERE EDS_ID=100 AND Product_ID=1")
        Using d As New Dialogs, f = Optimised(d)
            ' Single requires exactly one driver row labelled with the brand. Its column 2 must
            ' hold KC 100 Super at n = 1: 3500 + 2·150 + 0 + (1 MOD 7)·5 = 3805.
            Dim driver = f.dgvOptSub.Rows.Cast(Of DataGridViewRow).Single(Function(r) Convert.ToString(r.Cells("ProductID").Value) = "100/Estacion Centro DEMO")
            ' The station's own Super of yesterday.
            Assert.Equal(3805, CInt(driver.Cells(2).Value))
        End Using
    End Sub

    <Fact>
    Public Sub ApprovedBatchIsSaved()
        Seed()
        Using d As New Dialogs, f = Optimised(d)
            ' Button6 is clicked before the save. With it, the save writes one approved row per
            ' station and product, six in all, dated yesterday.
            f.Button6.PerformClick()
            f.butSaveBatchOpt.PerformClick()
            Assert.Equal(6L, Yesterday("SELECT COUNT(*) FROM demo.APPROVED WHERE APPROVED=1 AND Date=@day"))
            ' The first row labelled "200/Estacion Sur" is compared with Product_ID 1. Its
            ' recommended price must reach both the approved and the recommended column of
            ' yesterday's PRICE row.
            Dim rec = f.dgvOptSub.Rows.Cast(Of DataGridViewRow).First(Function(r) Convert.ToString(r.Cells("ProductID").Value) = "200/Estacion Sur").Cells("PriceRecom").Value
            Assert.Equal(CDbl(rec), CDbl(Yesterday("SELECT Approved_Price FROM demo.PRICE WHERE KC_ID=200 AND Product_ID=1 AND Date=@day")))
            Assert.Equal(CDbl(rec), CDbl(Yesterday("SELECT Recommended_Price FROM demo.PRICE WHERE KC_ID=200 AND Product_ID=1 AND Date=@day")))
        End Using
    End Sub

    <Fact>
    Public Sub DetailOptimisesTheRightClickedStation()
        Seed()
        Using d As New Dialogs, f = Optimised(d)
            Dim row = f.dgvOptSub.Rows.Cast(Of DataGridViewRow).First(Function(r) Convert.ToString(r.Cells("ProductID").Value) = "200/Estacion Sur")
            ' This builds a right-button mouse-up at column 0 of the Sur row. The private handler
            ' is invoked by reflection because DataGridView offers no public way to raise that
            ' event.
            Dim e As New DataGridViewCellMouseEventArgs(0, row.Index, 5, 5, New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0))
            f.GetType().GetMethod("dgvOptSub_CellMouseUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {f.dgvOptSub, e})
            ' The detail item is clicked after the handler has run. The label must then name
            ' station 200, the row that was right-clicked.
            f.tsmiBatchDetalle.PerformClick()
            f.cmsBatchOPT.Close()
            Assert.Equal("Outlet Estacion Sur(200)", f.lblStationName.Text)
        End Using
    End Sub
    ''' <summary>
    ''' The control tree is searched depth-first for a Button whose text, without &amp; mnemonic
    ''' markers, is "Save". The result is Nothing when there is none, so a missing button ends in an
    ''' exception that Dialogs records in Shown.
    ''' </summary>
    Private Function SaveButton(ByVal c As Control) As Button
        For Each x As Control In c.Controls

            If TypeOf x Is Button AndAlso x.Text.Replace("&", "") = "Save" Then Return x
            Dim b = SaveButton(x)
            If b IsNot Nothing Then Return b
        Next
        Return Nothing
    End Function

    Private Function FileNameBox(ByVal c As Control) As Control
        For Each x As Control In c.Controls
            ' The dialog's file-name box is found by its prefilled default name rather than by its
            ' type.
            If x.Text.StartsWith("Recomended_Prices") Then Return x
            Dim b = FileNameBox(x)
            If b IsNot Nothing Then Return b
        Next
        Return Nothing
    End Function

    <Fact>
    Public Sub ExportWritesTheDaysApprovedPrices()
        Seed()
        ' A GUID in "N" form makes a fresh folder for each run, so the Single below sees only this
        ' export's file.
        Dim dir = Path.Combine(Path.GetTempPath(), "export" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(dir)
        Dim old = Environment.CurrentDirectory
        ' The process-wide current directory is restored in Finally even when an assert fails.
        ' Tests in this assembly run one after another, so a leaked directory would affect the
        ' next one.
        Environment.CurrentDirectory = dir
        Try
            Using d As New Dialogs, f = Optimised(d)
                f.Button6.PerformClick()
                f.butSaveBatchOpt.PerformClick()
                ' Mono's dialog opens in the folder it used last: the file name is given in full.
                d.OnForm = Sub(frm)
                               ' This runs inside the save dialog's own message loop. The folder
                               ' is put in front of the prefilled name before Save is clicked.
                               Dim name = FileNameBox(frm)
                               name.Text = Path.Combine(dir, name.Text)
                               SaveButton(frm).PerformClick()
                               ' Yes to open it: no program opens it here, which ends in a message
                               d.Answer = DialogResult.Yes
                           End Sub
                f.btn_Generate_Excel.PerformClick()
                Assert.Contains("Wish to open Excel file?", d.Shown)
                ' The attempt to open the file ends in an error message whose text is checked by
                ' prefix only.
                Assert.Contains(d.Shown, Function(m) m.StartsWith("Couldn't open the Excel file"))
            End Using
        Finally
            Environment.CurrentDirectory = old
        End Try
        ' Single fails if the export wrote no file or more than one.
        Dim file = Directory.GetFiles(dir).Single()
        Dim doc As New XmlDocument
        doc.Load(file)
        Dim ns As New XmlNamespaceManager(doc.NameTable)
        ' The file is read as XML Spreadsheet, so every worksheet, row and cell query is qualified
        ' with this namespace.
        ns.AddNamespace("s", "urn:schemas-microsoft-com:office:spreadsheet")
        Dim sheets = doc.SelectNodes("//s:Worksheet", ns)
        ' One sheet per table, before the new workbook's own empty sheet.
        Assert.Equal(3, sheets.Count)
        ' The third sheet, the workbook's own, has no rows.
        Assert.Equal(0, sheets(2).SelectNodes("s:Table/s:Row", ns).Count)
        ' The header row and the six approved prices of both stations.
        Dim rows = sheets(0).SelectNodes("s:Table/s:Row", ns)
        ' Seven rows are the header plus the six approved prices.
        Assert.Equal(7, rows.Count)
        Assert.Equal("Approved_Price", rows(0).SelectNodes("s:Cell", ns)(10).InnerText)
        Dim approved = CDbl(Yesterday("SELECT Approved_Price FROM demo.PRICE WHERE KC_ID=100 AND Product_ID=1 AND Date=@day"))
        ' Row 1 is station 100 Regular. The cell is parsed with the invariant culture, so the
        ' check does not depend on the machine's decimal separator.
        Assert.Equal(approved, Double.Parse(rows(1).SelectNodes("s:Cell", ns)(10).InnerText, Globalization.CultureInfo.InvariantCulture))
        ' The second sheet also holds a header and six rows.
        Assert.Equal(7, sheets(1).SelectNodes("s:Table/s:Row", ns).Count)
    End Sub
    Private Function Opened(Of T As Form)() As T
        ' This returns the newest open form of type T, and Last throws if none is open. Menu items
        ' here open their forms modeless, which Dialogs does not answer, so the test reaches them
        ' this way.
        Return Application.OpenForms.OfType(Of T).Last()
    End Function

    ''' <summary>Answers an InputBox with text.</summary>
    Private Sub Type(ByVal d As Dialogs, ByVal text As String)
        ' Only the text is set. OnForm leaves DialogResult as None, so Dialogs then closes the box
        ' with Answer, OK by default.
        d.OnForm = Sub(frm) frm.Controls.OfType(Of TextBox).First().Text = text
    End Sub

    <Fact>
    Public Sub EmailFormListsTheDaysApprovedPrices()
        Seed()
        Using d As New Dialogs, f = Optimised(d)
            f.Button6.PerformClick()
            f.butSaveBatchOpt.PerformClick()
            ' The link is captured inside OnForm because the form is closed as soon as OnForm
            ' returns.
            Dim link As String = Nothing
            d.OnForm = Sub(frm)
                           Dim m = DirectCast(frm, frmEmailApproved)
                           ' Six rows means the form lists every price saved by the batch
                           ' approval: two stations × three products.
                           Assert.Equal(6, m.DataGridView1.Rows.Count)
                           link = m.MailTo(200)
                       End Sub
            f.Button2.PerformClick()
            ' Dialogs records a form by its type name, so this proves the e-mail form was shown
            ' modally.
            Assert.Contains("frmEmailApproved", d.Shown)
            Dim rec = CDbl(Yesterday("SELECT Approved_Price FROM demo.PRICE WHERE KC_ID=200 AND Product_ID=2 AND Date=@day"))
            Assert.StartsWith("mailto:sur@example.com?subject=", link)
            ' The body holds the price formatted with "###,###,##0.##" and then escaped. For
            ' example, "Super: 3,805" becomes "Super%3A%203%2C805"; the group separator follows
            ' the current culture.
            Assert.Contains(Uri.EscapeDataString("Super: " & rec.ToString("###,###,##0.##")), link)
        End Using
    End Sub

    <Fact>
    Public Sub SummarySumsUpThePeriod()
        Seed()
        Using d As New Dialogs, f = Main(d)
            ' Today − 7 to Today − 1 inclusive is seven days, the Days value expected below.
            f.fromDTP.Value = Today.AddDays(-7)
            f.ToDTP.Value = Today.AddDays(-1)
            ' The level-3 node "SUR" selects the submarket rather than a single station.
            f.TreeView1.SelectedNode = Nodes(f.TreeView1.Nodes).First(Function(n) n.Level = 3 AndAlso n.Text = "SUR")
            f.SummaryToolStripMenuItem.PerformClick()
            Using s = Opened(Of frmSummary)()
                Application.DoEvents()
                ' Cell values are Objects compared with 200 and "Diesel" through late binding.
                Dim row = s.DataGridView1.Rows.Cast(Of DataGridViewRow).Single(Function(r) r.Cells("EDS_ID").Value = 200 AndAlso r.Cells("Product").Value = "Diesel")
                Assert.Equal(7L, row.Cells("Days").Value)
                ' The SQL bound Date >= CURDATE() − 7 covers the same seven days because no volume
                ' is dated today.
                Assert.Equal(CDbl(Db.Scalar("SELECT SUM(Volume) FROM demo.VOLUME WHERE EDS_ID=200 AND Product_ID=3 AND Date >= CURDATE() - INTERVAL 7 DAY")), CDbl(row.Cells("Volume").Value))
                Assert.Equal(6, s.DataGridView1.Rows.Count)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub ComplianceComparesRecommendedWithLaterPrices()
        Seed()
        ' Approved for day -6 at the price of day -5 (one day later): followed. Day -2 (four days
        ' later) is 30 higher.
        Db.Exec("INSERT INTO demo.APPROVED (DATE_APPROVED, Date, PRODUCT_ID, EDS_ID, METHOD, PRICE, PRICE_RECOM, APPROVED) " &
                "SELECT NOW(), CURDATE() - INTERVAL 6 DAY, 1, 100, 'OPT', 3600, PRICE, 1 FROM demo.PRICE WHERE KC_ID=100 AND Product_ID=1 AND Date=CURDATE() - INTERVAL 5 DAY")
        ' The subquery works only because Seed emptied APPROVED, leaving this single row. Day −2
        ' becomes 3675 + 30 = 3705.
        Db.Exec("UPDATE demo.PRICE SET PRICE = (SELECT PRICE_RECOM + 30 FROM demo.APPROVED) WHERE KC_ID=100 AND Product_ID=1 AND Date=CURDATE() - INTERVAL 2 DAY")
        Using d As New Dialogs, f = Main(d)
            f.TreeView1.SelectedNode = Station(f, 100)
            f.ComplianceToolStripMenuItem.PerformClick()
            Using c = Opened(Of frmPriceCompliance)()
                Application.DoEvents()
                Assert.Equal(1, c.DataGridView1.Rows.Count)
                Assert.Equal(1L, c.DataGridView1.Rows(0).Cells("COMPLIANCE").Value)
                ' Four days after day −6 is day −2: 3675 − 3705 = −30.
                Assert.Equal(-30.0, CDbl(c.DataGridView1.Rows(0).Cells("Δ 4 DAYS LATER").Value))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub ComplianceOfALevelKeepsOneApprovalADay()
        Seed()
        For i As Integer = 1 To 2
            ' @p0 appears twice and is bound once. For i = 1 and 2 the recommended volumes are 990
            ' and 980 and the recommended margins 501 and 502, both on the same day, station and
            ' product.
            Db.Exec("INSERT INTO demo.APPROVED (DATE_APPROVED, Date, PRODUCT_ID, EDS_ID, METHOD, PRICE, PRICE_RECOM, VOLUME, VOLUME_RECOM, MARGE, MARGE_RECOM, APPROVED) " &
                    "VALUES (NOW(), CURDATE() - INTERVAL 5 DAY, 1, 200, 'OPT', 3600, 3650, 1000, 1000 - @p0 * 10, 500, 500 + @p0, 1)", i)
        Next
        Using d As New Dialogs, f = Main(d)
            f.TreeView1.SelectedNode = Nodes(f.TreeView1.Nodes).First(Function(n) n.Level = 3 AndAlso n.Text = "SUR")
            ' This is the level-wide compliance item, not the per-station
            ' ComplianceToolStripMenuItem used above.
            f.PriceComplianceToolStripMenuItem.PerformClick()
            Using c = Opened(Of frmPriceCompliance)()
                Application.DoEvents()
                Assert.Equal(2, c.DataGridView1.Rows.Count)
                c.RadioButton2.Checked = True
                c.Button1.PerformClick()
                ' COUNT runs over the whole table, so only one of the two approvals survives.
                Assert.Equal(1L, Db.Scalar("SELECT COUNT(*) FROM demo.APPROVED"))
                Assert.Equal(1, c.DataGridView1.Rows.Count)
                ' The survivor is the second insert: 980 − 1000 = −20 for volume and 502 − 500 = 2
                ' for margin.
                Assert.Equal(-20.0, CDbl(c.DataGridView1.Rows(0).Cells("Δ VOLUME").Value))
                Assert.Equal(2.0, CDbl(c.DataGridView1.Rows(0).Cells("Δ MARGIN").Value))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub ChangeFolderMovesTheStation()
        Seed()
        Using d As New Dialogs, f = Main(d)
            f.TreeView1.SelectedNode = Station(f, 200)
            ' The answer is set before the click because PerformClick does not return until the
            ' modal InputBox is answered.
            Type(d, "OESTE")
            f.ChangeFolderToolStripMenuItem.PerformClick()
            Assert.Equal("Done", d.Shown.Last)
        End Using
        ' This is checked after the window is disposed. Both MODEL rows of EDS 200, its own (KC
        ' 200) and its competitor's (KC 201), must move.
        Assert.Equal("OESTE", Db.Scalar("SELECT Submarket FROM demo.MODEL WHERE EDS_ID=200 AND KC_ID=200"))
        Assert.Equal("OESTE", Db.Scalar("SELECT Submarket FROM demo.MODEL WHERE EDS_ID=200 AND KC_ID=201"))
    End Sub

    <Fact>
    Public Sub AutomaticRulesShiftTheCheckedStationsRanges()
        Seed()
        Using d As New Dialogs, f = Main(d)
            f.AutomaticRulesToolStripMenuItem.PerformClick()
            ' The rules form opens modeless, so it is fetched with Opened rather than through
            ' Dialogs.
            Using r = Opened(Of frmAutomaticsRules)()
                Application.DoEvents()
                ' Station 200 is checked in the rules form's own tree, not the main window's.
                Nodes(r.TreeView1.Nodes).First(Function(n) n.Level = 4 AndAlso CStr(n.Tag) = "200").Checked = True
                r.cboProducts.SelectedValue = "1"
                ' The loaded benchmark must match the seed's Average for station 200, product 1.
                r.Button2.PerformClick()
                Assert.Equal("Average", r.cboBenchmark.Text)
                r.RadioButton2.Checked = True
                r.cboOper1.Text = "-"
                r.txtRule1.Text = "5"
                r.cboOper2.Text = "+"
                r.txtRule2.Text = "5"
                ' The edits are −5 on Range1 and +5 on Range2: −50 − 5 = −55 and 50 + 5 = 55.
                r.Button1.PerformClick()
                Assert.Equal({"Done"}, d.Shown)
            End Using
        End Using
        Assert.Equal(-55, CInt(Db.Scalar("SELECT Range1 FROM demo.RULES WHERE EDS_ID=200 AND Product_ID=1")))
        Assert.Equal(55, CInt(Db.Scalar("SELECT Range2 FROM demo.RULES WHERE EDS_ID=200 AND Product_ID=1")))
        ' Station 100 was not checked, so its range stays at the seeded −50.
        Assert.Equal(-50, CInt(Db.Scalar("SELECT Range1 FROM demo.RULES WHERE EDS_ID=100 AND Product_ID=1")))
    End Sub

    <Fact>
    Public Sub FillPriceGapsCarriesThePriceForward()
        Seed()
        ' This opens a two-day gap, days −11 and −10, inside the −20..−1 period.
        Db.Exec("DELETE FROM demo.PRICE WHERE KC_ID=101 AND Product_ID=2 AND Date BETWEEN CURDATE() - INTERVAL 11 DAY AND CURDATE() - INTERVAL 10 DAY")
        Using d As New Dialogs, f = Main(d)
            f.fromDTP.Value = Today.AddDays(-20)
            f.ToDTP.Value = Today.AddDays(-1)
            f.FillPriceGapsToolStripMenuItem.PerformClick()
            Assert.Equal({"done"}, d.Shown)
        End Using
        ' Day −12 (n = 12) is 3500 + 300 + 20 + 5·5 = 3845. The deleted days held 3840 and 3835,
        ' so carrying forward is distinguishable from restoring them.
        Dim before = Db.Scalar("SELECT PRICE FROM demo.PRICE WHERE KC_ID=101 AND Product_ID=2 AND Date=CURDATE() - INTERVAL 12 DAY")
        Assert.Equal(before, Db.Scalar("SELECT PRICE FROM demo.PRICE WHERE KC_ID=101 AND Product_ID=2 AND Date=CURDATE() - INTERVAL 11 DAY"))
        Assert.Equal(before, Db.Scalar("SELECT PRICE FROM demo.PRICE WHERE KC_ID=101 AND Product_ID=2 AND Date=CURDATE() - INTERVAL 10 DAY"))
    End Sub

    <Fact>
    Public Sub DayRollingAverageIsTheLastSevenDays()
        Seed()
        ' Nulling every rolling average means the value asserted below can come only from this
        ' run.
        Db.Exec("UPDATE demo.VOLUME SET Rolling_Avg_Volume = NULL")
        Using d As New Dialogs, f = Main(d)
            f.fromDTP.Value = Today.AddDays(-1)
            f.ToDTP.Value = Today.AddDays(-1)
            ' The InputBox the menu opens is answered with "100", and the check reads EDS 100.
            Type(d, "100")
            f.DayRollinAVGToolStripMenuItem.PerformClick()
            Assert.Equal("END!!", d.Shown.Last)
        End Using
        ' Days −7..−1 of EDS 100 Super are 3200 + 40·k with k = 1..6, 0. That gives 3200 + 840/7 =
        ' 3320. Precision 0 compares the two values rounded to whole numbers.
        Assert.Equal(CDbl(Db.Scalar("SELECT AVG(Volume) FROM demo.VOLUME WHERE EDS_ID=100 AND Product_ID=2 AND Date >= CURDATE() - INTERVAL 7 DAY")),
                     CDbl(Db.Scalar("SELECT Rolling_Avg_Volume FROM demo.VOLUME WHERE EDS_ID=100 AND Product_ID=2 AND Date = CURDATE() - INTERVAL 1 DAY")), 0)
    End Sub

    <Fact>
    Public Sub WinterSmoothsAnOutlierAndRunsToItsEnd()
        Seed()
        ' One Regular day of EDS 100 becomes 100000, against normal values of 3700..3940.
        Db.Exec("UPDATE demo.VOLUME SET Volume = 100000 WHERE EDS_ID=100 AND Product_ID=1 AND Date = CURDATE() - INTERVAL 8 DAY")
        ' The workbook is placed where the program's BaseDirectory & name concatenation looks for
        ' it.
        Db.PlaceWinterBook()
        Using d As New Dialogs, f = Main(d)
            f.fromDTP.Value = Today.AddDays(-1)
            f.ToDTP.Value = Today.AddDays(-1)
            f.WinterToolStripMenuItem.PerformClick()
            Assert.Equal({"done"}, d.Shown)
        End Using
        Dim avg1 = Db.Scalar("SELECT AVG1 FROM demo.VOLUME WHERE EDS_ID=100 AND Product_ID=1 AND Date = CURDATE() - INTERVAL 8 DAY")
        Assert.InRange(CDbl(avg1), 3000.0, 5000.0)
    End Sub

    <Fact>
    Public Sub WinterWithAShortHistoryTargetsTheWeeksAverage()
        Seed()
        ' This leaves only days −10..−1, well under 28 days of history.
        Db.Exec("DELETE FROM demo.VOLUME WHERE Date < CURDATE() - INTERVAL 10 DAY")
        Db.PlaceWinterBook()
        Using d As New Dialogs, f = Main(d)
            f.fromDTP.Value = Today.AddDays(-1)
            f.ToDTP.Value = Today.AddDays(-1)
            f.WinterToolStripMenuItem.PerformClick()
            Assert.Equal({"done"}, d.Shown)
        End Using
        ' Under 28 days of history the target is the last week's average of the daily gasoline totals.
        Dim week = Db.Scalar("SELECT ROUND(AVG(s)) FROM (SELECT SUM(Volume) s FROM demo.VOLUME WHERE EDS_ID=100 AND Product_ID IN (1, 2) " &
                             "AND Date BETWEEN CURDATE() - INTERVAL 8 DAY AND CURDATE() - INTERVAL 1 DAY GROUP BY Date) t")
        ' The daily Regular plus Super totals are 6900 + 80·k, with k = 1..6, 0, 1 over days
        ' −8..−1. The average is 6900 + 80·22/8 = 7120.
        Assert.Equal(CDbl(week), CDbl(Db.Scalar("SELECT Target_Volume FROM demo.VOLUME WHERE EDS_ID=100 AND Product_ID=1 AND Date = CURDATE() - INTERVAL 1 DAY")))
    End Sub
    <Fact>
    Public Sub ElasticityOfAStationScalesItsScoreInItsArea()
        Seed()
        ' MODEL_TEST starts at 0 for outlet 100, so the asserted value must be written by the run.
        Db.Clear("VVSR", "AREAS", "MODEL_TEST")
        Db.Exec("INSERT INTO demo.MODEL_TEST (EDS_ID, KC_ID, E_EC1) VALUES (100, 100, 0)")
        ' The polygon spans 8..10 by −80..−79 in the same axis order as the VVSR coordinates, so
        ' all three outlets below fall inside it.
        Db.Exec("INSERT INTO demo.AREAS (OUTL_ID, BOUNDS) VALUES (100, ST_GeomFromText('POLYGON((8 -80, 10 -80, 10 -79, 8 -79, 8 -80))'))")
        ' Three outlets in the area; 100 has the middle score, 102 the highest.
        Db.Exec("INSERT INTO demo.VVSR (OUTL_ID, BR_NAME, Ref_PROD, CALC_VOL, LATY_NUM, LONX_NUM, DMD_SCR, TRAFFIC_SCR, FAC_SCR, BA_SCR, MERCH_SCR) VALUES " &
                "(100, 'TERPEL', 1, 1000, 8.98, -79.52, 2, 2, 2, 2, 2), (101, 'SHELL', 1, 900, 8.99, -79.51, 1, 1, 1, 1, 1), (102, 'TEXACO', 1, 800, 8.97, -79.53, 3, 3, 3, 3, 3)")
        Using d As New Dialogs, f = Main(d)
            f.CalcElastToolStripMenuItem.PerformClick()
            Assert.Equal({"Finished Populating ELAST..."}, d.Shown)
        End Using
        Dim e = CDbl(Db.Scalar("SELECT E_EC1 FROM demo.MODEL_TEST WHERE EDS_ID=100"))
        ' The result must lie within the range and equal neither end.
        Assert.InRange(e, -9.2, -3.3)
        Assert.NotEqual(-3.3, e)
        Assert.NotEqual(-9.2, e)
    End Sub
End Class
