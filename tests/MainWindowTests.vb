Imports System.Reflection

''' <summary>
''' The main window as the program opens it after a login: its tree of stations and its session jobs.
''' </summary>
Public Class MainWindowTests

    ''' <summary>
    ''' The working day: the latest PRICE date that AddRows writes, and the day the form is expected
    ''' to open on.
    ''' </summary>
    Private Shared ReadOnly Day As Date = New Date(2026, 11, 30)

    ' Stations 100 and 300 in CENTRO, 200 in SUR; 200 has no price on the last day (an alarm).
    Private Shared Sub AddRows()
        Db.Clear("MODEL", "PRICE", "PRODUCT", "COST", "VOLUME", "RULES")
        Db.Exec("DELETE FROM PRICING_DATA_ENTRY.SURVEY")
        Db.Exec("INSERT INTO demo.PRODUCT (Prod_ID, PROD_NAME, Split, Display_Order) VALUES (1,'Regular',1,1),(2,'Super',2,2)")
        ' The third row shares EDS 100 with Centro A under another brand and KC 101, yet the tree
        ' test expects only the two own-brand stations under CENTRO.
        Db.Exec("INSERT INTO demo.MODEL (Country,Region,Market,Submarket,EDS_ID,KC_ID,Brand,Name,Active,KC_P1,Comments) VALUES " &
                "('PA','NORTE','DEMO','CENTRO',100,100,'DEMO','Centro A',1,1,NULL),('PA','NORTE','DEMO','CENTRO',300,300,'DEMO','Centro B',1,1,NULL)," &
                "('PA','NORTE','DEMO','CENTRO',100,101,'SHELL','Shell',1,1,NULL),('PA','NORTE','DEMO','SUR',200,200,'DEMO','Sur',1,1,NULL)")
        ' Every KC gets a price on the day before, and all but 200 get one on Day too, so only
        ' station Sur lacks its last-day price and shows as an alarm.
        For Each kc In {100, 101, 200, 300}
            Db.Exec("INSERT INTO demo.PRICE (KC_ID, Product_ID, Date, PRICE) VALUES (@p0, 1, @p1, 3500)", kc, Day.AddDays(-1))
            If kc <> 200 Then Db.Exec("INSERT INTO demo.PRICE (KC_ID, Product_ID, Date, PRICE) VALUES (@p0, 1, @p1, 3510)", kc, Day)
        Next
    End Sub

    ''' <summary>
    ''' Seeds the rows, shows a new main window and pumps the message queue once so work queued by
    ''' Show runs before any assert; callers own and dispose the form.
    ''' </summary>
    Private Shared Function OpenMain() As frmMain1
        AddRows()
        Db.UseClient()
        Dim f As New frmMain1
        Using New Dialogs
            f.Show()
            Application.DoEvents()
        End Using
        Return f
    End Function

    Private Shared Function Station(f As frmMain1, name As String) As TreeNode
        ' The search is depth first and the comparison is case-sensitive, so "Sur" finds the
        ' station and not the "SUR" level; First throws when no node matches.
        Return AllNodes(f.TreeView1.Nodes).First(Function(n) n.Text = name)
    End Function

    ''' <summary>
    ''' Yields each node before its children, walking the whole tree recursively.
    ''' </summary>
    Private Shared Iterator Function AllNodes(nodes As TreeNodeCollection) As IEnumerable(Of TreeNode)
        For Each n As TreeNode In nodes
            Yield n
            For Each c In AllNodes(n.Nodes)
                Yield c
            Next
        Next
    End Function

    ''' <summary>
    ''' NodeMouseClick can't be raised from outside the control, so the form's private handler is
    ''' invoked through reflection; the node is then selected so the navigation buttons start from
    ''' it.
    ''' </summary>
    Private Shared Sub Click(f As frmMain1, node As TreeNode)
        f.GetType().GetMethod("TreeView1_NodeMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).
            Invoke(f, {f.TreeView1, New TreeNodeMouseClickEventArgs(node, MouseButtons.Left, 1, 0, 0)})
        f.TreeView1.SelectedNode = node
    End Sub

    Private Shared Function Field(f As frmMain1, name As String) As Object
        ' Reads a private instance field; a wrong name makes GetField return Nothing and GetValue
        ' fail.
        Return GetType(frmMain1).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
    End Function

    <Fact>
    Public Sub TreeHoldsTheStationsByLevelWithAlarmsInCoral()
        Using f = OpenMain()
            Dim root = f.TreeView1.Nodes(0)
            Assert.Equal("NORTE", root.Nodes(0).Text)
            ' The levels run root, region, market, submarket, so the submarkets hang under the
            ' region's first child.
            Assert.Equal({"CENTRO", "SUR"}, root.Nodes(0).Nodes(0).Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
            Assert.Equal({"Centro A", "Centro B"}, Station(f, "CENTRO").Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
            ' A station's Tag holds its KC_ID as text.
            Assert.Equal("200", Station(f, "Sur").Tag)
            Assert.Equal(Color.Coral, Station(f, "Sur").BackColor)
            Assert.NotEqual(Color.Coral, Station(f, "Centro A").BackColor)
            ' Product names come back upper-cased.
            Assert.Equal({"REGULAR", "SUPER"}, {Field(f, "prod1name"), Field(f, "prod2name")})
        End Using
    End Sub

    <Fact>
    Public Sub ClickOnAStationSetsItAndChecksItsDay()
        Using f = OpenMain(), d As New Dialogs
            Click(f, Station(f, "Centro A"))
            ' Centro A is KC 100, and COST and RULES get no rows in AddRows, so both warnings show
            ' while the second error label stays empty.
            Assert.Equal("Outlet Centro A(100)", f.lblStationName.Text)
            Assert.Equal("1", f.cboProducts.SelectedValue)
            Assert.Equal(2, f.cboProducts.Items.Count)
            Assert.Equal(" Today's cost is missing", f.tsErrors5.Text)
            Assert.Equal(" No price rule have been indicated ", f.tslErrores1.Text)
            Assert.Equal("", f.tslErrores2.Text)
        End Using
    End Sub

    <Fact>
    Public Sub NavigationButtonsMoveAmongSiblings()
        Using f = OpenMain(), d As New Dialogs
            Click(f, Station(f, "Centro A"))
            ' Centro A and Centro B are the only siblings under CENTRO, so next and last both land
            ' on B, and previous and first both land on A.
            f.tsbNextNode.PerformClick()
            Assert.Equal("Centro B", f.TreeView1.SelectedNode.Text)
            f.tsbPreviousNode.PerformClick()
            Assert.Equal("Centro A", f.TreeView1.SelectedNode.Text)
            f.tsbLastNode.PerformClick()
            Assert.Equal("Centro B", f.TreeView1.SelectedNode.Text)
            f.tsbFirstNode.PerformClick()
            Assert.Equal("Centro A", f.TreeView1.SelectedNode.Text)
        End Using
    End Sub

    <Fact>
    Public Sub SearchMarksTheMatchingStations()
        Using f = OpenMain()
            ' The match ignores case; matching stations turn aquamarine, and the rest, Sur
            ' included, lose their coral alarm colour for white smoke.
            f.SearchTextBox1.Text = "centro"
            f.butSearch.PerformClick()
            Assert.Equal(Color.Aquamarine, Station(f, "Centro A").BackColor)
            Assert.Equal(Color.Aquamarine, Station(f, "Centro B").BackColor)
            Assert.Equal(Color.WhiteSmoke, Station(f, "Sur").BackColor)
        End Using
    End Sub

    <Fact>
    Public Sub TreePanelCollapsesAndRestores()
        Using f = OpenMain()
            f.tsbCollapse.PerformClick()
            Assert.True(f.SplitContainer1.Panel1Collapsed)
            f.tsbCollapse.PerformClick()
            Assert.False(f.SplitContainer1.Panel1Collapsed)
        End Using
    End Sub

    <Fact>
    Public Sub RefreshShowsANewStation()
        Using f = OpenMain()
            ' Written after the tree loaded, so the station appears only once the tree is rebuilt.
            Db.Exec("INSERT INTO demo.MODEL (Country,Region,Market,Submarket,EDS_ID,KC_ID,Brand,Name,Active) VALUES ('PA','NORTE','DEMO','SUR',400,400,'DEMO','Sur Nueva',1)")
            f.tsbRefreshTree.PerformClick()
            Assert.Equal("400", Station(f, "Sur Nueva").Tag)
        End Using
    End Sub

    <Fact>
    Public Sub CheckingALevelChecksItsStations()
        Using f = OpenMain()
            f.tsbCheckBox.PerformClick()
            Assert.True(f.TreeView1.CheckBoxes)
            ' Checking a level node cascades to the stations beneath it; Sur sits under another
            ' submarket and stays unchecked.
            Station(f, "CENTRO").Checked = True
            Assert.True(Station(f, "Centro A").Checked)
            Assert.True(Station(f, "Centro B").Checked)
            Assert.False(Station(f, "Sur").Checked)
        End Using
    End Sub

    <Fact>
    Public Sub NewSurveyPricesShowTheirLabel()
        Using f = OpenMain()
            ' The survey tables are refilled with a market named like the client database, one
            ' surveyor and one unprocessed survey on EDS 101.
            Db.Exec("DELETE FROM PRICING_DATA_ENTRY.MARKETS") : Db.Exec("DELETE FROM PRICING_DATA_ENTRY.USERS") : Db.Exec("DELETE FROM PRICING_DATA_ENTRY.EDS")
            Db.Exec("INSERT INTO PRICING_DATA_ENTRY.MARKETS (Market_ID, Name) VALUES (1, 'demo')")
            Db.Exec("INSERT INTO PRICING_DATA_ENTRY.USERS (USER_ID, NAME, EMAIL, Market_ID) VALUES (5, 'Surveyor', 's@example.com', 1)")
            Db.Exec("INSERT INTO PRICING_DATA_ENTRY.EDS (EDS_ID, OUTL_ID, BRAND, EDS_NAME) VALUES (101, 101, 'SHELL', 'Shell')")
            Db.Exec("INSERT INTO PRICING_DATA_ENTRY.SURVEY (SURVEY_ID, EDS_ID, USER_ID, SURVEY_DATE, PROD1, Procesed) VALUES (1, 101, 5, NOW(), 3.55, 0)")
            f.checkNewPrices()
            Assert.True(f.lblNewPrices.Visible)
            ' Once every survey is marked processed, the label hides again.
            Db.Exec("UPDATE PRICING_DATA_ENTRY.SURVEY SET Procesed = 1")
            f.checkNewPrices()
            Assert.False(f.lblNewPrices.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub StationCommentIsStored()
        Using f = OpenMain(), d As New Dialogs
            Click(f, Station(f, "Centro A"))
            ' The hook receives the comment form and types into its first text box.
            d.OnForm = Sub(box) box.Controls.OfType(Of TextBox).First().Text = "Closed for works"
            f.ToolStripStatusLabel2.PerformClick()
            ' The comment lands on the Centro A row alone, keyed by both EDS_ID and KC_ID, and not
            ' on KC 101, which shares EDS 100.
            Assert.Equal("Closed for works", Db.Scalar("SELECT Comments FROM demo.MODEL WHERE EDS_ID = 100 AND KC_ID = 100"))
            Assert.Equal("Closed for works", f.ToolStripStatusLabel2.Text)
        End Using
    End Sub

    <Fact>
    Public Sub DatePickerSetsTheWorkingDay()
        Using f = OpenMain()
            Assert.Equal(Day, Field(f, "TodayDate"))
            ' Moving the picker changes the working day at once.
            f.ToDTP.Value = Day.AddDays(-1)
            Assert.Equal(Day.AddDays(-1), Field(f, "TodayDate"))
        End Using
    End Sub

    <Fact>
    Public Sub IdleSessionExpires()
        Using f = OpenMain(), d As New Dialogs
            Dim until = Now.AddSeconds(2)
            ' Waits up to two seconds for the form's Elapsed flag before checking that the timer
            ' runs.
            While Not CBool(Field(f, "Elapsed")) AndAlso Now < until
                Application.DoEvents()
            End While
            Assert.True(f.Timer1.Enabled)
            ' OnTick is invoked directly, so the 41 ticks pass without waiting real time; after
            ' them the expiry message must show once and the form must be disposed.
            Dim tick = GetType(Timer).GetMethod("OnTick", BindingFlags.NonPublic Or BindingFlags.Instance)
            For i = 1 To 41
                tick.Invoke(f.Timer1, {EventArgs.Empty})
            Next
            Assert.Equal({"Tu sesion ha expirado. han pasado 20 min de inactividad"}, d.Shown)
            Assert.True(f.IsDisposed)
        End Using
    End Sub
    <Fact>
    Public Sub InfoGridsKeepTheirColumnsWhenTheirTabShows()
        Using f = OpenMain()
            ' The grids set their columns only when their tab is shown: ProductID is hidden and
            ' PriceRecom is a NumericUpDownColumn.
            f.tsbMAIN.SelectedTab = f.Tab1
            Application.DoEvents()
            Assert.False(f.dgvMyInfoVolume.Columns("ProductID").Visible)
            Assert.IsType(Of NumericUpDownColumn)(f.dgvMyInfoPrice.Columns("PriceRecom"))
        End Using
    End Sub
End Class
