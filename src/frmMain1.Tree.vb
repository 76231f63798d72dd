' The load handler builds a 16-pixel icon list from the logos folder, reads the client settings,
' starts an inactivity monitor and sets up every grid, including five info grids bound to one
' shared table, dtsInfo. Tree clicks then decide what the form shows. A left click clears the
' grids and retitles the form by node level, and on an outlet node it also switches the controller
' to that station and refills the product list. Populate_from_Tree_Selection loads one station,
' and it needs a nonzero selected product. It recomputes margins row by row across the five
' aligned grids, so it relies on the bindings and columns that the load handler creates.
Imports System.Globalization
Imports UserInactivityMonitoring
Namespace GalneNia
Partial Public Class frmMain1
    Inherits Syncfusion.Windows.Forms.MetroForm

    Private Sub TreeView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Images are keyed by file name, and pixels of pure blue are drawn as transparent.
        Dim il As New System.Windows.Forms.ImageList '<= Create new instance
        il.TransparentColor = Color.Blue
        il.ColorDepth = ColorDepth.Depth8Bit
        il.ImageSize = New Size(16, 16)


        Try
            ' Only .png and .ico files at the top level of the logos folder are read. Any failure,
            ' such as a missing folder or an unreadable image, shows its message and ends the
            ' loop, keeping the images added so far.
            For Each file As String In My.Computer.FileSystem.GetFiles(Utilities.Logos_Dir, Microsoft.VisualBasic.FileIO.SearchOption.SearchTopLevelOnly, New String(1) {"*.png", "*.ico"})
                ' GetThumbnailImage scales each picture to 16 by 16 to match ImageSize, and
                ' MycallBack serves as the abort delegate the call requires.
                il.Images.Add(IO.Path.GetFileName(file), Image.FromFile(file).GetThumbnailImage(16, 16, New Image.GetThumbnailImageAbort(AddressOf MycallBack), IntPtr.Zero)) 'It adds the file as image
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        ' ImageList1 is replaced even after an error, so it can hold fewer images than the folder
        ' has files.
        ImageList1 = il


        'for  model   change  row color 
        m_SelectedStyle = New DataGridViewCellStyle()
        m_SelectedStyle.BackColor = Color.LightPink

        ' Both handlers are attached before Enabled is set to True. SynchronizingObject = Me
        ' raises the monitor's events on the form's thread, so TimeElapsed and Reactivated can
        ' touch controls directly.
        inactivityMonitor = MonitorCreator.CreateInstance(MonitorType.WinForm_WithoutInputHook)
        inactivityMonitor.SynchronizingObject = Me
        inactivityMonitor.MonitorKeyboardEvents = True
        inactivityMonitor.MonitorMouseEvents = True
        inactivityMonitor.Interval = Convert.ToDouble(100)
        AddHandler inactivityMonitor.Elapsed, AddressOf TimeElapsed
        AddHandler inactivityMonitor.Reactivated, AddressOf Reactivated
        inactivityMonitor.Enabled = True
        Timer1.Start()
        WriteOutput("Monitor enabled")

        Dim A As DataTable
        ' Only row 0 of the result is read. An empty result would throw here, because this part of
        ' the handler has no Try.
        A = BD.QueryView("select  VOLUME_UNIT,CURRENCY,CLIENT_NAME from SETTINGS as C where Version>0")
        SettingCURRENCY = A.Rows(0).Item("CURRENCY")
        SettingVOLUME_UNIT = A.Rows(0).Item("VOLUME_UNIT")
        SettingClienteName = A.Rows(0).Item("CLIENT_NAME")

        ' Probes the current culture's date order. If month-first text parses, DayMonthYear is
        ' False; otherwise, if day-first text parses, it is True; if neither parses, it keeps its
        ' old value. Under a day-first culture, for example, "01/31/2010" fails because there is
        ' no month 31, while "31/01/2010" parses, giving True.
        If IsDate("01/31/2010") Then
            DayMonthYear = False 'Month,Day,Year  para convertir a la fecha usada en 
        ElseIf IsDate("31/01/2010") Then 'Day,Month,Year   SQL
            DayMonthYear = True

        End If

        ' Tabs 1 to 4 start hidden; Populate_from_Tree_Selection calls UnhideTab when a station is
        ' loaded.
        tsbMAIN.TabPages.Item(1).Hide()
        tsbMAIN.TabPages.Item(2).Hide()
        tsbMAIN.TabPages.Item(3).Hide()
        tsbMAIN.TabPages.Item(4).Hide()
        dgvGeneral.EnableHeadersVisualStyles = False

        dgvGeneral.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        predefinideGrid(dgvGeneral, dgvModel)
        predefinideGrid(dgvGeneral, dgvData)
        predefinideGrid(dgvGeneral, dgvOpt1)
        predefinideGrid(dgvGeneral, dgvPricesChanged)

        predefinideGrid(dgvGeneral, dgvCompetitors)
        predefinideGrid(dgvGeneral, dgvMyInfoProducts)
        predefinideGrid(dgvGeneral, dgvMyInfoVolume)
        predefinideGrid(dgvGeneral, dgvMyInfoPrice)
        predefinideGrid(dgvGeneral, dgvMyInfoMarge)
        predefinideGrid(dgvGeneral, dgvMyInfoRevenue)
        predefinideGrid(dgvGeneral, dgvDataEnter)
        predefinideGrid(dgvGeneral, dgvModelBenchmark)
        predefinideGrid(dgvGeneral, dgvReport)
        predefinideGrid(dgvGeneral, dgvMonthlyMargin)
        predefinideGrid(dgvGeneral, dgvVsSO)
        predefinideGrid(dgvGeneral, dgvOptimizeRules)
        predefinideGrid(dgvGeneral, dgvOptSub)

        ' All five info grids are bound to dtsInfo, so row i is the same product in every grid.
        ' The per-row loop in Populate_from_Tree_Selection depends on this alignment.
        ' Under Mono a grid bound before its window exists makes its columns anew when its tab
        ' first shows, losing the column settings below; the windows are made first.
        For Each grid As DataGridView In {dgvMyInfoProducts, dgvMyInfoPrice, dgvMyInfoVolume, dgvMyInfoMarge, dgvMyInfoRevenue}
            ' Reading Handle forces the control's window to be created; the value itself is not
            ' used.
            Dim handle As IntPtr = grid.Handle
        Next
        dgvMyInfoProducts.DataSource = dtsInfo 'este datagrid es el que define cuantas filas hay en informacion

        dgvMyInfoPrice.DataSource = dtsInfo
        dgvMyInfoVolume.DataSource = dtsInfo
        dgvMyInfoMarge.DataSource = dtsInfo
        dgvMyInfoRevenue.DataSource = dtsInfo

        ' The bound PriceRecom column is replaced by a NumericUpDownColumn on the same field.
        ' Inserting it at index 3 keeps the order that the header indices below assume.
        dgvMyInfoPrice.Columns.Remove("PriceRecom")
        Dim txtc1 As New NumericUpDownColumn
        txtc1.HeaderText = "Rec. Price"
        txtc1.Name = "PriceRecom"
        txtc1.DataPropertyName = "PriceRecom"

        dgvMyInfoPrice.Columns.Insert(3, txtc1)

        ' All five grids show the same rows, and each hides every column but its own group. This
        ' one shows only the product name.
        With dgvMyInfoProducts
            .Columns("ProductID").Visible = False
            .Columns("ProductName").HeaderText = "Products"
            .Columns("Price").Visible = False
            .Columns("PriceRecom").Visible = False
            .Columns("PriceDelta").Visible = False
            .Columns("Volume").Visible = False
            .Columns("VolumeRecom").Visible = False
            .Columns("VolumeDelta").Visible = False
            .Columns("Marge").Visible = False
            .Columns("MargeRecom").Visible = False
            .Columns("MargeDelta").Visible = False
            .Columns("Costo").Visible = False
            .Columns("Metodo").Visible = False
            .Columns("MarginCtsGalon").Visible = False
            .Columns("MarginCtsGalonRecom").Visible = False
            .Columns("MarginCtsGalonDelta").Visible = False
        End With

        With dgvMyInfoPrice
            .Columns("ProductID").Visible = False
            .Columns("ProductName").Visible = False
            ' Indices 2, 3 and 4 are taken to be Price, PriceRecom and PriceDelta, in dtsInfo's
            ' column order.
            .Columns(2).HeaderText = "Actual"
            .Columns(3).HeaderText = "Recomended"
            .Columns(4).HeaderText = "Δ"
            .Columns("Metodo").HeaderText = "Method"
            .Columns("Volume").Visible = False
            .Columns("VolumeRecom").Visible = False
            .Columns("VolumeDelta").Visible = False
            .Columns("Marge").Visible = False
            .Columns("MargeRecom").Visible = False
            .Columns("MargeDelta").Visible = False
            .Columns("Costo").Visible = False
            .Columns("MarginCtsGalon").Visible = False
            .Columns("MarginCtsGalonRecom").Visible = False
            .Columns("MarginCtsGalonDelta").Visible = False
        End With

        With dgvMyInfoVolume
            .Columns("ProductID").Visible = False
            .Columns("ProductName").Visible = False
            .Columns("Price").Visible = False
            .Columns("PriceRecom").Visible = False
            .Columns("PriceDelta").Visible = False
            ' Indices 5 to 7 here, and 8 to 10 in the margin grid, follow the same order for the
            ' volume and margin triplets.
            dgvMyInfoVolume.Columns(5).HeaderText = "Actual"
            dgvMyInfoVolume.Columns(6).HeaderText = "Recom."
            dgvMyInfoVolume.Columns(7).HeaderText = "Δ"
            .Columns("Marge").Visible = False
            .Columns("MargeRecom").Visible = False
            .Columns("MargeDelta").Visible = False
            .Columns("Costo").Visible = False
            .Columns("Metodo").Visible = False
            .Columns("MarginCtsGalon").Visible = False
            .Columns("MarginCtsGalonRecom").Visible = False
            .Columns("MarginCtsGalonDelta").Visible = False

        End With

        With dgvMyInfoMarge
            .Columns("ProductID").Visible = False
            .Columns("ProductName").Visible = False
            .Columns("Price").Visible = False
            .Columns("PriceRecom").Visible = False
            .Columns("PriceDelta").Visible = False
            .Columns("Volume").Visible = False
            .Columns("VolumeRecom").Visible = False
            .Columns("VolumeDelta").Visible = False
            .Columns(8).HeaderText = "Actual"
            .Columns(9).HeaderText = "Recom."
            .Columns(10).HeaderText = "Δ"
            .Columns("Costo").Visible = False
            .Columns("Metodo").Visible = False
            .Columns("MarginCtsGalon").Visible = False
            .Columns("MarginCtsGalonRecom").Visible = False
            .Columns("MarginCtsGalonDelta").Visible = False
        End With

        With dgvMyInfoRevenue
            .Columns("ProductID").Visible = False
            .Columns("ProductName").Visible = False
            .Columns("Price").Visible = False
            .Columns("PriceRecom").Visible = False
            .Columns("PriceDelta").Visible = False
            .Columns("Volume").Visible = False
            .Columns("VolumeRecom").Visible = False
            .Columns("VolumeDelta").Visible = False
            .Columns("Marge").Visible = False
            .Columns("MargeRecom").Visible = False
            .Columns("MargeDelta").Visible = False
            .Columns("Costo").HeaderText = "Cost (L)"
            .Columns("Costo").Visible = True
            ' DisplayIndex only moves where Costo is drawn; code still finds the column by its
            ' name.
            .Columns("Costo").DisplayIndex = 15
            .Columns("Metodo").Visible = False
            .Columns("MarginCtsGalon").Visible = True
            .Columns("MarginCtsGalonRecom").Visible = True
            .Columns("MarginCtsGalonDelta").Visible = True
            .Columns("MarginCtsGalon").HeaderText = "Actual"
            .Columns("MarginCtsGalonRecom").HeaderText = "Recom."
            .Columns("MarginCtsGalonDelta").HeaderText = "Δ"
        End With

        ' In the price grid only the recommended price is editable; the actual price and the delta
        ' stay locked.
        dgvMyInfoPrice.Enabled = True
        dgvMyInfoPrice.ReadOnly = False
        dgvMyInfoPrice.Columns("Price").ReadOnly = True
        dgvMyInfoPrice.Columns("PriceDelta").ReadOnly = True
        dgvMyInfoPrice.Columns("PriceRecom").ReadOnly = False

        ColumnaMiles.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        ' Groups thousands and always shows at least one digit, so 1234567 shows as 1,234,567,
        ' with the current culture's separator.
        ColumnaMiles.DefaultCellStyle.Format = "###,###,##0"

        ColumnDate.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        ColumnDate.DefaultCellStyle.Format = CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern

        dgvGeneral.RowsDefaultCellStyle.BackColor = Color.White
        dgvGeneral.AlternatingRowsDefaultCellStyle.BackColor = Color.AliceBlue

        Dim D As DataTable  'populate date limit , this table has columns of string, and number origin 0
        ' The earliest and latest PRICE dates bound both pickers, and the upper bound is pushed
        ' two months past the last price. The default range covers the last two months of data: a
        ' latest date on day d of month m gives To on that day and From on day d of month m-2. Any
        ' error here, such as null dates from an empty table, is ignored and the pickers keep
        ' their defaults.
        D = BD.ConsultView("select min(Date) , max(Date)  from PRICE")
        Try
            fromDTP.MinDate = D.Rows(0).Item(0)
            fromDTP.MaxDate = D.Rows(0).Item(1)
            fromDTP.MaxDate = fromDTP.MaxDate.AddMonths(2)

            ToDTP.MinDate = D.Rows(0).Item(0) 'fix one warning When  text  change, or new 
            ToDTP.MaxDate = D.Rows(0).Item(1)
            ToDTP.MaxDate = ToDTP.MaxDate.AddMonths(2)
            ToDTP.Value = D.Rows(0).Item(1)
            fromDTP.Value = ToDTP.Value.AddMonths(-2)
            ' TodayDate is the latest price date, not the clock.
            TodayDate = D.Rows(0).Item(1)
        Catch ex As Exception
        End Try

        Dim G As DataTable 'populate Brand checklist
        G = BD.ConsultView("select distinct Brand from MODEL order by Brand")

        ' ReDim list(n) makes n+1 slots; only 0 to n-1 are filled.
        ReDim list(G.Rows.Count)
        CheckedListBox1.Items.Clear()
        For i As Integer = 0 To G.Rows.Count - 1
            list(i) = G.Rows(i).Item("Brand")
            CheckedListBox1.Items.Add(G.Rows(i).Item("Brand"))
            ' The client's own brand starts checked. Index i matches the item just added, and NZ
            ' turns a null brand into "" before the comparison.
            If SettingClienteName = NZ(G.Rows(i).Item("Brand"), "") Then
                CheckedListBox1.SetItemChecked(i, True)
            End If
        Next
        Load2()
        FillComboBox(cboProducts, ctl.returnAllProducts, False, "")
        Dim prodName(6) As String
        ' Names are stored by product ID, so slot 0 stays empty, and an ID from 1 to 6 that is
        ' missing leaves its name as Nothing.
        For Each p As DataRow In BD.ConsultView("select Prod_ID, PROD_NAME from PRODUCT where Prod_ID between 1 and 6").Rows
            prodName(p(0)) = UCase(p(1))
        Next
        prod1name = prodName(1) : prod2name = prodName(2) : prod3name = prodName(3)
        prod4name = prodName(4) : prod5name = prodName(5) : prod6name = prodName(6)

        Dim YEARS As DataTable 'By year combobox
        ' The year is selected twice, so FillComboBox receives the same year as the table's first
        ' and second columns.
        YEARS = BD.ConsultView("Select  distinct year(Date), year(Date)  from PRICE order by  year(Date) desc")
        FillComboBox(cboReportYear, YEARS, False, "")
        FillComboBox(cboMonthlyMarginYear, YEARS, False, "")

        ToolStripButton1.Visible = True
        tsbPreviousNode.Visible = True
        tsbNextNode.Visible = True
        tsbLastNode.Visible = True
        tsbFirstNode.Visible = True
        ToolStripButton6.Visible = True
        ' The production menu stays visible only when ApplicationEmpresaUser equals that one fixed
        ' value.
        If ApplicationEmpresaUser <> "DORVANEX" Then
            menuProduction.Visible = False
        End If
        checkNewPrices()
        TreeView1.BackColor = Color.LightSteelBlue

    End Sub
    Private Sub treeView1_NodeMouseHover(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeNodeMouseHoverEventArgs) Handles TreeView1.NodeMouseHover

        ' Only station nodes carry a Tag (their EDS_ID); the others show no tip.
        ToolTip1.SetToolTip(TreeView1, e.Node.Tag & "")
    End Sub
    Private Sub TreeView1_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseClick

        fromDTP.Focus()
        Cursor.Current = Cursors.WaitCursor

        ' Every click clears and hides all error labels; CheckErrores can show them again for an
        ' outlet.
        StatusStrip2.Visible = False
        tslErrores1.Text = ""
        tslErrores2.Text = ""
        tslErrores3.Text = ""
        tslErroresMain.Text = ""
        tslErrores1.Visible = False
        tslErrores2.Visible = False
        tslErrores3.Visible = False
        tslErroresMain.Visible = False
        tsErrors5.Visible = False
        butBrands.Visible = True
        If e.Button = MouseButtons.Left Then
            ClearAll()
            ' Levels 0 to 4 are Country, Region, Market, SubMarket and Outlet. A left click on any
            ' level clears the grids first.
            If e.Node.Level = 0 Then
                Me.Text = "Country: " + e.Node.Text.Trim
            ElseIf e.Node.Level = 1 Then
                Me.Text = "Region: " + e.Node.Text.Trim
            ElseIf e.Node.Level = 2 Then
                Me.Text = "Market: " + e.Node.Text.Trim
            ElseIf e.Node.Level = 3 Then
                Me.Text = "SubMarket: " + e.Node.Text.Trim
            ElseIf e.Node.Level = 4 Then
                butBrands.Visible = False
                Me.Text = "Outlet " + e.Node.Text + "(" & e.Node.Tag & ")"
                ' Val turns the Tag text into a number; a node without a Tag gives 0.
                ctl.SetEDS_ID(Val(e.Node.Tag))
                Dim selection As Integer
                ' The selected product ID is saved, and the combo is filled twice, ending with the
                ' full product list. The ID is then restored as text, so the same product stays
                ' selected if it is still in the list.
                selection = cboProducts.SelectedValue
                FillComboBox(cboProducts, ctl.returnAllProductsByModelEDS_ID, False, "")
                FillComboBox(cboProducts, ctl.returnAllProducts, False, "")
                cboProducts.SelectedValue = CStr(selection)

                CheckErrores(Val(e.Node.Tag), ToDTP.Value, e.Node.Text)
            End If
            ' This runs for every left click, so a node without a Tag sets Estacion to 0.
            Estacion = Val(e.Node.Tag)
        ElseIf e.Button = MouseButtons.Right Then
            If e.Node.Level = 0 Then
                Me.Text = "Country: " + e.Node.Text.Trim
                HideTab()
            ElseIf e.Node.Level = 1 Then
                Me.Text = "Region: " + e.Node.Text.Trim
                HideTab()
            ElseIf e.Node.Level = 2 Then
                Me.Text = "Market: " + e.Node.Text.Trim
                HideTab()
            ElseIf e.Node.Level = 3 Then

            ElseIf e.Node.Level = 4 Then
            End If
            TreeView1.SelectedNode = e.Node
        End If
        lblStationName.Text = Me.Text
        Cursor.Current = Cursors.Default

    End Sub

    Public Sub ClearAll()

        ' Each grid loses its binding except the five info grids. For those, dtsInfo keeps its
        ' columns and only loses its rows, so the column setup from the load handler survives.
        dgvVsSO.DataSource = Nothing
        dgvMonthlyMargin.DataSource = Nothing
        dgvReport.DataSource = Nothing
        dgvDataEnter.DataSource = Nothing
        dgvPricesChanged.DataSource = Nothing

        dgvData.DataSource = Nothing
        dgvModel.DataSource = Nothing
        dgvModelBenchmark.DataSource = Nothing

        dgvOpt1.DataSource = Nothing
        dgvOpt2.DataSource = Nothing
        dgvOpt3.DataSource = Nothing
        CheckedListBox1.Visible = False
        dgvCompetitors.DataSource = Nothing
        dgvOptimizeRules.DataSource = Nothing
        dtsInfo.Clear()

    End Sub

    Public Sub Populate_from_Tree_Selection(ByVal EDS_ID As Integer, ByVal name As String)

        Dim B As Integer
        ' With nothing selected, the first item is picked if there is one. If the list is empty,
        ' SelectedValue stays Nothing, which VB compares as equal to 0, so the message below
        ' appears.
        If cboProducts.SelectedValue Is Nothing Then
            If (cboProducts.Items.Count > 0) Then
                cboProducts.SelectedIndex = 0
            End If
        End If

        If cboProducts.SelectedValue = 0 Then
            MsgBox("Please select a valid product.")
            Exit Sub
        End If
        Tree_Level = 4
        UnhideTab()
        Estacion = EDS_ID

        ctl.SetEDS_ID(Val(EDS_ID))
        ' B keeps the product ID across the station change and is written back as text.
        B = cboProducts.SelectedValue
        chbSO.Visible = True

        cboProducts.SelectedValue = CStr(B)

        EDS_NOMBRE = name
        Me.Text = "Outlet: " & EDS_NOMBRE & " (" & Estacion & ")"
        lblStationName.Text = Me.Text

        KCs()

        CreateGraph(Me.zg1, 4)
        SetSize(Me.zg1)
        CreateGrapVolAdjust(Me.zcgVolumenObjetivo, name)

        GetOptdata()
        Dim Costo As Single
        ' Row i is the same product in every info grid. Marge = (Price - Costo) * Volume, with
        ' null cost or volume taken as 0. For example, Price 3.20, Costo 2.70 and Volume 1000 give
        ' Marge 500; with MargeRecom 450, MargeDelta is 50. The margin delta is actual minus
        ' recommended, while the cents-per-gallon delta is recommended minus actual.
        For i As Integer = 0 To dgvMyInfoProducts.RowCount - 1

            Costo = NZ(dgvMyInfoMarge.Rows(i).Cells("Costo").Value, 0)
            dgvMyInfoMarge.Rows(i).Cells("Marge").Value = (dgvMyInfoPrice.Rows(i).Cells("Price").Value - Costo) * NZ(dgvMyInfoVolume.Rows(i).Cells("Volume").Value, 0)
            dgvMyInfoMarge.Rows(i).Cells("MargeDelta").Value = dgvMyInfoMarge.Rows(i).Cells("Marge").Value - NZ(dgvMyInfoMarge.Rows(i).Cells("MargeRecom").Value, 0)

            dgvMyInfoRevenue.Rows(i).Cells("MarginCtsGalonDelta").Value = NZ(dgvMyInfoRevenue.Rows(i).Cells("MarginCtsGalonRecom").Value, 0) - NZ(dgvMyInfoRevenue.Rows(i).Cells("MarginCtsGalon").Value, 0)
            dgvMyInfoRevenue.Rows(i).Cells("MarginCtsGalonDelta").Value = NZ(dgvMyInfoRevenue.Rows(i).Cells("MarginCtsGalonRecom").Value, 0) - NZ(dgvMyInfoRevenue.Rows(i).Cells("MarginCtsGalon").Value, 0)
        Next
        ' The combined table and the grid layout are built only after the row values above are
        ' final.
        dtsInfoCombinado(dtsInfo)
        acomodarGrillas()

        Try

            Dim KC As DataTable
            ' Reads the comment only from the model row where the station is its own KC_ID. If no
            ' row comes back, the code jumps to the catch, which shows the shorter status text.
            KC = BD.QueryView("SELECT Comments from MODEL where EDS_ID=" & Estacion & " and EDS_ID=KC_ID")

            ToolStripStatusLabel2.Text = NZ(KC.Rows(0).Item(0), " - ") 'Estacion = MODEL.KC_ID 
            Dim Products As DataTable
            ' Gets each product's average volume between the two picker dates, rounded.
            Products = BD.QueryView("SELECT PROD_NAME, round(avg(Volume))  as vol FROM VOLUME inner join PRODUCT on Product_id=Prod_ID where EDS_ID=" & Me.Estacion & " AND Date >= '" & AssembleDate(fromDTP.Value) & "' AND Date <= '" & AssembleDate(ToDTP.Value) & "' Group by PROD_NAME")
            Dim a As String
            a = ""
            For f As Integer = 0 To Products.Rows.Count - 1
                ' Builds a string with one "name volume ; " entry per product, for example "A 1200
                ' ; B 800 ; ".
                a = a & (Products.Rows(f).Item("PROD_NAME") & " " & NZ(Products.Rows(f).Item("vol"), 0) & " ; ")
            Next
            ' The operation type comes from OUTL through GET_LK. Any failure in this block falls
            ' back to the name and ID only.
            ToolStripStatusLabel1.Text = "Outlet:   " & EDS_NOMBRE & " (" & Estacion & ") - " & BD.QueryView("select GET_LK(TYPE_OF_OPERATION, 1,'TYPE_OF_OPERATION') from OUTL where outl_id=" & Estacion).Rows(0).Item(0) & " / " & a

        Catch exc As Exception
            ToolStripStatusLabel1.Text = "Outlet:   " & EDS_NOMBRE & " (" & Estacion & ")"
        End Try


    End Sub

End Class
End Namespace
