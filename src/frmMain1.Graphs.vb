' Builds the ZedGraph chart on the main form in two forms: one for the single record whose ID
' comes from ctl, and one for a tree level filtered by name. Both methods clear the pane and fetch
' per-date tables through ctlGraph, depending on which option boxes are checked. They bind those
' tables to point lists on the Fecha column and add line curves and volume bars. Prices and costs
' go on the right Y2 axis and volumes on the left, and the date X axis spans the two date pickers.
' Both fill the shared KC_Graph_Name array with the label of each price group in build order and
' pass the group count to Turn_kC_On_off. Any exception is shown in a message box, and the pane
' keeps whatever was added before it.
Imports Syncfusion.Grouping
Imports ZedGraph
Imports GMap.NET
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports System.Drawing.Drawing2D
Imports Syncfusion.Windows.Forms.Grid

Namespace GalneNia
Partial Public Class frmMain1
    Inherits Syncfusion.Windows.Forms.MetroForm

    ''' <summary>
    ''' Rebuilds zgc's pane for the ID taken from ctl and the product in cboProducts, over the
    ''' fromDTP to ToDTP range. It first fetches and binds every checked series, then adds curves in
    ''' a fixed order: price, cost, margin, target, rolling average, goal with its bounds, up to
    ''' nine model price curves, volume bars, and finally a holidays overlay. The overlay's height
    ''' depends on the left axis scale that AxisChange computes.
    ''' </summary>
    Private Sub CreateGraph(ByVal zgc As ZedGraph.ZedGraphControl, ByVal Level_Click As Byte)

        Try
            Dim myPane As New GraphPane
            ' All edits go to the control's own pane, so clearing its curve and object lists
            ' removes everything the previous call drew before the new series are added.
            myPane = zgc.GraphPane
            myPane.CurveList.Clear()
            myPane.GraphObjList.Clear()
            zg1.IsShowPointValues = True
            myPane.Title.Text = "Price Trends & Volume Performance" & " - " & EDS_NOMBRE & " - " & cboProducts.Text

            myPane.XAxis.Title.Text = "Date"
            myPane.YAxis.Title.Text = SettingVOLUME_UNIT
            myPane.Y2Axis.Title.Text = SettingCURRENCY

            ' PriceSO is assigned here rather than declared, so it outlives this call; the new
            ' empty list replaces whatever an earlier call had bound.
            PriceSO = New DataSourcePointList
            ' One point list per model price group. The row loop below fills KCn_List for the nth
            ' group it meets, which is why no more than nine model curves can be built.
            Dim KC1_List As New PointPairList
            Dim KC2_List As New PointPairList
            Dim KC3_List As New PointPairList
            Dim KC4_List As New PointPairList
            Dim KC5_List As New PointPairList
            Dim KC6_List As New PointPairList
            Dim KC7_List As New PointPairList
            Dim KC8_List As New PointPairList
            Dim KC9_List As New PointPairList

            ' Each of these lists stays empty until its checkbox branch binds it to a table, and
            ' each is passed to AddCurve or AddBar only under the same condition that bound it.
            Dim Volume As New DataSourcePointList
            Dim Volume_Prod2 As New DataSourcePointList
            Dim Target_Volume As New DataSourcePointList
            Dim Margin As New DataSourcePointList
            Dim Volume_7D_RA As New DataSourcePointList
            Dim goal As New DataSourcePointList
            Dim cost As New DataSourcePointList
            Dim Upper_bound As New DataSourcePointList
            Dim Lower_Bound As New DataSourcePointList
            Dim Holidays As New DataSourcePointList

            Dim VolumeDS As New DataSet
            Dim VolumeDS_Product2 As New DataSet
            Dim myPriceMasterDS As New DataSet
            Dim myPriceDS As New DataSet

            Dim myVolumeDT As New DataTable
            Dim myModelDT As New DataTable
            Dim myVolumeGoalDS As New DataSet

            ' Receives at most six model IDs, at indices 0 to 5, because KC_Max caps the copy loop
            ' below.
            Dim ModelList() As String = {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}

            Dim KC As Integer
            Dim KC_Max As Integer
            Dim Product As Integer
            Dim myDate_from As String = AssembleDate(fromDTP.Value)
            Dim myDate_To As String = AssembleDate(ToDTP.Value)
            Dim Number_Of_KCs As Integer


            ' The ID is handed to ctlGraph before returnModelByEDS, which takes no arguments, so
            ' the model query depends on this call order.
            ctlGraph.SetEDS_ID(ctl.GetEDS_ID)
            myModelDT = ctlGraph.returnModelByEDS

            ' KC_Max is the last row index to copy. With 3 rows it is 2, with 8 rows it is capped
            ' at 5, and with no rows it is -1, so the loop does not run.
            KC_Max = IIf(myModelDT.Rows.Count > 5, 5, myModelDT.Rows.Count - 1)

            'Getting KC_ID in DataTable
            For KC = 0 To KC_Max
                ModelList(KC) = myModelDT.Rows(KC).Item("KC_ID")
            Next

            'Get number of KCs
            Number_Of_KCs = myModelDT.Rows.Count
            ' Number_Of_KCs keeps the full model row count, not the capped one; when it exceeds
            ' 14, the model price curves get smaller symbols further down. The table is disposed
            ' only after both counts have been taken.
            myModelDT.Dispose()

            Dim Row As DataRow
            Dim NextRow As DataRow
            Dim row_count As Integer
            If chbGoal.Checked Then
                ' Goal, upper and lower bound all come from this one query and share its first
                ' table, so the three curves plot the same dates.
                myVolumeGoalDS = ctlGraph.returnVOLUMEOBJByEDS(fromDTP.Value, ToDTP.Value, cboProducts.SelectedValue)

                'test empty cells
                For row_count = 0 To myVolumeGoalDS.Tables(0).Rows.Count - 1
                    ' A null cell takes the value of the row before it, which is already filled
                    ' because rows are visited in order; a null in the first row becomes 0. For
                    ' example, goals 10, null, null become 10, 10, 10, and a leading null becomes
                    ' 0.
                    Row = myVolumeGoalDS.Tables(0).Rows(row_count)
                    If IsDBNull(Row("VolumeGoal")) Then
                        If row_count = 0 Then
                            Row("VolumeGoal") = 0
                        Else
                            NextRow = myVolumeGoalDS.Tables(0).Rows(row_count - 1)
                            Row("VolumeGoal") = NextRow("VolumeGoal")
                        End If
                    End If
                    If IsDBNull(Row("Upper")) Then
                        If row_count = 0 Then
                            Row("Upper") = 0
                        Else
                            NextRow = myVolumeGoalDS.Tables(0).Rows(row_count - 1)
                            Row("Upper") = NextRow("Upper")
                        End If
                    End If
                    If IsDBNull(Row("Lower")) Then
                        If row_count = 0 Then
                            Row("Lower") = 0
                        Else
                            NextRow = myVolumeGoalDS.Tables(0).Rows(row_count - 1)
                            Row("Lower") = NextRow("Lower")
                        End If
                    End If
                Next

                With goal
                    ' Each point takes its X from the Fecha column and both its Y and its tag from
                    ' the same value column; the table is read through column names, so these must
                    ' match the query's result.
                    .DataSource = myVolumeGoalDS.Tables(0)
                    .XDataMember = "Fecha"
                    .YDataMember = "VolumeGoal"
                    .TagDataMember = "VolumeGoal"
                End With

                With Upper_bound
                    .DataSource = myVolumeGoalDS.Tables(0)
                    .XDataMember = "Fecha"
                    .YDataMember = "Upper"
                    .TagDataMember = "Upper"
                End With

                With Lower_Bound
                    .DataSource = myVolumeGoalDS.Tables(0)
                    .XDataMember = "Fecha"
                    .YDataMember = "Lower"
                    .TagDataMember = "Lower"
                End With
            End If

            If chbVolume.Checked Then

                ' Products are paired in both directions, 1 with 2 and 4 with 5, and the partner's
                ' volume is fetched as well. For any other product VolumeDS_Product2 stays an
                ' empty DataSet and no second bar is drawn.
                VolumeDS = ctlGraph.returnVOLUMEByEDSProduct(fromDTP.Value, ToDTP.Value, cboProducts.SelectedValue)
                If cboProducts.SelectedValue = 1 Then
                    VolumeDS_Product2 = ctlGraph.returnVOLUMEByEDSProduct(fromDTP.Value, ToDTP.Value, 2)
                ElseIf cboProducts.SelectedValue = 2 Then
                    VolumeDS_Product2 = ctlGraph.returnVOLUMEByEDSProduct(fromDTP.Value, ToDTP.Value, 1)
                ElseIf cboProducts.SelectedValue = 4 Then
                    VolumeDS_Product2 = ctlGraph.returnVOLUMEByEDSProduct(fromDTP.Value, ToDTP.Value, 5)
                ElseIf cboProducts.SelectedValue = 5 Then
                    VolumeDS_Product2 = ctlGraph.returnVOLUMEByEDSProduct(fromDTP.Value, ToDTP.Value, 4)
                End If

                'test empty cells
                For row_count = 0 To VolumeDS.Tables(0).Rows.Count - 1
                    ' Null volumes become 0 in every row, including later rows; most other series
                    ' in this method carry the previous value forward instead.
                    Row = VolumeDS.Tables(0).Rows(row_count)
                    'Check for Volume
                    If IsDBNull(Row("Volume")) Then
                        If row_count = 0 Then
                            Row("Volume") = 0
                        Else
                            Row("Volume") = 0
                        End If
                    End If
                Next

                ' The partner table is walked only for the four paired products. For the others it
                ' has no tables, and reading Tables(0) would throw.
                If cboProducts.SelectedValue = 1 Or
                        cboProducts.SelectedValue = 2 Or
                        cboProducts.SelectedValue = 4 Or
                        cboProducts.SelectedValue = 5 Then
                    For row_count = 0 To VolumeDS_Product2.Tables(0).Rows.Count - 1
                        Row = VolumeDS_Product2.Tables(0).Rows(row_count)
                        'Check for Volume
                        If IsDBNull(Row("Volume")) Then
                            Row("Volume") = 0
                        End If
                    Next
                End If

                With Volume
                    ' The selected product's volume feeds the first bar series further down.
                    .DataSource = VolumeDS.Tables(0)
                    .XDataMember = "Fecha"
                    .YDataMember = "Volume"
                    .TagDataMember = "Volume"
                End With

                'Depending on Selected products there is a bar behind (the behind bar is the opossite of the panel) opposite vou if selected 2 if selected 1, 5 if selected 4, 4 if selected 5)
                If cboProducts.SelectedValue = 1 Or
                        cboProducts.SelectedValue = 2 Or
                        cboProducts.SelectedValue = 4 Or
                        cboProducts.SelectedValue = 5 Then
                    With Volume_Prod2
                        ' The partner's volume feeds the second bar, which is stacked on the
                        ' first.
                        .DataSource = VolumeDS_Product2.Tables(0)
                        .XDataMember = "Fecha"
                        .YDataMember = "Volume"
                        .TagDataMember = "Volume"
                    End With
                End If
            End If

            If chbTarget.Checked Then
                ' Target_Volume is a column of the same volume query. When the volume box is
                ' unchecked, VolumeDS still has no tables, so the query is run here. When both
                ' boxes are checked, the rows already zero-filled by the volume branch are reused.
                If VolumeDS.Tables.Count = 0 Then VolumeDS = ctlGraph.returnVOLUMEByEDSProduct(fromDTP.Value, ToDTP.Value, cboProducts.SelectedValue)

                'test empty cells
                For row_count = 0 To VolumeDS.Tables(0).Rows.Count - 1
                    ' Null targets become 0 in every row, whatever the row before holds.
                    Row = VolumeDS.Tables(0).Rows(row_count)
                    'Check for Volume
                    If IsDBNull(Row("Target_Volume")) Then
                        If row_count = 0 Then
                            Row("Target_Volume") = 0
                        Else
                            NextRow = VolumeDS.Tables(0).Rows(row_count - 1)
                            Row("Target_Volume") = 0
                        End If
                    End If
                Next

                With Target_Volume
                    .DataSource = VolumeDS.Tables(0)
                    .XDataMember = "Fecha"
                    .YDataMember = "Target_Volume"
                    .TagDataMember = "Target_Volume"
                End With

            End If

            If chbMargin.Checked Then
                Dim MarginDS As DataSet
                ' Margin has its own query; null cells are carried forward from the previous row,
                ' and a leading null becomes 0.
                MarginDS = ctlGraph.returnMarginByEDSProduct(fromDTP.Value, ToDTP.Value, cboProducts.SelectedValue)

                'test empty cells
                For row_count = 0 To MarginDS.Tables(0).Rows.Count - 1
                    Row = MarginDS.Tables(0).Rows(row_count)
                    'Check for Margin
                    If IsDBNull(Row("Margin")) Then
                        If row_count = 0 Then
                            Row("Margin") = 0
                        Else
                            NextRow = MarginDS.Tables(0).Rows(row_count - 1)
                            Row("Margin") = NextRow("Margin")
                        End If
                    End If
                Next

                With Margin
                    .DataSource = MarginDS.Tables(0)
                    .XDataMember = "Fecha"
                    .YDataMember = "Margin"
                    .TagDataMember = "Margin"
                End With
            End If

            If chb7dayRollingAVG.Checked Then
                Dim VolumeDS_7D_RA As DataSet
                ' The rolling-average query returns Rolling_Avg_Volume, filled the same way: the
                ' previous row's value replaces a null, and 0 replaces a leading null.
                VolumeDS_7D_RA = ctlGraph.returnVOLUMERollinByEDSProduct(fromDTP.Value, ToDTP.Value, cboProducts.SelectedValue)

                'test empty cells
                For row_count = 0 To VolumeDS_7D_RA.Tables(0).Rows.Count - 1
                    Row = VolumeDS_7D_RA.Tables(0).Rows(row_count)
                    'Check for Volume Rolling AVG
                    If IsDBNull(Row("Rolling_Avg_Volume")) Then
                        If row_count = 0 Then
                            Row("Rolling_Avg_Volume") = 0
                        Else
                            NextRow = VolumeDS_7D_RA.Tables(0).Rows(row_count - 1)
                            Row("Rolling_Avg_Volume") = NextRow("Rolling_Avg_Volume")
                        End If
                    End If
                Next

                With Volume_7D_RA
                    .DataSource = VolumeDS_7D_RA.Tables(0)
                    .XDataMember = "Fecha"
                    .YDataMember = "Rolling_Avg_Volume"
                    .TagDataMember = "Rolling_Avg_Volume"
                End With
            End If

            If chbSO.Checked Then
                ' This table feeds the form-level PriceSO list rather than a local one.
                myPriceMasterDS = ctlGraph.returnPriceByEDSProduct(fromDTP.Value, ToDTP.Value, cboProducts.SelectedValue)


                'test empty cells
                For row_count = 0 To myPriceMasterDS.Tables(0).Rows.Count - 1
                    Row = myPriceMasterDS.Tables(0).Rows(row_count)
                    'Check for PRICE
                    If IsDBNull(Row("Price")) Then
                        If row_count = 0 Then
                            Row("Price") = 0
                        Else
                            NextRow = myPriceMasterDS.Tables(0).Rows(row_count - 1)
                            ' The upper-case PRICE name reaches the same column as Price, because
                            ' DataRow column lookup ignores case when no other column differs only
                            ' in case.
                            Row("Price") = NextRow("PRICE")
                        End If
                    End If
                Next

                With PriceSO
                    .DataSource = myPriceMasterDS.Tables(0)
                    .XDataMember = "Fecha"
                    .YDataMember = "Price"
                    .TagDataMember = "Price"
                End With

            End If

            If chbCost.Checked Then
                Dim costDS As DataSet
                ' Costs are read from the Costo column and forward-filled like the price.
                costDS = ctlGraph.returnCostByEDSProduct(fromDTP.Value, ToDTP.Value, cboProducts.SelectedValue)

                For row_count = 0 To costDS.Tables(0).Rows.Count - 1
                    Row = costDS.Tables(0).Rows(row_count)
                    'Check for cost
                    If IsDBNull(Row("Costo")) Then
                        If row_count = 0 Then
                            Row("Costo") = 0
                        Else
                            NextRow = costDS.Tables(0).Rows(row_count - 1)
                            Row("Costo") = NextRow("Costo")
                        End If
                    End If
                Next

                With cost
                    .DataSource = costDS.Tables(0)
                    .XDataMember = "Fecha"
                    .YDataMember = "Costo"
                    .TagDataMember = "Costo"
                End With
            End If

            'LINES IN GRAPH

            If chbSO.Checked Then
                'LINE PRICE SO
                Dim myCurve As LineItem = myPane.AddCurve("Price SO", PriceSO, Color.OrangeRed, SymbolType.Square)
                ' Any symbol size or line width that Logo_Line sets on this curve is overwritten
                ' by the next two lines, since they run after it.
                Logo_Line(SettingLogo, myCurve)
                myCurve.Symbol.Size = 8
                myCurve.Line.Width = 3
                ' Price, cost, margin and the model prices use the right Y2 axis, titled with the
                ' currency. Volume, target, rolling average and goal stay on the left axis, titled
                ' with the volume unit.
                myCurve.IsY2Axis = True
            End If

            If chbCost.Checked Then
                Dim myCurve As LineItem = myPane.AddCurve("Cost", cost, Color.RoyalBlue, SymbolType.Circle)
                myCurve.Symbol.Size = 6
                myCurve.Line.Width = 3
                myCurve.IsY2Axis = True
                ' Here Logo_Line runs after size and width are set, so its settings win on any
                ' property both touch.
                Logo_Line(SettingLogo, myCurve)
            End If

            If chbMargin.Checked Then
                'Line Margin
                Dim myCurve As LineItem = myPane.AddCurve("Margin", Margin, Color.Fuchsia, SymbolType.Circle)
                myCurve.Symbol.Size = 6
                myCurve.Line.Width = 3
                myCurve.IsY2Axis = True
                Logo_Line(SettingLogo, myCurve)
            End If

            If chbTarget.Checked Then
                'Line Target
                Dim myCurve As LineItem = myPane.AddCurve("Target", Target_Volume, Color.Purple, SymbolType.Circle)
                myCurve.Symbol.Size = 6
                myCurve.Line.Width = 3
                myCurve.IsY2Axis = False
            End If

            If chb7dayRollingAVG.Checked Then
                'line 7D_RA
                Dim myCurve As LineItem = myPane.AddCurve("Volume 7DRA", Volume_7D_RA, Color.Black, SymbolType.Default)
                myCurve.Line.Width = 3
                myCurve.Symbol.Fill = New Fill(Color.Black)
            End If

            If chbGoal.Checked Then
                'VOLUME GOAL
                Dim Curve As LineItem = myPane.AddCurve("Volume Goal", goal, Color.Orange, SymbolType.Default)
                ' Only the goal line is smoothed; the two bound lines share one colour and stay
                ' straight.
                Curve.Symbol.Fill = New Fill(Color.Orange)
                Curve.Line.Width = 3
                Curve.Line.IsSmooth = True

                'lower_bound
                Curve = myPane.AddCurve("Lower Bound", Lower_Bound, Color.Blue, SymbolType.Default)
                Curve.Symbol.Fill = New Fill(Color.Blue)
                Curve.Line.Width = 3

                'upper_bound
                Curve = myPane.AddCurve("Upper Bound", Upper_bound, Color.Blue, SymbolType.Default)
                Curve.Symbol.Fill = New Fill(Color.Blue)
                Curve.Line.Width = 3
            End If

            ' The X axis holds date values and is pinned to the picker range, so every series
            ' shares one window whatever dates its query returned.
            myPane.XAxis.Type = AxisType.Date                       'BottomAxis
            myPane.XAxis.MajorGrid.IsVisible = True
            myPane.XAxis.Scale.FontSpec.Angle = 90                  'Bottom Axis labels vertical
            myPane.XAxis.Scale.MinorStep = 1                        'useless
            myPane.XAxis.Scale.FormatAuto = True              'useless
            myPane.XAxis.Scale.MinorUnit = DateUnit.Day
            myPane.XAxis.Scale.MinorStepAuto = True     'useless
            myPane.XAxis.Scale.MajorStep = 7
            myPane.XAxis.Scale.FontSpec.Size = 6
            ' Tick labels show weekday, month name, day and two-digit year, turned vertical and
            ' set small to fit weekly ticks.
            myPane.XAxis.Scale.Format = "ddd-MMM-dd-yy"
            myPane.XAxis.Scale.Min = fromDTP.Value.ToOADate
            myPane.XAxis.Scale.Max = ToDTP.Value.ToOADate

            myPane.YAxis.Scale.FontSpec.FontColor = Color.Red
            myPane.YAxis.Title.FontSpec.FontColor = Color.Red
            myPane.YAxis.MajorTic.IsOpposite = False                'optimizes the left axis (how thick will the tic be)
            myPane.YAxis.MinorTic.IsOpposite = False
            myPane.YAxis.MajorGrid.IsZeroLine = False
            myPane.YAxis.Scale.Align = AlignP.Inside
            myPane.YAxis.Scale.MaxAuto = True
            ' The left axis always starts at 0 and its top follows the data; the holiday markers
            ' later read the maximum computed here.
            myPane.YAxis.Scale.Min = 0

            myPane.Y2Axis.IsVisible = True                          'right axis
            myPane.Y2Axis.Scale.FontSpec.FontColor = Color.Blue
            myPane.Y2Axis.Title.FontSpec.FontColor = Color.Blue
            myPane.Y2Axis.MajorTic.IsOpposite = False               'optimizes the Right axis (how thick will the tic be)
            myPane.Y2Axis.MinorTic.IsOpposite = False
            myPane.Y2Axis.MajorGrid.IsVisible = True                'Y2Axis Grid
            myPane.Y2Axis.Scale.Align = AlignP.Inside
            myPane.Y2Axis.Scale.MaxAuto = True
            myPane.Y2Axis.Scale.MinAuto = True                      'forces the lowest value to take the min lower than zero value

            myPane.Y2Axis.Scale.FontSpec.Size = 8                   'increases the labels shown in the right axis
            myPane.YAxis.Scale.FontSpec.Size = 8               'increases the labels shown in the left axis

            '**************************
            'CURVES ON GRAPH
            '**************************
            Dim curve_cont As Integer
            Dim KC_Prices As DataSet
            Dim y As Double

            ' KC_Graph_Name is shared form state. Clearing it first stops labels from a previous,
            ' longer result from lingering when fewer model groups are found.
            KC_Graph_Name(0) = ""
            KC_Graph_Name(1) = ""
            KC_Graph_Name(2) = ""
            KC_Graph_Name(3) = ""
            KC_Graph_Name(4) = ""
            KC_Graph_Name(5) = ""
            KC_Graph_Name(6) = ""
            KC_Graph_Name(7) = ""
            KC_Graph_Name(8) = ""


            Dim model_row_count As Integer = 0

            Dim KC_ID As Integer
            Dim KC_Name As String = ""
            Dim KC_Brand As String = ""
            Dim myDate As Double


            Dim myPriceDS_forGoal As New DataSet


            ' curve_cont numbers the model group being collected, starting at 1. After the loop it
            ' is the number of groups reached: 10 when a tenth group was cut off, and 1 when no
            ' model box is checked.
            curve_cont = 1

            ' Model prices are fetched if any of the nine boxes is checked. Every group's label is
            ' still recorded below even when its own box is off, so Turn_kC_On_off sees all
            ' groups.
            If KC1.Checked Or
                KC2.Checked Or
                KC3.Checked Or
                KC4.Checked Or
                KC5.Checked Or
                KC6.Checked Or
                KC7.Checked Or
                KC8.Checked Or
                KC9.Checked Then
                ' chbAllPricesFull is passed through to the query and changes which price rows it
                ' returns.
                myPriceDS = ctlGraph.returnPriceModelByEDSProduct(fromDTP.Value, ToDTP.Value, cboProducts.SelectedValue, chbAllPricesFull.Checked)


                'test empty cells
                For row_count = 0 To myPriceDS.Tables(0).Rows.Count - 1
                    ' Null prices are carried forward from the row before, and a leading null
                    ' becomes 0, before rows are split into groups.
                    Row = myPriceDS.Tables(0).Rows(row_count)
                    'Check for price
                    If IsDBNull(Row("PRICE")) Then
                        If row_count = 0 Then
                            Row("PRICE") = 0
                        Else
                            NextRow = myPriceDS.Tables(0).Rows(row_count - 1)
                            Row("PRICE") = NextRow("PRICE")
                        End If
                    End If
                Next

                KC_ID = 0
                KC_Name = ""
                KC_Brand = ""

                row_count = 0
                If myPriceDS.Tables(0).Rows.Count > 0 Then
                    ' The loop runs one step past the last row, with row_count equal to Count, so
                    ' the final group is flushed. On that step Row still holds the last row, and
                    ' the row_count test below sends control to the drawing branch, which then
                    ' exits.
                    Do While row_count <= myPriceDS.Tables(0).Rows.Count
                        If row_count < myPriceDS.Tables(0).Rows.Count Then
                            Row = myPriceDS.Tables(0).Rows(row_count)
                        Else
                            KC_ID = 0
                        End If


                        ' The first row seeds the current group's KC_ID, brand and name.
                        If row_count = 0 Then
                            KC_ID = Row("KC_ID")
                            KC_Brand = Row("Brand")
                            KC_Name = Row("Name")
                        End If

                        ' A row joins the current group while both KC_ID and Name match, so rows
                        ' must come grouped by model. For example, with rows A, A, B, rows 0 and 1
                        ' go to KC1_List; row 2 fails the match, so group 1 is drawn and B is
                        ' seeded as group 2; the next pass adds row 2 to KC2_List, and at
                        ' row_count 3 group 2 is drawn and the loop ends.
                        If KC_ID = Row("KC_ID") And
                       KC_Name = Row("Name") And
                       row_count <= myPriceDS.Tables(0).Rows.Count - 1 Then
                            ' The date is rebuilt from year, month and day so any time of day is
                            ' dropped and each point sits on a whole day.
                            myDate = New XDate(CType(Row("Fecha"), DateTime).Year,
                                                CType(Row("Fecha"), DateTime).Month,
                                                CType(Row("Fecha"), DateTime).Day).XLDate
                            ' curve_cont decides which of the nine lists receives the point;
                            ' row_count advances only in this branch, so a row that starts a new
                            ' group is read again on the next pass.
                            Select Case curve_cont
                                Case 1
                                    KC1_List.Add(myDate, Row("Price"))
                                Case 2
                                    KC2_List.Add(myDate, Row("Price"))
                                Case 3
                                    KC3_List.Add(myDate, Row("Price"))
                                Case 4
                                    KC4_List.Add(myDate, Row("Price"))
                                Case 5
                                    KC5_List.Add(myDate, Row("Price"))
                                Case 6
                                    KC6_List.Add(myDate, Row("Price"))
                                Case 7
                                    KC7_List.Add(myDate, Row("Price"))
                                Case 8
                                    KC8_List.Add(myDate, Row("Price"))
                                Case 9
                                    KC9_List.Add(myDate, Row("Price"))
                            End Select
                            row_count += 1
                        Else
                            ' The label is stored whether or not this group's box is checked, so
                            ' the names stay aligned with the KC boxes.
                            KC_Graph_Name(curve_cont) = KC_Brand & "-" & KC_Name
                            Select Case curve_cont
                                Case 1
                                    If KC1.Checked Then
                                        Dim myCurve As LineItem = myPane.AddCurve(KC_Brand & "-" & KC_Name, KC1_List, Color.Green, SymbolType.Square)
                                        Logo_Line(KC_Brand, myCurve)
                                        myCurve.Line.Width = 2
                                        ' When the record has more than 14 models, the square
                                        ' symbols are set to size 7.
                                        If Number_Of_KCs > 14 Then myCurve.Symbol.Size = 7
                                        myCurve.IsY2Axis = True
                                    End If
                                Case 2
                                    If KC2.Checked Then
                                        Dim myCurve As LineItem = myPane.AddCurve(KC_Brand & "-" & KC_Name, KC2_List, Color.Brown, SymbolType.Square)
                                        Logo_Line(KC_Brand, myCurve)
                                        myCurve.Line.Width = 2
                                        If Number_Of_KCs > 14 Then myCurve.Symbol.Size = 7
                                        myCurve.IsY2Axis = True
                                    End If
                                Case 3
                                    If KC3.Checked Then
                                        Dim myCurve As LineItem = myPane.AddCurve(KC_Brand & "-" & KC_Name, KC3_List, Color.Blue, SymbolType.Square)
                                        Logo_Line(KC_Brand, myCurve)
                                        myCurve.Line.Width = 2
                                        If Number_Of_KCs > 14 Then myCurve.Symbol.Size = 7
                                        myCurve.IsY2Axis = True

                                    End If
                                Case 4
                                    If KC4.Checked Then
                                        Dim myCurve As LineItem = myPane.AddCurve(KC_Brand & "-" & KC_Name, KC4_List, Color.Teal, SymbolType.Square)
                                        Logo_Line(KC_Brand, myCurve)
                                        myCurve.Line.Width = 2
                                        If Number_Of_KCs > 14 Then myCurve.Symbol.Size = 7
                                        myCurve.IsY2Axis = True

                                    End If
                                Case 5
                                    If KC5.Checked Then
                                        Dim myCurve As LineItem = myPane.AddCurve(KC_Brand & "-" & KC_Name, KC5_List, Color.Violet, SymbolType.Square)
                                        Logo_Line(KC_Brand, myCurve)
                                        myCurve.Line.Width = 2
                                        If Number_Of_KCs > 14 Then myCurve.Symbol.Size = 7
                                        myCurve.IsY2Axis = True

                                    End If
                                Case 6
                                    If KC6.Checked Then
                                        Dim myCurve As LineItem = myPane.AddCurve(KC_Brand & "-" & KC_Name, KC6_List, Color.SandyBrown, SymbolType.Square)
                                        Logo_Line(KC_Brand, myCurve)
                                        myCurve.Line.Width = 2
                                        If Number_Of_KCs > 14 Then myCurve.Symbol.Size = 7
                                        myCurve.IsY2Axis = True

                                    End If
                                Case 7
                                    If KC7.Checked Then
                                        Dim myCurve As LineItem = myPane.AddCurve(KC_Brand & "-" & KC_Name, KC7_List, Color.SlateGray, SymbolType.Square)
                                        Logo_Line(KC_Brand, myCurve)
                                        myCurve.Line.Width = 2
                                        If Number_Of_KCs > 14 Then myCurve.Symbol.Size = 7
                                        myCurve.IsY2Axis = True

                                    End If
                                Case 8
                                    If KC8.Checked Then
                                        Dim myCurve As LineItem = myPane.AddCurve(KC_Brand & "-" & KC_Name, KC8_List, Color.Tomato, SymbolType.Square)
                                        Logo_Line(KC_Brand, myCurve)
                                        myCurve.Line.Width = 2
                                        If Number_Of_KCs > 14 Then myCurve.Symbol.Size = 7
                                        myCurve.IsY2Axis = True

                                    End If
                                Case 9
                                    If KC9.Checked Then
                                        Dim myCurve As LineItem = myPane.AddCurve(KC_Brand & "-" & KC_Name, KC9_List, Color.Turquoise, SymbolType.Square)
                                        Logo_Line(KC_Brand, myCurve)
                                        myCurve.Line.Width = 2
                                        If Number_Of_KCs > 14 Then myCurve.Symbol.Size = 7
                                        myCurve.IsY2Axis = True

                                    End If
                            End Select
                            ' If rows remain, the current row starts the next group. A tenth group
                            ' ends the loop before it is seeded, so at most nine model curves are
                            ' built.
                            If row_count <= myPriceDS.Tables(0).Rows.Count - 1 Then
                                curve_cont += 1
                                If curve_cont >= 10 Then Exit Do
                                KC_ID = Row("KC_ID")
                                KC_Brand = Row("Brand")
                                KC_Name = Row("Name")
                            Else : Exit Do
                            End If
                        End If
                    Loop
                End If
            End If

            ' Receives the group count from the loop above, which is 1 when no model box was
            ' checked.
            Turn_kC_On_off(curve_cont)

            ' curve_cont then grows by one for each checked volume, target, goal, cost and margin
            ' series. The total picks the legend font: below 9 it is size 10, otherwise 8. For
            ' example, three model groups plus volume and cost give 5, so the size is 10.
            If chbVolume.Checked Then
                curve_cont += 1
            End If
            If chbTarget.Checked Then
                curve_cont += 1
            End If
            If chbGoal.Checked Then
                curve_cont += 1
            End If
            If chbCost.Checked Then
                curve_cont += 1
            End If
            If chbMargin.Checked Then
                curve_cont += 1
            End If

            ' A checked TS_CKBX_Legend hides the legend.
            If TS_CKBX_Legend.Checked Then
                myPane.Legend.IsVisible = False
            Else : myPane.Legend.IsVisible = True
            End If

            If curve_cont < 9 Then
                myPane.Legend.FontSpec.Size = 10
            Else
                myPane.Legend.FontSpec.Size = 8
            End If


            'BAR

            If chbVolume.Checked Then
                ' Bars are added after the lines. Products 1 and 4 get light blue for the
                ' selection and tomato for the partner, while 2 and 5 swap the two. So products 1
                ' and 4 are always light blue and 2 and 5 always tomato, whichever one is
                ' selected. The partner bar is labelled with prod2name or prod1name.
                If cboProducts.SelectedValue = 1 Then
                    Dim myBar_behind_StandardBowl As BarItem = myPane.AddBar("Actual " & cboProducts.Text, Volume, Color.LightBlue)
                    myBar_behind_StandardBowl.Bar.Fill = New Fill(Color.LightBlue, Color.White, Color.LightBlue)
                    myBar_behind_StandardBowl = myPane.AddBar("Actual " & prod2name, Volume_Prod2, Color.LightBlue)
                    myBar_behind_StandardBowl.Bar.Fill = New Fill(Color.Tomato, Color.White, Color.Tomato)
                Else
                    If cboProducts.SelectedValue = 2 Then
                        Dim myBar_behind_StandardBowl As BarItem = myPane.AddBar("Actual " & cboProducts.Text, Volume, Color.LightBlue)
                        myBar_behind_StandardBowl.Bar.Fill = New Fill(Color.Tomato, Color.White, Color.Tomato)
                        myBar_behind_StandardBowl = myPane.AddBar("Actual " & prod1name, Volume_Prod2, Color.LightBlue)
                        myBar_behind_StandardBowl.Bar.Fill = New Fill(Color.LightBlue, Color.White, Color.LightBlue)
                    Else
                        If cboProducts.SelectedValue = 4 Then
                            Dim myBar_behind_StandardBowl As BarItem = myPane.AddBar("Actual " & cboProducts.Text, Volume, Color.LightBlue)
                            myBar_behind_StandardBowl.Bar.Fill = New Fill(Color.LightBlue, Color.White, Color.LightBlue)
                            myBar_behind_StandardBowl = myPane.AddBar("Actual " & prod2name, Volume_Prod2, Color.LightBlue)
                            myBar_behind_StandardBowl.Bar.Fill = New Fill(Color.Tomato, Color.White, Color.Tomato)
                        Else
                            If cboProducts.SelectedValue = 5 Then
                                Dim myBar_behind_StandardBowl As BarItem = myPane.AddBar("Actual " & cboProducts.Text, Volume, Color.LightBlue)
                                myBar_behind_StandardBowl.Bar.Fill = New Fill(Color.Tomato, Color.White, Color.Tomato)
                                myBar_behind_StandardBowl = myPane.AddBar("Actual " & prod1name, Volume_Prod2, Color.LightBlue)
                                myBar_behind_StandardBowl.Bar.Fill = New Fill(Color.LightBlue, Color.White, Color.LightBlue)
                            Else
                                ' Unpaired products get a single light blue bar.
                                Dim myBar_behind_StandardBowl As BarItem = myPane.AddBar("Actual " & cboProducts.Text, Volume, Color.LightBlue)
                                myBar_behind_StandardBowl.Bar.Fill = New Fill(Color.LightBlue, Color.White, Color.LightBlue)
                            End If
                        End If
                    End If
                End If
            End If

            ' In stack mode, each date's bar height is the sum of the selected and the partner
            ' volume.
            myPane.BarSettings.Type = BarType.Stack

            myPane.Chart.Fill = New Fill(Color.White, Color.Khaki, 45.0F)
            myPane.Chart.Border.GradientFill = New Fill(Color.White, Color.SteelBlue, Color.White, 45.0F)
            myPane.Fill = New Fill(Color.White, Color.SteelBlue, Color.White, 45.0F)

            ' AxisChange recomputes the scales from the data added so far, and this must happen
            ' before the left axis maximum is read below.
            zgc.AxisChange()
            zgc.Invalidate()


            ' Max is the auto-scaled top of the left axis, converted to Integer. Holiday markers
            ' are placed at 90% of it so they sit near the top of the volume range; a maximum of
            ' 5000 makes the query return 4500 in the Holiday column.
            Dim Max As Integer = myPane.YAxis.Scale.Max

            Dim holidays_dt As DataTable

            ' The marker height is formatted with the invariant culture so its decimal separator
            ' is a period inside the SQL text; the two picker dates are formatted by AssembleDate
            ' and quoted inline.
            holidays_dt = BD.ConsultView("select Name, Date, " & (Max * 0.9).ToString(System.Globalization.CultureInfo.InvariantCulture) & " as Holiday from HOLIDAYS where date between " & "'" & AssembleDate(fromDTP.Value) & "'" & " AND " & "'" & AssembleDate(ToDTP.Value) & "'")

            If holidays_dt.Rows.Count > 0 Then
                ' Every holiday point has the same Y, taken from the query, and carries the
                ' holiday name as its tag.
                With Holidays
                    .DataSource = holidays_dt
                    .XDataMember = "Date"
                    .YDataMember = "Holiday"
                    .TagDataMember = "Name"
                End With

                ' This curve is added after AxisChange, so the scales were computed without it.
                ' The repaint queued by Invalidate happens later, so it is still drawn.
                Dim myCurve As LineItem = myPane.AddCurve("Holidays", Holidays, Color.Transparent, SymbolType.Square)
                Logo_Line("Holiday", myCurve)
            End If

        Catch ex As Exception
            ' Any failure, such as a missing column or a DataSet with no tables, shows its message
            ' and leaves the pane with the curves added up to that point.
            MsgBox(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' The aggregate chart of a tree level: Level is the node's level (1 Region, 2 Market,
    ''' 3 Submarket) and names the MODEL column that LevelFilter is matched against. Volume, rolling
    ''' average, goal and cost are the level's own stations averaged per brand and date; each brand
    ''' of the level gets one average price curve, drawn when its KC box is checked.
    ''' </summary>
    Private Sub CreateGrapSubmarket(ByVal zgc As ZedGraphControl, ByVal Level As Integer, ByVal LevelFilter As String)
        Try
            ' Indexed by Level, so 1 to 3 pick Region, Market or Submarket and 0 would pick
            ' Country. Any other value throws, and the Catch reports it.
            Dim LevelName() As String = {"Country", "Region", "Market", "Submarket"}
            ' Unlike CreateGraph, each table is bound inline and its curve is added at once, so
            ' drawing order follows the order of the branches below.
            Dim myPane As GraphPane = zgc.GraphPane
            myPane.CurveList.Clear()
            myPane.GraphObjList.Clear()
            zgc.IsShowPointValues = True
            myPane.Title.Text = "Price Trends & Volume Performance" & " - " & LevelFilter & " - " & cboProducts.Text
            myPane.XAxis.Title.Text = "Date"
            myPane.YAxis.Title.Text = SettingVOLUME_UNIT
            myPane.Y2Axis.Title.Text = SettingCURRENCY

            Dim Product As Integer = cboProducts.SelectedValue
            Dim Curve As LineItem

            If chbGoal.Checked Then
                ' All three goal curves share this one table. Its null cells are passed to the
                ' chart as they come, with no forward fill.
                Dim goalDT As DataTable = ctlGraph.returnVolumeOBJbyProductDateModel(fromDTP.Value, ToDTP.Value, Product, LevelName(Level), LevelFilter).Tables(0)
                Curve = myPane.AddCurve("Volume Goal", New DataSourcePointList With {.DataSource = goalDT, .XDataMember = "Fecha", .YDataMember = "VolumeGoal", .TagDataMember = "VolumeGoal"}, Color.Orange, SymbolType.Default)
                Curve.Symbol.Fill = New Fill(Color.Orange)
                Curve.Line.Width = 3
                Curve.Line.IsSmooth = True
                Curve = myPane.AddCurve("Lower Bound", New DataSourcePointList With {.DataSource = goalDT, .XDataMember = "Fecha", .YDataMember = "Lower", .TagDataMember = "Lower"}, Color.Blue, SymbolType.Default)
                Curve.Line.Width = 3
                Curve = myPane.AddCurve("Upper Bound", New DataSourcePointList With {.DataSource = goalDT, .XDataMember = "Fecha", .YDataMember = "Upper", .TagDataMember = "Upper"}, Color.Blue, SymbolType.Default)
                Curve.Line.Width = 3
            End If

            If chb7dayRollingAVG.Checked Then
                Dim raDT As DataTable = ctlGraph.returnVolumeRollinAvgbyProductDateModel(fromDTP.Value, ToDTP.Value, Product, LevelName(Level), LevelFilter).Tables(0)
                Curve = myPane.AddCurve("Volume 7DRA", New DataSourcePointList With {.DataSource = raDT, .XDataMember = "Fecha", .YDataMember = "Rolling_Avg_Volume", .TagDataMember = "Rolling_Avg_Volume"}, Color.Black, SymbolType.Default)
                Curve.Line.Width = 3
                Curve.Symbol.Fill = New Fill(Color.Black)
            End If

            If chbCost.Checked Then
                Dim costDT As DataTable = ctlGraph.returnCostByProductDateModel(fromDTP.Value, ToDTP.Value, Product, LevelName(Level), LevelFilter).Tables(0)
                ' At this level the cost value is read from a Cost column, whereas CreateGraph
                ' reads Costo.
                Curve = myPane.AddCurve("Cost", New DataSourcePointList With {.DataSource = costDT, .XDataMember = "Fecha", .YDataMember = "Cost", .TagDataMember = "Cost"}, Color.RoyalBlue, SymbolType.Circle)
                Curve.Line.Width = 3
                Curve.IsY2Axis = True
            End If

            ' One curve per brand (and product, when all prices are shown), in the query's order;
            ' the nth group takes the KCn box, colour and label, at most nine.
            Dim KCBox() As CheckBox = {KC1, KC1, KC2, KC3, KC4, KC5, KC6, KC7, KC8, KC9}
            ' Index 0 of both arrays is filler so that curve_cont, which counts from 1, indexes
            ' them directly. Index n pairs box KCn with the colour CreateGraph uses for its nth
            ' model curve.
            Dim KCColor() As Color = {Color.Green, Color.Green, Color.Brown, Color.Blue, Color.Teal, Color.Violet, Color.SandyBrown, Color.SlateGray, Color.Tomato, Color.Turquoise}
            Dim curve_cont As Integer = 0
            ' Labels 1 to 9 are cleared so a shorter result leaves no stale names for
            ' Turn_kC_On_off.
            For i As Integer = 1 To 9
                KC_Graph_Name(i) = ""
            Next
            ' chbAllPricesFull is passed to the query and also decides below whether labels carry
            ' the product ID.
            Dim priceDT As DataTable = ctlGraph.returnPriceByProductDateModel2(fromDTP.Value, ToDTP.Value, Product, LevelName(Level), LevelFilter, chbAllPricesFull.Checked).Tables(0)
            ' group holds the key of the curve being filled. It starts as Nothing, so the first
            ' row always opens a new group.
            Dim group As String = Nothing
            Dim KC_List As PointPairList = Nothing
            For Each Row As DataRow In priceDT.Rows
                ' The key is Brand-Product_ID even when labels show only the brand, so rows must
                ' arrive sorted by that key. For example, rows keyed A-1, A-1, B-1 give two
                ' groups: KC1 with two points and KC2 with one.
                If Row("Brand") & "-" & Row("Product_ID") <> group Then
                    ' A tenth key ends the loop with curve_cont left at 9, so at most nine groups
                    ' are built.
                    If curve_cont = 9 Then Exit For
                    curve_cont += 1
                    group = Row("Brand") & "-" & Row("Product_ID")
                    KC_Graph_Name(curve_cont) = Row("Brand") & IIf(chbAllPricesFull.Checked, "-" & Row("Product_ID"), "")
                    KC_List = New PointPairList
                    ' An unchecked box still records the label and gets a fresh list; its points
                    ' are collected, but no curve is added for them.
                    If KCBox(curve_cont).Checked Then
                        Curve = myPane.AddCurve(KC_Graph_Name(curve_cont), KC_List, KCColor(curve_cont), SymbolType.Square)
                        Logo_Line(Row("Brand"), Curve)
                        Curve.Line.Width = 2
                        Curve.IsY2Axis = True
                    End If
                End If
                ' Date() drops the time of day. Each point's tag is the N_Outl value followed by "
                ' outlets".
                KC_List.Add(New XDate(CType(Row("Fecha"), DateTime).Date).XLDate, Row("Price"), CStr(Row("N_Outl")) & " outlets")
            Next
            ' Here the exact group count is passed, which is 0 when the price query returns no
            ' rows.
            Turn_kC_On_off(curve_cont)

            If chbVolume.Checked Then
                ' A single bar of the selected product's volume for the level; no partner bar is
                ' drawn here.
                Dim volDT As DataTable = ctlGraph.returnVolumebyProductDateModel1(fromDTP.Value, ToDTP.Value, Product, LevelName(Level), LevelFilter).Tables(0)
                Dim myBar As BarItem = myPane.AddBar("Actual " & cboProducts.Text, New DataSourcePointList With {.DataSource = volDT, .XDataMember = "Fecha", .YDataMember = "Volume", .TagDataMember = "Volume"}, Color.LightBlue)
                myBar.Bar.Fill = New Fill(Color.LightBlue, Color.White, Color.LightBlue)
            End If

            ' The legend follows TS_CKBX_Legend as in CreateGraph, but its font size is left as it
            ' is.
            myPane.Legend.IsVisible = Not TS_CKBX_Legend.Checked
            myPane.XAxis.Type = AxisType.Date
            myPane.XAxis.MajorGrid.IsVisible = True
            myPane.XAxis.Scale.FontSpec.Angle = 90
            myPane.XAxis.Scale.MinorUnit = DateUnit.Day
            myPane.XAxis.Scale.MajorStep = 7
            myPane.XAxis.Scale.FontSpec.Size = 6
            myPane.XAxis.Scale.Format = "ddd-MMM-dd-yy"
            ' The X axis is pinned to the same picker range used by every query above.
            myPane.XAxis.Scale.Min = fromDTP.Value.ToOADate
            myPane.XAxis.Scale.Max = ToDTP.Value.ToOADate
            myPane.YAxis.Scale.FontSpec.FontColor = Color.Red
            myPane.YAxis.Title.FontSpec.FontColor = Color.Red
            myPane.YAxis.Scale.Min = 0
            myPane.Y2Axis.IsVisible = True
            myPane.Y2Axis.Scale.FontSpec.FontColor = Color.Blue
            myPane.Y2Axis.Title.FontSpec.FontColor = Color.Blue
            myPane.Y2Axis.MajorGrid.IsVisible = True
            myPane.Y2Axis.Scale.MinAuto = True
            myPane.Chart.Fill = New Fill(Color.White, Color.Khaki, 45.0F)
            myPane.Fill = New Fill(Color.White, Color.SteelBlue, Color.White, 45.0F)

            ' Scales are recomputed after all curves and bars are added, and the repaint is
            ' queued.
            zgc.AxisChange()
            zgc.Invalidate()
        Catch ex As Exception
            ' Errors, including an out-of-range Level or a missing column, are shown in a message
            ' box, and the pane keeps what was added before the failure.
            MsgBox(ex.Message)
        End Try
    End Sub
End Class

End Namespace
