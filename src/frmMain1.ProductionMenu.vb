' Menu and button handlers for the main form. They draw a station's outlet hull and zone polygons
' on the map, run batch jobs over the VOLUME, PRICE, VOLUME_OBJ and MODEL tables, add a competitor
' row to MODEL, and open companion forms. Most handlers build SQL text from the tree selection,
' the fromDTP/ToDTP date range or an InputBox value. They then loop over the returned rows and
' call per-station routines on the class. The map handler and loadArea share the polygons overlay
' on MyBCGMAP. Long loops write their row counter into Me.Text as a progress display.
Imports GalneNia.BCGPARA
Imports System.Data.SqlClient
Imports GMap.NET.WindowsForms

Namespace GalneNia
Partial Public Class frmMain1
    Inherits Syncfusion.Windows.Forms.MetroForm

    ''' <summary>
    ''' Station ID that butAddModel_Click uses for its MODEL and PRICE_TACTICS lookups and its
    ''' insert. WinterToolStripMenuItem_Click declares a local with the same name, so its loop never
    ''' touches this field.
    ''' </summary>
    Private Estacion As Integer
    Private EDS_NOMBRE As String

    ''' <summary>
    ''' Opens the map window once, guarded by IS_MAP_LOADED. It then draws the hull of every outlet
    ''' linked to the selected station through MODEL.KC_ID and appends the zone polygon whose SO_ID
    ''' equals the node tag. The overlay is cleared before the hull is drawn, so the zone polygon
    ''' added afterwards survives.
    ''' </summary>
    Private Sub DisplayToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DisplayToolStripMenuItem.Click

        ' The flag is set right after Show, so later clicks reuse the open map instead of opening
        ' another window.
        If Not IS_MAP_LOADED Then
            Dim MAP As New frmDORVANEX_MAP
            MAP.Show()
            IS_MAP_LOADED = True
        End If


        ' Without a selected tree node there is no station to draw.
        If TreeView1.SelectedNode Is Nothing Then Exit Sub
        EDS_NOMBRE = TreeView1.SelectedNode.Text
        Dim EDS_ID As Integer


        ' The Tag object is converted implicitly to Integer, so a tag that is not numeric throws
        ' here, outside the Try.
        EDS_ID = TreeView1.SelectedNode.Tag
        Dim dt As DataTable
        Try
            ' Rows come ordered by latitude, then longitude, and Draw_Center_Polygon_Hull receives
            ' them in that order.
            dt = BD.QueryView("Select OUTL.LONX_NUM,OUTL.LATY_NUM from MODEL INNER JOIN OUTL ON OUTL.OUTL_ID=MODEL.KC_ID WHERE MODEL.EDS_ID=" & EDS_ID & " Order by OUTL.Laty_Num, OUTL.LonX_Num")
            ' The clear sits inside the Try after the query. If the query fails, the old polygons
            ' stay on the map and only the message is shown.
            polygons.Polygons.Clear()
            Draw_Center_Polygon_Hull(MyBCGMAP, True, dt, polygons, "CIA: " & EDS_ID, "CIA")
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


        ' The filter is passed as a raw WHERE fragment; for example, a tag of 17 becomes " SO_ID =
        ' 17".
        loadArea(" SO_ID = " & TreeView1.SelectedNode.Tag)

        ' Every polygon in the overlay, hull and zone alike, is made clickable.
        For i = 0 To polygons.Polygons.Count - 1
            polygons.Polygons(i).IsHitTestVisible = True
        Next

    End Sub

    ''' <summary>
    ''' Zones is a SQL WHERE condition. All coordinate rows it matches, ordered by zone and then
    ''' SeqNum, go into one polygon, styled from the ZONES row of the last zone read. If the
    ''' condition matches several zones, their points are joined into a single polygon, and only the
    ''' last zone's color and name apply.
    ''' </summary>
    Sub loadArea(ByVal Zones As String)

        ' An empty condition would leave "where  order by" in the query, so it is stopped here
        ' with a message.
        If Zones.Length = 0 Then
            MsgBox("please select at least one zone")
            Exit Sub
        End If

        Dim coor As DataTable = BD.QueryView("select Lat, Lon, NAME, ZONES.ZONE_ID  from ZONES_COORDINATES inner join ZONES on (ZONES.ZONE_ID=ZONES_COORDINATES.ZONEID ) where " & Zones & " order by ZONES.ZONE_ID, SeqNum")
        Dim Z As DataTable = BD.QueryView("select ZONE_ID, Color, NAME, Transparency from ZONES where " & Zones & " order by ZONES.ZONE_ID")

        ' Last ends as the ZONE_ID of the final coordinate row. With no rows it stays 0, and the
        ' Select below then matches only a zone whose ID is 0.
        Dim Last As Integer = 0
        Dim points As List(Of GMap.NET.PointLatLng) = New List(Of GMap.NET.PointLatLng)
        Dim area As Single = 0
        Dim centroidX As Single = 0
        Dim centroidY As Single = 0
        Dim transp As Integer = 40
        For i As Integer = 0 To coor.Rows.Count - 1
            ' Values go through ToString and Double.Parse, so the current culture's decimal
            ' separator decides how they parse.
            points.Add(New GMap.NET.PointLatLng(Double.Parse(coor.Rows(i)("lat").ToString), Double.Parse(coor.Rows(i)("lon").ToString)))
            Last = coor.Rows(i)("ZONE_ID")
        Next

        Dim polygon As New GMapPolygon(points, "polygon")
        Dim Color As String = ""
        Dim Description As String = ""
        ' The filter runs on the in-memory Z table; if several rows matched, the last one would
        ' win.
        For Each row As DataRow In Z.Select("ZONE_ID = " & Last & "")
            Color = NZ(row("Color"), 0)
            Description = row("NAME").trim
            transp = NZ(row("Transparency"), 40)
        Next
        ' The color may be stored with or without "#", because any "#" is removed and one is added
        ' back. With Transparency 100 and color "00FF00", the fill is ARGB(100,0,255,0). Any
        ' failure, such as a bad hex code or an alpha above 255, falls back to red at alpha 40.
        Try
            Dim ColorCode As String = NZ(Color, "").trim
            If ColorCode <> "" Then
                polygon.Fill = New SolidBrush(System.Drawing.Color.FromArgb(transp, System.Drawing.ColorTranslator.FromHtml("#" & ColorCode.Replace("#", ""))))
            Else
                polygon.Fill = New SolidBrush(System.Drawing.Color.FromArgb(40, System.Drawing.Color.Red))
            End If
        Catch ex As Exception
            polygon.Fill = New SolidBrush(System.Drawing.Color.FromArgb(40, System.Drawing.Color.Red))
        End Try

        polygon.Name = Description
        polygon.Stroke = New Pen(System.Drawing.Color.Black, 5)
        ' The tag carries the zone ID so that a clicked polygon can be traced back to its zone.
        polygon.Tag = Last
        polygons.Polygons.Add(polygon)

        ' Repaints the map so the new polygon appears at once.
        MyBCGMAP.Refresh()

    End Sub

    Private Sub CalcElastToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CalcElastToolStripMenuItem.Click
        Calculate_Elasticities()
    End Sub

    ''' <summary>
    ''' An input of "0" selects stations with a null Rolling_Avg_Volume after fromDTP; any other
    ''' number selects only that station. For each station with a MODEL self row (KC_ID = EDS_ID),
    ''' each product 1 to 6 and each day from fromDTP to ToDTP, a trailing average is computed and
    ''' written back.
    ''' </summary>
    Private Sub DayRollinAVGToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DayRollinAVGToolStripMenuItem.Click
        Dim BD_EC As clsVOLUME
        BD_EC = New clsVOLUME

        Dim Dates As DataTable

        ' TryParse ends the handler on text that is not numeric, including the empty string a
        ' cancel returns. "00" parses to 0 but fails the x = "0" test, so it takes the
        ' single-station branch with ID 0.
        Dim x As String = InputBox("Ponga 0 para todas las estaciones, o el OUTL_ID:")
        Dim xId As Integer
        If Not Integer.TryParse(x, xId) Then Exit Sub

        If x = "0" Then
            Dates = BD.ConsultView("select distinct EDS_ID from VOLUME  where Rolling_Avg_Volume is null and  date >'" & AssembleDate(fromDTP.Value) & "' ")
        Else
            Dates = BD.ConsultView("select distinct EDS_ID from VOLUME  where EDS_ID= " & xId & " ")

        End If


        For j = 0 To Dates.Rows.Count - 1
            ' The query selects constant 1 for every E_EC column. Whenever the self row exists,
            ' the DBNull and nonzero checks below therefore pass for all six products.
            Dim dtC As DataTable = BD.ConsultView("SELECT " &
                                               " 1 as  E_EC1, " &
                                               " 1 as E_EC2, " &
                                               " 1 as E_EC3, " &
                                               " 1 as E_EC4, " &
                                               " 1 as  E_EC5, " &
                                               " 1 as E_EC6 " &
                                              "FROM MODEL M " &
                                              "WHERE M.EDS_ID=" & Dates.Rows(j).Item(0) & " and KC_ID=EDS_ID")
            Dim row As DataRow = Nothing
            Me.Text = j

            Dim a(6) As Boolean
            For i = 1 To 6
                If dtC.Rows.Count > 0 Then
                    row = dtC.Rows(0)

                    If Not IsDBNull(row("E_EC" & i)) Then

                        If row("E_EC" & i) <> 0 Then
                            ' One clsVOLUME instance is reused for every call; its ID, product and
                            ' date fields must be set before CalcRollingAverage and
                            ' ModifyRollingAverage run.
                            BD_EC._EDS_ID = Dates.Rows(j).Item(0)
                            BD_EC._Product_ID = i


                            Dim DATE_X = fromDTP.Value
                            While DATE_X <= ToDTP.Value

                                BD_EC._Date_ = DATE_X
                                ' The window runs from six days before DATE_X through DATE_X,
                                ' seven days inclusive.
                                BD_EC.CalcRollingAverage(DateAdd("d", -6, DATE_X), DATE_X)
                                BD_EC.ModifyRollingAverage()

                                ' The loop bound compares against ToDTP.Value, including its time
                                ' of day.
                                DATE_X = oneDaymore(DATE_X)
                            End While

                        End If
                    Else
                        a(i) = False

                    End If


                End If
            Next
        Next

        MsgBox("END!!")

    End Sub

    ''' <summary>
    ''' Rebuilds goal rows through CreateVolumenObjetivo for all stations or for one station, then
    ''' sets bands over the whole VOLUME_OBJ table. A goal of 1000 gets an upper bound of 1150 and a
    ''' lower bound of 900. Rows whose goal is zero or null are then deleted, again table-wide, even
    ''' when only one station was chosen.
    ''' </summary>
    Private Sub UpdateVolOIbjToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UpdateVolOIbjToolStripMenuItem.Click
        Dim Dates As DataTable
        Dim x As String = InputBox("Ponga 0 para todas las estaciones, o el eds_id:")
        Dim xId As Integer
        If Not Integer.TryParse(x, xId) Then Exit Sub
        If x = "0" Then
            Dates = BD.QueryView("select distinct EDS_ID from VOLUME ")

            For i = 0 To Dates.Rows.Count - 1
                CreateVolumenObjetivo(Dates.Rows(i).Item(0))
                Me.Text = i
            Next
        Else
            Dates = BD.QueryView("select distinct EDS_ID from VOLUME where EDS_ID= " & xId)

            For i = 0 To Dates.Rows.Count - 1
                CreateVolumenObjetivo(Dates.Rows(i).Item(0))
                Me.Text = i
            Next
        End If

        BD.ConsultUpdate("update VOLUME_OBJ set VolumeGoalUpper=VolumeGoal*1.15, " &
                         "VolumeGoalLower=VolumeGoal*0.9")

        BD.ConsultUpdate("delete from VOLUME_OBJ where " &
                         " VolumeGoal=0 or VolumeGoal is null")


        MsgBox("done")


    End Sub

    ''' <summary>
    ''' For each station selected from VVSR, loads its competitors' effects and derives E_EC2 to
    ''' E_EC4 from E_EC1 using fixed factors. An E_EC1 of 1 gives about 0.6923, 1.1538 and 0.8333.
    ''' Every listed station needs a MODEL self row, or Rows(0) throws.
    ''' </summary>
    Private Sub KEYCcmpAfterElastToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles KEYCcmpAfterElastToolStripMenuItem.Click
        Dim dtSTN As DataTable = BD.queryDataTable("Select distinct OUTL_ID FROM VVSR where CALC_VOL>0 And BR_NAME='QUADATOR' And Ref_PROD=1;")


        For S = 0 To dtSTN.Rows.Count - 1
            Dim DT As DataTable

            DT = BD.QueryView("Select PZ.Competitor_ID, vol_SO_EFFECT, " & _
                                "VVSR.OUTL_NAME, VVSR.BR_Name " & _
                                "From PZ " & _
                                "Inner Join VVSR on PZ.Competitor_ID=VVSR.OUTL_ID  " & _
                                "Where SO=" & dtSTN.Rows(S).Item(0) & " and VVSR.Ref_Prod=1 " & _
                                "and Vol_SO_EFFECT<>999999")
            Dim dtCEC As DataTable = BD.QueryView("Select E_EC1 from MODEL Where EDS_ID=" & dtSTN.Rows(S).Item(0) & " and EDS_ID=KC_ID")

            Dim E_EC1 As Decimal = dtCEC.Rows(0).Item(0)
            Dim E_EC2 As Decimal = 0.6923076923076923 * dtCEC.Rows(0).Item(0)
            Dim E_EC3 As Decimal = 1.6666666666666667 * E_EC2
            Dim E_EC4 As Decimal = 0.7222222222222222 * E_EC3

        Next

    End Sub

    ''' <summary>
    ''' Prompts for an outlet ID, then checks that the outlet exists in OUTL and is not already
    ''' linked to Estacion. Inserts an active MODEL row with KC_P1 to KC_P6 set to 0, copying the
    ''' location and bounds fields from the station's own row. Impact_SO takes a positive VOL_CHANGE
    ''' from PRICE_TACTICS, otherwise 0.
    ''' </summary>
    Private Sub butAddModel_Click(sender As Object, e As EventArgs) Handles butAddModel.Click


        Dim NewKcId As String = InputBox("Please, Input the ID of the KC to be added.")
        If NewKcId.Length = 0 Then : Exit Sub : End If
        Dim NewKcNum As Integer
        If Not Integer.TryParse(NewKcId, NewKcNum) Then : Exit Sub : End If

        Dim dt As DataTable
        dt = BD.QueryView("select outl_name, p1_br_name, laty_num, lonx_num from OUTL where OUTL_ID=" & NewKcNum)

        If dt.Rows.Count = 0 Then
            MsgBox("Outlet " & NewKcId.ToString & " does not exist...")
            Exit Sub
        End If

        Dim dtCheck As DataTable = BD.QueryView("select count(*) from MODEL where eds_id=" & Estacion & " and kc_id=" & NewKcNum)

        ' count(*) always returns one row, so Rows(0) exists.
        If dtCheck.Rows(0).Item(0) > 0 Then
            MsgBox("Outlet " & NewKcId.ToString & " is already added...")
            Exit Sub
        End If
        dtCheck = BD.QueryView("select VOL_CHANGE from PRICE_TACTICS where so_id=" & Estacion & " and CO_ID=" & NewKcNum & " and REF_PROD=1")
        Dim VOLCHANGE As Double = 0
        If dtCheck.Rows.Count > 0 Then
            If dtCheck.Rows(0).Item(0) > 0 Then
                VOLCHANGE = dtCheck.Rows(0).Item(0)
            End If
        End If

        Dim dt1 As DataTable
        ' Needs the station's own row (eds_id = kc_id); without it, dt1.Rows(0) throws before the
        ' insert.
        dt1 = BD.ConsultView("select Country, Region, Market, Submarket,Lower_Bound,Upper_Bound from MODEL where eds_id=kc_Id and eds_id=" & Estacion)

        ' Single quotes in text are doubled for SQL literals. Str writes numbers with a period as
        ' the decimal separator regardless of culture, plus a leading space for values that are
        ' not negative.
        BD.ConsultInsert("insert into MODEL(Country, Region, Market, Submarket, EDS_ID, Brand, Name, KC_ID, KC_P1, KC_P2, KC_P3, KC_P4, KC_P5, KC_P6, Active, Lower_Bound, Upper_Bound,Impact_SO) " &
                         "values ('" & dt1.Rows(0).Item("Country").ToString.Replace("'", "''") & "','" & dt1.Rows(0).Item("Region").ToString.Replace("'", "''") & "','" & dt1.Rows(0).Item("Market").ToString.Replace("'", "''") & "','" & dt1.Rows(0).Item("Submarket").ToString.Replace("'", "''") & "'," & Estacion & ",'" & dt.Rows(0).Item("p1_br_name").ToString.Replace("'", "''") & "', '" & dt.Rows(0).Item("outl_name").ToString.Replace("'", "''") & "'," & NewKcNum & ",0,0,0,0,0,0,1," & Str(dt1.Rows(0).Item("Lower_Bound")) & "," & Str(dt1.Rows(0).Item("Upper_Bound")) & "," & Str(VOLCHANGE) & ")")

        MsgBox("Outlet " & NewKcId.ToString & " Was successfully added.  Click the Refresh button to see the changes...")
        ' Redraws the same way the refresh button (Button4) does.
        ClearAll()
        What_to_Graph()

    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        ClearAll()
        What_to_Graph()
    End Sub

    Private Sub VolumeImpactToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VolumeImpactToolStripMenuItem.Click
        ' Assumes a tree node is selected; otherwise SelectedNode is Nothing and this line throws.
        With New Frm_Vol_Interplay
            .INI(TreeView1.SelectedNode.Text, TreeView1.SelectedNode.Tag)
            .Show()
        End With
    End Sub

    ''' <summary>
    ''' For each KC_ID in PRICE and each product 1 to 6, reads prices from 14 days before fromDTP
    ''' onward. A row is inserted for each missing day between consecutive dates, repeating the
    ''' earlier price. Rows on day D at 10.5 and on day D+3 give a diff of 3, so D+1 and D+2 are
    ''' inserted at 10.5.
    ''' </summary>
    Private Sub FillPriceGapsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FillPriceGapsToolStripMenuItem.Click
        Dim dt As DataTable
        dt = BD.QueryView("select distinct KC_ID as eds_id from PRICE ")

        For i = 0 To dt.Rows.Count - 1
            Dim OUTL_ID As Integer = dt.Rows(i).Item(0)
            Me.Text = i
            For j = 1 To 6

                Dim DtNew = BD.QueryView("SELECT * FROM PRICE WHERE KC_ID=" & OUTL_ID & " AND PRODUCT_ID=" & j & " and date>='" & AssembleDate(fromDTP.Value.AddDays(-14)) & "' order by DATE ")

                ' Stops at Count - 2 so that row r + 1 exists; zero or one row skips the loop.
                For r = 0 To DtNew.Rows.Count - 2
                    Dim diff As Integer = DateDiff(DateInterval.Day, DtNew.Rows(r)("Date"), DtNew.Rows(r + 1)("Date"))
                    Dim DAte_override As Date = DtNew.Rows(r)("Date")
                    Dim cont As Integer = 0
                    While (diff > 1)
                        cont += 1

                        ' ConsultInsert receives the value list first and the table with its
                        ' column list second.
                        BD.ConsultInsert(OUTL_ID.ToString & "," & j.ToString & ",'" & AssembleDate(DAte_override.AddDays(cont)) & "'," & DtNew.Rows(r)("PRICE") & "", "PRICE(KC_ID,Product_ID,Date,PRICE)")

                        diff -= 1
                    End While
                Next

                ' The tail is extended only for series with more than 50 rows whose last date is
                ' later than 14 days before ToDTP. If the last date is three days before ToDTP,
                ' rows are added for the next two days and for ToDTP's date, all at the last
                ' price.
                If DtNew.Rows.Count > 50 Then
                    Dim lastDate As Date = DtNew.Rows(DtNew.Rows.Count - 1)("date")
                    ' The tail keeps the stored value, like the gap rows above.
                    Dim lastPrice As Object = DtNew.Rows(DtNew.Rows.Count - 1)("price")
                    If lastDate > ToDTP.Value.AddDays(-14) Then
                        While lastDate < ToDTP.Value.Date
                            lastDate = lastDate.AddDays(1)
                            BD.ConsultInsert(OUTL_ID.ToString & "," & j.ToString & ",'" & AssembleDate(lastDate) & "'," & lastPrice, "PRICE(KC_ID,Product_ID,Date,PRICE)")
                        End While
                    End If
                End If

            Next
        Next
        MsgBox("done")

    End Sub

    Private Sub PriceImpactToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PriceImpactToolStripMenuItem.Click
        With New Frm_Price_Comparison
            ' ToDTP's value is passed along as the comparison date.
            .INI(TreeView1.SelectedNode.Text, TreeView1.SelectedNode.Tag, ToDTP.Value)
            .Show()
        End With
    End Sub

    ''' <summary>
    ''' Opens winter.dorvanex from the application folder in a hidden Excel instance and keeps the
    ''' application, workbook and sheet in form-level fields for the whole loop. For each distinct
    ''' PRICE date in range, each station in VOLUME, and each product whose KC_P flag is 1, it calls
    ''' winter_Fix_Anomalies with that date as both the start and the end.
    ''' </summary>
    Private Sub WinterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles WinterToolStripMenuItem.Click

        xlappl = New Microsoft.Office.Interop.Excel.Application
        With xlappl
            .Visible = False
            xlBook = .Workbooks.Open(AppDomain.CurrentDomain.BaseDirectory & "winter.dorvanex")
            xlworksheet = xlBook.Worksheets("WorkSht_DORVANEX")
        End With
        Dim dates As DataTable
        dates = BD.ConsultView("select distinct Date from PRICE where Date >= '" & AssembleDate(fromDTP.Value) & "' and Date <='" & AssembleDate(ToDTP.Value) & "'")
        For i = 0 To dates.Rows.Count - 1
            Me.Text = i
            Dim Estacion As Integer
            ' The station list is queried again for each date, giving the same rows every time.
            Dim dtSTN As DataTable = BD.ConsultView("select distinct EDS_ID from VOLUME ")
            For iEDS_ID = 0 To dtSTN.Rows.Count - 1
                Estacion = dtSTN.Rows(iEDS_ID).Item(0)

                Dim dtC As DataTable = BD.ConsultView("SELECT " &
                                         " M.KC_P1, " &
                                         " M.KC_P2, " &
                                         " M.KC_P3, " &
                                         " M.KC_P4, " &
                                         " M.KC_P5, " &
                                         " M.KC_P6 " &
                                          "FROM MODEL M " &
                                          "WHERE M.EDS_ID=" & Estacion & " and KC_ID=EDS_ID")

                Dim row As DataRow = Nothing
                Dim a(6) As Boolean
                For icontador = 1 To 6
                    If dtC.Rows.Count > 0 Then
                        row = dtC.Rows(0)

                        If Not IsDBNull(row("KC_P" & icontador)) And NZ(row("KC_P" & icontador), 0) = 1 Then

                            winter_Fix_Anomalies(Estacion, icontador, dates.Rows(i).Item(0), dates.Rows(i).Item(0))

                        Else
                            a(icontador) = False
                        End If
                    End If

                Next

            Next
        Next
        ' Close(False) discards any changes to the workbook. Quit ends the Excel instance, and the
        ' references are cleared.
        xlBook.Close(False, System.Reflection.Missing.Value, System.Reflection.Missing.Value)
        xlworksheet = Nothing
        xlBook = Nothing
        xlappl.Quit()
        xlappl = Nothing
        MsgBox("done")


    End Sub

    Private Sub ImportToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImportToolStripMenuItem.Click
        Dim FRM = New frmImportPricesPanama
        ' Show(Me) makes this form the owner, so the import window stays above it and closes with
        ' it.
        FRM.Show(Me)

    End Sub

End Class
End Namespace
