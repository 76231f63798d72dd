' Runs a batch price optimization over the outlets checked in TreeView1 and shows the results.
' ButOPTGeneral1 collects the Tag of every checked level-4 tree node and queries MODEL for those
' ids. It calls OPTGENERAL for each outlet, then overwrites recommended prices with a benchmark's
' price wherever a RULES row links two selected outlets. The toolbar button and the menu item both
' start that pass; the button also binds dtsInfo1 to GridGroupingControl2 with totals, filters,
' widths and stacked headers. The dgvOptSub handlers format its cells and let a right-click open
' the single-outlet detail for a chosen row through rowIndexBatch.
Imports System.Data.Odbc
Imports System.Data.OleDb

Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.GridHelperClasses
Imports Syncfusion.Windows.Forms
Imports Syncfusion.Grouping
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports Syncfusion.Windows.Forms.Tools
Imports Syncfusion.GridExcelConverter

Namespace GalneNia
Partial Public Class frmMain1
    Inherits Syncfusion.Windows.Forms.MetroForm

    ''' <summary>
    ''' Holds the crosstab query text built by Button3_Click.
    ''' </summary>
    Private Sql_Strg As String
    ''' <summary>
    ''' Tags of the checked level-4 tree nodes, in tree order; ButOPTGeneral1 resizes it on every
    ''' run from the count pass.
    ''' </summary>
    Dim NodosCheck() As String

#Region "TOOLS OPTIMIZACION"

    ''' <summary>
    ''' Counts checked nodes that sit exactly at Level 4 in the subtree under n, depth first;
    ''' checked nodes at other levels are ignored. cont accumulates across calls, so the caller must
    ''' start it at zero.
    ''' </summary>
    Private Sub ContNodesCheckRecursive(ByVal n As TreeNode, ByRef cont As Integer)
        If n.Level = 4 And n.Checked Then cont = cont + 1
        For Each nn As TreeNode In n.Nodes
            ContNodesCheckRecursive(nn, cont)
        Next
    End Sub
    ''' <summary>
    ''' Walks the same depth-first order as ContNodesCheckRecursive and writes each checked level-4
    ''' node's Tag into NodosCheck at index cont, so the array must already be sized from that count
    ''' or the write throws.
    ''' </summary>
    Private Sub GetNodesCheckRecursive(ByVal n As TreeNode, ByRef cont As Integer)

        If n.Level = 4 And n.Checked Then
            ' The Tag is later concatenated unquoted into the SQL text as an EDS_ID value.
            NodosCheck(cont) = n.Tag
            cont += 1
        End If
        For Each nn As TreeNode In n.Nodes
            GetNodesCheckRecursive(nn, cont)
        Next
    End Sub

    ''' <summary>
    ''' Two passes over the tree are needed because NodosCheck is a fixed array: the first pass
    ''' sizes it and the second fills it. The method ends early with a message when nothing is
    ''' checked.
    ''' </summary>
    Sub ButOPTGeneral1()
        'code OPTIMIZACION

        Cursor.Current = Cursors.WaitCursor
        dtsInfo1 = Nothing
        ' A fresh table on each run keeps a previous batch out of the result, and the match pass
        ' below reads only rows present in it.
        dtsInfo1 = New dtsMyInfo.MyInfoDataTable

        Dim cont_nodos As Integer
        'Revisar cuantos sitios se van a optimizar
        For Each n As TreeNode In TreeView1.Nodes
            ContNodesCheckRecursive(n, cont_nodos)
        Next
        ' With no checked nodes this makes an empty array (upper bound -1), which VB allows; the
        ' zero check below then stops the run.
        ReDim NodosCheck(cont_nodos - 1)

        'agarrar los nodos que se seleccionaron
        cont_nodos = 0
        For Each n As TreeNode In TreeView1.Nodes
            GetNodesCheckRecursive(n, cont_nodos)
        Next

        If cont_nodos = 0 Then
            MsgBox("Please Select at least one node Of the tree")
            ' Jumps past the grids, the match pass and the final message; the button handler still
            ' continues with its own grid setup on the empty table.
            GoTo FIN
        End If

        Dim SqlCad As String
        'string para el sql query
        SqlCad = "Select distinct EDS_ID,Name from MODEL where EDS_ID=KC_ID And ("
        Dim cadEDS_ID As String
        cadEDS_ID = "("
        Dim ii As Integer
        ' For tags 12 and 40 this builds "...EDS_ID=KC_ID And ( EDS_ID=12 Or EDS_ID=40) order by
        ' Name", and cadEDS_ID becomes "( 12, 40) ", ready for the IN clauses of the rules query.
        For ii = 0 To cont_nodos - 1
            If ii = 0 Then
                SqlCad = SqlCad & " EDS_ID=" & NodosCheck(ii)
                cadEDS_ID = cadEDS_ID & " " & NodosCheck(ii)
            Else
                SqlCad = SqlCad & " Or EDS_ID=" & NodosCheck(ii)
                cadEDS_ID = cadEDS_ID & ", " & NodosCheck(ii)
            End If
        Next
        cadEDS_ID = cadEDS_ID & ") "
        SqlCad = SqlCad & ") order by Name"

        Dim Rstx = BD.ConsultView(SqlCad)

        'Poblar dtsInfo1 con las estaciones a optimizar
        'con cada una de las estaciones se va a calcular el precio
        Dim info As String
        Dim msgStr As String = ""
        ' Each outlet, in Name order, goes to OPTGENERAL with its EDS_ID and Name. Any non-empty
        ' info left after the call is appended on its own line to msgStr, which is shown at the
        ' end instead of FINISHED.
        For i = 0 To Rstx.Rows.Count - 1
            info = ""

            OPTGENERAL(Rstx.Rows(i)(0), Rstx.Rows(i)(1), info)
            If info.Length > 0 Then msgStr = msgStr & vbCrLf & info
        Next

        dgvOptSub.Columns("Metodo").DisplayIndex = 2


        dgvOpt1.DataSource = Nothing
        dgvOpt2.DataSource = Nothing
        dgvOpt3.DataSource = Nothing


        ' Columns are looked up by name, so each of these must exist in dgvOptSub, or the member
        ' access on the missing column throws.
        With dgvOptSub

            .Columns("ProductID").HeaderText = "OUT"
            .Columns("ProductName").HeaderText = "Products"
            .Columns("Price").HeaderText = "Price"
            .Columns("PriceRecom").HeaderText = "Price Rec."
            .Columns("PriceDelta").HeaderText = "Price Δ"

            .Columns("Volume").HeaderText = "Volume"
            .Columns("VolumeRecom").HeaderText = "Rec. Volume"
            .Columns("VolumeDelta").HeaderText = "Volume Δ"
            .Columns("Marge").HeaderText = "Margin"

            .Columns("MargeRecom").HeaderText = "Rec. Margin"
            .Columns("MargeDelta").HeaderText = "Margin Δ"
            .Columns("Costo").HeaderText = "Cost"
            .Columns("Metodo").HeaderText = "Method"
            .Columns("MarginCtsGalon").Visible = False
            .Columns("MarginCtsGalonRecom").Visible = False
            .Columns("MarginCtsGalonDelta").Visible = False
        End With

        'buscar homogenizacion de precios nuevos
        'recorriendo las reglas de homogenizacion
        Dim Rstx2 As DataTable

        ' Selects the price rules whose outlet and benchmark are both among the checked, active
        ' outlets with EDS_ID=KC_ID. Each row gives the outlet's id and name, the product name,
        ' and the benchmark's id and name.
        Rstx2 = BD.ConsultView("SELECT MODEL.EDS_ID, MODEL.Name, RULES.Product_ID, PRODUCT.PROD_NAME," &
                            " RULES.`Benchmark`, MODEL2.Name as BenchmarkName " &
                            " FROM MODEL INNER JOIN RULES ON RULES.EDS_ID= MODEL.EDS_ID " &
                            " INNER JOIN  PRODUCT ON PRODUCT.Prod_ID=RULES.Product_ID " &
                            " INNER JOIN MODEL AS MODEL2 ON MODEL2.EDS_ID=MODEL2.KC_ID AND MODEL2.EDS_ID=" &
                            " RULES.`Benchmark` " &
                            " WHERE MODEL.eds_id=MODEL.KC_ID AND MODEL.ACTIVE =1 AND MODEL.eds_id IN " & cadEDS_ID &
                            "  AND RULES.`Benchmark` IN " &
                            "(SELECT EDS_ID FROM MODEL " &
                            " WHERE eds_id=KC_ID AND MODEL.ACTIVE =1 AND eds_id IN " & cadEDS_ID & ")")


        ' Rules are applied in the order the query returns them, and each one copies the
        ' benchmark's PriceRecom as it stands at that moment. In a chain where a benchmark is
        ' itself matched to another outlet, the result therefore depends on which rule comes
        ' first.
        For I = 0 To Rstx2.Rows.Count - 1
            Dim dblPrice As Double = 0
            'buscar el precio recomendado del benchmark
            For j = 0 To dtsInfo1.Rows.Count - 1
                ' Rows are matched on a ProductID of the form EDS_ID/Name plus the product name,
                ' and only the first hit is used.
                If dtsInfo1.Rows(j)("ProductID") = Rstx2.Rows(I)("Benchmark") & "/" & Rstx2.Rows(I)("BenchmarkName") And dtsInfo1.Rows(j)("ProductName") = Rstx2.Rows(I)("Prod_name") Then
                    dblPrice = dtsInfo1.Rows(j)("PriceRecom")
                    Exit For
                End If
            Next
            ' A benchmark with no row, or with a recommended price of zero or less, leaves the
            ' outlet's own recommendation untouched. Example: a benchmark PriceRecom of 3.10 and
            ' an outlet Price of 3.00 give the outlet PriceRecom 3.10, PriceDelta 0.10 and Metodo
            ' Match.
            If dblPrice > 0 Then
                'se encontro el bechmark procesado
                'procesar regla de homogenizacion
                'buscar la regla de homogenizacion
                For j = 0 To dtsInfo1.Rows.Count - 1
                    If dtsInfo1.Rows(j)("ProductID") = Rstx2.Rows(I)("EDS_ID") & "/" & Rstx2.Rows(I)("Name") And dtsInfo1.Rows(j)("ProductName") = Rstx2.Rows(I)("Prod_name") Then
                        dtsInfo1.Rows(j)("PriceRecom") = dblPrice
                        dtsInfo1.Rows(j)("PriceDelta") = dblPrice - dtsInfo1.Rows(j)("Price")
                        dtsInfo1.Rows(j)("Metodo") = "Match"
                        Exit For
                    End If
                Next
            End If



        Next


        Cursor.Current = Cursors.Default

        If msgStr.Length > 0 Then
            MsgBox(msgStr & vbCrLf)

        Else
            MsgBox("FINISHED")
        End If

