' Adds SQL-style syntax colouring to the query builder's rich text boxes, colours negative numbers
' in the result grid, applies a chosen font, draws a convex-hull area on a shared map overlay from
' query results, and toggles a checkbox selection column on the grid. Each TextChanged handler
' saves the caret, resets the shared _Occurences counter, and calls FindAll once per token.
' FindAll styles every match by recursing past each one. The handler then puts the caret back and
' resets the style, so new typing is not styled like the last match.
Imports System.ComponentModel
Imports System.Windows.Forms.Design.AxImporter
Imports System.Data.Odbc
Imports Syncfusion.Windows.Forms.Tools.XPMenus
Imports GMap.NET.WindowsForms
Namespace GalneNia
Partial Public Class Frm_NewQuery
    Inherits Syncfusion.Windows.Forms.MetroForm

    ''' <summary>
    ''' Only values IsNumeric accepts are recoloured, so text cells keep their current colour;
    ''' "-3.5" turns red, "0" black.
    ''' </summary>
    Private Sub DataGridView1_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles DataGridView1.CellFormatting

        If ((Not e.Value Is Nothing) And (IsNumeric(e.Value))) Then
            If (e.Value < 0) Then
                DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.ForeColor = Color.Red
            Else
                DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.ForeColor = Color.Black
            End If
        End If

    End Sub


    ''' <summary>
    ''' The Leave handlers record in the shared focusIn field, as a lowercase clause name, which
    ''' clause box the user last left.
    ''' </summary>
    Private Sub Select_str_RT_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Select_str_RT.Leave
        focusIn = "select"
    End Sub

    Private Sub FROM_STR_RT_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles FROM_STR_RT.Leave
        focusIn = "from"
    End Sub

    Private Sub Where_str_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Where_str.Leave
        focusIn = "where"
    End Sub

    Private Sub Groupby_str_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Groupby_str.Leave
        focusIn = "groupby"
    End Sub

    Private Sub Orderby_str_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Orderby_str.Leave
        focusIn = "orderby"
    End Sub


    Private Sub Select_str_RT_TextChanged(sender As System.Object, e As System.EventArgs) Handles Select_str_RT.TextChanged
        Dim position As Integer = Select_str_RT.SelectionStart
        ' Highlighting runs only when the character before the caret is a space, i.e. once a word
        ' is finished; typing "SUM " leaves the caret at 4 with a space at index 3, so the text is
        ' recoloured. At position 0 there is no previous character to test.
        If position = 0 Then Exit Sub
        If position = Select_str_RT.Text.Length Then
            If Select_str_RT.Text.Substring(position - 1, 1) <> " " Then Exit Sub

        Else
            If Select_str_RT.Text.Substring(position - 1, 1) <> " " Then Exit Sub
        End If

        Text_Hightlight()
        ' FindAll leaves the last match selected, so the caret goes back to its saved spot with an
        ' empty selection and plain black font before typing continues.
        Select_str_RT.Select(position, 0)
        Select_str_RT.SelectionColor = Color.Black
        Select_str_RT.SelectionFont = New Font("Arial", 9.25, FontStyle.Regular)

    End Sub

    Private Sub Text_Hightlight()

        ' FindAll increments _Occurences per match, so resetting it before each token leaves it
        ' holding the count for the last token searched only.
        _Occurences = 0
        FindAll(0, UCase("AS "), Select_str_RT)
        _Occurences = 0
        FindAll(0, ",", Select_str_RT)
        _Occurences = 0
        FindAll(0, ".", Select_str_RT)
        _Occurences = 0
        FindAll(0, UCase("ROUND"), Select_str_RT)
        _Occurences = 0
        FindAll(0, UCase("AVG"), Select_str_RT)
        _Occurences = 0
        FindAll(0, UCase("COUNT"), Select_str_RT)
        _Occurences = 0
        FindAll(0, UCase("SUM"), Select_str_RT)
        _Occurences = 0
        FindAll(0, UCase("CONCAT"), Select_str_RT)
        _Occurences = 0
        FindAll(0, "<", Select_str_RT)
        _Occurences = 0
        FindAll(0, ">", Select_str_RT)
        _Occurences = 0
        FindAll(0, "<>", Select_str_RT)
        _Occurences = 0
        FindAll(0, "'", Select_str_RT)


    End Sub

    Private Sub From_str_RT_TextChanged(sender As Object, e As EventArgs) Handles FROM_STR_RT.TextChanged
        If Utilities.ApplicationEmpresaUser = "DORVANEX" Then
            ' For one specific application user only, the save-table item appears when the FROM
            ' text exactly matches one of a fixed set of names (case-insensitive for most) or
            ' starts with one of two prefixes (case-sensitive); for other users its visibility is
            ' left untouched.
            If FROM_STR_RT.Text.ToString().ToUpper = "D" Or FROM_STR_RT.Text.ToString().ToUpper = "OUTL" Or FROM_STR_RT.Text.ToString().ToUpper = "CR" Or FROM_STR_RT.Text.ToString().StartsWith("CLIENT_DATA") Or FROM_STR_RT.Text.ToString().StartsWith("sicom") Or FROM_STR_RT.Text.ToString().ToUpper = "HIGHWAY_OUTL" Or FROM_STR_RT.Text.ToString().ToUpper = "FLUJOS_SOURCE" Or FROM_STR_RT.Text.ToString().ToUpper = "FLUJOS_COORDINATES" Or FROM_STR_RT.Text.ToString() = "D_Update_FACTORS" Then
                TS_MENUItem_SAVE_TABLE.Visible = True
            Else
                TS_MENUItem_SAVE_TABLE.Visible = False
            End If
        End If


        ' The caret is saved first because every FindAll call moves the selection.
        Dim position As Integer = FROM_STR_RT.SelectionStart
        _Occurences = 0
        FindAll(0, UCase("WHERE"), FROM_STR_RT)
        _Occurences = 0
        FindAll(0, UCase("AND"), FROM_STR_RT)
        _Occurences = 0
        FindAll(0, UCase("NOT IN "), FROM_STR_RT)
        _Occurences = 0
        FindAll(0, "IN ", FROM_STR_RT)
        _Occurences = 0
        FindAll(0, "WHERE", FROM_STR_RT)
        _Occurences = 0
        FindAll(0, UCase("DISTINCT"), FROM_STR_RT)
        _Occurences = 0
        FindAll(0, UCase("UNION"), FROM_STR_RT)
        _Occurences = 0
        FindAll(0, UCase("FROM"), FROM_STR_RT)
        _Occurences = 0
        FindAll(0, UCase("OR"), FROM_STR_RT)
        _Occurences = 0
        FindAll(0, UCase("SELECT"), FROM_STR_RT)
        _Occurences = 0
        FindAll(0, UCase("AS "), FROM_STR_RT)
        _Occurences = 0
        FindAll(0, ",", FROM_STR_RT)
        _Occurences = 0
        FindAll(0, ".", FROM_STR_RT)
        _Occurences = 0
        FindAll(0, "=", FROM_STR_RT)
        _Occurences = 0
        FindAll(0, "'", FROM_STR_RT)
        FROM_STR_RT.Select(position, 0)
        FROM_STR_RT.SelectionColor = Color.Black
        FROM_STR_RT.SelectionFont = New Font("Arial", 12.5, FontStyle.Regular)


    End Sub


    ''' <summary>
    ''' Find without MatchCase ignores case, so lowercase keywords are coloured too. Punctuation,
    ''' operators and function names are matched anywhere, so "SUM(" or "a.b" still hit. Other
    ''' keywords must be whole words, so "OR" inside "ORDER" is not coloured.
    ''' </summary>
    Private Sub FindAll(ByVal StartPosition As Integer, ByVal SearchText As String, ByVal Rich_txtbox As RichTextBox)

        Dim position As Integer = 0
        If SearchText = "," Or SearchText = "'" Or SearchText = "." Or SearchText = "<" Or SearchText = ">" Or SearchText = "<>" Or SearchText.ToUpper() = "ROUND" Or SearchText.ToUpper() = "FORMAT" Or SearchText.ToUpper() = "MAX" Or SearchText.ToUpper() = "MIN" Or SearchText.ToUpper() = "CONCAT" Or SearchText.ToUpper() = "SUM" Or SearchText.ToUpper() = "AVG" Or SearchText.ToUpper() = "COUNT" Then
            position = Rich_txtbox.Find(SearchText, StartPosition, RichTextBoxFinds.None)
        Else
            position = Rich_txtbox.Find(SearchText, StartPosition, RichTextBoxFinds.WholeWord)
        End If


        ' Find returns -1 when nothing is left, which ends the recursion; for "a,b,c" and ",",
        ' matches at 1 and 3 are styled, then a search from 4 finds nothing.
        If position >= StartPosition Then
            ' Under Mono Find leaves the selection empty: the match is selected before it is styled.
            Rich_txtbox.Select(position, SearchText.Length)

            ' _Occurences counts matches, and each match adds one level of recursion.
            _Occurences += 1
            If SearchText = "," Then
                Rich_txtbox.SelectionColor = Color.Blue
                Rich_txtbox.SelectionBackColor = Color.LightYellow
                Rich_txtbox.SelectionFont = New Font("Arial", 12.5, FontStyle.Underline Or FontStyle.Bold)
            ElseIf SearchText = "'" Then
                Rich_txtbox.SelectionColor = Color.Green
                Rich_txtbox.SelectionBackColor = Color.LightYellow
                Rich_txtbox.SelectionFont = New Font("Arial", 12.5, FontStyle.Bold)
            ElseIf SearchText = "." Then
                Rich_txtbox.SelectionColor = Color.Green
                Rich_txtbox.SelectionBackColor = Color.LightYellow
                Rich_txtbox.SelectionFont = New Font("Arial", 12.5, FontStyle.Underline Or FontStyle.Bold)
            ElseIf SearchText.ToUpper().Trim() = "AS" Then
                Rich_txtbox.SelectionColor = Color.Red
                Rich_txtbox.SelectionFont = New Font("Comic Sans MS", 12.5, FontStyle.Underline)

            ElseIf SearchText = "=" Or SearchText = ">" Or SearchText = "<" Or SearchText = "<>" Then
                Rich_txtbox.SelectionColor = Color.Blue
                Rich_txtbox.SelectionFont = New Font("Arial", 12.5, FontStyle.Bold)
            ElseIf SearchText.ToUpper() = "ROUND" Or SearchText.ToUpper() = "MAX" Or SearchText.ToUpper() = "MIN" Or SearchText.ToUpper() = "FORMAT" Or SearchText.ToUpper() = "COUNT" Or SearchText.ToUpper() = "SUM" Or SearchText.ToUpper() = "AVG" Or SearchText.ToUpper() = "CONCAT" Then
                Rich_txtbox.SelectionColor = Color.Green
                Rich_txtbox.SelectionFont = New Font("Arial", 12.5, FontStyle.Bold)
            ElseIf SearchText.ToUpper = "OR" Or SearchText.ToUpper = "AND" Or SearchText.ToUpper() = "NOT IN " Or SearchText.ToUpper() = "IN " Or SearchText.ToUpper() = "UNION" Then
                Rich_txtbox.SelectionColor = Color.DarkRed
                Rich_txtbox.SelectionFont = New Font("Arial", 12.5, FontStyle.Underline)
            ElseIf SearchText.ToUpper = "SELECT" Or SearchText.ToUpper = "FROM" Or SearchText.ToUpper() = "WHERE" Or SearchText.ToUpper() = "DISTINCT" Then
                Rich_txtbox.SelectionColor = Color.MediumBlue
                Rich_txtbox.SelectionFont = New Font("Arial", 12.5, FontStyle.Bold)
            End If

            'Find remaining words after the current selection
            FindAll(position + Rich_txtbox.SelectionLength, SearchText, Rich_txtbox)

        End If


    End Sub

    Private Sub TS_btn_Font_Click(sender As Object, e As EventArgs) Handles TS_btn_Font.Click

        Dim dialog As FontDialog = New FontDialog()

        ' Cancel leaves every font unchanged; highlighting later still overrides matched tokens
        ' with its fixed Arial and Comic Sans fonts.
        If dialog.ShowDialog() <> System.Windows.Forms.DialogResult.Cancel Then
            DataGridView1.Font = dialog.Font
            Select_str_RT.Font = dialog.Font
            FROM_STR_RT.Font = dialog.Font
            Where_str.Font = dialog.Font
            having_Str.Font = dialog.Font
            Orderby_str.Font = dialog.Font
        End If

    End Sub


    Private Sub CreateAreaToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles CreateAreaToolStripMenuItem1.Click

        ' Each row of the built query must supply LATY_NUM as latitude and LONX_NUM as longitude;
        ' the values are converted implicitly to Double when the points are created.
        Dim query As String = Build_Query()
        Dim dt As DataTable = BD.queryDataTable(query)

        Dim points As New List(Of GMap.NET.PointLatLng)()
        For i As Integer = 0 To dt.Rows.Count - 1
            points.Add(New GMap.NET.PointLatLng(dt.Rows(i).Item("LATY_NUM"), dt.Rows(i).Item("LONX_NUM")))
        Next

        Dim hull As New List(Of GMap.NET.PointLatLng)()

        ' The hull is filled in from all the points, so the polygon outlines the smallest convex
        ' area around every returned location.
        Dim convexhull As New ConvexHullDORVANEX
        convexhull.chainHull_2D(points, points.Count, hull)


        Dim Polygon As New GMapPolygon(hull, "SVY_T1")
        ' Alpha 50 keeps the red fill translucent so the map stays visible underneath; the polygon
        ' is added to the shared Utilities.polygons overlay, not to a map owned by this form.
        Polygon.Fill = New SolidBrush(Color.FromArgb(50, Color.Red))
        Polygon.Name = "My boundary"
        Polygon.Stroke = New Pen(Color.Red, 1)
        Polygon.Tag = "SVY_T1"
        Dim polys As GMapPolygon = Polygon
        Utilities.polygons.Polygons.Add(polys)

    End Sub

    Private Sub StreetViewToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles StreetViewToolStripMenuItem.Click

        Dim id As Integer = Get_id_if_any()
        If id > 0 Then

        End If

    End Sub

    Private Sub ckbx_GeoCode_CheckedChanged(sender As Object, e As EventArgs) Handles TS_CKBX_GEO.CheckedChanged
        ' Checking the geo box attaches the MiMenu context menu and unticks the product box;
        ' unchecking detaches the menu and removes the selection column.
        If TS_CKBX_GEO.Checked Then
            DataGridView1.ContextMenuStrip = MiMenu
            TS_CKBX_PROD.Checked = False
        Else
            DataGridView1.ContextMenuStrip = Nothing
        End If

        If TS_CKBX_GEO.Checked Then
            For i As Integer = 0 To DataGridView1.Columns.Count

                ' Once Selected_Item exists, every later pass skips, so the column is added at
                ' most once per check.
                If DataGridView1.Columns.Contains("Selected_Item") Then

                    Continue For
                End If

                Dim chbx As New DataGridViewCheckBoxColumn
                With chbx
                    .AutoSizeMode = DataGridViewAutoSizeColumnMode.ColumnHeader
                    .ThreeState = False
                    ' Ticks are stored as 1 and 0 and bound to a "Visible" data property.
                    .TrueValue = 1
                    .FalseValue = 0
                    .DataPropertyName = "Visible"
                    .HeaderText = "     "
                    .Name = "Selected_Item"
                    .ReadOnly = False
                End With

                ' If Add throws, the failure is ignored and the lines below act on whatever
                ' Selected_Item column already exists.
                Try

                    DataGridView1.Columns.Add(chbx)
                Catch ex As Exception

                End Try

                ' The column is moved to the first display position and made 20 pixels wide, and
                ' the grid is made editable so the boxes can be ticked.
                DataGridView1.Columns("Selected_Item").DisplayIndex = 0
                DataGridView1.Columns("Selected_Item").Width = 20

                DataGridView1.ReadOnly = False
            Next

        Else
            If DataGridView1.Columns.Contains("Selected_Item") Then
                DataGridView1.Columns.Remove("Selected_Item")

            End If
        End If
    End Sub
End Class


End Namespace
