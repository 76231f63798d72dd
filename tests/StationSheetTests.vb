Imports System.Reflection

''' <summary>
''' The competitors screen (frmKC_DISPLAY) and the station sheet (RO_Entry) it opens: screens the
''' program has no place for, joined among themselves.
''' </summary>
Public Class StationSheetTests

    ''' <summary>
    ''' Drives the competitors grid for outlet 100, opens competitor 101's station sheet from the
    ''' row menu, edits the street, and checks that closing saves the edit to EDS.
    ''' </summary>
    <Fact>
    Public Sub SheetOpensFromTheCompetitorsAndKeepsItsValuesOnClose()
        Db.UseClient()
        ' Emptying the tables first leaves the inserted rows as the only data the screens can
        ' load.
        Db.Clear("KC_ECE", "OUTL", "EDS")
        Db.Exec("INSERT INTO demo.OUTL (OUTL_ID, EDS_ID, OUTL_NAME, P1_BR_NAME, LATY_NUM, LONX_NUM, Calle_Principal) VALUES " &
                "(100, 100, 'Centro', 'DEMO', 8.9, -79.5, 'Av. Central'), (101, 101, 'Shell Avenida', 'SHELL', 8.95, -79.51, 'Calle 5')")
        ' The street shown comes from OUTL, while the saved value is read back from this EDS row.
        Db.Exec("INSERT INTO demo.EDS (EDS_ID) VALUES (101)")
        ' Links outlet 100 (SO) to competitor 101; KC_YN 1 is what row 0 shows as a checked KC
        ' cell.
        Db.Exec("INSERT INTO demo.KC_ECE (SO, KC_ID, REF_PROD, KC_YN, NAME) VALUES (100, 101, 1, 1, 'Shell Avenida')")
        Using kc As New frmKC_DISPLAY, d As New Dialogs(DialogResult.Yes)
            kc.Ini(100, "Centro")
            kc.Show()
            Assert.Equal(101, kc.DataGridView1.Rows(0).Cells("KC_ID").Value)
            Assert.Equal(True, kc.DataGridView1.Rows(0).Cells("KC").FormattedValue)
            ' OnCellMouseClick is protected, so reflection raises a right click on row 0 before
            ' the menu item runs.
            GetType(DataGridView).GetMethod("OnCellMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).
                Invoke(kc.DataGridView1, {New DataGridViewCellMouseEventArgs(1, 0, 5, 5, New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0))})
            kc.DatosToolStripMenuItem.PerformClick()
            ' Single fails unless exactly one sheet opened.
            Dim sheet = Application.OpenForms.OfType(Of RO_Entry).Single()
            ' Searches the text boxes on every tab by Tag, not by name.
            Dim street = sheet.tcOptions.TabPages.Cast(Of TabPage).SelectMany(Function(t) t.Controls.OfType(Of TextBox)).
                First(Function(t) CStr(t.Tag) = "Calle_Principal")
            Assert.Equal("Calle 5", street.Text)
            street.Text = "Calle 6"
            sheet.Close()
            Assert.Contains("Desea guardar los cambios ? ", d.Shown)
            ' Closing saved the changed street to EDS 101.
            Assert.Equal("Calle 6", Db.Scalar("SELECT Calle_Principal FROM demo.EDS WHERE EDS_ID = 101"))
        End Using
    End Sub
End Class