FIN:
    End Sub

#End Region

    ''' <summary>
    ''' Runs the batch, then locks every dgvOptSub column except Approved so that only Approved
    ''' stays editable. It then rebuilds GridGroupingControl2 over dtsInfo1.
    ''' </summary>
    Private Sub ButOPTGeneral_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButOPTGeneral.Click

        ButOPTGeneral1()

        dgvOptSub.Enabled = True

        For Each col In dgvOptSub.Columns
            col.ReadOnly = True
        Next

        ' The guard skips the Approved lookup when the grid has no columns at all.
        If dgvOptSub.Columns.Count > 0 Then
            dgvOptSub.Columns.Item("Approved").ReadOnly = False
        End If

        dgvOptSub.ReadOnly = False


        GridGroupingControl2.DataSource = Nothing
        GridGroupingControl2.DataSource = dtsInfo1

        For Each col As Syncfusion.Windows.Forms.Grid.Grouping.GridColumnDescriptor In GridGroupingControl2.TableDescriptor.Columns
            col.AllowFilter = True
        Next

        ' Totals are DoubleAggregate sums of the volume and margin columns only; prices get no
        ' total. The format shows a sum of 12345.6 as 12,345.6.
        Dim summaryColumn1 As New GridSummaryColumnDescriptor("Sum", SummaryType.DoubleAggregate, "Volume", "{Sum:#,###,###.##}")
        Dim summaryColumn1_1 As New GridSummaryColumnDescriptor("sum1", SummaryType.DoubleAggregate, "VolumeRecom", "{Sum:#,###,###.##}")
        Dim summaryColumn1_2 As New GridSummaryColumnDescriptor("sum2", SummaryType.DoubleAggregate, "VolumeDelta", "{Sum:#,###,###.##}")
        Dim summaryColumn1_3 As New GridSummaryColumnDescriptor("sum3", SummaryType.DoubleAggregate, "Marge", "{Sum:#,###,###.##}")
        Dim summaryColumn1_4 As New GridSummaryColumnDescriptor("sum4", SummaryType.DoubleAggregate, "MargeRecom", "{Sum:#,###,###.##}")
        Dim summaryColumn1_5 As New GridSummaryColumnDescriptor("sum5", SummaryType.DoubleAggregate, "MargeDelta", "{Sum:#,###,###.##}")


        Dim summaryRow1 As New GridSummaryRowDescriptor
        summaryRow1.SummaryColumns.AddRange(New GridSummaryColumnDescriptor() {summaryColumn1, summaryColumn1_1, summaryColumn1_2, summaryColumn1_3,
                                            summaryColumn1_4, summaryColumn1_5})
        summaryRow1.Appearance.AnySummaryCell.Interior = New Syncfusion.Drawing.BrushInfo(System.Drawing.Color.FromArgb(255, 231, 162))
        GridGroupingControl2.Appearance.AlternateRecordFieldCell.BackColor = Color.LightBlue

        summaryRow1.Appearance.AnySummaryCell.HorizontalAlignment = GridHorizontalAlignment.Right
        GridGroupingControl2.TableDescriptor.SummaryRows.Add(summaryRow1)

        'Creation of GridExcelFilter helper class
        Dim helper = New GridExcelFilter()
        helper.AllowResize = True
        helper.AllowFilterByColor = False
        helper.EnableDateFilter = False
        helper.EnableNumberFilter = True

        'Wire the helper to the grid
        helper.WireGrid(GridGroupingControl2)


        'adjust column width
        GridGroupingControl2.TableDescriptor.Columns(1).Width = 100
        ' Widths and alignments are set by column position, so they follow dtsInfo1's column
        ' order, and reordering that table shifts them onto other fields. Column 1 ends at 80,
        ' overriding the 100 set just above.
        With GridGroupingControl2.TableDescriptor

            .Columns(1).Width = 80
            .Columns(2).Width = 50
            .Columns(2).Appearance.AnyCell.HorizontalAlignment = GridHorizontalAlignment.Center
            .Columns(3).Width = 50
            .Columns(3).Appearance.AnyCell.HorizontalAlignment = GridHorizontalAlignment.Center
            .Columns(4).Width = 50
            .Columns(4).Appearance.AnyCell.HorizontalAlignment = GridHorizontalAlignment.Center
            .Columns(5).Width = 50
            .Columns(5).Appearance.AnyCell.HorizontalAlignment = GridHorizontalAlignment.Center
            .Columns(6).Width = 50
            .Columns(6).Appearance.AnyCell.HorizontalAlignment = GridHorizontalAlignment.Center

            .Columns(7).Width = 60
            .Columns(7).Appearance.AnyCell.HorizontalAlignment = GridHorizontalAlignment.Center
            .Columns(8).Width = 60
            .Columns(8).Appearance.AnyCell.HorizontalAlignment = GridHorizontalAlignment.Center
            .Columns(9).Width = 60
            .Columns(9).Appearance.AnyCell.HorizontalAlignment = GridHorizontalAlignment.Center


            .Columns(10).Width = 60

            .Columns(11).Width = 60
            .Columns(11).Appearance.AnyCell.HorizontalAlignment = GridHorizontalAlignment.Center
            .Columns(12).Width = 60
            .Columns(12).Appearance.AnyCell.HorizontalAlignment = GridHorizontalAlignment.Center
            .Columns(13).Width = 60

            .Columns(13).Appearance.AnyCell.HorizontalAlignment = GridHorizontalAlignment.Center
            .Columns(14).Width = 70
            .Columns(14).Appearance.AnyCell.HorizontalAlignment = GridHorizontalAlignment.Center
            .Columns(15).Width = 70

        End With

        With GridGroupingControl2.TableDescriptor
            .Columns("ProductID").HeaderText = "ID / Name"
            .Columns("ProductName").HeaderText = "Products"
            .Columns("Price").HeaderText = "Curr"
            .Columns("PriceRecom").HeaderText = "Rec."
            .Columns("PriceDelta").HeaderText = " Δ "

            .Columns("Volume").HeaderText = "Curr"
            .Columns("VolumeRecom").HeaderText = "Rec."
            .Columns("VolumeDelta").HeaderText = " Δ"
            .Columns("Marge").HeaderText = "Curr"

            .Columns("MargeRecom").HeaderText = "Rec."
            .Columns("MargeDelta").HeaderText = " Δ"
            .Columns("Costo").HeaderText = "Cost"
            .Columns("Metodo").HeaderText = "Method"

            .Columns("MarginCtsGalon").HeaderText = "Curr"

            .Columns("MarginCtsGalonRecom").HeaderText = "Rec."
            .Columns("MarginCtsGalonDelta").HeaderText = " Δ"


        End With

        ' Moves the visible column at position 15 to position 2; being positional, this also
        ' depends on the table's column order.
        GridGroupingControl2.TableDescriptor.VisibleColumns.Move(15, 2)

        'fichas
        Dim StackedHeader1 As New GridStackedHeaderDescriptor("header1", "Outlet")
        StackedHeader1.VisibleColumns.Add(New GridStackedHeaderVisibleColumnDescriptor("ProductID"))

        Dim StackedHeader2 As New GridStackedHeaderDescriptor("header1", "VOLUME")
        StackedHeader2.VisibleColumns.Add(New GridStackedHeaderVisibleColumnDescriptor("Volume"))
        StackedHeader2.VisibleColumns.Add(New GridStackedHeaderVisibleColumnDescriptor("VolumeRecom"))
        StackedHeader2.VisibleColumns.Add(New GridStackedHeaderVisibleColumnDescriptor("VolumeDelta"))

        Dim StackedHeader3 As New GridStackedHeaderDescriptor("header2", "MARGIN")
        StackedHeader3.VisibleColumns.Add(New GridStackedHeaderVisibleColumnDescriptor("Marge"))
        StackedHeader3.VisibleColumns.Add(New GridStackedHeaderVisibleColumnDescriptor("MargeRecom"))
        StackedHeader3.VisibleColumns.Add(New GridStackedHeaderVisibleColumnDescriptor("MargeDelta"))

        Dim StackedHeader4 As New GridStackedHeaderDescriptor("header3", "PRICE")
        StackedHeader4.VisibleColumns.Add(New GridStackedHeaderVisibleColumnDescriptor("Price"))
        StackedHeader4.VisibleColumns.Add(New GridStackedHeaderVisibleColumnDescriptor("PriceRecom"))
        StackedHeader4.VisibleColumns.Add(New GridStackedHeaderVisibleColumnDescriptor("PriceDelta"))

        Dim StackedHeader5 As New GridStackedHeaderDescriptor("header4", "CAG")
        StackedHeader5.VisibleColumns.Add(New GridStackedHeaderVisibleColumnDescriptor("MarginCtsGalon"))
        StackedHeader5.VisibleColumns.Add(New GridStackedHeaderVisibleColumnDescriptor("MarginCtsGalonRecom"))
        StackedHeader5.VisibleColumns.Add(New GridStackedHeaderVisibleColumnDescriptor("MarginCtsGalonDelta"))

        ' The bands group the Outlet id and then the volume, margin, price and CAG triples above
        ' the normal headers; ShowStackedHeaders must be on for the row to appear.
        Dim stackingRow1 As New GridStackedHeaderRowDescriptor("Row1", New GridStackedHeaderDescriptor() {StackedHeader1, StackedHeader2,
            StackedHeader3, StackedHeader4, StackedHeader5})

        GridGroupingControl2.TableDescriptor.StackedHeaderRows.Add(stackingRow1)
        GridGroupingControl2.TopLevelGroupOptions.ShowStackedHeaders = True

    End Sub

    ''' <summary>
    ''' For data cells only, not headers or summaries, volume and margin columns show whole numbers
    ''' with separators (1234.56 shows as 1,235), and the MarginCtsGalon trio shows two decimals.
    ''' The Static cell type displays the value without an editor.
    ''' </summary>
    Private Sub GridGroupingControl2_QueryCellStyleInfo(ByVal sender As Object, ByVal e As Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellStyleInfoEventArgs) Handles GridGroupingControl2.QueryCellStyleInfo
        If e.TableCellIdentity.TableCellType = GridTableCellType.RecordFieldCell OrElse e.TableCellIdentity.TableCellType = GridTableCellType.AlternateRecordFieldCell Then
            If e.TableCellIdentity.Column.MappingName = "Volume" Or e.TableCellIdentity.Column.MappingName = "VolumeRecom" Or e.TableCellIdentity.Column.MappingName = "VolumeDelta" Or e.TableCellIdentity.Column.MappingName = "Marge" Or e.TableCellIdentity.Column.MappingName = "MargeDelta" Or e.TableCellIdentity.Column.MappingName = "MargeRecom" Then

                e.Style.Format = "###,###,###"
                e.Style.CellType = "Static"
            ElseIf e.TableCellIdentity.Column.MappingName = "MarginCtsGalon" Or e.TableCellIdentity.Column.MappingName = "MarginCtsGalonRecom" Or e.TableCellIdentity.Column.MappingName = "MarginCtsGalonDelta" Then

                e.Style.Format = "###,###,##0.00"
                e.Style.CellType = "Static"
            End If

        End If
    End Sub

    ''' <summary>
    ''' Every column after the first two that holds a value is centred and formatted as a whole
    ''' number; numeric negatives turn red, with a dark red selection colour.
    ''' </summary>
    Private Sub dgvOptSub_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgvOptSub.CellFormatting
        ' Any exception here is swallowed, so a bad value only leaves that cell partly formatted.
        Try
            If Not IsDBNull(e.Value) And e.ColumnIndex > 1 Then
                e.CellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                e.CellStyle.Format = "###,###,###"
                If IsNumeric(e.Value) Then
                    ' CInt rounds, so -0.4 becomes 0 and stays black while -0.6 becomes -1 and
                    ' turns red.
                    If CInt(e.Value) < 0 Then
                        e.CellStyle.ForeColor = Color.Red
                        e.CellStyle.SelectionBackColor = Color.DarkRed
                    End If
                End If

            End If
            ' The tooltip gives margin per unit: Marge divided by the Volume cell passed through
            ' Utilities.NZ with 1, so a Marge of 500 on a Volume of 2000 shows 0.25.
            If e.ColumnIndex = dgvOptSub.Columns("Marge").Index AndAlso e.Value IsNot Nothing Then

                With dgvOptSub.Rows(e.RowIndex).Cells(e.ColumnIndex)
                    .ToolTipText = e.Value / Utilities.NZ(dgvOptSub.Rows(e.RowIndex).Cells("Volume").Value, 1)
                End With

            End If
            ' The same per-unit tooltip for the recommended figures, using VolumeRecom as the
            ' divisor.
            If e.ColumnIndex = dgvOptSub.Columns("MargeRecom").Index AndAlso e.Value IsNot Nothing Then
                With dgvOptSub.Rows(e.RowIndex).Cells(e.ColumnIndex)
                    .ToolTipText = e.Value / Utilities.NZ(dgvOptSub.Rows(e.RowIndex).Cells("VolumeRecom").Value, 1)
                End With
            End If

            ' PriceDelta's tooltip is the change as a percentage of Price: a delta of 0.15 on a
            ' price of 3.00 shows 5.
            If e.ColumnIndex = dgvOptSub.Columns("PriceDelta").Index AndAlso e.Value IsNot Nothing Then
                With dgvOptSub.Rows(e.RowIndex).Cells(e.ColumnIndex)
                    .ToolTipText = e.Value * 100 / Utilities.NZ(dgvOptSub.Rows(e.RowIndex).Cells("Price").Value, 1)
                End With
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Runs the same batch from the menu, but unlike the button it does not touch dgvOptSub's
    ''' editability or rebuild GridGroupingControl2 before bringing TabPage8 forward.
    ''' </summary>
    Private Sub tsmSubmercadoOptimizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmSubmercadoOptimizar.Click

        ButOPTGeneral1()
        TabPage8.Show()

    End Sub

    Private Sub dgvOptSub_CellMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgvOptSub.CellMouseUp

        If e.Button = Windows.Forms.MouseButtons.Right Then

            ' The menu opens at the mouse position: the cell's top-left corner in grid coordinates
            ' plus the click offset inside the cell.
            Dim cellRect As Rectangle = dgvOptSub.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, False)
            Dim pt As New Point(cellRect.X + e.X, cellRect.Y + e.Y)
            ' A right-click on the header row stores -1. The detail handler then fails inside its
            ' Try and only shows the error.
            rowIndexBatch = e.RowIndex
            cmsBatchOPT.Show(dgvOptSub, pt)
        End If


    End Sub

    ''' <summary>
    ''' Expects the first cell to read EDS_ID/Name; the label shows Name(EDS_ID), and SetEDS_ID
    ''' receives the id before Optimizacion runs. A name containing a slash is cut at that slash,
    ''' and a cell without a slash makes info(1) fail, which the Catch reports.
    ''' </summary>
    Private Sub tsmiBatchDetalle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiBatchDetalle.Click
        'mostrar en detalle el batch seleccionado
        Try

            Dim info = dgvOptSub.Rows(rowIndexBatch).Cells(0).Value.ToString.Split("/"c)
            lblStationName.Text = "Outlet " & info(1) & "(" & info(0) & ")"
            ctl.SetEDS_ID(info(0))
            Optimizacion()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' The row picked by the last right-click on dgvOptSub, read by tsmiBatchDetalle_Click; it
    ''' stays 0 until the first right-click.
    ''' </summary>
    Dim rowIndexBatch As Integer
    ''' <summary>
    ''' Builds three crosstab query strings in turn; sql_qry1 is assigned twice, and only the last
    ''' string, stored in Sql_Strg, outlives the handler.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim v1 As Integer
        v1 = 1


        Dim TypeOperation As String
        ' TypeOperation is the column name the queries pivot on, and v1 is the Ref_Prod value they
        ' filter for.
        TypeOperation = "TYPE_OF_OPERATION"

        Dim sql_qry1 As String


        sql_qry1 = "SELECT VVSR.BR_NAME, VVSR.Ref_Prod, " & TypeOperation & " AS `The Value`, IF(OUTL." & TypeOperation & " IN (1,2,3,4) = " & v1 & ",VVSR.BRD_VOL,Null) AS '" & v1 & "' FROM VVSR INNER JOIN OUTL ON VVSR.OUTL_ID = OUTL.OUTL_ID Where(VVSR.BRD_VOL > 0 And VVSR.Ref_Prod = " & v1 & ") GROUP BY VVSR.BR_NAME, VVSR.Ref_Prod ORDER BY VVSR.BR_NAME, VVSR.Ref_Prod;"

        sql_qry1 = "TRANSFORM FAC_SCR AS `The Value` SELECT VVSR.BR_NAME, FAC_SCR AS Avg_Var FROM VVSR INNER JOIN OUTL ON VVSR.OUTL_ID = OUTL.OUTL_ID " & "Where ((((VVSR.BRD_VOL))>0) AND ((VVSR.Ref_Prod)=" & v1 & ")) GROUP BY VVSR.BR_NAME, VVSR.Ref_Prod PIVOT OUTL." & TypeOperation & " IN (1,2,3,4);"

        ' TRANSFORM ... PIVOT is Access crosstab syntax: for each BR_NAME it counts CALC_VOL
        ' values above zero for Ref_Prod 1, with one column for each TYPE_OF_OPERATION value from
        ' 1 to 4.
        Sql_Strg = "TRANSFORM count(VVSR.CALC_VOL) AS [The Value] SELECT VVSR.BR_NAME, count(VVSR.CALC_VOL) AS AvgOfV1_VOL FROM VVSR INNER JOIN EDS ON VVSR.Site_ID = EDS.EDS_ID WHERE ((((VVSR.CALC_VOL)) > 0) And ((VVSR.Ref_Prod) = " & v1 & ")) GROUP BY VVSR.BR_NAME, VVSR.Ref_Prod PIVOT EDS." & TypeOperation & " IN (1,2,3,4);"


    End Sub

End Class
End Namespace
