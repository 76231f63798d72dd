' Lets the user load, save, clear and syntax-test a saved SQL query, and plot its result rows on
' the map. Loading records which table the query came from in sourceQueryID and LoadQueryID; Save,
' Save As and Clear read and change that state. Save overwrites only queries from the local
' QUERIES table, and Save As always inserts a new row there. The layer and address commands read
' the grid's checked "Selected_Item" rows and add markers to the map. The highway command walks
' ordered outlets and stores the driving distance between neighbours.
Imports MySql.Data.MySqlClient
Imports System.Threading
Imports GMap.NET.MapProviders
Imports GMap
Imports GMap.NET.WindowsForms
Imports GMap.NET
Imports GMap.NET.WindowsForms.Markers
Imports GMap.NET.WindowsForms.ToolTips
Imports System.Drawing.Drawing2D
Imports System.Math

Namespace GalneNia
Partial Public Class Frm_NewQuery
    Inherits Syncfusion.Windows.Forms.MetroForm

    ''' <summary>
    ''' The dialog sets LoadQueryID above zero only when a query was picked, so closing it without a
    ''' choice leaves the form as it was.
    ''' </summary>
    Private Sub TS_mnu_load_Click(sender As Object, e As EventArgs) Handles TS_mnu_load.Click
        Dim frm As New FrmQueryLoad With {
            .StartPosition = FormStartPosition.CenterParent
        }
        frm.ShowDialog(Me)
        If frm.LoadQueryID > 0 Then
            Me.LoadQueryID = frm.LoadQueryID
            Me.sourceQueryID = frm.sourceQueryID
            ' Save is enabled here and after Save As; Clear disables it again.
            TS_Mnu_Save.Enabled = True
            Dim dtQuery As DataTable
            ' A sourceQueryID of 1 reads the local QUERIES table. Any other value reads a
            ' per-client table whose name ends in the CLIENT_NAME of the PRODS row with
            ' REF_PROD=1, with hyphens removed. For example, a client name of "AB-C" gives
            ' QUERIES_ABC.
            If sourceQueryID = 1 Then
                dtQuery = QueryView("select * from QUERIES where ID=" & frm.LoadQueryID.ToString)
            Else
                dtQuery = QueryView("select * from DORVANEX_GENERIC_TBLS.QUERIES_" & NZ(QueryView("Select CLIENT_NAME FROM PRODS WHERE REF_PROD=1;").Rows(0).Item(0).ToString.Replace("-", ""), "") & " where ID=" & frm.LoadQueryID.ToString)
            End If
            Me.Text = " QUERY : " & dtQuery.Rows(0).Item("Name")
            ' The select and from columns are assigned without NZ, so they must not be NULL in the
            ' stored row.
            Select_str_RT.Text = dtQuery.Rows(0).Item("select")
            FROM_STR_RT.Text = dtQuery.Rows(0).Item("from")
            Where_str.Text = NZ(dtQuery.Rows(0).Item("where"), "")
            Groupby_str.Text = NZ(dtQuery.Rows(0).Item("Group_by"), "")
            having_Str.Text = NZ(dtQuery.Rows(0).Item("HAving"), "")
            Orderby_str.Text = NZ(dtQuery.Rows(0).Item("order_by"), "")
            ' Set_VARS is only read when the source table has that column, so tables without it
            ' still load.
            If dtQuery.Columns.Contains("Set_VARS") Then
                SET_VAR_TXT.Text = NZ(dtQuery.Rows(0).Item("Set_VARS"), "")
            End If

        End If

    End Sub

    Private Sub TS_Mnu_Save_Click(sender As Object, e As EventArgs) Handles TS_Mnu_Save.Click
        ' Only queries loaded from the local QUERIES table can be overwritten; regional or unsaved
        ' queries must go through Save As. EscapeString escapes quotes and backslashes, so the
        ' text may sit inside either the double-quoted or the single-quoted literals used here.
        If sourceQueryID = 1 Then
            QueryUpdate("update  QUERIES set `select`=""" & MySqlHelper.EscapeString(Select_str_RT.Text) & """,`from`=""" & MySqlHelper.EscapeString(FROM_STR_RT.Text) & """,`where`=""" & MySqlHelper.EscapeString(Where_str.Text) & """,`order_by`=""" & MySqlHelper.EscapeString(Orderby_str.Text) & """,`group_by`=""" & MySqlHelper.EscapeString(Groupby_str.Text) & """,`having`=""" & MySqlHelper.EscapeString(having_Str.Text) & """,`SET_VARS`='" & MySqlHelper.EscapeString(SET_VAR_TXT.Text) & "'  where ID=" & LoadQueryID & "")
        Else
            MsgBox("This query may be a regional query or it has not been previously saved. You cannot make changes in this query.  Use `save as` instead with a different name")
        End If
    End Sub

    Private Sub TS_Mnu_SAVE_AS_Click(sender As Object, e As EventArgs) Handles TS_Mnu_SAVE_AS.Click
        Dim prompt As String
        prompt = InputBox("Please enter the name of the query",
                 "Name:    ", "")

        ' InputBox returns an empty string on Cancel as well, so cancelling also shows the
        ' empty-name message.
        If Not prompt = "" Then

            Dim dtq As Integer
            ' The new ID is one more than the current maximum, and NZ turns the NULL of an empty
            ' table into 0. For example, a max of 41 gives 42, and an empty table gives 1.
            dtq = NZ((QueryView("select max(ID) from QUERIES").Rows(0).Item(0)), 0) + 1
            ' Values are inserted by position, so QUERIES columns must be ordered ID, name,
            ' select, from, where, order_by, group_by, SET_VARS, having. Double quotes in the text
            ' are turned into single quotes before escaping.
            Dim INS_STR As String = "insert into QUERIES values(" & dtq & ",""" & MySqlHelper.EscapeString(prompt) & """,""" & MySqlHelper.EscapeString(Select_str_RT.Text.Replace("""", "'")) & """,""" & MySqlHelper.EscapeString(FROM_STR_RT.Text.Replace("""", "'")) & """,""" & MySqlHelper.EscapeString(Where_str.Text.Replace("""", "'")) & """,""" & MySqlHelper.EscapeString(Orderby_str.Text.Replace("""", "'")) & """,""" & MySqlHelper.EscapeString(Groupby_str.Text.Replace("""", "'")) & """,""" & MySqlHelper.EscapeString(SET_VAR_TXT.Text.Replace("""", "'")) & """,""" & MySqlHelper.EscapeString(having_Str.Text.Replace("""", "'")) & """)"
            QueryInsert(INS_STR)
            ' From here on, Save overwrites this new row, because the query now counts as a local
            ' one.
            Me.LoadQueryID = dtq
            Me.sourceQueryID = 1
            TS_Mnu_Save.Enabled = True
            Me.Text = "QUERY : " & prompt
        Else
            MsgBox("Please do not leave this field empty.")
        End If
    End Sub

    ''' <summary>
    ''' SET_VAR_TXT and sourceQueryID keep their values. LoadQueryID is reset, and Save stays
    ''' disabled until a load or Save As.
    ''' </summary>
    Private Sub TS_Mnu_Clear_Click(sender As Object, e As EventArgs) Handles TS_Mnu_Clear.Click
        Where_str.Text = String.Empty
        Orderby_str.Text = String.Empty
        Groupby_str.Text = String.Empty
        having_Str.Text = String.Empty
        Select_str_RT.Text = String.Empty
        FROM_STR_RT.Text = String.Empty
        Where_str.Text = String.Empty
        Groupby_str.Text = String.Empty
        TS_Mnu_Save.Enabled = False
        Me.Text = "DORVANEX QUERY GENERATOR"
        Me.LoadQueryID = 0
        ' Columns are removed as well as the data source, so the next result does not inherit the
        ' old column layout.
        With DataGridView1
            .ClearSelection()
            .DataSource = Nothing
            .Columns.Clear()
        End With

    End Sub

    Private Sub TS_Mnu_SyntaxT_Click(sender As Object, e As EventArgs) Handles TS_Mnu_SyntaxT.Click
        Dim testQry As String
        ' The composed query is actually executed, so a test exercises the server, and any
        ' exception message is shown as the syntax error. A result with no tables shows no
        ' message.
        testQry = Build_Query()
        Try
            Dim dtstest As DataSet = QueryViewDataSet(testQry)
            If dtstest.Tables.Count = 0 Then
            Else
                MsgBox("Syntax is okay")
            End If
            dtstest.Dispose()
        Catch ex As Exception
            MsgBox("Syntax error: " & ex.Message)
        End Try
    End Sub

    Private Sub CenterMap(ByVal lat As Double, ByVal lng As Double)
        _myDORVANEXMap.Position = New PointLatLng(lat, lng)
    End Sub


    Private Sub ToolStripMenuItem2_Click(sender As Object, e As EventArgs)
        TS_StatusLabel1.Text = ""
        Try
            ' The DataSet table is looked up by the text of the FROM box, so that text must match
            ' a table name already filled into ds. EndCurrentEdit commits the row still being
            ' edited in the grid, so that da.Update includes it.
            Dim dtp As DataTable = ds.Tables(FROM_STR_RT.Text)
            DataGridView1.BindingContext(dtp).EndCurrentEdit()
            da.Update(dtp)
        Catch q As Exception
            MsgBox(q.Message)
        End Try
        TS_StatusLabel1.Text = "Table Has been saved..."
    End Sub


    Private Sub TS_MENU_HIGHWAY_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TS_MENU_HIGHWAY.Click
        'TEmporary proc only
        Try
            'Prepording direction
            Dim dorvanex_ib As DataTable = QueryView("Select OUTL.OUTL_ID ,OUTL.OUTL_NAME, OUTL.P1_BR_NAME, OUTL.OUTL_NAME, MUNICIPIO, Departamento, HIGHWAY_OUTL.RELATIVE_POSITION, OUTL.LADO, OUTL.LATY_NUM  From HIGHWAY_OUTL Inner Join OUTL on OUTL.OUTL_ID=HIGHWAY_OUTL.OUTL_ID  Where(HIGHWAY_OUTL.HIGHWAY_ID = 3 And Side = 1)  Order by RELATIVE_POSITION ")
            ' The loop starts at 1 so that each outlet, in RELATIVE_POSITION order, is paired with
            ' the one before it. The first outlet therefore gets no distance.
            For i = 1 To dorvanex_ib.Rows.Count - 1
                Dim dirA As DataTable = QueryView("select laty_num, lonx_num from OUTL where OUTL_ID=" & dorvanex_ib.Rows(i).Item("OUTL_ID"))
                Dim DirB As DataTable = QueryView("select laty_num, lonx_num from OUTL where OUTL_ID=" & dorvanex_ib.Rows(i - 1).Item("OUTL_ID"))
                ' The route runs from the previous outlet (dir1) to the current one (dir2), and
                ' the resulting distance is stored on the current outlet's row.
                Dim dir1 As New PointLatLng(DirB.Rows(0).Item(0), DirB.Rows(0).Item(1))
                Dim dir2 As New PointLatLng(dirA.Rows(0).Item(0), dirA.Rows(0).Item(1))
                Dim GoogDir As GDirections = Nothing
                Dim GRoute As GMapRoute = Nothing
                Dim stat As DirectionsStatusCode = DirectionsStatusCode.ZERO_RESULTS
                GMapProviders.GoogleMap.ApiKey = "YOUR_GOOGLE_MAPS_API_KEY"
                stat = GMapProviders.GoogleMap.GetDirections(GoogDir, dir1, dir2, False, False, False, True, True)

                ' On INVALID_REQUEST or OVER_QUERY_LIMIT the loop pauses two seconds and moves on
                ' without retrying that pair, so that outlet keeps its old DISTANCE_PREV. Other
                ' non-OK statuses are skipped without a pause.
                If stat = DirectionsStatusCode.OK Then

                    QueryUpdate("Update HIGHWAY_OUTL SET HIGHWAY_OUTL.DISTANCE_PREV =" & GoogDir.DistanceValue & " Where OUTL_ID=" & dorvanex_ib.Rows(i).Item("OUTL_ID") & "; ")
                ElseIf stat = DirectionsStatusCode.INVALID_REQUEST Then
                    'sleep 2 seconds
                    Thread.Sleep(2000)
                ElseIf stat = DirectionsStatusCode.OVER_QUERY_LIMIT Then
                    Thread.Sleep(2000)
                End If
            Next
            MsgBox("Finished")
        Catch q As Exception
            MsgBox(q.Message)
        End Try
    End Sub

    Private Sub TS_MNU_Item_FindAddress_Click(sender As Object, e As EventArgs) Handles TS_MNU_Item_FindAddress.Click
        Try
            TS_StatusLabel1.Text = "Search starts..."
            For Each Dgw As DataGridViewRow In DataGridView1.Rows
                ' The grid must have "Selected_Item" and "Address" columns. The checkbox value is
                ' converted to Boolean.
                Dim SelectedRow As Boolean = Dgw.Cells("Selected_Item").Value
                If SelectedRow Then
                    If Not Dgw.Cells("Address").Value.Length = 0 Then
                        Dim LatLng As String = ""
                        Dim GResolv As GeoCoderStatusCode = GeoCoderStatusCode.Unknow
                        Dim GPt As List(Of PointLatLng) = Nothing

                        ' The result is expected as "lat,lng" text and is parsed with the
                        ' invariant culture, so it needs a decimal point. For example,
                        ' "10.5,-66.9" gives a latitude of 10.5 and a longitude of -66.9.
                        LatLng = Geocode.GetLatLon(Dgw.Cells("Address").Value)
                        Dim data() As String = LatLng.Split(",")
                        Dim point As New PointLatLng(Double.Parse(data(0), System.Globalization.CultureInfo.InvariantCulture), Double.Parse(data(1), System.Globalization.CultureInfo.InvariantCulture))
                        CenterMap(point.Lat, point.Lng)
                        'Create the marker that will show the address info
                        Dim marker As New GMarkerGoogle(point,
                        GMap.NET.WindowsForms.Markers.GMarkerGoogleType.green) With {
                                .ToolTipText = Dgw.Cells("Address").Value
                            }
                        objectsMark.Markers.Add(marker)
                        ' Exit Sub ends the command after the first checked row with an address,
                        ' so only that row is geocoded and marked, and the "concluded" status is
                        ' not set.
                        Exit Sub
                    End If
                End If
            Next


            TS_StatusLabel1.Text = "Search concluded..."

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub frmQueryGeneratorProd_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' F1 opens the help page in the default browser, and a failure to start it is reported
        ' instead of raised.
        If e.KeyCode = Keys.F1 Then
            Try
                Process.Start("https://help.example/Planner/HELP/")
            Catch ex As Exception
                MsgBox("Help could not be initialized.")
            End Try
        End If

    End Sub

    Private Sub TS_BTN_CREATE_LAYER_Click(sender As Object, e As EventArgs) Handles TS_BTN_CREATE_LAYER.Click, CreateLayerToolStripMenuItem1.Click
        'Create here a new layer to plot on the ne
        'This layer will require coordinates and a key field: outl_id
        'this event will create a new Layer on the map so that znyone can use it 
        'to inject markers
        'find number of selected rows
        '-------------------------
        Try
            ' Selected rows are counted first, so that no overlay is created when nothing is
            ' checked.
            Dim SelRows As Integer = 0
            For Each Dgw As DataGridViewRow In DataGridView1.Rows
                Dim SelectedRow As Boolean = Dgw.Cells("Selected_Item").Value
                If SelectedRow Then
                    SelRows = SelRows + 1
                End If
            Next
            If SelRows = 0 Then
                MsgBox("You must select at least one row to create a new layer...")
                Exit Sub
            End If
            'Add the Markers
            Dim c As Integer = 0
            Dim Marca_Col As Integer = 0
            Dim Data_Col As Integer = 0
            ' A brand column is searched under four possible names. Index 0 counts as not found
            ' because it equals the default, so a brand column in the first position gives no
            ' markers.
            For i = 0 To DataGridView1.Columns.Count - 1
                If DataGridView1.Columns(i).Name.ToUpper = "MARCA" Or DataGridView1.Columns(i).Name.ToUpper = "BRAND" Or
                    DataGridView1.Columns(i).Name.ToUpper = "P1_BR_NAME" Or DataGridView1.Columns(i).Name.ToUpper = "BR_NAME" Then
                    Marca_Col = i
                    Exit For
                End If
            Next


            For g = 0 To DataGridView1.Columns.Count - 1
                If DataGridView1.Columns(g).Name.ToUpper = "DATA" Or DataGridView1.Columns(g).Name.ToUpper = "VARIABLES" Then
                    Data_Col = g
                    Exit For
                End If
            Next


            ' The colour images are loaded from Logos_Dir on every click. A missing file throws,
            ' and the exception is shown by the handler at the end.
            Dim myBitmapBlue As Bitmap = TryCast(Bitmap.FromFile(Logos_Dir & "blue.png"), Bitmap)
            Dim myBitmapGray As Bitmap = TryCast(Bitmap.FromFile(Logos_Dir & "gray_small.png"), Bitmap)
            Dim myBitmapGreen As Bitmap = TryCast(Bitmap.FromFile(Logos_Dir & "green.png"), Bitmap)
            Dim myBitmapYellow As Bitmap = TryCast(Bitmap.FromFile(Logos_Dir & "yellow.png"), Bitmap)
            Dim myBitmapOrange As Bitmap = TryCast(Bitmap.FromFile(Logos_Dir & "orange.png"), Bitmap)
            Dim myBitmapRed As Bitmap = TryCast(Bitmap.FromFile(Logos_Dir & "red.png"), Bitmap)
            Dim myBitmapBlack As Bitmap = TryCast(Bitmap.FromFile(Logos_Dir & "black_small.png"), Bitmap)
            'define a variable to add market
            'Check the layers that we will use to plot...then with those layer populate a 
            'Layer index number... this number is for later use by any added Market
            Dim lay_idx As Object
            Dim v(4) As Boolean
            Dim All_layers_used As Boolean = False
            '--------------------------------------------------------------------------
            For i = 0 To _myDORVANEXMap.Overlays.Count - 1
                If _myDORVANEXMap.Overlays(i).Id = "TMP_LAYER_1" And _myDORVANEXMap.Overlays(i).Markers.Count = 0 Then
                    lay_idx = i
                    v(1) = True
                    If _myDORVANEXMap.Overlays(i).Markers.Count = 0 Then
                        All_layers_used = True
                        lay_idx = i
                        Exit For
                    End If
                ElseIf _myDORVANEXMap.Overlays(i).Id = "TMP_LAYER_2" Then
                    v(2) = True
                    If _myDORVANEXMap.Overlays(i).Markers.Count = 0 Then
                        All_layers_used = True
                        lay_idx = i
                        Exit For
                    End If
                ElseIf _myDORVANEXMap.Overlays(i).Id = "TMP_LAYER_3" Then
                    v(3) = True
                    If _myDORVANEXMap.Overlays(i).Markers.Count = 0 Then
                        All_layers_used = True
                        lay_idx = i
                        Exit For
                    End If

                ElseIf _myDORVANEXMap.Overlays(i).Id = "TMP_LAYER_4" Then
                    v(4) = True
                    If _myDORVANEXMap.Overlays(i).Markers.Count = 0 Then
                        All_layers_used = True
                        lay_idx = i
                        Exit For
                    End If
                End If
            Next
            '---------------------------------------------------------
            Dim layerName As String = ""
            ' Otherwise a new overlay is added for the first TMP_LAYER_n not flagged. It is named
            ' from TS_TXT_LAYER_NAME when that box has text, and that name then hides it from
            ' later scans. Because it is appended, its index is Count - 1.
            If Not All_layers_used Then
                If Not v(1) Then
                    If Not String.IsNullOrEmpty(TS_TXT_LAYER_NAME.Text) Then
                        layerName = TS_TXT_LAYER_NAME.Text
                    Else
                        layerName = "TMP_LAYER_1"
                    End If
                    Dim GO As New GMapOverlay(layerName)
                    _myDORVANEXMap.Overlays.Add(GO)
                    GO.IsVisibile = True
                    lay_idx = _myDORVANEXMap.Overlays.Count - 1
                ElseIf Not v(2) Then
                    If Not String.IsNullOrEmpty(TS_TXT_LAYER_NAME.Text) Then
                        layerName = TS_TXT_LAYER_NAME.Text
                    Else
                        layerName = "TMP_LAYER_2"
                    End If
                    Dim GO As New GMapOverlay(layerName)
                    _myDORVANEXMap.Overlays.Add(GO)
                    GO.IsVisibile = True
                    lay_idx = _myDORVANEXMap.Overlays.Count - 1
                ElseIf Not v(3) Then
                    If Not String.IsNullOrEmpty(TS_TXT_LAYER_NAME.Text) Then
                        layerName = TS_TXT_LAYER_NAME.Text
                    Else
                        layerName = "TMP_LAYER_3"
                    End If
                    Dim GO As New GMapOverlay(layerName)
                    _myDORVANEXMap.Overlays.Add(GO)
                    GO.IsVisibile = True
                    lay_idx = _myDORVANEXMap.Overlays.Count - 1
                ElseIf Not v(4) Then
                    If Not String.IsNullOrEmpty(TS_TXT_LAYER_NAME.Text) Then
                        layerName = TS_TXT_LAYER_NAME.Text
                    Else
                        layerName = "TMP_LAYER_4"
                    End If
                    Dim GO As New GMapOverlay(layerName)
                    _myDORVANEXMap.Overlays.Add(GO)
                    GO.IsVisibile = True
                    lay_idx = _myDORVANEXMap.Overlays.Count - 1
                Else
                    'WE USE ALL LAYERS THEN
                    lay_idx = 11
                    'We do not replace layer...
                End If
            End If
            ' Each checked row needs LATY_NUM, LONX_NUM, OUTL_Name and OUTL_ID columns for its
            ' marker, tooltip and square.
            For Each Dgw As DataGridViewRow In DataGridView1.Rows
                Dim SelectedRow As Boolean = Dgw.Cells("Selected_Item").Value
                If SelectedRow Then
                    'into each Row 
                    'create a Marker
                    Dim AmountFac As Integer = 34
                    Dim Logo_Chosen As Image
                    Dim BrM As Boolean = False
                    ' Markers are drawn only when a brand column was found. Without one, checked
                    ' rows are only counted in c.
                    If Marca_Col > 0 Then BrM = True
                    If BrM Then
                        Dim st_key As String = ""
                        Dim TT_p As String = ""
                        If Marca_Col > 0 Then
                            st_key = NZ(Dgw.Cells(Marca_Col).Value, "")
                            ' An empty brand value falls back to the green image.
                            If st_key.Length = 0 Then st_key = "GREEN"
                        Else
                            st_key = NZ(Dgw.Cells("p1_br_name"), "")
                        End If
                        If Data_Col > 0 Then
                            TT_p = NZ(Dgw.Cells(Data_Col).Value, "")
                        Else
                            TT_p = ""
                        End If

                        ' Colour words and the "UNIVERSITY" and "FF" keys pick a file image. Any
                        ' other brand text is looked up in photoList through Key_Num.
                        If st_key.ToUpper = "GREEN" Then
                            Logo_Chosen = myBitmapGreen
                        ElseIf st_key.ToUpper = "BLUE" Then
                            Logo_Chosen = myBitmapBlue
                        ElseIf st_key.ToUpper = "YELLOW" Then
                            Logo_Chosen = myBitmapYellow
                        ElseIf st_key.ToUpper = "ORANGE" Then
                            Logo_Chosen = myBitmapOrange
                        ElseIf st_key.ToUpper = "RED" Then
                            Logo_Chosen = myBitmapRed
                        ElseIf st_key.ToUpper = "BLACK" Then
                            Logo_Chosen = myBitmapBlack
                        ElseIf st_key.ToUpper = "GRAY" Then
                            Logo_Chosen = myBitmapGray
                        ElseIf st_key.ToUpper = "UNIVERSITY" Then
                            Logo_Chosen = TryCast(Bitmap.FromFile(Logos_Dir & "University.png"), Bitmap)
                        ElseIf st_key.ToUpper = "FF" Then
                            Logo_Chosen = TryCast(Bitmap.FromFile(Logos_Dir & "FF.png"), Bitmap)
                        Else
                            Logo_Chosen = photoList.Images(Key_Num(st_key))
                        End If

                        Dim GeoMarker As GMapMarker = New MYBCG.NET.GMapMarkerImage(New PointLatLng(Dgw.Cells("LATY_NUM").Value, Dgw.Cells("LONX_NUM").Value), Logo_Chosen, False)
                        With GeoMarker
                            .Size = New Size(18, 18)
                            .IsVisible = True
                            ' The tag joins "TEMP", the data column text and the running count c.
                            ' For example, the third checked row with data "x" is tagged
                            ' "TEMP|x|2".
                            .Tag = "TEMP" & "|" & TT_p & "|" & c.ToString()
                            .ToolTip = New GMapRoundedToolTip(GeoMarker)
                            .ToolTipMode = MarkerTooltipMode.OnMouseOver
                            .ToolTipText = Dgw.Cells("OUTL_Name").Value & vbNewLine & Dgw.Cells("OUTL_ID").Value
                        End With
                        ' lay_idx is the overlay chosen or created above, so every marker from
                        ' this click goes onto the same layer.
                        _myDORVANEXMap.Overlays(lay_idx).Markers.Add(GeoMarker)
                        Dim CLR As Color = Color.Red
                        Dim Aleatory_flag As Boolean = False
                        CLR = Color.Blue
                        ' A blue square is also drawn at the outlet, carrying its ID and name,
                        ' with the size factor AmountFac.
                        Outlet_Square_Theme(New PointLatLng(Dgw.Cells("LATY_NUM").Value, Dgw.Cells("LONX_NUM").Value), "",
                                                                        CLR, NZ(Dgw.Cells("OUTL_ID").Value, ""), NZ(Dgw.Cells("OUTL_NAME").Value, ""), AmountFac, 0)

                    Else
                        'Position when a customer is in the OUTL
                    End If
                    ' c counts every checked row, so marker tags keep the row's position among the
                    ' checked rows.
                    c = c + 1
                End If
            Next
            ' Refresh redraws the control so the new markers and squares appear at once.
            _myDORVANEXMap.Refresh()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Exit Sub
        End Try
        ' The success message shows only when no exception occurred, because the handler exits
        ' first.
        MessageBox.Show("New Layer has been created...")

    End Sub
End Class
End Namespace
