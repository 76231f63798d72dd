' Supplies the option lists for the form's combo boxes in English, Spanish or Portuguese, finds
' the current site row by its EDS number, and writes the form's tab-page controls back to the EDS
' table. Both save methods walk every tab page and turn each combo box, text box and check box
' into a "column=value" pair named by the control's Tag. They build one UPDATE per tab, and each
' one also sets P2_BR_NAME and PMT_POST_PAY. Insert_Attributes_to_EDS inserts a row for the EDS
' number in txtEDS and then runs the updates. Save_Attributes_to_EDS needs dr_ROData to be set by
' Find_Site first, because it copies every value into that row and takes EDS_ID from it. Numeric
' fields pass through NumberLiteral, which throws on text that is not a number.
Imports System.Data.OleDb
Imports System.Collections.Generic
Imports BD.GMap
Imports System.Data
Imports System.Globalization
Imports MySql.Data.MySqlClient

Namespace GalneNia
Partial Public Class RO_Entry
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' The list is chosen by the Language value first and then by Nombre_Array. A language other
    ''' than the three handled, or a name with no Case in that language, returns the starting array
    ''' of seven empty strings. The names differ between languages: SITE_LOCATION has a Case only in
    ''' Spanish and Portuguese, and LOTDEPTH and PAYMENT_LOCATION only in Spanish. The save methods
    ''' store a combo's SelectedIndex, so for a combo filled from one of these lists, the position
    ''' of an entry reaches the database and its text does not.
    ''' </summary>
    Public Function DLookup_Array(ByVal Nombre_Array As String) As Array

        'Function that is using Arrays to fill the Cmb box components
        Dim array_Options As Array = New String() {"", "", "", "", "", "", ""}

        If Language = "English" Then

            Select Case Nombre_Array
                Case "TYPE_OF_OPERATION"
                    Dim OpcionesT_O() As String = {"None", "Arrendatario", "Compania", "Distribuidor", "Other", "Closed", "U. Const."}
                    array_Options = OpcionesT_O
                Case "DSL_ACCESS_RATE"
                    Dim Array_Accesibilidad() As String = {"None", "Inferior", "< Avg", "Avg", "> Avg", "Superior"}
                    array_Options = Array_Accesibilidad
                Case "VISIBILITY_RATING"
                    Dim Array_Visibilidad() As String = {"None", "Inferior", "< Avg", "Avg", "> Avg", "Superior"}
                    array_Options = Array_Visibilidad
                Case "CST_PED_RATE" ' Aqui va
                    Dim Array_Pedestre() As String = {"None", "Inferior", "< Avg", "Avg", "> Avg", "Superior"}
                    array_Options = Array_Pedestre
                Case "HYPERMARKET_TYPE" ' Aqui va
                    Dim Array_Hypermarket() As String = {"None", "Grande", "Pequeno", "Atacadista", "Especialista", "Other"}
                    array_Options = Array_Hypermarket
                Case "TYPE_LOCATION" ' Aqui va
                    Dim Array_TypeLocation() As String = {"None", "Inside", "Corner", "T-Intersection", "At Location", "Off Streeet", "Especify"}
                    array_Options = Array_TypeLocation
                    Dim Array_TypeOwner() As String = {"None", "Arrendatario", "Compania", "Distribuidor", "Other", "Closed", "U. Const."}

                Case "CST_INSIDE_APPEARANCE" ' Aqui va
                    Dim Array_Pedestre() As String = {"None", "Inferior", "< Avg", "Avg", "> Avg", "Superior"}
                    array_Options = Array_Pedestre

                Case "ADDRESS1_BARRIER", "ADDRESS2_BARRIER"
                    Dim array_Options_barrier() As String = {"None", "Total", "Partial"}
                    array_Options = array_Options_barrier
                Case "NEAR_FAR_CORNER"
                    Dim array_Options_location() As String = {"None", "NEAR", "FAR"}
                    array_Options = array_Options_location
                Case "FORECOURT_LAYOUT"
                    Dim array_Options_layout() As String = {"None", "Paralelo", "Four Square", "SG Fila Unica", "SG Multiplas Filas", "Outros"}
                    array_Options = array_Options_layout
                    Dim Array_Options_IslandLayout() As String = {"None", "Pump Island", "Sales Office"}
                Case "LOTFRONT"
                    Dim Array_lotfront() As String = {"None", "20M or Less", "21-30M", "31-40M", "41-60M", "61-100M", "More than 100M"}
                    array_Options = Array_lotfront
                Case "CST_SELLING_AREA"
                    Dim Array_SellingArea() As String = {"None", "Less than 40", "40-80", "81-120M", "121-160", "More than 160"}
                    array_Options = Array_SellingArea
                Case "CST_STORE_TYPE"
                    Dim Array_StoreType() As String = {"None", "C. Store", "Snack Shop", "Stand-Alone"}
                    array_Options = Array_StoreType
                Case "CST_GONDOLAS_SIZE"
                    Dim Array_GondolasSize() As String = {"None", "Small", "Medium", "Large"}
                    array_Options = Array_GondolasSize
                Case "WSH_FAC_TYPE"
                    Dim Array_FacType() As String = {"None", "Manual", "Automatic"}
                    array_Options = Array_FacType
            End Select

        ElseIf Language = "Spanish" Then

            ' Every Spanish rating case shares this list (access, GNV access, visibility,
            ' pedestrian, appearance, inside appearance and accessibility), so one edit here
            ' changes all of them.
            Dim array_OpcionesN_A() As String = {"N/A", "Inferior", "Debajo Prom", "Promedio", "Mejor Prom", "Superior"}

            Select Case Nombre_Array
                Case "TYPE_OF_OPERATION"

                    Dim Opciones_RO_Espa_2 = {"N/A", "POT", "POD", "AFILIADA", "OTRO", "Cerrada", "EN Const."}
                    Dim Opciones_RO_Espa_1 = {"CODO", "COCO", "DODO", "OTHER", "CLOSED", "U Const"}
                    ' The size in this Dim does not limit the result, because assigning an array
                    ' rebinds the variable to the assigned array. The same holds for the other
                    ' sized Dims in the Spanish cases.
                    Dim Opciones_ListaTipoOperacion(3) As String

                    ' A Version above 1 gives the seven-entry list that starts with N/A. A Version
                    ' of 1 or below gives the six-entry list that starts with CODO.
                    If Version > 1 Then
                        Opciones_ListaTipoOperacion = Opciones_RO_Espa_2
                    Else
                        Opciones_ListaTipoOperacion = Opciones_RO_Espa_1
                    End If

                    array_Options = Opciones_ListaTipoOperacion
                Case "DSL_ACCESS_RATE"
                    Dim Array_acc(5) As String
                    'Accesibilidad
                    Array_acc = array_OpcionesN_A
                    array_Options = Array_acc
                Case "GNV_Accesibilidad"
                    Dim Array_acc(5) As String
                    'Accesibilidad GNV
                    Array_acc = array_OpcionesN_A
                    array_Options = Array_acc
                Case "VISIBILITY_RATING"
                    Dim Array_Vis(5) As String
                    'Aqui va Visibilidad
                    Array_Vis = array_OpcionesN_A
                    array_Options = Array_Vis
                Case "CST_PED_RATE"
                    Dim Array_Pedes(5) As String
                    'Array_Pedes con las Opciones  N/A hasta Superior
                    Array_Pedes = array_OpcionesN_A
                    array_Options = Array_Pedes
                Case "TYPE_LOCATION"
                    Dim ropcionesTipoUbicacion() As String = {"N/A", "Centro", "C. Urbana", "C. Rural", "Centro Comercial", "HiperMercado", "Carretera"}
                    array_Options = ropcionesTipoUbicacion
                Case "HYPERMARKET_TYPE"
                    Dim Array_Hypermercado() As String = {"N/A", "Grande", "Pequeño", "Mayorista", "Especialista", "Otro"}
                    array_Options = Array_Hypermercado
                Case "SITE_LOCATION"
                    Dim Array_TypoLoc() As String = {"N/A", "Medianera", "Esquinera", "Interseccion-T", "Esq. con 1 Acceso", "Otro", ""}
                    array_Options = Array_TypoLoc
                Case "APPEARANCE_RATING"
                    Dim Array_Aparienc(5) As String
                    Array_Aparienc = array_OpcionesN_A
                    array_Options = Array_Aparienc
                Case "CST_INSIDE_APPEARANCE"
                    Dim Array_Insider(5) As String
                    Array_Insider = array_OpcionesN_A
                    array_Options = Array_Insider
                Case "ADDRESS1_BARRIER"
                    Dim array_Options_N_O = {"Sin", "Total", "Parcial"}
                    array_Options = array_Options_N_O
                Case "ADDRESS2_BARRIER"
                    Dim array_Options_N_O = {"Sin", "Total", "Parcial"}
                    array_Options = array_Options_N_O
                Case "NEAR_FAR_CORNER"
                    Dim array_Options_Loc = {"N/A", "Cercana", "Lejana"}
                    array_Options = array_Options_Loc
                Case "FORECOURT_LAYOUT"
                    Dim Array_fore_lay(3) As String
                    Dim Opciones_RO_Espa_1 = {"N/A", "Otro", "Four Square", "PEAJE"}
                    Dim Opciones_RO_Espa_2 = {"N/A", "Paralelo", "Four Square", "SS SG", "DS SG", "Otro"}
                    ' The Version split here runs the other way from TYPE_OF_OPERATION: above 1
                    ' gives the four-entry list that ends in PEAJE, and 1 or below gives the
                    ' six-entry list. Because combos save their index, a stored 1 reads as Otro in
                    ' the first case and as Paralelo in the second.
                    If Version > 1 Then
                        Array_fore_lay = Opciones_RO_Espa_1
                    Else
                        Array_fore_lay = New String(5) {}
                        Array_fore_lay = Opciones_RO_Espa_2
                    End If
                    array_Options = Array_fore_lay
                ' This case uses the same Version split and the same two lists as
                ' FORECOURT_LAYOUT.
                Case "Disposicion_Islas_GNV"
                    Dim Array_Disposicion(3) As String
                    Dim Opciones_RO_Espa_1 = {"N/A", "Otro", "Four Square", "PEAJE"}
                    Dim Opciones_RO_Espa_2 = {"N/A", "Paralelo", "Four Square", "SS SG", "DS SG", "Otro"}
                    If Version > 1 Then
                        Array_Disposicion = Opciones_RO_Espa_1
                    Else
                        Array_Disposicion = New String(5) {}
                        Array_Disposicion = Opciones_RO_Espa_2
                    End If
                    array_Options = Array_Disposicion
                Case "PAYMENT_LOCATION"
                    Dim Array_lotdepth = {" ", "Isla", "T-C", "Casilla"}
                    array_Options = Array_lotdepth
                Case "LOTFRONT"
                    Dim Array_lotfront = {"Nenhum", "< 21M", "21-30M", "31-40M", "41-60M", "61-100M", "> 100M"}
                    array_Options = Array_lotfront
                Case "LOTDEPTH"
                    Dim Array_lotdepth = {"Ningun", "< 21M", "21-30M", "31-40M", "41-60M", "61-100M", "> 100M"}
                    array_Options = Array_lotdepth
                Case "ACCESSIBILITY_RATING"
                    array_Options = array_OpcionesN_A
                Case "CST_SELLING_AREA"
                    Dim Array_lotdetph() As String = {"N/A", "< 41", "41-80", "81-120M", "121-160", "> 160"}
                    array_Options = Array_lotdetph
                Case "CST_STORE_TYPE"
                    Dim Array_lotdetph() As String = {"N/A", "Tienda Conv.", "Tienda Pequeña", "Stand-Alone"}
                    array_Options = Array_lotdetph
                Case "CST_GONDOLAS_SIZE"
                    Dim Array_lotdetph() As String = {"N/A", "Pequeña", "Mediana", "Grande"}
                    array_Options = Array_lotdetph
                Case "WSH_FAC_TYPE"
                    Dim Array_lotdetph() As String = {" ", "Manual", "Automatico"}
                    array_Options = Array_lotdetph

            End Select

        ElseIf Language = "Portuguese" Then

            ' Every Portuguese list is built before the Select, which only picks one. The seven
            ' rating names all share array_Options_Aparience.
            Dim Opciones_PO_BR() As String = {" ", "Centro", "C. Urbana", "C. Rural", "Centro Comercial", "HiperMercado", "Carretera"}
            Dim Opciones_PO_Hypermarket = {" ", "Grande", "Pequeno", "Atacadista", "Especialista", "Outro"}
            Dim Opciones_PO_BR_1() As String = {" ", "Mitad de Cuadra", "Esquina", "Interseccion-T", "Esq. con 1 Acceso", "Lejos de Calle", "Especifique"}
            Dim Array_TypeOwner() As String = {"Nenhum", "Arrendatario", "Compania", "Distribuidor", "Outro", "Fechado", "Em Const."}

            Dim array_Options_Aparience() As String = {"Nenhuma", "Inferior", "< Media", "Media", "> Media", "Superior"}
            Dim array_Options_Barrier() As String = {"Sem", "Total", "Parcial"}
            Dim array_Options_Loc() As String = {" ", "NEAR", "FAR"}
            Dim array_Options_Layout() As String = {" ", "Paralelo", "Four Square", "SG Fila Unica", "SG Multiplas Filas", "Outros"}
            Dim Array_Options_9Layout() As String = {" ", "Ilha de Bombas", "Loja"}
            Dim Array_lotfront() As String = {"Nenhum", "20M o Menos", "21-30M", "31-40M", "41-60M", "61-100M", "Mas de 100M"}
            Dim Array_lotdetph() As String = {" ", "Menos de 40", "40-80", "81-120M", "121-160", "Mais que 160"}
            Dim array_Options_storeT = {" ", "Loja Conv.", "Snack Shop", "Stand-Alone"}
            Dim array_Options_GondolasS = {" ", "Pequeno", "Medio", "Grande"}
            Dim array_Options_FacType = {"Nenhum", "Manual", "Automatica"}

            Select Case Nombre_Array
                Case "TYPE_OF_OPERATION"
                    array_Options = Array_TypeOwner
                Case "TYPE_LOCATION"
                    array_Options = Opciones_PO_BR
                Case "HYPERMARKET_TYPE"
                    array_Options = Opciones_PO_Hypermarket
                Case "SITE_LOCATION"
                    array_Options = Opciones_PO_BR_1
                Case "DSL_ACCESS_RATE", "GNV_Accesibilidad", "VISIBILITY_RATING", "CST_PED_RATE", "APPEARANCE_RATING", "CST_INSIDE_APPEARANCE", "ACCESSIBILITY_RATING"
                    array_Options = array_Options_Aparience
                Case "ADDRESS1_BARRIER", "ADDRESS2_BARRIER"
                    array_Options = array_Options_Barrier
                Case "NEAR_FAR_CORNER"
                    array_Options = array_Options_Loc
                Case "FORECOURT_LAYOUT"
                    array_Options = array_Options_Layout
                Case "LOTFRONT"
                    array_Options = Array_lotfront
                Case "CST_SELLING_AREA"
                    array_Options = Array_lotdetph
                Case "CST_STORE_TYPE"
                    array_Options = array_Options_storeT
                Case "CST_GONDOLAS_SIZE"
                    array_Options = array_Options_GondolasS
                Case "WSH_FAC_TYPE"
                    array_Options = array_Options_FacType
            End Select

        End If

        ' The arrays come from literals inside this call, so each call returns a newly built
        ' array. A caller that changes one does not affect the next call's result.
        Return array_Options

    End Function
    ''' <summary>
    ''' Each open RO_Entry form keeps its own current row.
    ''' </summary>
    Private dr_ROData As DataRow

    ''' <summary>
    ''' Both save methods upper-case this box's text and write it to P2_BR_NAME in every tab's
    ''' UPDATE, with any double quotes doubled.
    ''' </summary>
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Insert_Attributes_to_EDS inserts the EDS number held here and uses it in its WHERE clauses.
    ''' Save_Attributes_to_EDS does not read it.
    ''' </summary>
    Friend WithEvents txtEDS As System.Windows.Forms.TextBox


    Private Sub Find_Site()
        'Find the specific row based on the EDS NUMBER

        If IsDBNull(nSubjectNum) = False Then
            ' The first matching row wins. dr_ROData is set only on a match, so if nothing
            ' matches it is left as Nothing while Current_Row and the form stay as they were.
            dr_ROData = Nothing
            For i = 0 To dt_ROData.Rows.Count - 1
                ' The column value is turned into text before it is compared with nSubjectNum.
                If dt_ROData.Rows(i)("EDS_ID").ToString = nSubjectNum Then
                    dr_ROData = dt_ROData.Rows(i)
                    Current_Row = i
                    Fill_Form()
                    Exit For
                End If
            Next
        Else
            ' When there is no subject number, the form falls back to the first row, and dr_ROData
            ' is not changed on this path.
            Current_Row = 0
            Fill_Form()
        End If


    End Sub

    Private Sub Error_Checks()
        Dim dtDataError As DataTable = BD.ConsultView("SELECT * from Errores;")
        Dim _RowError As DataRow

        If dtDataError.Rows.Count > 0 Then
            For i = 0 To dtDataError.Rows.Count - 1
                _RowError = dtDataError.Rows(i)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Turns user text into a SQL numeric literal using the invariant culture, so the decimal
    ''' separator is always a point whatever the machine's culture. NumberStyles.Float allows
    ''' surrounding spaces, a sign and a decimal point, but no thousands separator. For example, "
    ''' 12.50 " gives "12.50" and "-2.5" gives "-2.5", while "1,5", "abc" and Nothing all throw
    ''' FormatException.
    ''' </summary>
    Private Shared Function NumberLiteral(ByVal text As String) As String
        Dim value As Decimal
        If text Is Nothing OrElse Not Decimal.TryParse(text.Trim(), NumberStyles.Float, CultureInfo.InvariantCulture, value) Then
            Throw New FormatException("'" & text & "' is not a number.")
        End If
        Return value.ToString(CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Builds every tab's statement before touching the database, then inserts a row holding the
    ''' EDS number and runs the updates in tab order. The insert comes first so the updates have a
    ''' row to match. For example, take a tab with a combo tagged VISIBILITY_RATING at index 3 and a
    ''' checked box tagged X, with TextBox1 holding "abc" and txtEDS holding "15". It produces:
    ''' Update EDS Set VISIBILITY_RATING=3, X=1, P2_BR_NAME="ABC",PMT_POST_PAY=1  Where EDS_ID=15.
    ''' </summary>
    Public Sub Insert_Attributes_to_EDS()
        Dim statements As New List(Of String)
        Dim Strsql As String = ""

        ' Go though each tab page
        For iNdx = 0 To tcOptions.TabPages.Count - 1

            'set up an update statement for each tab page
            Strsql = "Update EDS Set "

            ' Go though each control on this tab page
            For Each cntl In tcOptions.TabPages(iNdx).Controls

                'Check to see if the control is a combo box
                If TypeOf cntl Is ComboBox Then
                    ' The statement gets SelectedIndex, so a combo with nothing selected writes
                    ' -1. Only the direct children of a tab page reach this loop; a control inside
                    ' a panel or group box on the page is not saved. Each Tag is used unchanged as
                    ' the column name.
                    combo = CType(cntl, ComboBox)

                    'update the data row with what is being selected in the combo box
                    Strsql = Strsql & (combo.Tag) & "=" & combo.SelectedIndex & ", "

                ElseIf TypeOf cntl Is TextBox Then

                    '1/21/2010 if the text box tage starts with a # then is is a number
                    ' this will stip the leading # of the tag and then use that to get the field name

                    If Strings.Left(cntl.Tag, 1) = "#" Then
                        'Remove the # from the tag
                        Strsql = Strsql & (Strings.Right(cntl.Tag, Len(cntl.Tag) - 1)) & "=" & NumberLiteral(CStr(IIf((IsDBNull(cntl.Text) Or cntl.Text = ""), 0, cntl.Text))) & ", "
                    Else
                        ' The # branch above turns empty text into 0, so a tag of #AREA with empty
                        ' text gives AREA=0; any other text that is not a number throws. This
                        ' branch wraps the text in double quotes and doubles each embedded double
                        ' quote, so 5" pipe becomes "5"" pipe".
                        Strsql = Strsql & (cntl.Tag) & "=" & """" & (cntl.Text.Replace("""", """""")) & """" & ", "
                    End If

                ElseIf TypeOf cntl Is CheckBox Then
                    myCheckbox = (cntl)
                    ' Only Checked writes 1; Unchecked and Indeterminate both write 0.
                    If myCheckbox.CheckState = CheckState.Checked Then
                        Strsql = Strsql & (myCheckbox.Tag) & "=1" & ", "
                    Else
                        Strsql = Strsql & (myCheckbox.Tag) & "=0" & ", "
                    End If
                End If
            Next


            ' Mark the site info so that we know that is being edited.
            Strsql = Strsql & ("P2_BR_NAME=" & """" & UCase(TextBox1.Text).Replace("""", """""") & """" & ",PMT_POST_PAY=1 ")

            'finaly save the EDS table
            Strsql = Strsql & (" Where EDS_ID=" & NumberLiteral(txtEDS.Text))
            ' One UPDATE is built per tab page. Each control adds "col=value, ", and the P2_BR_NAME
            ' part always follows, so no trailing comma is left and a tab without controls still
            ' forms a valid statement. All statements are built before anything is written, so if
            ' NumberLiteral throws on any tab, nothing is written.
            statements.Add(Strsql)

        Next

        Me.Cursor = Cursors.WaitCursor
        ' The EDS number goes in as a single-quoted string with its single quotes doubled, while
        ' the WHERE clauses use it as a number literal.
        BD.ConsultInsert("Insert into EDS(EDS_ID) values('" & txtEDS.Text.Replace("'", "''") & "')")
        For Each statement As String In statements
            BD.ConsultUpdate(statement)
        Next

        ' A FormatException above is thrown before the wait cursor is set.
        Me.Cursor = Cursors.Default
        MsgBox("save it")

    End Sub

    ''' <summary>
    ''' Builds the same per-tab statements as Insert_Attributes_to_EDS, with three differences. Each
    ''' UPDATE runs as soon as its tab is built, every value is also written into dr_ROData, and no
    ''' row is inserted. dr_ROData must already hold a row, which Find_Site sets on a match. A
    ''' FormatException on a later tab leaves the earlier tabs' updates written and the wait cursor
    ''' showing.
    ''' </summary>
    Public Sub Save_Attributes_to_EDS()
        ' Set the cursor to a vaiting person
        Me.Cursor = Cursors.WaitCursor
        Dim Strsql As String = ""

        ' Set the update sequence
        ' Go thorugh each tab page
        For iNdx = 0 To tcOptions.TabPages.Count - 1

            'set up an update statement for each tab page
            Strsql = "Update EDS Set "

            ' Go thorugh each control on this tab page
            For Each cntl In tcOptions.TabPages(iNdx).Controls

                'Check to see if the control is a combo box
                If TypeOf cntl Is ComboBox Then
                    combo = CType(cntl, ComboBox)

                    'update the data row with what is being selected in the combo box
                    Strsql = Strsql & (combo.Tag) & "=" & combo.SelectedIndex & ", "
                    ' The in-memory row gets the same index as the SQL, including -1 when nothing
                    ' is selected.
                    dr_ROData(combo.Tag) = combo.SelectedIndex


                ElseIf TypeOf cntl Is TextBox Then

                    '1/21/2010 if the text box tage starts with a # then is is a number
                    ' this will stip the leading # of the tag and then use that to get the field name

                    If Strings.Left(cntl.Tag, 1) = "#" Then
                        'Remove the # from the tag
                        'put inthe string into the dr()
                        Strsql = Strsql & (Strings.Right(cntl.Tag, Len(cntl.Tag) - 1)) & "=" & NumberLiteral(CStr(IIf((IsDBNull(cntl.Text) Or cntl.Text = ""), 0, cntl.Text))) & ", "
                        ' The row receives the raw text, or 0 when the text is empty, rather than
                        ' NumberLiteral's normalised form. On text that is not a number, the line
                        ' above throws first, so this column of the row is left as it was.
                        dr_ROData(Strings.Right(cntl.Tag, Len(cntl.Tag) - 1)) = IIf((IsDBNull(cntl.Text) Or cntl.Text = ""), 0, cntl.Text)
                    Else
                        'just put what it in the text box into the dr()
                        Strsql = Strsql & (cntl.Tag) & "=" & """" & (cntl.Text.Replace("""", """""")) & """" & ", "
                        ' Unlike the SQL, the row gets the text with no quote doubling.
                        dr_ROData(cntl.Tag) = (cntl.Text)
                    End If

                ElseIf TypeOf cntl Is CheckBox Then

                    myCheckbox = (cntl)
                    ' The row and the SQL agree: Checked gives 1, and any other state gives 0.
                    If myCheckbox.CheckState = CheckState.Checked Then
                        Strsql = Strsql & (myCheckbox.Tag) & "=1" & ", "
                        dr_ROData(myCheckbox.Tag) = 1
                    Else
                        dr_ROData(myCheckbox.Tag) = 0
                        Strsql = Strsql & (myCheckbox.Tag) & "=0" & ", "
                    End If
                End If
            Next

            ' Mark the site info so that we know that is being edited.
            Strsql = Strsql & ("P2_BR_NAME=" & """" & UCase(TextBox1.Text).Replace("""", """""") & """" & ",PMT_POST_PAY=1 ")
            ' Every tab's UPDATE targets the EDS_ID held in dr_ROData. If that value is not a
            ' number, NumberLiteral throws before this tab's statement runs, but the row's columns
            ' for this tab have already been changed in memory.
            Strsql = Strsql & (" Where EDS_ID=") & NumberLiteral(dr_ROData("EDS_ID").ToString)
            'Execute the updae command
            BD.ConsultUpdate(Strsql)
        Next

        'set the cursor back to the default
        Me.Cursor = Cursors.Default
        ' The message shows only after every tab's UPDATE has run without an exception.
        MsgBox("save it")
    End Sub

End Class
End Namespace
