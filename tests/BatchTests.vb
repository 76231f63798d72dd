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
        Db.UseClient()
        Db.Clear("MODEL", "PRICE", "VOLUME", "COST", "RULES", "PRODUCT", "VOLUME_OBJ", "APPROVED", "OUTL")
        Db.Exec("INSERT INTO demo.PRODUCT (Prod_ID, PROD_NAME, Split, Display_Order) VALUES (1,'Regular',1,1),(2,'Super',2,2),(3,'Diesel',3,3)")
        Db.Exec("INSERT INTO demo.MODEL (Country,Region,Market,Submarket,EDS_ID,KC_ID,Brand,Name,SORT_ORDER,Active,KC_P1,KC_P2,KC_P3,E_EC1,E_EC2,E_EC3,Lower_Bound,Upper_Bound,Impact_SO,Email) VALUES " &
                "('PANAMA','NORTE','DEMO','CENTRO',100,100,'DEMO','Estacion Centro',0,1,1,1,1,-3.5,-3.5,-3,0.9,1.1,1,'centro@example.com')," &
                "('PANAMA','NORTE','DEMO','CENTRO',100,101,'SHELL','Shell Avenida',1,1,1,1,1,0.5,0.5,0.5,0.9,1.1,1,NULL)," &
                "('PANAMA','NORTE','DEMO','CENTRO',100,102,'TEXACO','Texaco Plaza',2,1,1,1,1,0.4,0.4,0.4,0.9,1.1,1,NULL)," &
                "('PANAMA','NORTE','DEMO','SUR',200,200,'DEMO','Estacion Sur',0,1,1,1,1,-3.5,-3.5,-3,0.9,1.1,1,'sur@example.com')," &
                "('PANAMA','NORTE','DEMO','SUR',200,201,'ESSO','Esso Puerto',1,1,1,1,1,0.5,0.5,0.5,0.9,1.1,1,NULL)")
        Db.Exec("INSERT INTO demo.OUTL (OUTL_ID, OUTL_NAME, P1_BR_NAME, TYPE_OF_OPERATION, LATY_NUM, LONX_NUM) VALUES " &
                "(100,'Estacion Centro','DEMO',5,8.98,-79.52),(101,'Shell Avenida','SHELL',5,8.99,-79.51),(102,'Texaco Plaza','TEXACO',5,8.97,-79.53)," &
                "(200,'Estacion Sur','DEMO',5,8.90,-79.60),(201,'Esso Puerto','ESSO',5,8.91,-79.61)")
        Db.Exec("INSERT INTO demo.RULES (EDS_ID,Product_ID,Benchmark,RULE_PROD,Range1,Range2,ChangeMin,ChangeMax) VALUES " &
                "(100,1,'Average',1,-50,50,10,100),(100,2,'LOWEST',2,-50,50,10,100),(100,3,'Average',3,-50,50,10,100)," &
                "(200,1,'Average',1,-50,50,10,100),(200,2,'Average',2,-50,50,10,100),(200,3,'LOWEST',3,-50,50,10,100)")
        Db.Exec("INSERT INTO demo.PRICE (KC_ID, Product_ID, Date, PRICE) WITH RECURSIVE d(n) AS (SELECT 1 UNION ALL SELECT n+1 FROM d WHERE n<30) " &
                "SELECT k.kc, p.pid, CURDATE() - INTERVAL n DAY, 3500 + p.pid*150 + k.off + (n MOD 7)*5 FROM d, " &
                "(SELECT 100 kc, 0 off UNION SELECT 101, 20 UNION SELECT 102, -10 UNION SELECT 200, 5 UNION SELECT 201, 15) k, (SELECT 1 pid UNION SELECT 2 UNION SELECT 3) p")
        Db.Exec("INSERT INTO demo.VOLUME (EDS_ID, Product_ID, Date, Volume, Target_Volume, Rolling_Avg_Volume) WITH RECURSIVE d(n) AS (SELECT 1 UNION ALL SELECT n+1 FROM d WHERE n<30) " &
                "SELECT e.eds, p.pid, CURDATE() - INTERVAL n DAY, 4000 + e.eds*2 - p.pid*500 + (n MOD 7)*40, 4100 + e.eds*2 - p.pid*500, 4050 + e.eds*2 - p.pid*500 " &
                "FROM d, (SELECT 100 eds UNION SELECT 200) e, (SELECT 1 pid UNION SELECT 2 UNION SELECT 3) p")
        Db.Exec("INSERT INTO demo.COST (EDS_ID, Product_ID, Date, Total_Cost, Cost_Before_Taxes) WITH RECURSIVE d(n) AS (SELECT 1 UNION ALL SELECT n+1 FROM d WHERE n<30) " &
                "SELECT e.eds, p.pid, CURDATE() - INTERVAL n DAY, 3000 + p.pid*100, 2900 + p.pid*100 FROM d, (SELECT 100 eds UNION SELECT 200) e, (SELECT 1 pid UNION SELECT 2 UNION SELECT 3) p")
        ApplicationEmpresaUser = "DORVANEX"
    End Sub

    ''' <summary>The main window, loaded, on the last price day.</summary>
    Private Function Main(ByVal d As Dialogs) As frmMain1
        Dim f As New frmMain1
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    Private Function Station(ByVal f As frmMain1, ByVal id As Integer) As TreeNode
        Return Nodes(f.TreeView1.Nodes).First(Function(n) n.Level = 4 AndAlso CStr(n.Tag) = CStr(id))
    End Function

    Private Function Nodes(ByVal c As TreeNodeCollection) As IEnumerable(Of TreeNode)
        Return c.Cast(Of TreeNode).SelectMany(Function(n) {n}.Concat(Nodes(n.Nodes)))
    End Function

    ''' <summary>The main window after a batch optimisation of both own stations.</summary>
    Private Function Optimised(ByVal d As Dialogs) As frmMain1
        Dim f = Main(d)
        Station(f, 100).Checked = True
        Station(f, 200).Checked = True
        f.tsbMAIN.SelectedTab = f.TabPage8
        f.ButOPTGeneral.PerformClick()
        Return f
    End Function

    Private Function Yesterday(ByVal sql As String) As Object
        Return Db.Scalar(sql.Replace("@day", "CURDATE() - INTERVAL 1 DAY"))
    End Function

    <Fact>
    Public Sub BatchOptimisationFillsBothGrids()
        Seed()
        Using d As New Dialogs, f = Optimised(d)
            Dim rows = f.dgvOptSub.Rows.Cast(Of DataGridViewRow).Where(Function(r) Convert.ToString(r.Cells("ProductID").Value) = "100/Estacion Centro").ToList
            Assert.Equal(3, rows.Count)
            Assert.Equal("OPT", rows(0).Cells("Metodo").Value)
            Assert.Equal(6, f.dgvOptSub.Rows.Cast(Of DataGridViewRow).Count(Function(r) Convert.ToString(r.Cells("Metodo").Value) <> ""))
            Assert.Equal({"FINISHED"}, d.Shown)
            Assert.Same(f.dgvOptSub.DataSource, f.GridGroupingControl2.DataSource)
        End Using
    End Sub

    <Fact>
    Public Sub ApprovedBatchIsSaved()
        Seed()
        Using d As New Dialogs, f = Optimised(d)
            f.Button6.PerformClick()
            f.butSaveBatchOpt.PerformClick()
            Assert.Equal(6L, Yesterday("SELECT COUNT(*) FROM demo.APPROVED WHERE APPROVED=1 AND Date=@day"))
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
            Dim e As New DataGridViewCellMouseEventArgs(0, row.Index, 5, 5, New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0))
            f.GetType().GetMethod("dgvOptSub_CellMouseUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {f.dgvOptSub, e})
            f.tsmiBatchDetalle.PerformClick()
            f.cmsBatchOPT.Close()
            Assert.Equal("Outlet Estacion Sur(200)", f.lblStationName.Text)
        End Using
    End Sub
    Private Function SaveButton(ByVal c As Control) As Button
        For Each x As Control In c.Controls

            If TypeOf x Is Button AndAlso x.Text.Replace("&", "") = "Save" Then Return x
            Dim b = SaveButton(x)
            If b IsNot Nothing Then Return b
        Next
        Return Nothing
    End Function

    <Fact>
    Public Sub ExportWritesTheDaysApprovedPrices()
        Seed()
        Dim dir = Path.Combine(Path.GetTempPath(), "export" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(dir)
        Dim old = Environment.CurrentDirectory
        Environment.CurrentDirectory = dir
        Try
            Using d As New Dialogs, f = Optimised(d)
                f.Button6.PerformClick()
                f.butSaveBatchOpt.PerformClick()
                d.OnForm = Sub(frm) SaveButton(frm).PerformClick()
                f.btn_Generate_Excel.PerformClick()
                Assert.Contains("Wish to open Excel file?", d.Shown)
            End Using
        Finally
            Environment.CurrentDirectory = old
        End Try
        Dim file = Directory.GetFiles(dir).Single()
        Dim doc As New XmlDocument
        doc.Load(file)
        Dim ns As New XmlNamespaceManager(doc.NameTable)
        ns.AddNamespace("s", "urn:schemas-microsoft-com:office:spreadsheet")
        Dim sheets = doc.SelectNodes("//s:Worksheet", ns)
        ' One sheet per table, before the new workbook's own empty sheet.
        Assert.Equal(3, sheets.Count)
        Assert.Equal(0, sheets(2).SelectNodes("s:Table/s:Row", ns).Count)
        ' The header row and the six approved prices of both stations.
        Dim rows = sheets(0).SelectNodes("s:Table/s:Row", ns)
        Assert.Equal(7, rows.Count)
        Assert.Equal("Approved_Price", rows(0).SelectNodes("s:Cell", ns)(10).InnerText)
        Dim approved = CDbl(Yesterday("SELECT Approved_Price FROM demo.PRICE WHERE KC_ID=100 AND Product_ID=1 AND Date=@day"))
        Assert.Equal(approved, Double.Parse(rows(1).SelectNodes("s:Cell", ns)(10).InnerText, Globalization.CultureInfo.InvariantCulture))
        Assert.Equal(7, sheets(1).SelectNodes("s:Table/s:Row", ns).Count)
    End Sub
End Class
