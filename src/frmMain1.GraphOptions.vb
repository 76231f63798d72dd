' Draws the volume-objective chart and manages the KC selector controls and graph sizing for the
' main form. Turn_kC_On_off shows the first N of nine KC controls and labels them from
' KC_Graph_Name. CreateGrapVolAdjust queries ctlGraph for goal, actual and rolling-average
' volumes, fills null values, and binds them as line curves and stacked bars on the given
' control's pane, then recalculates and repaints zcgVolumenObjetivo. Resizing the form keeps zg1
' and zcgVolumenObjetivo fitted to TabPage1, and the refresh button runs ClearAll before
' What_to_Graph.
Imports MySql.Data.MySqlClient
Imports System.Math
Imports Syncfusion.Windows.Forms
Imports Syncfusion.Grouping
Imports ZedGraph

Namespace GalneNia

Partial Public Class frmMain1
    Inherits Syncfusion.Windows.Forms.MetroForm

    ''' <summary>
    ''' Indices 0 to 9 exist, but only 1 to 9 are read here, one per KC control.
    ''' </summary>
    Private KC_Graph_Name(9) As String
    ''' <summary>
    ''' Owned by the form and reused across redraws; its EDS id is copied from ctl before each set
    ''' of queries.
    ''' </summary>
    Private ctlGraph As New ctlGraphic

    ''' <summary>
    ''' Hides all nine KC controls, refreshes their tooltips, then shows the first N_Eds of them.
    ''' For example, 3 shows KC1 to KC3. Any value outside 1 to 9, including 0 or a negative number,
    ''' matches no case and leaves all of them hidden.
    ''' </summary>
    Private Sub Turn_kC_On_off(ByVal N_Eds As Integer)


        KC1.Visible = False
        KC2.Visible = False
        KC3.Visible = False
        KC4.Visible = False
        KC5.Visible = False
        KC6.Visible = False
        KC7.Visible = False
        KC8.Visible = False
        KC9.Visible = False

        ' Tooltips are set even on hidden controls, so a control shows the current name as soon as
        ' it becomes visible.
        ToolTip1.SetToolTip(KC1, KC_Graph_Name(1))
        ToolTip1.SetToolTip(KC2, KC_Graph_Name(2))
        ToolTip1.SetToolTip(KC3, KC_Graph_Name(3))
        ToolTip1.SetToolTip(KC4, KC_Graph_Name(4))
        ToolTip1.SetToolTip(KC5, KC_Graph_Name(5))
        ToolTip1.SetToolTip(KC6, KC_Graph_Name(6))
        ToolTip1.SetToolTip(KC7, KC_Graph_Name(7))
        ToolTip1.SetToolTip(KC8, KC_Graph_Name(8))
        ToolTip1.SetToolTip(KC9, KC_Graph_Name(9))

        ' The cases are cumulative: each one turns on every control up to its number, never a
        ' single control alone.
        Select Case N_Eds
            Case 1
                KC1.Visible = True
            Case 2
                KC1.Visible = True
                KC2.Visible = True
            Case 3
                KC1.Visible = True
                KC2.Visible = True
                KC3.Visible = True
            Case 4
                KC1.Visible = True
                KC2.Visible = True
                KC3.Visible = True
                KC4.Visible = True
            Case 5
                KC1.Visible = True
                KC2.Visible = True
                KC3.Visible = True
                KC4.Visible = True
                KC5.Visible = True
            Case 6
                KC1.Visible = True
                KC2.Visible = True
                KC3.Visible = True
                KC4.Visible = True
                KC5.Visible = True
                KC6.Visible = True
            Case 7
                KC1.Visible = True
                KC2.Visible = True
                KC3.Visible = True
                KC4.Visible = True
                KC5.Visible = True
                KC6.Visible = True
                KC7.Visible = True
            Case 8
                KC1.Visible = True
                KC2.Visible = True
                KC3.Visible = True
                KC4.Visible = True
                KC5.Visible = True
                KC6.Visible = True
                KC7.Visible = True
                KC8.Visible = True
            Case 9
                KC1.Visible = True
                KC2.Visible = True
                KC3.Visible = True
                KC4.Visible = True
                KC5.Visible = True
                KC6.Visible = True
                KC7.Visible = True
                KC8.Visible = True
                KC9.Visible = True
        End Select

    End Sub

    ''' <summary>
    ''' The name argument appears only in the title. Every curve is rebuilt from fresh queries over
    ''' the fromDTP to ToDTP range for the product selected in cboProducts.
    ''' </summary>
    Private Sub CreateGrapVolAdjust(ByVal zgc As ZedGraphControl, ByVal name As String)
        Dim gp As New GraphPane()

        ' The new pane made above is replaced by the control's own pane. Clearing its curves and
        ' objects keeps repeated calls from piling old series onto the chart.
        gp = zgc.GraphPane
        gp.CurveList.Clear()
        gp.GraphObjList.Clear()

        zgc.IsShowPointValues = True

        gp.Title.Text = "Volume Objetive - " & name & " - " & cboProducts.Text
        gp.XAxis.Title.Text = "Date"
        gp.YAxis.Title.Text = SettingVOLUME_UNIT
        gp.Y2Axis.Title.Text = SettingCURRENCY

        Dim ActualPrice As New DataSourcePointList
        Dim SuperPrice As New DataSourcePointList
        Dim RollingAVG As New DataSourcePointList
        Dim GoalPrice As New DataSourcePointList
        Dim UpperBound As New DataSourcePointList
        Dim LowerBound As New DataSourcePointList

        Dim edsDs As New DataSet
        Dim FuelCostDs As New DataSet
        Dim FuelCostDs1 As New DataSet
        Dim PlantadosDS As New DataSet
        Dim GoalPriceDS As New DataSet
        Dim ListDataTbl As New DataTable
        Dim dtHoldachieve As New DataTable

        Dim dtrFC As DataRow
        Dim edsCmd As New MySqlCommand
        Dim edsAdapter As New MySqlDataAdapter
        ' The id from ctl is copied into ctlGraph before any of the query calls below.
        ctlGraph.SetEDS_ID(ctl.GetEDS_ID)
        ' Table 0 is read through the columns Fecha, VolumeGoal, Upper and Lower.
        GoalPriceDS = ctlGraph.returnVolumeOBJbyEDSProductDateModel(fromDTP.Value, ToDTP.Value, cboProducts.SelectedValue)

        Dim intLoop As Integer
        'TABLA 0
        With GoalPrice
            .DataSource = GoalPriceDS.Tables(0)
            .XDataMember = "Fecha"
            .YDataMember = "VolumeGoal"
            .TagDataMember = "VolumeGoal"
        End With

        With UpperBound
            .DataSource = GoalPriceDS.Tables(0)
            .XDataMember = "Fecha"
            .YDataMember = "Upper"
            .TagDataMember = "Upper"
        End With

        With LowerBound
            .DataSource = GoalPriceDS.Tables(0)
            .XDataMember = "Fecha"
            .YDataMember = "Lower"
            .TagDataMember = "Lower"
        End With

        FuelCostDs = ctlGraph.returnVolumebyEDSProductDateModel(fromDTP.Value, ToDTP.Value, cboProducts.SelectedValue)
        ' With no actual-volume rows, the method stops here. The pane stays cleared, with only its
        ' titles set, and the axis and repaint steps at the end are skipped.
        If FuelCostDs.Tables(0).Rows.Count = 0 Then
            Exit Sub
        End If

        ' Products 1 and 2 are paired: each loads the other's volume as the second stacked bar.
        ' For any other product, FuelCostDs1 stays an empty DataSet and SuperPrice is never bound.
        If cboProducts.SelectedValue = 1 Then
            FuelCostDs1 = ctlGraph.returnVolumebyEDSProductDateModel(fromDTP.Value, ToDTP.Value, 2)
        ElseIf cboProducts.SelectedValue = 2 Then
            FuelCostDs1 = ctlGraph.returnVolumebyEDSProductDateModel(fromDTP.Value, ToDTP.Value, 1)
        End If
        ' Null volumes are overwritten with 0 in the in-memory table, so every date has a numeric
        ' bar height.
        For intLoop = 0 To FuelCostDs.Tables(0).Rows.Count - 1
            dtrFC = FuelCostDs.Tables(0).Rows(intLoop)
            If IsDBNull(dtrFC("Volume")) = True Then
                dtrFC("Volume") = 0
            End If

        Next


        If cboProducts.SelectedValue = 1 Or cboProducts.SelectedValue = 2 Then
            For intLoop = 0 To FuelCostDs1.Tables(0).Rows.Count - 1
                dtrFC = FuelCostDs1.Tables(0).Rows(intLoop)
                If IsDBNull(dtrFC("Volume")) = True Then
                    dtrFC("Volume") = 0
                End If

            Next
        End If

        Dim FuelCostDsSA As DataSet
        FuelCostDsSA = ctlGraph.returnVolumeRollingAveragebyEDSProductDateModel(fromDTP.Value, ToDTP.Value, cboProducts.SelectedValue)

        Dim previusDtr As DataRow
        ' The loop counts rows of the actual-volume table but edits the rolling-average table, so
        ' that table must have at least as many rows. A null in the first row becomes 0. A later
        ' null copies the previous row, which has already been filled. For example, 5, null, null
        ' becomes 5, 5, 5, and null, 4 becomes 0, 4.
        For intLoop = 0 To FuelCostDs.Tables(0).Rows.Count - 1
            dtrFC = FuelCostDsSA.Tables(0).Rows(intLoop)
            If IsDBNull(dtrFC("Rolling_Avg_Volume")) = True Then
                If intLoop = 0 Then
                    dtrFC("Rolling_Avg_Volume") = 0
                Else
                    previusDtr = FuelCostDsSA.Tables(0).Rows(intLoop - 1)
                    dtrFC("Rolling_Avg_Volume") = previusDtr("Rolling_Avg_Volume")
                End If
            End If

        Next


        ' The bar series share the Fecha date column with the curves, so bars and lines line up on
        ' the same X positions.
        With ActualPrice
            .DataSource = FuelCostDs.Tables(0)
            .XDataMember = "Fecha"
            .YDataMember = "Volume"
            .TagDataMember = "Volume"
        End With
        If cboProducts.SelectedValue = 1 Or cboProducts.SelectedValue = 2 Then
            With SuperPrice
                .DataSource = FuelCostDs1.Tables(0)
                .XDataMember = "Fecha"
                .YDataMember = "Volume"
                .TagDataMember = "Volume"
            End With
        End If

        With RollingAVG
            .DataSource = FuelCostDsSA.Tables(0)
            .XDataMember = "Fecha"
            .YDataMember = "Rolling_Avg_Volume"
            .TagDataMember = "Rolling_Avg_Volume"
        End With
        Dim curve As LineItem
        ' The rolling average is always drawn, as a thick black line with filled symbols, whatever
        ' the state of the goal checkbox.
        curve = gp.AddCurve("7RAV", RollingAVG, Color.Black, SymbolType.Default)
        curve.Line.Width = 3
        curve.Symbol.Fill = New Fill(Color.Black)  '- 7RAV puente


        ' The goal line and its blue lower and upper bounds are added only when chbGoal is
        ' checked. They all come from the same goal table.
        If chbGoal.Checked = True Then

            curve = gp.AddCurve("Volume Goal", GoalPrice, Color.Orange, SymbolType.Default)
            curve.Symbol.Fill = New Fill(Color.Orange)
            curve.Line.Width = 3
            curve.Line.IsSmooth = True
            curve = gp.AddCurve("Lower Bound", LowerBound, Color.Blue, SymbolType.Default)
            curve.Symbol.Fill = New Fill(Color.Blue)
            curve.Line.Width = 3
            curve = gp.AddCurve("Upper Bound", UpperBound, Color.Blue, SymbolType.Default)
            curve.Symbol.Fill = New Fill(Color.Blue)
            curve.Line.Width = 3
        End If
        gp.Legend.FontSpec.Size = 10
        ' Date and time axis
        gp.XAxis.Type = AxisType.Date
        gp.XAxis.MajorGrid.IsVisible = True

        ' Date labels are turned vertical and shrunk to fit. Major steps are fixed at 7, with
        ' minor ticks each day.
        gp.XAxis.Scale.FontSpec.Angle = 90
        gp.XAxis.Scale.MinorStep = 1
        gp.XAxis.Scale.MinorUnit = DateUnit.Day
        gp.XAxis.Scale.MajorStepAuto = False
        gp.XAxis.Scale.MajorStep = 7
        gp.XAxis.Scale.FontSpec.Size = 6
        gp.XAxis.Scale.Format = "ddd-MMM-dd-yy"
        ' The X range is pinned to the picker values, converted to OLE dates to match the date
        ' axis, so sparse data still spans the whole chosen range.
        gp.XAxis.Scale.Min = fromDTP.Value.ToOADate
        gp.XAxis.Scale.Max = ToDTP.Value.ToOADate

        gp.YAxis.Scale.FontSpec.FontColor = Color.Red
        gp.YAxis.Title.FontSpec.FontColor = Color.Red
        gp.YAxis.MajorTic.IsOpposite = False
        gp.YAxis.MinorTic.IsOpposite = False
        gp.YAxis.MajorGrid.IsZeroLine = False
        gp.YAxis.Scale.Align = AlignP.Inside
        gp.YAxis.Scale.MaxAuto = True
        ' The Y axis always starts at 0 and only its maximum scales to the data.
        gp.YAxis.Scale.Min = 0
        ' The Y2 axis is hidden. The styling below takes effect only if it is made visible.
        gp.Y2Axis.IsVisible = False

        'ANTES HABIA CONDICIONAL DE IS VISIBLE SOLO PARA PREMIUM REGULAR
        gp.Y2Axis.Scale.FontSpec.FontColor = Color.Blue
        gp.Y2Axis.Title.FontSpec.FontColor = Color.Blue

        ' Align the Y2 axis labels so they are flush to the axis
        gp.Y2Axis.MajorTic.IsOpposite = False
        gp.Y2Axis.MinorTic.IsOpposite = False

        ' Show the Y2 axis grid lines
        gp.Y2Axis.MajorGrid.IsVisible = True

        ' Align the Y axes labels so they are flush to the axis
        gp.Y2Axis.Scale.Align = AlignP.Inside
        gp.Y2Axis.Scale.MaxAuto = True

        gp.Y2Axis.Scale.FontSpec.Size = 8
        gp.YAxis.Scale.FontSpec.Size = 8


        ' The colours follow the product, not the bar order. Product 1 is always light blue and
        ' product 2 always tomato, whichever of the two is selected. Any other product gets a
        ' single light-blue bar.
        If cboProducts.SelectedValue = 1 Then
            Dim bar As BarItem = gp.AddBar("Actual " + cboProducts.Text, ActualPrice, Color.LightBlue)
            bar.Bar.Fill = New Fill(Color.LightBlue, Color.White, Color.LightBlue)
            bar = gp.AddBar("Actual Super", SuperPrice, Color.LightBlue)
            bar.Bar.Fill = New Fill(Color.Tomato, Color.White, Color.Tomato)
        ElseIf cboProducts.SelectedValue = 2 Then
            Dim bar As BarItem = gp.AddBar("Actual " + cboProducts.Text, ActualPrice, Color.LightBlue)
            bar.Bar.Fill = New Fill(Color.Tomato, Color.White, Color.Tomato)
            bar = gp.AddBar("Actual Corriente", SuperPrice, Color.LightBlue)
            bar.Bar.Fill = New Fill(Color.LightBlue, Color.White, Color.LightBlue)
        Else
            Dim bar As BarItem = gp.AddBar("Actual " + cboProducts.Text, ActualPrice, Color.LightBlue)
            bar.Bar.Fill = New Fill(Color.LightBlue, Color.White, Color.LightBlue)
        End If
        ' Stacking places the paired product's bar on top of the selected one, so each date's bar
        ' height is their combined volume.
        gp.BarSettings.Type = BarType.Stack

        gp.Chart.Fill = New Fill(Color.White, Color.Khaki, 45.0F)
        gp.Chart.Border.GradientFill = New Fill(Color.White, Color.SteelBlue, Color.White, 45.0F)
        gp.Fill = New Fill(Color.White, Color.SteelBlue, Color.White, 45.0F)

        ' Any exception from rescaling is ignored, and the repaint below still runs.
        Try
            zcgVolumenObjetivo.AxisChange()
        Catch ex As Exception

        End Try

        zcgVolumenObjetivo.Invalidate()
    End Sub

    ''' <summary>
    ''' Both graph controls are resized together, so they keep matching TabPage1.
    ''' </summary>
    Private Sub Form1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        SetSize(zg1)
        SetSize(zcgVolumenObjetivo)
    End Sub

    ''' <summary>
    ''' The date goes through the current culture's short-date text and back, which yields the same
    ''' day at midnight.
    ''' </summary>
    Public Function TrimTimeFromDate(ByVal d As DateTime) As DateTime
        Return DateTime.Parse(d.ToShortDateString())

    End Function

    Private Sub SetSize(ByVal ZedControl As ZedGraph.ZedGraphControl)



        ' The position is fixed at 3, 39, and the size comes from TabPage1. For example, an 800 by
        ' 600 tab gives a 790 by 535 control.
        ZedControl.Location = New Point(3, 39)
        ' Leave a small margin around the outside of the control
        ZedControl.Size = New Size(TabPage1.Width - 10, _
                TabPage1.Height - 65)


    End Sub

    ''' <summary>
    ''' ClearAll runs before What_to_Graph, so the redraw starts from cleared graphs.
    ''' </summary>
    Private Sub Refresh_Graph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Refresh_Graph.Click
        ClearAll()
        What_to_Graph()
    End Sub

End Class
End Namespace
