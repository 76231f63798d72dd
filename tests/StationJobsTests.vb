Imports System.Reflection

''' <summary>
''' The station jobs of the main window (graphs, optimisation, model, data, goals, alarms, reports,
''' tabs), run through frmMain1 on rows each test makes: own station 100 (submarket CENTRO) with
''' competitors 101 and 102, ten days of prices, volumes, costs and goals up to 2024-03-10.
''' </summary>
Public Class StationJobsTests

    Private Sub Seed()
        Db.Clear("MODEL", "PRICE", "VOLUME", "COST", "RULES", "PRODUCT", "VOLUME_OBJ", "MODEL_VOLUME_OBJ", "APPROVED", "BUDGET", "OUTL", "PRICE_TACTICS")
        Db.Exec("UPDATE demo.SETTINGS SET CLIENT_NAME='DEMO', CURRENCY='$', VOLUME_UNIT='L'")
        Db.Exec("INSERT INTO demo.PRODUCT (Prod_ID, PROD_NAME, Split, Display_Order) VALUES (1,'Regular',1,1),(2,'Super',2,2),(3,'Diesel',3,3)")
        Db.Exec("INSERT INTO demo.MODEL (Country,Region,Market,Submarket,EDS_ID,KC_ID,Brand,Name,SORT_ORDER,Active,KC_P1,KC_P2,KC_P3,E_EC1,E_EC2,E_EC3,Lower_Bound,Upper_Bound,Impact_SO,Email) VALUES " &
                "('PANAMA','NORTE','DEMO','CENTRO',100,100,'DEMO','Estacion Centro',0,1,1,1,1,-3.5,-3.5,-3,0.9,1.1,1,'centro@example.com')," &
                "('PANAMA','NORTE','DEMO','CENTRO',100,101,'SHELL','Shell Avenida',1,1,1,1,1,3.5,3.5,3,0.9,1.1,1,NULL)," &
                "('PANAMA','NORTE','DEMO','CENTRO',100,102,'TEXACO','Texaco Plaza',2,1,1,1,1,2.5,2.5,2,0.9,1.1,1,NULL)")
        Db.Exec("INSERT INTO demo.OUTL (OUTL_ID, OUTL_NAME, P1_BR_NAME, TYPE_OF_OPERATION) VALUES (100,'Estacion Centro','DEMO',5),(101,'Shell Avenida','SHELL',5),(102,'Texaco Plaza','TEXACO',5),(103,'Puma Norte','PUMA',5)")
        Db.Exec("INSERT INTO demo.RULES (EDS_ID,Product_ID,Benchmark,RULE_PROD,Range1,Range2,ChangeMin,ChangeMax) VALUES (100,1,'Average',1,-50,50,10,100),(100,2,'LOWEST',2,-50,50,10,100),(100,3,'HIGHEST',3,-50,50,10,100)")
        ' Day n = 1..10 is 2024-03-n: price 3500 + 150*product + offset(100: 0, 101: 20, 102: -10) + 5*n;
        ' volume 3600 - 500*product + 40*n, target 3700 - 500*product; cost 3200 + 150*product.
        Db.Exec("INSERT INTO demo.PRICE (KC_ID, Product_ID, Date, PRICE) WITH RECURSIVE d(n) AS (SELECT 1 UNION ALL SELECT n+1 FROM d WHERE n<10) " &
                "SELECT k.kc, p.pid, '2024-03-01' + INTERVAL n-1 DAY, 3500 + p.pid*150 + k.off + n*5 FROM d, (SELECT 100 kc, 0 off UNION SELECT 101, 20 UNION SELECT 102, -10) k, (SELECT 1 pid UNION SELECT 2 UNION SELECT 3) p")
        Db.Exec("INSERT INTO demo.VOLUME (EDS_ID, Product_ID, Date, Volume, Target_Volume, Rolling_Avg_Volume) WITH RECURSIVE d(n) AS (SELECT 1 UNION ALL SELECT n+1 FROM d WHERE n<10) " &
                "SELECT 100, p.pid, '2024-03-01' + INTERVAL n-1 DAY, 3600 - p.pid*500 + n*40, 3700 - p.pid*500, 3650 - p.pid*500 FROM d, (SELECT 1 pid UNION SELECT 2 UNION SELECT 3) p")
        Db.Exec("INSERT INTO demo.COST (EDS_ID, Product_ID, Date, Total_Cost, Cost_Before_Taxes) WITH RECURSIVE d(n) AS (SELECT 1 UNION ALL SELECT n+1 FROM d WHERE n<10) " &
                "SELECT 100, p.pid, '2024-03-01' + INTERVAL n-1 DAY, 3200 + p.pid*150, 3000 + p.pid*150 FROM d, (SELECT 1 pid UNION SELECT 2 UNION SELECT 3) p")
        Db.Exec("INSERT INTO demo.VOLUME_OBJ (EDS_ID, Product_ID, Date, VolumeGoal, VolumeGoalUpper, VolumeGoalLower) WITH RECURSIVE d(n) AS (SELECT 1 UNION ALL SELECT n+1 FROM d WHERE n<10) " &
                "SELECT 100, p.pid, '2024-03-01' + INTERVAL n-1 DAY, 3000 - p.pid*500, 3300 - p.pid*500, 2700 - p.pid*500 FROM d, (SELECT 1 pid UNION SELECT 2 UNION SELECT 3) p")
        Db.UseClient()
        ApplicationEmpresaUser = "DORVANEX"
    End Sub

    ''' <summary>Opens the main window as the program does and selects the node named.</summary>
    Private Function Open(ByVal d As Dialogs, ByVal node As String) As frmMain1
        Dim f As New frmMain1
        f.Show()
        Application.DoEvents()
        f.TreeView1.ExpandAll()
        f.TreeView1.SelectedNode = Find(f.TreeView1.Nodes, node)
        Return f
    End Function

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
        c.GetType().GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {e.GetType()}, Nothing).Invoke(c, {e})
    End Sub

    Private Function Field(ByVal f As frmMain1, ByVal name As String) As Object
        Return GetType(frmMain1).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
    End Function

    Private Function Curve(ByVal f As frmMain1, ByVal label As String) As ZedGraph.CurveItem
        Return f.zg1.GraphPane.CurveList.Single(Function(c) c.Label.Text = label)
    End Function

    <Fact>
    Public Sub GraphAStation()
        Seed()
        Using d As New Dialogs, f = Open(d, "Estacion Centro")
            f.cboProducts.SelectedIndex = 0
            f.fromDTP.Value = #3/1/2024#
            Click(f.Refresh_Graph)
            Assert.Empty(d.Shown)
            ' Own price, competitors' prices and Regular volume of 2024-03-01 .. 03-10.
            Assert.Equal(10, Curve(f, "Price SO").Points.Count)
            Assert.Equal(3655, Curve(f, "Price SO").Points(0).Y)
            Assert.Equal(3720, Curve(f, "SHELL-Shell Avenida").Points(9).Y)
            Assert.Equal(3690, Curve(f, "TEXACO-Texaco Plaza").Points(9).Y)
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
            f.chbCost.Checked = True
            Click(f.Refresh_Graph)
            Assert.Empty(d.Shown)
            Assert.Equal(3140, Curve(f, "Actual Regular").Points(0).Y)
            Assert.Equal(3150 + 2650, Curve(f, "Volume 7DRA").Points(0).Y)
            Assert.Equal(3655, Curve(f, "DEMO").Points(0).Y)
            Assert.Equal(3720, Curve(f, "SHELL").Points(9).Y)
            Assert.Equal(3150, Curve(f, "Cost").Points(0).Y)
            ' The market through the tree's menu: same stations, so the same numbers.
            f.TreeView1.SelectedNode = Find(f.TreeView1.Nodes, "DEMO")
            f.tsmSubmercadoGraficar.PerformClick()
            Assert.Empty(d.Shown)
            Assert.Contains("DEMO", f.zg1.GraphPane.Title.Text)
            Assert.Equal(3140, Curve(f, "Actual Regular").Points(0).Y)
            Assert.Equal(3690, Curve(f, "TEXACO").Points(9).Y)
        End Using
    End Sub
    ''' <summary>Opens the station, graphs it (Populate) and leaves the window open for the job.</summary>
    Private Function OpenStation(ByVal d As Dialogs) As frmMain1
        Dim f = Open(d, "Estacion Centro")
        f.cboProducts.SelectedIndex = 0
        f.fromDTP.Value = #3/1/2024#
        Click(f.Refresh_Graph)
        Return f
    End Function

    Private Function Recommended(ByVal product As Integer) As Object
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
            ' The user lowers Regular's price to 3690 and recalculates.
            price.Rows(0).Cells("PriceRecom").Value = 3690
            Raise(price, "OnCellEndEdit", New DataGridViewCellEventArgs(price.Columns("PriceRecom").Index, 0))
            Assert.Equal("Ovr.", price.Rows(0).Cells("Metodo").Value)
            Assert.True(f.tbReCalc.Enabled)
            f.tbReCalc.PerformClick()
            Dim dp As Single = (3690 - 3700) / 3700
            Dim eq As Single = Field(f, "Equi1"), target As Single = Field(f, "Target1")
            Dim vol As Single = dp * -3.5 * eq * Math.Exp(Math.Abs(-3.5 * dp) / 2.5) + target
            Assert.Equal(vol, CSng(f.dgvMyInfoVolume.Rows(0).Cells("VolumeRecom").Value), 1)
            Assert.Equal(CSng((3690 - 3350) / 1000 * 3.7854118 * vol), CSng(f.dgvMyInfoMarge.Rows(0).Cells("MargeRecom").Value), 0)
            ' Approve: PRICE.Approved_Price of the day takes the recommended prices.
            f.ToolStripButton6.PerformClick()
            Assert.Equal({"Save it"}, d.Shown)
            Assert.Equal(3690, CInt(Db.Scalar("SELECT Approved_Price FROM demo.PRICE WHERE KC_ID=100 AND Date='2024-03-10' AND Product_ID=1")))
            Assert.Equal(4070, CInt(Db.Scalar("SELECT Approved_Price FROM demo.PRICE WHERE KC_ID=100 AND Date='2024-03-10' AND Product_ID=3")))
        End Using
    End Sub
End Class
