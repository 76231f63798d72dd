' Holds the shared state and helper routines for a WinForms map application built on GMap.NET.
' Module-level fields keep the current user, product, model and language settings, together with
' the map overlays that every form draws into. Load_Dt_OUTL_Markers is the main path. It reloads
' the outlet table into dt_OUTL, fills an autocomplete table and a toolbar combo through
' FillStripComboBox and set_dropdownwith, and adds an image marker and a square to the shared
' overlays for each outlet that has coordinates. Other helpers bind two-column tables to combo
' boxes, format dates, open files through the Windows shell, build circle and hull polygons,
' translate strings from tbTranslation, and test whether a photo path exists. The map helpers rely
' on shared fields being set first: Active_Product and Model shape the outlet query, and
' PhotoListName must line up with the image list passed in.
Imports System.IO
Namespace GalneNia
Module Utilities
    ''' <summary>
    ''' Parameters are untyped, so any value passes through. Only DBNull is replaced by Def; Nothing
    ''' is not DBNull and is returned as is. For example, NZ(DBNull.Value, 0) gives 0 and NZ(5, 0)
    ''' gives 5.
    ''' </summary>
    Public Function NZ(ByVal S, Optional ByVal Def = Nothing)
        If IsDBNull(S) Then
            Return Def
        Else
            Return S
        End If
    End Function
    Public nSubjectNum As Integer
    Public tbTranslation As DataTable
    Public tbTranslationLK As DataTable
    Public dt_OUTL As DataTable
    Public ApplicationUserTerritory As Integer
    Public MyBCGMAP As GMap.NET.WindowsForms.GMapControl
    Public webBrowser As System.Windows.Forms.WebBrowser
    Public DayMonthYear As Boolean

    Public ApplicationName As String = "DORVANEX Price Optimizer"
    Public SettingLogo As String = "DEMO"
    Public SettingCURRENCY As String = ""
    Public SettingVOLUME_UNIT As String = ""
    Public SettingClienteName As String = ""
    Public Language As String = "English"

#Region "LOGOS_N_IMAGES"
    Public Photos_Dir As String = ""
    ''' <summary>
    ''' Ends with a directory separator, so callers append a bare file name, as the marker code does
    ''' with "SUPER.PNG".
    ''' </summary>
    Public Logos_Dir As String = IO.Path.Combine(System.AppDomain.CurrentDomain.BaseDirectory, "Images") & IO.Path.DirectorySeparatorChar
    ''' <summary>
    ''' Nine slots, indexes 0 to 8. Key_Num returns an index into this array, and that index is used
    ''' directly against the marker ImageList, so the two must stay in the same order.
    ''' </summary>
    Public PhotoListName(8) As String
    Public photoList As New ImageList()
    ''' <summary>
    ''' Key_Num falls back to this name when a brand has no matching image. Load_Dt_OUTL_Markers
    ''' reassigns it according to the active product.
    ''' </summary>
    Public DefaultLogo As String = "WHITE_FLAG_2.PNG"
#End Region

    Public ApplicationEmpresaUser As String = "None"
    Public ApplicationUserPassword As String = ""
    Public ApplicationUserID As Integer = 0
    Public ApplicationUserTypeID As Integer = 0
    ''' <summary>
    ''' Picks which p&lt;n&gt;_ columns the outlet query reads. For example, 2 selects p2_br_name,
    ''' p2_offr_ans and p2_vol.
    ''' </summary>
    Public Active_Product As Integer = 1
    Public ApplicationUserName As String = ""
    Public timebomb As Integer = 900000
    ''' <summary>
    ''' Shared overlays, each created once with a fixed id. Load_Dt_OUTL_Markers clears and refills
    ''' Outlet_Overlay and objectsSquare on every call.
    ''' </summary>
    Public Outlet_Overlay As New GMap.NET.WindowsForms.GMapOverlay("markers")
    Public polyOverlay As New GMap.NET.WindowsForms.GMapOverlay("polygons")
    Public Circle_Overlay As New GMap.NET.WindowsForms.GMapOverlay("circles")
    Public KML_Overlay As New GMap.NET.WindowsForms.GMapOverlay("kml")
    Public Dist_Overlay As New GMap.NET.WindowsForms.GMapOverlay("Distance")
    Public Image_Overlay As New GMap.NET.WindowsForms.GMapOverlay("Image")
    Public TMP_LAYER_Overlay As New GMap.NET.WindowsForms.GMapOverlay("tmp_Layer")
    Public polyHull_Overlay As New GMap.NET.WindowsForms.GMapOverlay("polyHull")
    Public ReadOnly objects As New GMap.NET.WindowsForms.GMapOverlay("objects")
    Public ReadOnly objectsSquare As New GMap.NET.WindowsForms.GMapOverlay("objectsSquare")
    Public ReadOnly objectsPoi As New GMap.NET.WindowsForms.GMapOverlay("objectsPoi")
    Public ReadOnly routes As New GMap.NET.WindowsForms.GMapOverlay("routes")
    ''' <summary>
    ''' Used as scratch space by Draw_Center_Polygon_Hull, which fills it only for zooming and then
    ''' empties it. It carries the same id, "polygons", as polyOverlay.
    ''' </summary>
    Public ReadOnly polygons As New GMap.NET.WindowsForms.GMapOverlay("polygons")
    Public ReadOnly objectsMark As New GMap.NET.WindowsForms.GMapOverlay("objectsMark")
    Public Action_String As String = ""
    Public swtiching_markets As Boolean = False
    Public Market_Name As String = ""
    ''' <summary>
    ''' Load_Dt_OUTL_Markers tests for one alternate value. That value adds the business-type column
    ''' to the query and enables a special logo rule.
    ''' </summary>
    Public Model As String = "LAGAS"
    Public UserType As Integer = 0
    Public Entro As Boolean = False
    Public DORVANEX_APP_COLOR As System.Drawing.Color = System.Drawing.Color.FromArgb(187, 212, 246)
    Public IS_MAP_LOADED As Boolean = False
    Public gTypeUserID As Integer = 1
    Public gUserID As Integer = 1
    Public gGuardo As Boolean = False
    Public NombreAplicacion As String = "AlvaVik App"
    Public GeneralGrid As New DataGridView

    ''' <summary>
    ''' Copies layout, style and behaviour settings from grillaRef onto grilla, property by
    ''' property. Columns and rows are not touched.
    ''' </summary>
    Public Sub predefinideGrid(ByVal grillaRef As DataGridView, ByRef grilla As DataGridView)
        With grilla
            .AccessibleDescription = grillaRef.AccessibleDescription
            .AllowUserToAddRows = grillaRef.AllowUserToAddRows
            .AllowUserToDeleteRows = grillaRef.AllowUserToDeleteRows
            .AllowUserToOrderColumns = grillaRef.AllowUserToOrderColumns
            .AllowUserToResizeColumns = grillaRef.AllowUserToResizeColumns
            .AllowUserToResizeRows = grillaRef.AllowUserToResizeRows
            .AlternatingRowsDefaultCellStyle = grillaRef.AlternatingRowsDefaultCellStyle
            .AutoGenerateColumns = grillaRef.AutoGenerateColumns
            .AutoSize = grillaRef.AutoSize
            .AutoSizeRowsMode = grillaRef.AutoSizeRowsMode
            .BackgroundColor = grillaRef.BackgroundColor
            .CellBorderStyle = grillaRef.CellBorderStyle
            .ClipboardCopyMode = grillaRef.ClipboardCopyMode
            .ColumnHeadersBorderStyle = grillaRef.ColumnHeadersBorderStyle
            .ColumnHeadersDefaultCellStyle = grillaRef.ColumnHeadersDefaultCellStyle
            ' After the reference header style is taken over, header alignment is forced to
            ' middle-centre on the target grid.
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ColumnHeadersHeight = grillaRef.ColumnHeadersHeight
            .ColumnHeadersHeightSizeMode = grillaRef.ColumnHeadersHeightSizeMode
            .ColumnHeadersVisible = grillaRef.ColumnHeadersVisible
            .ContextMenuStrip = grillaRef.ContextMenuStrip
            .Cursor = grillaRef.Cursor
            .DefaultCellStyle = grillaRef.DefaultCellStyle
            .Dock = .Dock
            .EditMode = grillaRef.EditMode
            .Enabled = grillaRef.Enabled
            If grillaRef.FirstDisplayedCell IsNot Nothing Then .FirstDisplayedCell = grillaRef.FirstDisplayedCell
            .Font = grillaRef.Font
            .ForeColor = grillaRef.ForeColor
            .GridColor = grillaRef.GridColor
            .HorizontalScrollingOffset = grillaRef.HorizontalScrollingOffset
            .MaximumSize = grillaRef.MaximumSize
            .MinimumSize = grillaRef.MinimumSize
            .MultiSelect = grillaRef.MultiSelect
            .ReadOnly = grillaRef.ReadOnly
            .Region = grillaRef.Region
            .RowHeadersBorderStyle = grillaRef.RowHeadersBorderStyle
            .RowHeadersDefaultCellStyle = grillaRef.RowHeadersDefaultCellStyle
            .RowsDefaultCellStyle = grillaRef.RowsDefaultCellStyle
            .RowTemplate = grillaRef.RowTemplate
            .ScrollBars = grillaRef.ScrollBars
            .ShowCellErrors = grillaRef.ShowCellErrors
            .ShowCellToolTips = grillaRef.ShowCellToolTips
            .ShowEditingIcon = grillaRef.ShowEditingIcon
            .ShowRowErrors = grillaRef.ShowRowErrors
            .StandardTab = grillaRef.StandardTab
            .TabIndex = grillaRef.TabIndex
            .TabStop = grillaRef.TabStop
            .TopLeftHeaderCell = grillaRef.TopLeftHeaderCell
            .VirtualMode = grillaRef.VirtualMode
            .RowsDefaultCellStyle = grillaRef.RowsDefaultCellStyle
            .RowHeadersWidthSizeMode = grillaRef.RowHeadersWidthSizeMode
            .EnableHeadersVisualStyles = grillaRef.EnableHeadersVisualStyles

        End With
    End Sub
    '************************************************************************************
    '                           Funcion AssembleDate
    ' Descripcion : Formatea la fecha en un string con el siguiente formato : "2005-4-25"
    ' Parametros  :
    '   -fecha : Es la que se desea retornar en texto
    '************************************************************************************
    Public Function AssembleDate(ByVal fecha As Date) As String
        ' Month and day are not padded, so 5 April 2005 becomes "2005-4-5".
        Return fecha.Year & "-" & fecha.Month & "-" & fecha.Day
    End Function

    Public Function AssembleExportDate(ByVal fecha As Date) As String
        ' Month and day are padded to two digits, so 5 April 2005 becomes "2005-04-05", which
        ' sorts correctly as text.
        Return fecha.Year & "-" & fecha.Month.ToString.PadLeft(2, "0") & "-" & fecha.Day.ToString.PadLeft(2, "0")
    End Function


    '************************************************************************************
    '                           Funcion AssembleDateHour
    ' Descripcion : Formatea la fecha en un string con el siguiente formato : "2005-4-25 13:5:9"
    ' Parametros  :
    '   -fecha : Es la que se desea retornar en texto
    '************************************************************************************
    Public Function AssembleDateHour(ByVal fecha As Date) As String
        ' None of the parts are padded, so 13:05:09 on 25 April 2005 becomes "2005-4-25 13:5:9".
        Return fecha.Year & "-" & fecha.Month & "-" & fecha.Day & " " & fecha.Hour & ":" & fecha.Minute & ":" & fecha.Second
    End Function

    ''' <summary>
    ''' Copies the first two columns of tb into a new ID/Display table and binds it to Combo. A row
    ''' with ID 0 is added afterwards.
    ''' </summary>
    Public Sub FillComboBoxBenchMark(ByVal Combo As ComboBox, ByVal tb As DataTable, Optional ByVal Text As String = "")
        Dim NewTb As New DataTable
        Dim ColTb As DataColumn

        ColTb = New DataColumn
        ' The ID column is Int32, so each value in the first column of tb must convert to an
        ' integer. Otherwise the row copy throws, the message box shows, and the combo stays
        ' unbound.
        ColTb.DataType = System.Type.GetType("System.Int32")
        ColTb.ColumnName = "ID"
        NewTb.Columns.Add(ColTb)

        ColTb = New DataColumn
        ColTb.DataType = System.Type.GetType("System.String")
        ColTb.ColumnName = "Display"
        NewTb.Columns.Add(ColTb)

        Dim i As Integer
        Dim rw As DataRow
        i = 0
        Try
            While i < tb.Rows.Count
                rw = NewTb.NewRow

                rw(0) = tb.Rows(i).Item(0)
                rw(1) = tb.Rows(i).Item(1)

                NewTb.Rows.Add(rw)
                rw = Nothing

                i = i + 1
            End While
            Combo.DataSource = NewTb
            Combo.ValueMember = "ID"
            Combo.DisplayMember = "Display"
            ' The placeholder row is added after binding, so it sits at the end of the list with
            ' ID 0 and Text, or an empty string, as its display.
            rw = NewTb.NewRow
            rw(0) = 0
            If Text = "" Then
                rw(1) = ""
            Else
                rw(1) = Text
            End If
            NewTb.Rows.Add(rw)
            rw = Nothing

        Catch ex As System.Exception
            MsgBox("Failure to insert ComboBox")
        End Try

    End Sub

    ''' <summary>
    ''' Same copy-and-bind as FillComboBoxBenchMark, but both columns are strings and the optional
    ''' placeholder goes first.
    ''' </summary>
    Public Sub FillComboBox(ByVal Combo As ComboBox, ByVal tb As DataTable, ByVal FirstEmpty As Boolean, Optional ByVal Text As String = "")
        Dim NewTb As New DataTable
        Dim ColTb As DataColumn

        ColTb = New DataColumn
        ColTb.DataType = System.Type.GetType("System.String")
        ColTb.ColumnName = "ID"
        NewTb.Columns.Add(ColTb)

        ColTb = New DataColumn
        ColTb.DataType = System.Type.GetType("System.String")
        ColTb.ColumnName = "Display"
        NewTb.Columns.Add(ColTb)

        Dim rw As DataRow
        ' The placeholder's ID 0 is stored as the string "0" because the column is typed String.
        If FirstEmpty Then
            rw = NewTb.NewRow
            rw(0) = 0
            If Text = "" Then
                rw(1) = ""
            Else
                rw(1) = Text
            End If
            NewTb.Rows.Add(rw)
            rw = Nothing
        End If

        Dim i As Integer

        i = 0
        Try
            While i < tb.Rows.Count
                rw = NewTb.NewRow

                rw(0) = tb.Rows(i).Item(0)
                rw(1) = tb.Rows(i).Item(1)

                NewTb.Rows.Add(rw)
                rw = Nothing

                i = i + 1
            End While
            Combo.DataSource = NewTb
            Combo.ValueMember = "ID"
            Combo.DisplayMember = "Display"
        Catch ex As System.Exception
            MsgBox("Failure to insert ComboBox")
        End Try

    End Sub

    ''' <summary>
    ''' Both columns are DateTime, so the second column of tb must also hold dates. The display text
    ''' is whatever the combo renders for a date.
    ''' </summary>
    Public Sub FillComboBoxDateTime(ByVal Combo As ComboBox, ByVal tb As DataTable, ByVal FirstEmpty As Boolean, Optional ByVal Text As String = "")
        Dim NewTb As New DataTable
        Dim ColTb As DataColumn

        ColTb = New DataColumn
        ColTb.DataType = System.Type.GetType("System.DateTime")
        ColTb.ColumnName = "ID"
        NewTb.Columns.Add(ColTb)

        ColTb = New DataColumn
        ColTb.DataType = System.Type.GetType("System.DateTime")
        ColTb.ColumnName = "Display"
        NewTb.Columns.Add(ColTb)

        Dim rw As DataRow
        If FirstEmpty Then
            rw = NewTb.NewRow
            rw(0) = DBNull.Value
            If Text = "" Then
                rw(1) = DBNull.Value
            Else
                ' Text must convert to a date. This assignment sits outside the Try, so a failure
                ' here reaches the caller instead of the message box.
                rw(1) = Text
            End If
            NewTb.Rows.Add(rw)
            rw = Nothing
        End If

        Dim i As Integer

        i = 0
        Try
            While i < tb.Rows.Count
                rw = NewTb.NewRow

                rw(0) = tb.Rows(i).Item(0)
                rw(1) = tb.Rows(i).Item(1)

                NewTb.Rows.Add(rw)
                rw = Nothing

                i = i + 1
            End While
            Combo.DataSource = NewTb
            Combo.ValueMember = "ID"
            Combo.DisplayMember = "Display"
        Catch ex As System.Exception
            MsgBox("Failure to insert ComboBox")
        End Try

    End Sub

    '************************************************************************************
    '                           Funcion EsNumero
    ' Descripcion : Funcion que devuelve "0" cuando el valor pasado como parámetro esta vacio
    ' Parametros  :
    '
    '************************************************************************************
    Function EsNumero(ByVal inptstr As String) As String

        ' In Visual Basic, Nothing compares equal to "", so a null string also returns "0". Any
        ' other text comes back unchanged, without a numeric check.
        If (inptstr = "" Or IsDBNull(inptstr)) Then
            Return "0"
        Else
            Return inptstr
        End If

    End Function
    ''' <summary>
    ''' Binds the ANSI entry point of the Win32 shell API, so paths are marshalled as ANSI strings.
    ''' </summary>
    Public Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hwnd As Integer, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer

    ''' <summary>
    ''' Asks the shell to open arch with its registered default application, maximized. The result
    ''' is narrowed to Short.
    ''' </summary>
    Private Function AbrirArchivo(ByVal arch As String) As Short
        Const SW_SHOWMAXIMIZED = 3
        AbrirArchivo = ShellExecute(123456, "Open", arch, "", "", SW_SHOWMAXIMIZED)
    End Function
    ''' <summary>
    ''' In "Ver" mode, opens the given path and returns it without a dialog. Otherwise it shows a
    ''' single-file picker that requires an existing file. On OK it both opens and returns the
    ''' chosen path; on Cancel it returns an empty string.
    ''' </summary>
    Public Function SeleccionarArchivo(ByVal OpcionForm As String, ByVal DoctoUbicacionfisicaCuadroDeTexto As String, ByVal archactual As String, Optional ByVal ruta As String = "") As String

        If OpcionForm = "Ver" Then
            Dim Ercod As Short
            Ercod = AbrirArchivo(DoctoUbicacionfisicaCuadroDeTexto)
            Return DoctoUbicacionfisicaCuadroDeTexto
        End If

        '*** Objeto para el acceso al explorador de carpetas
        Dim explorarArchivos As New OpenFileDialog
        Dim nombreArchivoSeleccionado As String = ""
        '*** configuracion del explorador para que permita selecionar solo 1 archivo
        explorarArchivos.CheckFileExists = True
        explorarArchivos.CheckPathExists = True
        explorarArchivos.Multiselect = False

        If ruta <> "" Then
            explorarArchivos.InitialDirectory = ruta
        End If

        If archactual <> "" Then
            explorarArchivos.FileName = archactual
        End If
        Dim respuestaUsuario As DialogResult = explorarArchivos.ShowDialog
        If respuestaUsuario = DialogResult.OK Then
            nombreArchivoSeleccionado = explorarArchivos.FileName

            Dim Ercod As Short
            Ercod = AbrirArchivo(nombreArchivoSeleccionado)
            Return nombreArchivoSeleccionado
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Rebuilds all outlet data for the map. It clears dt_OUTL and both outlet overlays, re-queries
    ''' outlets, refills tbAutoComplete and cboOutlets, then adds a logo marker and a square for
    ''' each outlet with a latitude.
    ''' </summary>
    Public Sub Load_Dt_OUTL_Markers(ByVal act_prod As Integer, ByRef tbAutoComplete As DataTable, ByRef cboOutlets As ToolStripComboBox, ByVal ImageList1 As ImageList, Optional ByVal Get_OUTL_Select As String = "")
        If Not dt_OUTL Is Nothing Then
            dt_OUTL.Rows.Clear()
        End If
        If Not Outlet_Overlay.Markers.Count = 0 Then
            Outlet_Overlay.Markers.Clear()
        End If
        If Not objectsSquare.Markers.Count = 0 Then
            objectsSquare.Markers.Clear()
        End If

        Dim mywhere As String = ""
        Dim mySelectAdd As String = ""
        If Model = "JPCST" Then
            mySelectAdd = " ,Type_Business_LK "
        End If
        ' With Active_Product 1, the query reads p1_br_name, p1_offr_ans and p1_vol. Column 0 is
        ' OUTL_ID and column 1 is "ID / name", which is what FillStripComboBox binds.
        Dim command_str As String = "Select OUTL_ID, Concat(OUTL_ID,' / ', outl_name) as Name, outl_name, p" & Active_Product & "_br_name,TYPE_OF_OPERATION, p" & Active_Product & "_offr_ans, p" & Active_Product & "_vol,laty_num ,lonx_num " & mySelectAdd & " From OUTL  " & mywhere & "  Order by OUTL_ID;"
        dt_OUTL = BD.queryDataTable(command_str)

        If Not tbAutoComplete Is Nothing Then
            tbAutoComplete.Clear()
            tbAutoComplete.Columns.Clear()
        End If
        Dim ColTb As DataColumn
        ColTb = New DataColumn
        ColTb.DataType = System.Type.GetType("System.String")
        ColTb.ColumnName = "word"
        ' The columns are added without a null check, so callers must pass an existing table.
        tbAutoComplete.Columns.Add(ColTb)
        ColTb = Nothing
        ColTb = New DataColumn
        ColTb.DataType = System.Type.GetType("System.String")
        ColTb.ColumnName = "brand"
        tbAutoComplete.Columns.Add(ColTb)

        Dim DataView1 As DataView = New DataView(dt_OUTL)
        DataView1.Sort = "OUTL_id asc"
        ' The combo's value is OUTL_ID and its display is the concatenated "ID / name" column.
        FillStripComboBox(cboOutlets, dt_OUTL, False, "")


        If Model = "JPCST" Then

        Else
            ' Changes the fallback logo that Key_Num uses for any brand without its own image,
            ' before the markers are built.
            If Active_Product = 3 Then
                DefaultLogo = "CVS.PNG"
            Else
                DefaultLogo = "WHITE_FLAG_2.PNG"
            End If
        End If

        Dim GlobalDataSTR As String
        Dim n_mark As Integer = 0
        Dim SuperName As String = "..."
        Dim myImgMkr As Image
        ' Every row gets an autocomplete entry. Only rows with a latitude get map markers.
        For i = 0 To dt_OUTL.Rows.Count - 1
            Dim Dtrw As DataRow
            Dtrw = dt_OUTL.Rows(i)
            Dim newrw As DataRow
            newrw = tbAutoComplete.NewRow
            newrw(0) = (Dtrw("OUTL_ID") & " / " & NZ(Dtrw("OUTL_NAME"), "")).ToString
            ' Reads P<act_prod>_BR_Name, but the query selected only the Active_Product columns,
            ' so act_prod must equal Active_Product or this lookup throws.
            newrw(1) = NZ(Dtrw("P" & act_prod & "_BR_Name"), "").ToString
            tbAutoComplete.Rows.Add(newrw)

            ' Rows without a latitude are skipped here and do not advance n_mark. The n_mark value
            ' in each tag is therefore the marker's position among mapped outlets, not the row
            ' index.
            If Not IsDBNull(Dtrw("LATY_NUM")) Then
                ' Operation types 6 and 7 use fixed labels. All other types use the brand name.
                ' The label then selects the logo through Key_Num.
                Select Case NZ(Dtrw("TYPE_OF_OPERATION"), 0)
                    Case 6 'UNDER CONSTRUCTION
                        SuperName = "UNDER CONSTRUCTION"
                    Case 7 'NOT INCLUDED
                        SuperName = "NOT INCLUDED"
                    Case Else
                        SuperName = NZ(Dtrw("p" & act_prod & "_br_name"), "")
                End Select
                If Model = "JPCST" Then
                    ' In the alternate model, an outlet whose logo resolves to "CVS.PNG" and whose
                    ' business type is 3 gets SUPER.PNG loaded from Logos_Dir instead of the list
                    ' image.
                    If (PhotoListName(Key_Num(SuperName)) = "CVS.PNG" And NZ(Dtrw("TYPE_BUSINESS_LK"), 0) = 3) Then
                        myImgMkr = Image.FromFile(Logos_Dir & "SUPER.PNG")
                    Else
                        myImgMkr = ImageList1.Images.Item(Key_Num(SuperName))
                    End If
                Else

                    myImgMkr = ImageList1.Images.Item(Key_Num(SuperName))
                End If
                ' The marker is placed from LATY_NUM and LONX_NUM, so LONX_NUM must be non-null
                ' whenever LATY_NUM is.
                Dim myMarker As New MYBCG.NET.GMapMarkerImage(New GMap.NET.PointLatLng(Dtrw("LATY_NUM"), Dtrw("LONX_NUM")), myImgMkr, True)
                With myMarker
                    .Size = New Size(19, 19)
                    .IsVisible = True
                    ' Tag format is "OUTLET|<OUTL_ID>|<n_mark>". For example, the third mapped
                    ' outlet with ID 57 gets "OUTLET|57|2".
                    .Tag = "OUTLET" & "|" & Dtrw("OUTL_ID") & "|" & n_mark.ToString
                    .ToolTip = New GMap.NET.WindowsForms.ToolTips.GMapRoundedToolTip(myMarker)
                    .ToolTipMode = GMap.NET.WindowsForms.MarkerTooltipMode.OnMouseOver
                    .ToolTipText = Dtrw("OUTL_Name") & Chr(13) + Chr(10) & Dtrw("OUTL_ID")
                    .ToolTip.Fill = Brushes.WhiteSmoke
                End With

                Outlet_Overlay.Markers.Add(myMarker)
                Dim myclr As Drawing.Color = Drawing.Color.Red
                Dim blnSin_SURVEY As Boolean = False
                Dim iVol As Integer = NZ(Dtrw("P" & Active_Product & "_VOL"), 0)
                GlobalDataSTR = ""

                GlobalDataSTR = "TYPE_OF_OPERATION"


                Select Case NZ(Dtrw(GlobalDataSTR), 0)
                    Case 1 'OPEN
                        myclr = Drawing.Color.Blue
                    Case 2 'AMPLIATION NOT THEME
                        myclr = Drawing.Color.DarkBlue
                    Case 3 'NEW  
                        myclr = Drawing.Color.Green
                    Case 4 'TERMINATION 
                        myclr = Drawing.Color.Brown
                    Case 5, 6, 7 'Permanent Closed, UNDER CONSTRUCTION, NOT INCLUDED
                        myclr = Drawing.Color.Red
                        blnSin_SURVEY = True
                    Case Else
                        myclr = Drawing.Color.Pink
                End Select
                If iVol <= 0 Then
                    myclr = Drawing.Color.Red
                End If
                myclr = Drawing.Color.Black
                ' The outlet ID is passed in the MyOUTLNAME slot and the name in the myBCGID slot.
                ' As a result, the top caption shows the ID, the bottom caption the name, and the
                ' tooltip reads "name/ ID". Size 23 yields a 27x27 square.
                Outlet_Square_Theme(New GMap.NET.PointLatLng(Dtrw("LATY_NUM"), Dtrw("LONX_NUM")), "", myclr, Dtrw("OUTL_ID").ToString, NZ(Dtrw("outl_name"), ""), 23, 0)

                n_mark = n_mark + 1
            End If
        Next


        set_dropdownwith(cboOutlets)
    End Sub

    ''' <summary>
    ''' Adds one dotted square marker to objectsSquare. The sign of Tactic_Increment becomes a
    ''' transparency code: positive gives 2, negative gives 1, and zero gives 0.
    ''' </summary>
    Public Sub Outlet_Square_Theme(ByVal DORVANEXPoint As GMap.NET.PointLatLng, ByVal mytooltiptxt As String, ByVal mycolor As Color, ByVal MyOUTLNAME As String, ByVal myBCGID As String, ByVal size As Integer, Optional ByVal Tactic_Increment As Integer = 0)
        Dim Col_TransP_Code As Integer = 0
        If Tactic_Increment > 0 Then
            Col_TransP_Code = 2
        ElseIf Tactic_Increment < 0 Then
            Col_TransP_Code = 1
        End If
        Dim marker As New BGGmapMarkerRect(DORVANEXPoint)
        With marker
            .InnerMarker = Nothing
            .ToolTipText = myBCGID & "/ " & MyOUTLNAME
            .ToolTipMode = GMap.NET.WindowsForms.MarkerTooltipMode.OnMouseOver

            .Pen.Color = mycolor
            .Pen.DashStyle = Drawing2D.DashStyle.Dot

            .Size = New Size(size + 4, size + 4)
            ' The count is taken before the add, so the tag holds this marker's index in
            ' objectsSquare. For example, the first square gets "SQUARE|0".
            .Tag = "SQUARE|" & objectsSquare.Markers.Count
            .Captions_TOP = MyOUTLNAME
            .Captions_BOT = myBCGID
            .Color_Tranp_Code = Col_TransP_Code
        End With

        objectsSquare.Markers.Add(marker)

    End Sub
    Public Sub set_dropdownwith(ByVal combo As ToolStripComboBox)

        ' Create variables.
        Dim width As Int32
        ' Gets longest string name length of drop down.
        Dim CurrentFont As New Font("Arial", 9)
        ' Measures each item's display text in Arial 9 and keeps the widest. If the widest item
        ' measures 140 px, the drop-down becomes 142 px. An empty list leaves the width unchanged.
        For i As Integer = 0 To combo.Items.Count - 1
            Dim s1 As String = combo.ComboBox.GetItemText(combo.ComboBox.Items.Item(i))
            'method below to get max size needed for drop down
            width = Math.Max(CInt(System.Windows.Forms.TextRenderer.MeasureText(combo.ComboBox.GetItemText(combo.ComboBox.Items.Item(i)), CurrentFont).Width), width)
        Next
        'method below to set drop down size
        If width > 0 Then combo.ComboBox.DropDownWidth = width + 2 'Setting Dropdown Size + 2 just to be safe.

    End Sub

    ''' <summary>
    ''' Returns the index of the first PhotoListName entry equal to the upper-cased brand plus
    ''' ".PNG". If none matches, it returns the index of the last entry matching DefaultLogo,
    ''' ignoring case. If that also fails, it returns 0.
    ''' </summary>
    Public Function Key_Num(ByVal Marca As String) As Integer
        Dim idx As Integer = 0
        Dim default_idx As Integer = 0
        For idx = 0 To PhotoListName.Length - 1
            ' Only the brand side is upper-cased, so list entries must be stored in upper case to
            ' match. For example, "abc" matches only an entry of exactly "ABC.PNG".
            If (NZ(Marca, "DORVANEX").ToString & ".PNG").ToUpper = PhotoListName(idx) Then
                Return idx
            ElseIf PhotoListName(idx) Is Nothing Then

            ElseIf DefaultLogo.ToUpper = PhotoListName(idx).ToUpper Then
                default_idx = idx
            End If
        Next idx
        Return default_idx

    End Function


    ''' <summary>
    ''' Same copy-and-bind as FillComboBox, applied to the ComboBox hosted inside a
    ''' ToolStripComboBox.
    ''' </summary>
    Public Sub FillStripComboBox(ByVal Combo As ToolStripComboBox, ByVal tb As DataTable, ByVal FirstEmpty As Boolean, Optional ByVal Text As String = "")
        Dim NewTb As New DataTable
        Dim ColTb As DataColumn

        ColTb = New DataColumn
        ColTb.DataType = System.Type.GetType("System.String")
        ColTb.ColumnName = "ID"
        NewTb.Columns.Add(ColTb)

        ColTb = New DataColumn
        ColTb.DataType = System.Type.GetType("System.String")
        ColTb.ColumnName = "Display"
        NewTb.Columns.Add(ColTb)

        Dim rw As DataRow
        If FirstEmpty Then
            rw = NewTb.NewRow
            rw(0) = 0
            If Text = "" Then
                rw(1) = ""
            Else
                rw(1) = Text
            End If
            NewTb.Rows.Add(rw)
            rw = Nothing
        End If

        Dim i As Integer

        i = 0
        Try
            While i < tb.Rows.Count
                rw = NewTb.NewRow

                rw(0) = tb.Rows(i).Item(0)
                rw(1) = tb.Rows(i).Item(1)

                NewTb.Rows.Add(rw)
                rw = Nothing

                i = i + 1
            End While
            With Combo.ComboBox
                .DataSource = NewTb
                .ValueMember = "ID"
                .DisplayMember = "Display"
            End With
        Catch ex As System.Exception
            MsgBox("Failure to insert ComboBox")
        End Try

    End Sub

    ''' <summary>
    ''' Draws one translucent convex polygon around all rows in _myTb on _Overlay and can zoom the
    ''' map to it. Any exception, such as a null coordinate, is swallowed, so nothing is drawn.
    ''' </summary>
    Public Sub Draw_Center_Polygon_Hull(ByVal myBCGmap As GMap.NET.WindowsForms.GMapControl, ByVal centered As Boolean, ByVal _myTb As DataTable, ByVal _Overlay As GMap.NET.WindowsForms.GMapOverlay, Optional ByVal _tag_id As String = "", Optional ByVal _Poly_Name As String = "")
        Try

            If _myTb Is Nothing Then Exit Sub
            Dim pnts As List(Of Global.GMap.NET.PointLatLng) = New List(Of Global.GMap.NET.PointLatLng)
            ' Offset in degrees of latitude and longitude. Each outlet adds its centre plus four
            ' diagonal corners, so even a single outlet produces a small square instead of a
            ' degenerate hull.
            Dim fixOffset As Single = 0.0007

            For i As Integer = 0 To _myTb.Rows.Count - 1
                Dim lat = _myTb.Rows(i)("Laty_Num")
                Dim [long] = _myTb.Rows(i)("LonX_Num")

                ' create a 5 point polygen
                pnts.Add(New Global.GMap.NET.PointLatLng(lat, [long]))
                pnts.Add(New Global.GMap.NET.PointLatLng(lat - fixOffset, [long] - fixOffset))
                pnts.Add(New Global.GMap.NET.PointLatLng(lat + fixOffset, [long] + fixOffset))
                pnts.Add(New Global.GMap.NET.PointLatLng(lat - fixOffset, [long] + fixOffset))
                pnts.Add(New Global.GMap.NET.PointLatLng(lat + fixOffset, [long] - fixOffset))

            Next
            Dim hullPnts As List(Of Global.GMap.NET.PointLatLng) = New List(Of Global.GMap.NET.PointLatLng)
            Dim ConvexHullDORVANEX As New ConvexHullDORVANEX
            ' Receives all generated points and writes the hull vertices into hullPnts. With n
            ' rows it is given 5n points.
            ConvexHullDORVANEX.chainHull_2D(pnts, pnts.Count, hullPnts)
            Dim newPoly As New GMap.NET.WindowsForms.GMapPolygon(hullPnts, "polygon")
            newPoly.Fill = New SolidBrush(Color.FromArgb(50, Color.Aquamarine))
            newPoly.Name = _Poly_Name

            newPoly.Stroke = New Pen(Color.Brown, 3)

            newPoly.Tag = _tag_id

            _Overlay.Polygons.Add(newPoly)
            ' Zooming works on markers, not polygons, so temporary markers are placed on the hull
            ' vertices in the "polygons" overlay and the map is fitted to that overlay id.
            If centered Then
                For Each p In hullPnts
                    Dim m As GMap.NET.WindowsForms.GMapMarker = New GMap.NET.WindowsForms.Markers.GMarkerGoogle(p, GMap.NET.WindowsForms.Markers.GMarkerGoogleType.none)
                    polygons.Markers.Add(m)
                Next
                myBCGmap.ZoomAndCenterMarkers("polygons")

            End If
            ' The temporary markers are cleared whether or not centering ran, so the scratch
            ' overlay is always left empty.
            polygons.Markers.Clear()
            myBCGmap.Refresh()
        Catch ex As System.Exception

        End Try
    End Sub
    ''' <summary>
    ''' Looks up the upper-cased string in tbTranslation. It returns the trimmed first column of the
    ''' first match, or str itself when there is no match, the translation is blank, or any error
    ''' occurs, such as tbTranslation being Nothing. An empty input returns an empty string.
    ''' </summary>
    Public Function Translated_Str(ByVal str As String) As String
        Try
            If str = "" Then
                Translated_Str = ""
                Exit Function
            End If
            Dim objDataView As DataView
            ' This is the table's shared DefaultView, so the RowFilter set below stays on
            ' tbTranslation.DefaultView after the call.
            objDataView = tbTranslation.DefaultView.Table.DefaultView
            ' Apostrophes are swapped for backticks so the quoted filter literal stays well
            ' formed. For example, "price" filters on [TEXT] = 'PRICE'. Stored TEXT values must
            ' use the same upper case and backticks to match.
            objDataView.RowFilter = "[TEXT] = '" & str.ToUpper.Replace("'", "`") & "'"

            If objDataView.Count > 0 Then
                If NZ(objDataView(0).Row(0), "") = "" Then
                End If
                Translated_Str = NZ(If(NZ(objDataView(0).Row(0), "").ToString.Trim.Length = 0, str, objDataView(0).Row(0).ToString.Trim), str)
            Else
                Return str
            End If
        Catch ex As System.Exception
            Translated_Str = str
        End Try
    End Function

    ''' <summary>
    ''' Returns points on an ellipse in degrees that approximates a circle of the given radius
    ''' around point. EARTH_RADIUS 3963 is the Earth's radius in miles, so radius is in miles.
    ''' </summary>
    Public Function DrawCircleSCB(ByVal point As GMap.NET.PointLatLng, ByVal radius As Double) As List(Of GMap.NET.PointLatLng)
        ' Parameters
        Dim Precision = 360
        Dim DEG2RAD As Double = Math.PI / 180.0
        Dim RAD2DEG As Double = 180.0 / Math.PI
        Dim EARTH_RADIUS As Integer = 3963
        Dim POINTS As Integer = 32

        ' Because Precision is fixed at 360, radii above 1 get 360 steps and radii of 1 or less
        ' get 32.
        If (radius <= 1) Then
            POINTS = 32
        Else
            POINTS = 360

            If Precision = 0 Then
                POINTS = 360
            Else
                POINTS = Precision
            End If
        End If

        ' For 10 miles, the latitude radius is 10 / 3963 × 57.2958 ≈ 0.1446°. At latitude 60°,
        ' dividing by cos 60° = 0.5 stretches the longitude radius to about 0.2892°.
        Dim radiusLatitude As Double = (radius / EARTH_RADIUS) * RAD2DEG

        Dim radiusLongitude As Double = radiusLatitude / Math.Cos(point.Lat * DEG2RAD)
        Dim ll_lng, ll_lat

        ' create pizza slices
        Dim _pts As List(Of GMap.NET.PointLatLng) = New List(Of GMap.NET.PointLatLng)
        ' Runs POINTS + 2 times at steps of 2π/POINTS. The point at theta = POINTS repeats the
        ' start, closing the ring, and one extra point follows it.
        For theta As Integer = 0 To POINTS + 1
            ll_lng = point.Lng + (radiusLongitude * Math.Cos(Math.PI * (theta / (POINTS / 2))))
            ll_lat = point.Lat + (radiusLatitude * Math.Sin(Math.PI * (theta / (POINTS / 2))))
            _pts.Add(New GMap.NET.PointLatLng(ll_lat, ll_lng))
        Next

        Return _pts
    End Function

