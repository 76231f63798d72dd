' Fills the controls of Panel1 from one row of the OUTL table and prints the panel or copies it to
' the clipboard as an image. setForm loads the row into dr and dr2 and calls Fill_Form unless
' formEmpty is set. Fill_Form treats each control's Tag as a column name, shows dr's value, and
' turns the control blue with a tooltip where dr2 holds a different value. Print All loads every
' outl_id into dtPrintAll. The PrintPage handler then steps IprintAll through those ids, reloading
' the form before it draws each page.
Imports Syncfusion.Grouping
Imports MySql.Data

Namespace GalneNia
Partial Public Class frmOnePAGER
    Inherits Syncfusion.Windows.Forms.MetroForm


    ''' <summary>
    ''' Needs dr and dr2 to be set first, which setForm does. Any exception stops the loop, so the
    ''' remaining controls are left unfilled and only a message box is shown.
    ''' </summary>
    Private Sub Fill_Form()
        Try
            ' Only direct children of Panel1 are visited, so controls inside a container within
            ' Panel1 are not filled.
            For Each mCombo As Object In Panel1.Controls

                If TypeOf mCombo Is ComboDORVANEX Then 'For Combo
                    comboBCGa = CType(mCombo, ComboDORVANEX)

                    If Not comboBCGa.DataSource Is Nothing Then

                        comboBCGa.DataSource.Clear()

                    End If

                    ' This is the table's shared default view, so the RowFilter set below stays on
                    ' tabComboDORVANEX.DefaultView after this method returns.
                    Dim mview2 As DataView = tabComboDORVANEX.DefaultView.Table.DefaultView
                    ' Keeps only the lookup rows of this combo's group; a LookUp of "X" keeps rows
                    ' where LK_GRP_NAME is 'X'.
                    mview2.RowFilter = "[LK_GRP_NAME] = '" & comboBCGa.LookUp & "'"
                    If mview2.Count > 0 Then
                        FillComboBox(comboBCGa, mview2.ToTable, False)
                        If comboBCGa.Tag <> "" Then
                            ' A null column selects the value "0".
                            comboBCGa.SelectedValue = IIf(IsDBNull(dr.Item(comboBCGa.Tag)), 0, dr.Item(comboBCGa.Tag)).ToString
                        End If
                    End If
                    ' When the two rows differ, the tooltip is given dr2's text. The selection
                    ' then goes back to dr's value and the combo is marked blue.
                    If comboBCGa.Tag <> "" AndAlso NZ(dr.Item(comboBCGa.Tag)) <> NZ(dr2.Item(comboBCGa.Tag)) Then
                        If IsDBNull(dr2.Item(comboBCGa.Tag)) Then
                            ToolTip1.SetToolTip(comboBCGa, "NULL")
                        Else
                            comboBCGa.SelectedValue = dr2.Item(comboBCGa.Tag)
                            ToolTip1.SetToolTip(comboBCGa, comboBCGa.Text)
                        End If

                        ToolTip1.SetToolTip(comboBCGa, comboBCGa.Text)
                        comboBCGa.SelectedValue = IIf(IsDBNull(dr.Item(comboBCGa.Tag)), 0, dr.Item(comboBCGa.Tag))
                        comboBCGa.ForeColor = Color.Blue


                    End If

                ElseIf TypeOf mCombo Is ComboBox Then 'For Combo

                    MsgBox("show me where: " & mCombo.ToString)

                ElseIf TypeOf mCombo Is TextBox Then 'For TextBox
                    ' A Tag starting with "#" marks a numeric column, and the text after "#" is
                    ' the column name; "#POP" reads column POP.
                    If Strings.Left(mCombo.Tag, 1) = "#" Then 'Is it Numeric?
                        ' Coordinates are shown unformatted so their decimals are kept.
                        If mCombo.Tag.ToString.ToUpper = "#LATY_NUM" Or mCombo.Tag.ToString.ToUpper = "#LONX_NUM" Then
                            mCombo.Text = NZ(dr.Item(Strings.Right(mCombo.Tag, (Len(mCombo.Tag) - 1))), 0)
                        Else
                            ' Double.Parse uses the current culture, and a null value becomes 0.
                            ' With "N0" in an en-US culture, 12345.6 is shown as "12,346".
                            Dim latxint As Double = Double.Parse(NZ(dr.Item(Strings.Right(mCombo.Tag, (Len(mCombo.Tag) - 1))), 0))
                            mCombo.Text = latxint.ToString("N0", System.Globalization.CultureInfo.CurrentCulture.NumberFormat)
                        End If

                        If NZ(dr.Item(Strings.Right(mCombo.Tag, Len(mCombo.Tag) - 1))) <> NZ(dr2.Item(Strings.Right(mCombo.Tag, Len(mCombo.Tag) - 1))) Then
                            ToolTip1.SetToolTip(mCombo, NZ(dr2.Item(Strings.Right(mCombo.Tag, (Len(mCombo.Tag) - 1))), 0))
                            mCombo.ForeColor = Color.Blue

                        End If
                    Else
                        ' Without "#", the Tag itself is the column name, and a null value is
                        ' shown as an empty string.
                        mCombo.Text = NZ(dr.Item(mCombo.Tag), "")
                        If NZ(dr.Item(mCombo.Tag), "") <> NZ(dr2.Item(mCombo.Tag), "") Then
                            ToolTip1.SetToolTip(mCombo, NZ(dr2.Item(mCombo.Tag), ""))
                            mCombo.ForeColor = Color.Blue
                        End If

                    End If

                ElseIf TypeOf mCombo Is CheckBox Then 'For CheckBox
                    myCheckbox = CType(mCombo, CheckBox)
                    ' The box is checked only when the column equals 1; any other value leaves it
                    ' unchecked.
                    If NZ(dr.Item(myCheckbox.Tag)) = 1 Then
                        myCheckbox.CheckState = CheckState.Checked
                    Else
                        myCheckbox.CheckState = CheckState.Unchecked
                    End If
                    If NZ(dr.Item(myCheckbox.Tag)) <> NZ(dr2.Item(myCheckbox.Tag)) Then
                        ToolTip1.SetToolTip(myCheckbox, NZ(dr2.Item(mCombo.Tag), ""))
                        myCheckbox.ForeColor = Color.Blue
                    End If
                End If
            Next

            ' The row must contain the OUTL_ID and Outl_Name columns, or the catch below reports
            ' the error.
            Me.Text = Translated_Str("Atributos de la Estación") & ": " & dr.Item("OUTL_ID") & " / " & dr.Item("Outl_Name")
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

        ' dtPrintAll is set only by Print All. While it is Nothing, the page shows the panel as it
        ' is and HasMorePages stays at its default.
        If dtPrintAll IsNot Nothing Then
            ' The row for this page is loaded before the panel is drawn, and the counter then
            ' moves to the next id.
            If IprintAll < dtPrintAll.Rows.Count Then
                If formEmpty Then
                    setForm("SELECT 0 as ID from OUTL where outl_id=" & dtPrintAll.Rows(IprintAll).Item(0))
                Else
                    setForm("SELECT * from OUTL where outl_id=" & dtPrintAll.Rows(IprintAll).Item(0))
                End If


                IprintAll += 1
            End If
            ' With 3 ids, the first page loads row 0 and leaves IprintAll at 1, so more pages
            ' follow. The third page loads row 2 and leaves it at 3, which ends the job.
            If IprintAll < dtPrintAll.Rows.Count Then
                e.HasMorePages = True
            Else
                e.HasMorePages = False
            End If
        End If


        ' The panel is drawn into a bitmap of its client size and placed 20 units from the page
        ' origin.
        Dim MyImage As New Bitmap(Panel1.ClientRectangle.Width, Panel1.ClientRectangle.Height)
        Panel1.DrawToBitmap(MyImage, Panel1.ClientRectangle)
        e.Graphics.DrawImage(MyImage, 20, 20)
        MyImage.Dispose()
        Me.BackColor = Color.WhiteSmoke

    End Sub

    ''' <summary>
    ''' The query must return at least one row. Otherwise Rows(0) throws, and nothing in this method
    ''' catches it.
    ''' </summary>
    Public Sub setForm(ByVal query As String)
        'print
        dt = BD.queryDataTable(query)
        dt2 = dt
        dr = dt.Rows(0)
        dr2 = dt2.Rows(0)

        ' With formEmpty set, the controls keep whatever they showed before.
        If formEmpty Then

        Else
            Fill_Form()
        End If

    End Sub


    Private Sub PrintPreviewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintPreviewToolStripMenuItem.Click
        Try
            PrintPreviewDialog1.ShowDialog()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub PrintToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToolStripMenuItem.Click
        ''to print menu option
        Try
            If PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' Printing raises PrintPage again for as long as the handler sets HasMorePages.
                Me.PrintDocument1.Print()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub PageSetupToolStripMenuItem_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PageSetupToolStripMenuItem.Click
        ''prepare pg setp display
        With PageSetupDialog1
            ' The dialog starts from the document's current settings, and they are replaced only
            ' when the user confirms with OK.
            .PageSettings = PrintDocument1.DefaultPageSettings
        End With
        Try
            If PageSetupDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                PrintDocument1.DefaultPageSettings = PageSetupDialog1.PageSettings
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub OnePAGER_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Clears the shared flag when this form closes.
        IS_THIS_A_TACTIC = False

    End Sub

    Private Sub CopyClipboardToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyClipboardToolStripMenuItem.Click
        Dim panelSize As Size = Panel1.Size


        Dim W As Integer = panelSize.Width
        Dim H As Integer = panelSize.Height
        Dim MyImage As New Bitmap(W, H)
        Dim X As Integer = 0
        Dim Y As Integer = 100
        With Panel1
            .DrawToBitmap(MyImage, .ClientRectangle)
        End With



        ' Passing True keeps the image on the clipboard after the application exits.
        Clipboard.SetDataObject(MyImage, True)
    End Sub

    Private Sub PrintAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintAllToolStripMenuItem.Click
        ' Clears formEmpty so each page is filled with data, and restarts the counter at the first
        ' id.
        formEmpty = False
        IprintAll = 0
        ' Sorting by outl_id makes the pages print in id order.
        dtPrintAll = BD.QueryView("SELECT outl_id from OUTL order by outl_id")
        ' The print dialog and printing are Print's own.
        PrintToolStripMenuItem_Click(sender, e)
    End Sub

End Class
End Namespace
