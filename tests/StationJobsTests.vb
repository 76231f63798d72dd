Imports System.Reflection

''' <summary>
''' The station jobs of the main window (graphs, optimisation, model, data, goals, alarms, reports,
''' tabs), run through frmMain1 on rows each test makes: own station 100 (submarket CENTRO) with
''' competitors 101 and 102, ten days of prices, volumes, costs and goals up to 2024-03-10.
''' </summary>
Public Class StationJobsTests

    ''' <summary>
    ''' The listed tables are emptied and the settings row gets a client, currency and volume unit.
    ''' The three products are then inserted in split and display order 1, 2, 3.
    ''' </summary>
    Private Sub Seed()
        Db.Clear("MODEL", "PRICE", "VOLUME", "COST", "RULES", "PRODUCT", "VOLUME_OBJ", "MODEL_VOLUME_OBJ", "APPROVED", "BUDGET", "OUTL", "PRICE_TACTICS")
        Db.Exec("UPDATE demo.SETTINGS SET CLIENT_NAME='DEMO', CURRENCY='$', VOLUME_UNIT='L'")
        Db.Exec("INSERT INTO demo.PRODUCT (Prod_ID, PROD_NAME, Split, Display_Order) VALUES (1,'Regular',1,1),(2,'Super',2,2),(3,'Diesel',3,3)")
        ' Station 100 is the own station, with E_EC1 to E_EC3 negative. Stations 101 and 102 are
        ' its competitors, with positive values. All three rows have Impact_SO 1 and bounds 0.9 to
        ' 1.1.
        Db.Exec("INSERT INTO demo.MODEL (Country,Region,Market,Submarket,EDS_ID,KC_ID,Brand,Name,SORT_ORDER,Active,KC_P1,KC_P2,KC_P3,E_EC1,E_EC2,E_EC3,E_EC4,E_EC5,E_EC6,Lower_Bound,Upper_Bound,Impact_SO,Email) VALUES " &
                "('PANAMA','NORTE','DEMO','CENTRO',100,100,'DEMO','Estacion Centro',0,1,1,1,1,-3.5,-3.5,-3,0,0,0,0.9,1.1,1,'centro@example.com')," &
                "('PANAMA','NORTE','DEMO','CENTRO',100,101,'SHELL','Shell Avenida',1,1,1,1,1,3.5,3.5,3,0,0,0,0.9,1.1,1,NULL)," &
                "('PANAMA','NORTE','DEMO','CENTRO',100,102,'TEXACO','Texaco Plaza',2,1,1,1,1,2.5,2.5,2,0,0,0,0.9,1.1,1,NULL)")
        ' Outlet 103 is in OUTL but not in MODEL, so ModelEditAddDeleteAndElasticities can add it
        ' as a competitor.
        Db.Exec("INSERT INTO demo.OUTL (OUTL_ID, OUTL_NAME, P1_BR_NAME, TYPE_OF_OPERATION) VALUES (100,'Estacion Centro','DEMO',5),(101,'Shell Avenida','SHELL',5),(102,'Texaco Plaza','TEXACO',5),(103,'Puma Norte','PUMA',5)")
        ' Each product has one rule: Regular uses Average, Super LOWEST and Diesel HIGHEST, each
        ' allowing -50 to +50 around the driver price.
        Db.Exec("INSERT INTO demo.RULES (EDS_ID,Product_ID,Benchmark,RULE_PROD,Range1,Range2,ChangeMin,ChangeMax) VALUES (100,1,'Average',1,-50,50,10,100),(100,2,'LOWEST',2,-50,50,10,100),(100,3,'HIGHEST',3,-50,50,10,100)")
        ' Day n = 1..10 is 2024-03-n: price 3500 + 150*product + offset(100: 0, 101: 20, 102: -10) + 5*n;
        ' volume 3600 - 500*product + 40*n, target 3700 - 500*product; cost 3200 + 150*product.
        Db.Exec("INSERT INTO demo.PRICE (KC_ID, Product_ID, Date, PRICE) WITH RECURSIVE d(n) AS (SELECT 1 UNION ALL SELECT n+1 FROM d WHERE n<10) " &
                "SELECT k.kc, p.pid, '2024-03-01' + INTERVAL n-1 DAY, 3500 + p.pid*150 + k.off + n*5 FROM d, (SELECT 100 kc, 0 off UNION SELECT 101, 20 UNION SELECT 102, -10) k, (SELECT 1 pid UNION SELECT 2 UNION SELECT 3) p")
        ' Volume rises by 40 a day. Rolling_Avg_Volume is 3650 - 500*product, so 3150 for Regular
        ' and 2650 for Super.
        Db.Exec("INSERT INTO demo.VOLUME (EDS_ID, Product_ID, Date, Volume, Target_Volume, Rolling_Avg_Volume) WITH RECURSIVE d(n) AS (SELECT 1 UNION ALL SELECT n+1 FROM d WHERE n<10) " &
                "SELECT 100, p.pid, '2024-03-01' + INTERVAL n-1 DAY, 3600 - p.pid*500 + n*40, 3700 - p.pid*500, 3650 - p.pid*500 FROM d, (SELECT 1 pid UNION SELECT 2 UNION SELECT 3) p")
        ' Total_Cost is 3350 for Regular and Cost_Before_Taxes is 3150. Both stay the same on
        ' every day.
        Db.Exec("INSERT INTO demo.COST (EDS_ID, Product_ID, Date, Total_Cost, Cost_Before_Taxes) WITH RECURSIVE d(n) AS (SELECT 1 UNION ALL SELECT n+1 FROM d WHERE n<10) " &
                "SELECT 100, p.pid, '2024-03-01' + INTERVAL n-1 DAY, 3200 + p.pid*150, 3000 + p.pid*150 FROM d, (SELECT 1 pid UNION SELECT 2 UNION SELECT 3) p")
        ' VolumeGoal is 2500 for Regular and 2000 for Super on every day.
        Db.Exec("INSERT INTO demo.VOLUME_OBJ (EDS_ID, Product_ID, Date, VolumeGoal, VolumeGoalUpper, VolumeGoalLower) WITH RECURSIVE d(n) AS (SELECT 1 UNION ALL SELECT n+1 FROM d WHERE n<10) " &
                "SELECT 100, p.pid, '2024-03-01' + INTERVAL n-1 DAY, 3000 - p.pid*500, 3300 - p.pid*500, 2700 - p.pid*500 FROM d, (SELECT 1 pid UNION SELECT 2 UNION SELECT 3) p")
        Db.UseClient()
        ApplicationEmpresaUser = "DORVANEX"
    End Sub

    ''' <summary>Opens the main window as the program does and selects the node named.</summary>
    Private Function Open(ByVal d As Dialogs, ByVal node As String) As frmMain1
        ' DoEvents lets the shown window handle its pending messages before the tree is expanded
        ' and searched. The passed Dialogs is not used inside.
        Dim f As New frmMain1
        f.Show()
        Application.DoEvents()
        f.TreeView1.ExpandAll()
        f.TreeView1.SelectedNode = Find(f.TreeView1.Nodes, node)
        Return f
    End Function

    ''' <summary>
    ''' The search is depth-first and returns the first node whose trimmed text matches, or Nothing
    ''' when no node in the subtree matches.
    ''' </summary>
    Private Function Find(ByVal nodes As TreeNodeCollection, ByVal text As String) As TreeNode
        For Each n As TreeNode In nodes
            If n.Text.Trim = text Then Return n
            Dim c = Find(n.Nodes, text)
            If c IsNot Nothing Then Return c
        Next
        Return Nothing
    End Function

    ''' <summary>Clicks a button as a user does: its tab is brought to the front first.</summary>
    Private Sub Click(ByVal b As Control)
        ' Every TabPage between the button and the form is selected in its TabControl, so nested
        ' tabs all come to the front before the click.
        Dim c As Control = b
        Do While c IsNot Nothing
            If TypeOf c Is TabPage AndAlso TypeOf c.Parent Is TabControl Then CType(c.Parent, TabControl).SelectedTab = CType(c, TabPage)
            c = c.Parent
        Loop
        Application.DoEvents()
        CType(b, Button).PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>Raises a control's event as the control itself does (On… is Protected).</summary>
    Private Sub Raise(ByVal c As Control, ByVal method As String, ByVal e As EventArgs)
        ' The method is looked up by the exact runtime type of e. An argument of a derived type
        ' therefore does not find an On method declared for its base type.
        c.GetType().GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {e.GetType()}, Nothing).Invoke(c, {e})
    End Sub

    Private Function Field(ByVal f As frmMain1, ByVal name As String) As Object
        ' Only non-public instance fields declared on frmMain1 itself are found; GetField returns
        ' Nothing for an unknown name, and GetValue then fails.
        Return GetType(frmMain1).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
    End Function

    Private Function Curve(ByVal f As frmMain1, ByVal label As String) As ZedGraph.CurveItem
        ' Single throws when no curve, or more than one curve, carries the label.
        Return f.zg1.GraphPane.CurveList.Single(Function(c) c.Label.Text = label)
    End Function

    <Fact>
    Public Sub GraphAStation()
        Seed()
        Using d As New Dialogs, f = Open(d, "Estacion Centro")
            ' Index 0 is Regular. From day 1, the graph covers all ten seeded days.
            f.cboProducts.SelectedIndex = 0
            f.fromDTP.Value = #3/1/2024#
            Click(f.Refresh_Graph)
            Assert.Empty(d.Shown)
            ' Own price, competitors' prices and Regular volume of 2024-03-01 .. 03-10.
            Assert.Equal(10, Curve(f, "Price SO").Points.Count)
            ' 3655 = 3500 + 150 + 0 + 5 (own station, day 1). The competitors on day 10 give 3500
            ' + 150 + 20 + 50 = 3720 and 3500 + 150 - 10 + 50 = 3690.
            Assert.Equal(3655, Curve(f, "Price SO").Points(0).Y)
            Assert.Equal(3720, Curve(f, "SHELL-Shell Avenida").Points(9).Y)
            Assert.Equal(3690, Curve(f, "TEXACO-Texaco Plaza").Points(9).Y)
            ' 3140 = 3600 - 500 + 40, Regular's volume on day 1. The goal point is the sum of
            ' Regular's and Super's seeded goals.
            Assert.Equal(3140, Curve(f, "Actual Regular").Points(0).Y)
            Assert.Equal(2500 + 2000, Curve(f, "Volume Goal").Points(0).Y)
            ' Info grids: the last day's price and volume of Regular, competitors of that day.
            Assert.Equal(3700, CInt(f.dgvMyInfoPrice.Rows(0).Cells("Price").Value))
            Assert.Equal(3500, CInt(f.dgvMyInfoVolume.Rows(0).Cells("Volume").Value))
            Assert.True(f.dgvCompetitors.RowCount > 0)
            Assert.Equal("Estacion Centro", Field(f, "EDS_NOMBRE"))
        End Using
    End Sub

    <Fact>
    Public Sub GraphASubmarketAndAMarket()
        Seed()
        Using d As New Dialogs, f = Open(d, "CENTRO")
            f.cboProducts.SelectedIndex = 0
            f.fromDTP.Value = #3/1/2024#
            ' With the cost box ticked a Cost curve appears. Its 3150 is Regular's
            ' Cost_Before_Taxes, not its Total_Cost of 3350.
            f.chbCost.Checked = True
            Click(f.Refresh_Graph)
            Assert.Empty(d.Shown)
            Assert.Equal(3140, Curve(f, "Actual Regular").Points(0).Y)
            ' 3150 + 2650 is the sum of Regular's and Super's seeded rolling averages.
            Assert.Equal(3150 + 2650, Curve(f, "Volume 7DRA").Points(0).Y)
            Assert.Equal(3655, Curve(f, "DEMO").Points(0).Y)
            Assert.Equal(3720, Curve(f, "SHELL").Points(9).Y)
            Assert.Equal(3150, Curve(f, "Cost").Points(0).Y)
            ' The market through the tree's menu: same stations, so the same numbers.
            f.TreeView1.SelectedNode = Find(f.TreeView1.Nodes, "DEMO")
            ' The market holds the same three stations, so the market graph must repeat the
            ' submarket's figures.
            f.tsmSubmercadoGraficar.PerformClick()
            Assert.Empty(d.Shown)
            Assert.Contains("DEMO", f.zg1.GraphPane.Title.Text)
            Assert.Equal(3140, Curve(f, "Actual Regular").Points(0).Y)
            Assert.Equal(3690, Curve(f, "TEXACO").Points(9).Y)
        End Using
    End Sub
    ''' <summary>Opens the station, graphs it (Populate) and leaves the window open for the job.</summary>
    Private Function OpenStation(ByVal d As Dialogs) As frmMain1
        ' Every job test starts from this graphed state, so the info grids already hold the last
        ' day's figures.
        Dim f = Open(d, "Estacion Centro")
        f.cboProducts.SelectedIndex = 0
        f.fromDTP.Value = #3/1/2024#
        Click(f.Refresh_Graph)
        Return f
    End Function

    Private Function Recommended(ByVal product As Integer) As Object
        ' The product number is appended to the SQL as text; only day 10 of station 100 is read.
        Return Db.Scalar("SELECT Recommended_Price FROM demo.PRICE WHERE KC_ID=100 AND Date='2024-03-10' AND Product_ID=" & product)
    End Function

    <Fact>
    Public Sub OptimiseOverrideAndApprove()
        Seed()
        Using d As New Dialogs, f = OpenStation(d)
            f.tbOpt.PerformClick()
            Assert.Empty(d.Shown)
            ' Ranges: Average of 3720, 3690 -> 3655..3755; LOWEST of 3870, 3840 -> 3790..3890;
            ' HIGHEST of 4020, 3990 -> 3970..4070. Raising the price keeps the volume above the goals
            ' here, so the best margin is each range's top.
            Assert.Equal(3755, CInt(Recommended(1)))
            Assert.Equal(3890, CInt(Recommended(2)))
            Assert.Equal(4070, CInt(Recommended(3)))
            Dim price = f.dgvMyInfoPrice
            Assert.Equal(3755, CInt(price.Rows(0).Cells("PriceRecom").Value))
            Assert.Equal("OPT", price.Rows(0).Cells("Metodo").Value)
            ' The tab stays still: painting its grids shows no scroll bar (Mono flipped them on every paint).
            f.tsbMAIN.SelectedTab = f.Tab1
            ' Each grid is painted twice and must end with no visible scroll bar after either
            ' paint.
            For Each g In {f.dgvMyInfoProducts, price, f.dgvMyInfoVolume, f.dgvMyInfoMarge, f.dgvMyInfoRevenue, f.dgvCompetitors}
                g.Refresh()
                g.Refresh()
                Assert.DoesNotContain(g.Controls.OfType(Of ScrollBar), Function(b) b.Visible)
            Next
            ' Each info grid is as wide as its columns' values need (Email is left out by design).
            For Each g In {f.dgvMyInfoProducts, price, f.dgvMyInfoVolume, f.dgvMyInfoMarge, f.dgvMyInfoRevenue}
                ' The width shown is kept before AutoResizeColumns. It must equal the fitted
                ' widths of the visible columns other than Email, plus 1.
                Dim shown = g.Width
                g.AutoResizeColumns()
                Assert.Equal(g.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible AndAlso c.Name <> "Email").Sum(Function(c) c.Width) + 1, shown)
            Next
            ' The user types 3690 as Regular's price and recalculates.
            price.CurrentCell = price.Rows(0).Cells("PriceRecom")
            price.BeginEdit(True)
            price.EditingControl.Text = "3690"
            price.EndEdit()
            Assert.Equal(3690, CInt(price.Rows(0).Cells("PriceRecom").Value))
            Assert.Equal("Ovr.", price.Rows(0).Cells("Metodo").Value)
            ' Two Tabs (to Δ, then Method) slide the grid under Mono: Actual goes out of sight.
            Dim firstShown = Function() price.Columns(price.HitTest(2, 2).ColumnIndex).Name
            For k = 1 To 2
                ' ProcessTabKey is not public; two calls move the current cell two columns to the
                ' right.
                price.GetType().GetMethod("ProcessTabKey", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(price, {Keys.Tab})
            Next
            Assert.Equal("PriceRecom", firstShown())
            Assert.True(f.tbReCalc.Enabled)
            f.tbReCalc.PerformClick()
            Assert.Equal("Price", firstShown())
            ' dp = (3690 - 3700) / 3700, about -0.0027, against day 10's price of 3700. The
            ' expected volume uses own E_EC1 -3.5 and the form's private Equi1 and Target1.
            Dim dp As Single = (3690 - 3700) / 3700
            Dim eq As Single = Field(f, "Equi1"), target As Single = Field(f, "Target1")
            Dim vol As Single = dp * -3.5 * eq * Math.Exp(Math.Abs(-3.5 * dp) / 2.5) + target
            Assert.Equal(vol, CSng(f.dgvMyInfoVolume.Rows(0).Cells("VolumeRecom").Value), 1)
            ' 3350 is Regular's Total_Cost, so the margin is based on (3690 - 3350) / 1000 = 0.34
            ' times the volume above.
            Assert.Equal(CSng((3690 - 3350) / 1000 * 3.7854118 * vol), CSng(f.dgvMyInfoMarge.Rows(0).Cells("MargeRecom").Value), 0)
            ' Approve: PRICE.Approved_Price of the day takes the recommended prices.
            f.ToolStripButton6.PerformClick()
            Assert.Equal({"Save it"}, d.Shown)
            Assert.Equal(3690, CInt(Db.Scalar("SELECT Approved_Price FROM demo.PRICE WHERE KC_ID=100 AND Date='2024-03-10' AND Product_ID=1")))
            Assert.Equal(4070, CInt(Db.Scalar("SELECT Approved_Price FROM demo.PRICE WHERE KC_ID=100 AND Date='2024-03-10' AND Product_ID=3")))
        End Using
    End Sub

    <Fact>
    Public Sub OptimiseWithGapsInTheData()
        Seed()
        ' Regular is not sold; Super's price did not move today and Shell has no Super price today;
        ' Diesel has no history before today.
        Db.Exec("UPDATE demo.MODEL SET KC_P1=0 WHERE KC_ID=100")
        Db.Exec("DELETE FROM demo.VOLUME WHERE Product_ID=1")
        Db.Exec("DELETE FROM demo.VOLUME_OBJ WHERE Product_ID=1")
        ' 3845 is the seeded day-9 Super price (3500 + 300 + 45), so the price does not change on
        ' day 10.
        Db.Exec("UPDATE demo.PRICE SET PRICE=3845 WHERE KC_ID=100 AND Product_ID=2 AND Date='2024-03-10'")
        ' The first deletion removes competitor 101's Super price on day 10. The second leaves the
        ' own station only day 10's Diesel price.
        Db.Exec("DELETE FROM demo.PRICE WHERE (KC_ID=101 AND Product_ID=2 AND Date='2024-03-10') OR (KC_ID=100 AND Product_ID=3 AND Date<'2024-03-10')")
        Using d As New Dialogs, f = OpenStation(d)
            f.tbOpt.PerformClick()
            Assert.Empty(d.Shown)
            ' LOWEST now rests on competitor 102's 3840 alone, giving 3790..3890, and the top 3890
            ' is still chosen.
            Assert.Equal(3890, CInt(Recommended(2)))
            Assert.Equal(4070, CInt(Recommended(3)))
            ' No Diesel price at all: the run stops with the message.
            Db.Exec("DELETE FROM demo.PRICE WHERE KC_ID=100 AND Product_ID=3")
            f.tbOpt.PerformClick()
            Assert.Contains(d.Shown, Function(m) m.StartsWith("Subject Outlet is missing today's price"))
        End Using
    End Sub

    <Fact>
    Public Sub GradeOneRuleReadsTheRuleProductsPrice()
        Seed()
        ' Regular follows the station's own Super, 3850 on 03-10.
        Db.Exec("UPDATE demo.RULES SET Benchmark='Grade1', RULE_PROD=2 WHERE EDS_ID=100 AND Product_ID=1")
        Using d As New Dialogs, f = OpenStation(d)
            Dim rule = f.dgvOptimizeRules.Rows.Cast(Of DataGridViewRow).Single(Function(r) CStr(r.Cells("Prod_Name").Value) = "Regular")
            Assert.EndsWith("-> 3850", CStr(rule.Cells("Precio").Value))
            Assert.Equal(3800, CInt(rule.Cells("PrecioRange1").Value))
        End Using
    End Sub

    <Fact>
    Public Sub OptTablesOptimize()
        Seed()
        Using d As New Dialogs, f = OpenStation(d)
            ' The optimisation tables path must fill dgvOpt1 and write the same 3755 for Regular
            ' as tbOpt.
            f.tbOptimize.PerformClick()
            Assert.True(f.dgvOpt1.RowCount > 0)
            Assert.Equal(3755, CInt(Recommended(1)))
        End Using
    End Sub
    ''' <summary>Answers an InputBox with the text given.</summary>
    Private Sub Answer(ByVal d As Dialogs, ByVal text As String)
        d.OnForm = Sub(frm)
                       Dim box = AllControls(frm).OfType(Of TextBox).First
                       box.Text = text
                       frm.DialogResult = DialogResult.OK
                   End Sub
    End Sub

    Private Function AllControls(ByVal c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(AllControls(x)))
    End Function

    Private Sub Edit(ByVal g As DataGridView, ByVal row As Integer, ByVal column As String, ByVal value As Object)
        g.Rows(row).Cells(column).Value = value
        Raise(g, "OnCellEndEdit", New DataGridViewCellEventArgs(g.Columns(column).Index, row))
    End Sub

    <Fact>
    Public Sub ModelEditAddDeleteAndElasticities()
        Seed()
        ' This row gives outlet 103 an impact of 0.2 relative to station 100 for product 1; adding
        ' 103 later must copy it into Impact_SO.
        Db.Exec("INSERT INTO demo.PRICE_TACTICS (SO_ID, CO_ID, REF_PROD, VOL_CHANGE) VALUES (100, 103, 1, 0.2)")
        Using d As New Dialogs, f = OpenStation(d)
            Assert.Equal(3, f.dgvModel.RowCount)
            ' The 1/0 flags show as ticks; a click on Texaco's Regular unticks it and Save stores 0.
            Assert.Equal(New Object() {True, True, True}, {"Active", "KC_P1", "KC_P3"}.Select(Function(c) f.dgvModel.Rows(0).Cells(c).FormattedValue))
            f.ToolStripButton1.PerformClick()
            ' Rows are found by KC_ID so the test does not depend on the grid's row order.
            Dim texaco = Enumerable.Range(0, 3).First(Function(r) f.dgvModel.Rows(r).Cells("KC_ID").Value = 102)
            f.dgvModel.CurrentCell = f.dgvModel.Rows(texaco).Cells("KC_P1")
            ' The content click is raised on the grid and then committed with EndEdit, so the
            ' unticked value reaches the cell before Save.
            Raise(f.dgvModel, "OnCellContentClick", New DataGridViewCellEventArgs(f.dgvModel.CurrentCell.ColumnIndex, texaco))
            f.dgvModel.EndEdit()
            Assert.Equal(False, f.dgvModel.CurrentCell.FormattedValue)
            Assert.False(f.dgvModel.Columns("E_EC1").ReadOnly)
            Assert.True(f.tbSave.Enabled)
            ' Shell (row 1) gets elasticity 4 and a range 30 wide on Regular's rule.
            Dim row = Enumerable.Range(0, 3).First(Function(r) f.dgvModel.Rows(r).Cells("KC_ID").Value = 101)
            ' Edit raises OnCellEndEdit after setting the value, because a direct Value assignment
            ' alone does not run the form's end-edit handler. That handler must tag the row
            ' "Change".
            Edit(f.dgvModel, row, "E_EC1", 4)
            Assert.Equal("Change", f.dgvModel.Rows(row).Tag)
            Edit(f.dgvModelBenchmark, 0, "Rango2", 30)
            f.tbSave.PerformClick()
            Assert.Equal(4.0, CDbl(Db.Scalar("SELECT E_EC1 FROM demo.MODEL WHERE EDS_ID=100 AND KC_ID=101")))
            Assert.Equal(30.0, CDbl(Db.Scalar("SELECT Range2 FROM demo.RULES WHERE EDS_ID=100 AND Product_ID=1")))
            ' Save stores 0 in KC_P1 for station 102 but leaves its Active flag at 1.
            Assert.Equal({0, 1}, {CInt(Db.Scalar("SELECT KC_P1 FROM demo.MODEL WHERE KC_ID=102")), CInt(Db.Scalar("SELECT Active FROM demo.MODEL WHERE KC_ID=102"))})
            ' Add outlet 103 (Puma) as competitor: impact from PRICE_TACTICS.
            Answer(d, "103")
            Click(f.butAddModel)
            Assert.Equal(0.2, CDbl(Db.Scalar("SELECT Impact_SO FROM demo.MODEL WHERE EDS_ID=100 AND KC_ID=103")))
            Assert.Equal("PUMA", Db.Scalar("SELECT Brand FROM demo.MODEL WHERE EDS_ID=100 AND KC_ID=103"))
            Assert.Equal(4, f.dgvModel.RowCount)
            ' 102 is a rule's benchmark: it stays; 103 goes.
            Db.Exec("UPDATE demo.RULES SET Benchmark='102' WHERE EDS_ID=100 AND Product_ID=3")
            Answer(d, "102")
            Click(f.Button7)
            Assert.Equal(1L, CLng(Db.Scalar("SELECT COUNT(*) FROM demo.MODEL WHERE EDS_ID=100 AND KC_ID=102")))
            Answer(d, "103")
            Click(f.Button7)
            Assert.Equal(0L, CLng(Db.Scalar("SELECT COUNT(*) FROM demo.MODEL WHERE EDS_ID=100 AND KC_ID=103")))
            Assert.Contains("this eds is use as benchmark in the Rules, please remove it first", d.Shown)
            ' Elasticities from Impact_SO: 101 and 102 weigh 1 each of 2, own E_EC1 -3.5.
            Click(f.butCalcElasticity)
            Assert.Equal(1.75, CDbl(Db.Scalar("SELECT E_EC1 FROM demo.MODEL WHERE EDS_ID=100 AND KC_ID=101")), 4)
            Assert.Equal(-2 * Math.Round(4.5 / 6.5 * 1.75, 4), CDbl(Db.Scalar("SELECT E_EC2 FROM demo.MODEL WHERE EDS_ID=100 AND KC_ID=100")), 4)
            ' After Button4 the grid shows three rows again, because outlet 103 was deleted above.
            Click(f.Button4)
            Assert.Equal(3, f.dgvModel.RowCount)
        End Using
    End Sub

    <Fact>
    Public Sub DataShowEditAndSave()
        Seed()
        Using d As New Dialogs, f = OpenStation(d)
            ' The data grid lists the newest day first. Row 0 is day 10, with Regular volume 3500
            ' and Total_Cost 3350.
            f.rbVolumen.Checked = True
            Click(f.butDataGenerate)
            ' Newest first: 2024-03-10, Regular volume 3500, cost 3350.
            Assert.Equal(10, f.dgvData.RowCount)
            Assert.Equal(3500, CInt(f.dgvData.Rows(0).Cells("Volumen").Value))
            Assert.Equal(3350, CInt(f.dgvData.Rows(0).Cells("Costo").Value))
            Click(f.butDataEdit)
            Edit(f.dgvData, 0, "Volumen", 3555)
            Edit(f.dgvData, 0, "Costo", 3333)
            ' Save writes the edited volume to VOLUME and the edited cost to COST.Total_Cost.
            Click(f.butDataSave)
            Assert.Equal(3555, CInt(Db.Scalar("SELECT Volume FROM demo.VOLUME WHERE EDS_ID=100 AND Product_ID=1 AND Date='2024-03-10'")))
            Assert.Equal(3333, CInt(Db.Scalar("SELECT Total_Cost FROM demo.COST WHERE EDS_ID=100 AND Product_ID=1 AND Date='2024-03-10'")))
            ' Prices: one column per station of the model.
            f.rbPrices.Checked = True
            Click(f.butDataGenerate)
            ' In the price view each model station has its own column, found by header text. The
            ' day-10 row is found by date instead of by position.
            Dim shell = f.dgvData.Columns.Cast(Of DataGridViewColumn).First(Function(c) c.HeaderText.Contains("Shell"))
            Dim r = Enumerable.Range(0, f.dgvData.RowCount).First(Function(x) CDate(f.dgvData.Rows(x).Cells("Fecha").Value) = #3/10/2024#)
            Assert.Equal(3720, CInt(f.dgvData.Rows(r).Cells(shell.Index).Value))
            Click(f.butDataEdit)
            Edit(f.dgvData, r, shell.Name, 3730)
            Click(f.butDataSave)
            Assert.Equal(3730, CInt(Db.Scalar("SELECT PRICE FROM demo.PRICE WHERE KC_ID=101 AND Product_ID=1 AND Date='2024-03-10'")))
        End Using
    End Sub

    <Fact>
    Public Sub VolumeGoals()
        Seed()
        Using d As New Dialogs, f = OpenStation(d)
            ' The average pairs Regular and Super over the ten days. Regular gives 3100 + 40 × 5.5
            ' = 3320 and Super 2600 + 220 = 2820.
            Click(f.UpdateVolGoal)
            ' Average daily volume of Regular and Super (paired) over 03-01 .. 03-10: 3320 + 2820.
            Assert.Equal(3320.0 + 2820.0, CDbl(f.txtAvg_Volume.Text), 0)
            Click(f.AdjVolGoal)
            Assert.Empty(d.Shown)
            Assert.NotEmpty(f.zcgVolumenObjetivo.GraphPane.CurveList)
            ' The typed 3000 goes first to MODEL_VOLUME_OBJ. The second button then writes it to
            ' day 10's VOLUME_OBJ row.
            f.txtAvg_Volume.Text = "3000"
            Click(f.butUpdateModelVolOBJ)
            Assert.Equal(3000.0, CDbl(Db.Scalar("SELECT VolumeGoal FROM demo.MODEL_VOLUME_OBJ WHERE EDS_ID=100 AND Product_ID=1")))
            Click(f.butUpdateVolOBJ)
            Assert.Equal(3000.0, CDbl(Db.Scalar("SELECT VolumeGoal FROM demo.VOLUME_OBJ WHERE EDS_ID=100 AND Product_ID=1 AND Date='2024-03-10'")))
        End Using
    End Sub

    <Fact>
    Public Sub AlarmsOfASubmarket()
        Seed()
        ' Competitor 101's Regular moves from 3715 on day 9 to 3820 on day 10, a jump of 105
        ' instead of the usual 5.
        Db.Exec("UPDATE demo.PRICE SET PRICE=PRICE+100 WHERE KC_ID=101 AND Date='2024-03-10' AND Product_ID=1")
        Using d As New Dialogs, f = Open(d, "CENTRO")
            f.cboProducts.SelectedIndex = 0
            Click(f.butBrands)
            Assert.True(f.CheckedListBox1.Visible)
            f.CheckedListBox1.SetItemChecked(f.CheckedListBox1.Items.IndexOf("SHELL"), True)
            Click(f.butAlarm)
            Assert.Empty(d.Shown)
            Assert.True(f.dgvPricesChanged.RowCount > 0)
            ' The clipboard is set to "-" first, so finding the station name proves that the copy
            ' button wrote it.
            Clipboard.SetText("-")
            Click(f.butCopyClipboard)
            Assert.Contains("Estacion Centro", Clipboard.GetText())
            Click(f.tbAlarm2)
            Assert.Empty(d.Shown)
        End Using
    End Sub

    <Fact>
    Public Sub Reports()
        Seed()
        ' One budget row is enough for the report of the third month entry to have data to
        ' compare.
        Db.Exec("INSERT INTO demo.BUDGET (EDS_ID, Product_ID, Date, MargenPPTO, VolumenPPTO) VALUES (100, 1, '2024-03-01', 1000, 90000)")
        Using d As New Dialogs, f = OpenStation(d)
            f.cboReportMonth.SelectedIndex = 2
            f.cboReportYear.Text = "2024"
            f.cboMonthlyMarginMonth.SelectedIndex = 2
            f.cboMonthlyMarginYear.Text = "2024"
            Click(f.Button1)
            Assert.Empty(d.Shown)
            Assert.True(f.dgvReport.RowCount > 0)
            ' Every product earns 305 a unit on the 1st, so the volume-weighted margin is 305.
            f.rbTotalMargin.Checked = True
            Click(f.Button1)
            Assert.Equal(305.0, CDbl(f.dgvReport.Rows(0).Cells("WAM").Value), 1)
            Click(f.butMontlyMargin)
            Assert.Empty(d.Shown)
            Assert.True(f.dgvMonthlyMargin.RowCount > 0)
            Click(f.butZeroAxes)
            Assert.Empty(d.Shown)
            Assert.True(f.dgvVsSO.RowCount > 0)
        End Using
    End Sub

    <Fact>
    Public Sub TabsFollowTheTreeLevel()
        Seed()
        Using d As New Dialogs, f = Open(d, "DEMO")
            Dim tabs = f.tsbMAIN.TabPages.Count
            ' A right click on the market hides the station tabs (model, data, goals, opt. tables).
            Raise(f.TreeView1, "OnNodeMouseClick", New TreeNodeMouseClickEventArgs(f.TreeView1.SelectedNode, MouseButtons.Right, 1, 0, 0))
            Assert.Empty(d.Shown)
            Assert.Equal(tabs - 4, f.tsbMAIN.TabPages.Count)
            Assert.False(f.tsbMAIN.TabPages.Contains(f.Tab5))
            ' A station brings them back.
            f.TreeView1.SelectedNode = Find(f.TreeView1.Nodes, "Estacion Centro")
            f.cboProducts.SelectedIndex = 0
            Click(f.Refresh_Graph)
            Assert.Empty(d.Shown)
            Assert.Equal(tabs, f.tsbMAIN.TabPages.Count)
            Assert.True(f.tsbMAIN.TabPages.Contains(f.Tab5))
        End Using
    End Sub
    <Fact>
    Public Sub BenchmarksGiveTheDriverPrice()
        Seed()
        ' A product-4 price for each competitor on day 10 gives LWSTG1F its lowest value, 3380.
        Db.Exec("INSERT INTO demo.PRICE (KC_ID, Product_ID, Date, PRICE) VALUES (101, 4, '2024-03-10', 3400), (102, 4, '2024-03-10', 3380)")
        ' Each expected value traces to day-10 seed data. Average is (3720 + 3690) \ 2 = 3705 for
        ' Regular, and Grade1 is the own Super, 3850. COST is Regular's Total_Cost, 3350, and
        ' "101" is that station's Super, 3500 + 300 + 20 + 50 = 3870.
        Dim expected As New Dictionary(Of String, Integer) From {
            {"Average", (3720 + 3690) \ 2}, {"LOWEST", 3690}, {"HIGHEST", 3720}, {"Grade1", 3850},
            {"LWSTG1F", 3380}, {"COST", 3350}, {"101", 3870}}
        For Each kv In expected
            Dim driver As String = "", price As String = ""
            Assert.True(PricingFunctions.subBenchmark(driver, price, 2, kv.Key, 1, 100, #3/10/2024#), kv.Key)
            Assert.Equal(kv.Value, CInt(price))
        Next
        ' No competitor price that day: no driver.
        Assert.False(PricingFunctions.subBenchmark("", "", 1, "HIGHEST", 1, 100, #3/11/2024#))
    End Sub

    <Fact>
    Public Sub PriceSaveWarnsOnMovesAboveThreePercent()
        Seed()
        Dim ctl As New ctlMain
        ' Shell's Regular was 3715 on 03-09.
        Assert.Equal("", ctl.SavePrice("Shell", 1, #3/10/2024#, 101, "3800"))
        Assert.Contains("mayor al 3%", ctl.SavePrice("Shell", 1, #3/10/2024#, 101, "3830"))
        Assert.Contains("menor al 3%", ctl.SavePrice("Shell", 1, #3/10/2024#, 101, "3600"))
        Assert.Equal(3600, CInt(Db.Scalar("SELECT PRICE FROM demo.PRICE WHERE KC_ID=101 AND Product_ID=1 AND Date='2024-03-10'")))
    End Sub

    <Fact>
    Public Sub EmptiedVolumeIsDeleted()
        Seed()
        Dim ctl As New ctlMain
        ctl.SetEDS_ID(100)
        Using d As New Dialogs
            ' Saving an empty volume for a day that has a row deletes that row and shows no
            ' message. Station 100's 30 price rows (ten days × three products) stay.
            ctl.SaveVolume(1, #3/10/2024#, "")
            Assert.Empty(d.Shown)
        End Using
        Assert.Equal(0L, CLng(Db.Scalar("SELECT COUNT(*) FROM demo.VOLUME WHERE EDS_ID=100 AND Product_ID=1 AND Date='2024-03-10'")))
        Assert.Equal(30L, CLng(Db.Scalar("SELECT COUNT(*) FROM demo.PRICE WHERE KC_ID=100")))
        ' An empty volume for a day with no row is written as NULL.
        ctl.SaveVolume(1, #3/11/2024#, "")
        Assert.True(IsDBNull(Db.Scalar("SELECT Volume FROM demo.VOLUME WHERE EDS_ID=100 AND Product_ID=1 AND Date='2024-03-11'")))
        ctl.SaveVolume(1, #3/11/2024#, "3000")
        Assert.Equal(3000, CInt(Db.Scalar("SELECT Volume FROM demo.VOLUME WHERE EDS_ID=100 AND Product_ID=1 AND Date='2024-03-11'")))
    End Sub
End Class