#Region "WEB_PATHS"
    ''' <summary>
    ''' Reports whether a photo path exists. When Photos_Dir starts with "HTTP", it sends a HEAD
    ''' request to dir; otherwise it checks the local file system.
    ''' </summary>
    Public Function Web_Exist(ByVal dir As String) As Boolean
        ' The mode is chosen by the Photos_Dir setting, not by dir itself, so a local dir is sent
        ' as a web request when Photos_Dir is a URL.
        If Photos_Dir.ToUpper.StartsWith("HTTP") Then
            Try

                Dim rq As System.Net.HttpWebRequest
                rq = System.Net.WebRequest.Create(dir) ' Your url
                rq.Method = "HEAD"
                rq.Credentials = System.Net.CredentialCache.DefaultCredentials
                Using s As System.Net.HttpWebResponse = rq.GetResponse
                    If s.StatusCode = System.Net.HttpStatusCode.OK Then
                        Return True
                    Else
                        Return False
                    End If
                End Using
            Catch ex1 As System.Net.WebException
                ' An error response other than 404, such as 401 or 500, counts as existing. A
                ' failure with no response, such as a name or connection error, counts as missing.
                Dim resp As System.Net.HttpWebResponse = ex1.Response
                If resp Is Nothing Then
                    Return False
                ElseIf resp.StatusCode = Net.HttpStatusCode.NotFound Then
                    Return False
                Else
                    Return True
                End If

            Catch ex As System.Exception
                Return False
            End Try
        Else
            ' Local mode returns File.Exists directly. Directories and inaccessible paths give
            ' False.
            If File.Exists(dir) = False Then Return False Else Return True
        End If
    End Function
#End Region

End Module
End Namespace
