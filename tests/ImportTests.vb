Imports System.Reflection

''' <summary>
''' The import wizard (frmImportPricesPanama) and the forms it opens, on rows each test makes in
''' the client database demo and the survey schema PRICING_DATA_ENTRY.
''' </summary>
Public Class ImportTests

    ''' <summary>The market demo with one surveyor, two surveyed outlets (101, 102) and eight products.</summary>
    Private Sub Market()
        ' UseClient points BD at demo; then both schemas are emptied so each test's rows stand
        ' alone.
        Db.UseClient()
        For Each t In {"SURVEY", "EDS", "USERS", "MARKETS", "PRODS"}
            ' The survey schema is cleared here directly because Db.Clear only prefixes demo.
            Db.Exec("DELETE FROM PRICING_DATA_ENTRY." & t)
        Next
        Db.Clear("PRICE", "VOLUME", "VOLUME_OBJ", "VOLUME_FORECASTED", "COST", "MODEL")
        Db.Exec("INSERT INTO PRICING_DATA_ENTRY.MARKETS (Market_ID, Name) VALUES (1, 'demo')")
        Db.Exec("INSERT INTO PRICING_DATA_ENTRY.USERS (USER_ID, NAME, Market_ID) VALUES (1, 'Luis', 1)")
        ' EDS 900 and 901 belong to outlets 101 and 102, the outlet ids the surveys and the review
        ' grid use.
        Db.Exec("INSERT INTO PRICING_DATA_ENTRY.EDS (EDS_ID, OUTL_ID, BRAND, EDS_NAME) VALUES (900, 101, 'Delta', 'Delta Norte'), (901, 102, 'Puma', 'Puma Sur')")
        For i As Integer = 1 To 8
            Db.Exec("INSERT INTO PRICING_DATA_ENTRY.PRODS (Prod_id, Name) VALUES (@p0, @p1)", i, "P" & i)
        Next
    End Sub

    Private Function Survey(ByVal outlet As Integer, ByVal day As Date, ByVal prod1 As Double, ByVal prod2 As Double, Optional ByVal procesed As Integer = 0) As Integer
        ' The survey is dated at 09:00 on the given day and belongs to user 1. The outlet argument
        ' goes into SURVEY.EDS_ID. Procesed stays 0 unless a test passes another value, such as 3.
        Db.Exec("INSERT INTO PRICING_DATA_ENTRY.SURVEY (EDS_ID, USER_ID, SURVEY_DATE, PROD1, PROD2, Procesed) VALUES (@p0, 1, @p1, @p2, @p3, @p4)", outlet, day.AddHours(9), prod1, prod2, procesed)
        ' MAX(SURVEY_ID) is taken as the new row's id, which holds while tests run one at a time.
        Return CInt(Db.Scalar("SELECT MAX(SURVEY_ID) FROM PRICING_DATA_ENTRY.SURVEY"))
    End Function

    ''' <summary>MODEL rows 1..n: the date generators of the import make one date per MODEL row.</summary>
    Private Sub Models(ByVal n As Integer)
        For i As Integer = 1 To n
            ' @p0 fills both EDS_ID and KC_ID, with bounds 0.9..1.1.
            Db.Exec("INSERT INTO demo.MODEL (EDS_ID, KC_ID, Name, Upper_Bound, Lower_Bound) VALUES (@p0, @p0, @p1, 1.1, 0.9)", i, "Station " & i)
        Next
    End Sub

    ''' <summary>Opens the wizard as the Production menu's Import does (modeless).</summary>
    Private Function Wizard() As frmImportPricesPanama
        Dim f As New frmImportPricesPanama
        ' The wizard is shown modeless, so Dialogs answers only the boxes it opens, not the wizard
        ' itself.
        f.Show()
        Return f
    End Function

    Private Shared Function Find(Of T As Control)(ByVal c As Control, Optional ByVal text As String = Nothing) As T
        ' The search is depth-first. It returns the first control of type T, with any text when
        ' text is Nothing, or Nothing when there is no match.
        For Each k As Control In c.Controls
            If TypeOf k Is T AndAlso (text Is Nothing OrElse k.Text = text) Then Return CType(k, T)
            Dim r = Find(Of T)(k, text)
            If r IsNot Nothing Then Return r
        Next
        Return Nothing
    End Function

    ''' <summary>Answers an InputBox with the text given (the Dialogs' answer must stay OK).</summary>
    Private Shared Sub Answer(ByVal f As Form, ByVal text As String)
        Find(Of TextBox)(f).Text = text
        ' The InputBox is closed by its own OK button. Its DialogResult is then no longer None, so
        ' Dialogs leaves it alone.
        Find(Of Button)(f, "OK").PerformClick()
    End Sub

    ''' <summary>Clicks a row's tick box as a user does: the cell becomes current, the click toggles it, leaving commits.</summary>
    Private Shared Sub Tick(ByVal g As DataGridView, ByVal row As Integer)
        ' The cell is made current first so that the content click toggles the cell being edited.
        g.CurrentCell = g.Rows(row).Cells("Select")
        ' OnCellContentClick is protected, so it is invoked by reflection.
        GetType(DataGridView).GetMethod("OnCellContentClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(g, {New DataGridViewCellEventArgs(g.CurrentCell.ColumnIndex, row)})
        ' EndEdit commits the toggled value so that FormattedValue reads it.
        g.EndEdit()
    End Sub

    Private Shared Function Dbl(ByVal sql As String) As Double
        Return CDbl(Db.Scalar(sql))
    End Function

    Private Shared Function Day(ByVal d As Date) As String
        ' "yyyy-MM-dd" gives date literals for SQL text that do not depend on the culture.
        Return d.ToString("yyyy-MM-dd")
    End Function

    <Fact>
    Public Sub WizardOpensWithStep1RedAndTheStepLastReached()
        Market()
        Survey(101, Today, 3.2, 3.5)
        ' Step 3 was the last step reached, which the opening message must repeat.
        My.Settings.SettingImportStep = 3
        Dim red As Boolean
        ' Yes also answers any question the wizard asks while closing.
        Using d As New Dialogs(DialogResult.Yes)
            d.OnForm = Sub(f)
                           If TypeOf f Is frmImportPricesPanama Then red = (CType(f, frmImportPricesPanama).butStep1.ForeColor = Color.Red)
                       End Sub
            ' as the main window's butImportData opens it
            Using w As New frmImportPricesPanama()
                ' Shown with ShowDialog, the wizard is modal, so Dialogs hands the wizard itself
                ' to OnForm and then closes it with Yes.
                w.ShowDialog()
            End Using
            ' With an unprocessed survey dated today, step 1's button must be red.
            Assert.True(red)
            Assert.Contains("Last time stay in step 3", d.Shown)
        End Using
    End Sub

    <Fact>
    Public Sub Step1ImportsTheTickedSurveysAndIgnoresTheOthers()
        Market()
        ' Forty MODEL rows let the generated dates reach back past day −5.
        Models(40)
        ' The 3400 on day −5 is the price the gap before the survey must carry forward.
        Db.Exec("INSERT INTO demo.PRICE (KC_ID, Product_ID, Date, PRICE) VALUES (101, 1, @p0, 3400)", Today.AddDays(-5))
        Dim kept = Survey(101, Today.AddDays(-2), 3.2, 3.5)
        Dim ignored = Survey(102, Today.AddDays(-2), 3.3, 3.6)
        ' Step 6 as the last step reached leaves step 1 open to run.
        My.Settings.SettingImportStep = 6
        Dim handled As New HashSet(Of Form)
        Dim ticked As New List(Of Object)
        Using d As New Dialogs(DialogResult.Yes)
            d.OnForm = Sub(f)
                           ' The handled set makes each review form be acted on once, even if a
                           ' later tick finds it still open.
                           If Not TypeOf f Is frmReviewNewPrices OrElse Not handled.Add(f) Then Return
                           Dim r = CType(f, frmReviewNewPrices)
                           For Each row As DataGridViewRow In r.DataGridView1.Rows
                               ' The tick states are recorded before anything is changed.
                               ticked.Add(row.Cells("Select").FormattedValue)
                               ' Only outlet 102 is unticked; the Object comparison uses late
                               ' binding.
                               If row.Cells("OUTL_ID").Value = 102 Then Tick(r.DataGridView1, row.Index)
                           Next
                           r.Button1.PerformClick()
                       End Sub
            Dim w = Wizard()
            Assert.Equal(Color.Red, w.butStep1.ForeColor)
            w.butStep1.PerformClick()
            Assert.Contains("Finished", d.Shown)
            ' After the import, step 1's button turns from red to black.
            Assert.Equal(Color.Black, w.butStep1.ForeColor)
            w.Close()
        End Using
        ' The stored step moves back to 1, from the 6 set before the run.
        Assert.Equal(1, My.Settings.SettingImportStep)
        ' every survey starts ticked
        Assert.Equal(New Object() {True, True}, ticked)
        ' The ticked survey ends with Procesed 2 and the unticked one with 3.
        Assert.Equal(2, CInt(Db.Scalar("SELECT Procesed FROM PRICING_DATA_ENTRY.SURVEY WHERE SURVEY_ID=" & kept)))
        Assert.Equal(3, CInt(Db.Scalar("SELECT Procesed FROM PRICING_DATA_ENTRY.SURVEY WHERE SURVEY_ID=" & ignored)))
        ' PROD2 is product 1, PROD1 product 2, both times 1000
        Assert.Equal(3500, Dbl("SELECT PRICE FROM demo.PRICE WHERE KC_ID=101 AND Product_ID=1 AND Date='" & Day(Today.AddDays(-2)) & "'"))
        Assert.Equal(3200, Dbl("SELECT PRICE FROM demo.PRICE WHERE KC_ID=101 AND Product_ID=2 AND Date='" & Day(Today.AddDays(-2)) & "'"))
        ' The unticked outlet gets no prices at all.
        Assert.Equal(0L, CLng(Db.Scalar("SELECT COUNT(*) FROM demo.PRICE WHERE KC_ID=102")))
        ' the gaps carry the price before them forward
        Assert.Equal(3400, Dbl("SELECT PRICE FROM demo.PRICE WHERE KC_ID=101 AND Product_ID=1 AND Date='" & Day(Today.AddDays(-3)) & "'"))
        Assert.Equal(3500, Dbl("SELECT PRICE FROM demo.PRICE WHERE KC_ID=101 AND Product_ID=1 AND Date='" & Day(Today.AddDays(-1)) & "'"))
    End Sub

    <Fact>
    Public Sub ReviewListsTheIgnoredSurveysAndTicksOrUnticksAll()
        Market()
        Survey(101, Today.AddDays(-1), 3.2, 3.5)
        ' Outlet 102's survey is stored already ignored, with Procesed 3.
        Survey(102, Today.AddDays(-1), 3.3, 3.6, 3)
        Dim outlets As New List(Of Integer)
        Dim ticks As New List(Of Object)
        Using d As New Dialogs
            d.OnForm = Sub(f)
                           Dim r = CType(f, frmReviewNewPrices)
                           r.Button3.PerformClick()
                           ' After Button3 the first row reads unticked; one Tick makes it ticked.
                           ' After Button3 and Button4 it reads ticked again, as the asserted list
                           ' shows.
                           ticks.Add(r.DataGridView1.Rows(0).Cells("Select").FormattedValue)
                           Tick(r.DataGridView1, 0)
                           ticks.Add(r.DataGridView1.Rows(0).Cells("Select").FormattedValue)
                           r.Button3.PerformClick()
                           r.Button4.PerformClick()
                           ticks.Add(r.DataGridView1.Rows(0).Cells("Select").FormattedValue)
                           ' After Button2 the grid lists only outlet 102, the survey stored as
                           ' ignored.
                           r.Button2.PerformClick()
                           For Each row As DataGridViewRow In r.DataGridView1.Rows
                               outlets.Add(row.Cells("OUTL_ID").Value)
                           Next
                       End Sub
            ' as the main window's lblNewPrices opens it
            Using r As New frmReviewNewPrices()
                r.ShowDialog()
            End Using
        End Using
        Assert.Equal(New Object() {False, True, True}, ticks)
        Assert.Equal({102}, outlets)
    End Sub

    <Fact>
    Public Sub Step5CarriesTheGoalsAndAveragesTheVolumes()
        Market()
        Db.Exec("INSERT INTO demo.MODEL (EDS_ID, KC_ID, Name, Upper_Bound, Lower_Bound) VALUES (101, 101, 'Delta Norte', 1.1, 0.9)")
        For p As Integer = 1 To 3
            ' Goals of 1000·product are set on day −10, before the period, so they can only be
            ' carried forward.
            Db.Exec("INSERT INTO demo.VOLUME_OBJ (EDS_ID, Product_ID, Date, VolumeGoal) VALUES (101, @p0, @p1, @p2)", p, Today.AddDays(-10), p * 1000)
        Next
        For i As Integer = 1 To 5
            ' Regular volumes are 100, 200, 300, 400, 500 on days −5..−1.
            Db.Exec("INSERT INTO demo.VOLUME (EDS_ID, Product_ID, Date, Volume) VALUES (101, 1, @p0, @p1)", Today.AddDays(i - 6), i * 100)
        Next
        ' Step 4 as the last step reached leaves step 5 open, and each InputBox is answered "0".
        My.Settings.SettingImportStep = 4
        Using d As New Dialogs
            d.OnForm = Sub(f) Answer(f, "0")
            Dim w = Wizard()
            w.dtpFrom5.Value = Today.AddDays(-3)
            w.dtpTo5.Value = Today.AddDays(-1)
            w.butStep5.PerformClick()
            Assert.Contains("done", d.Shown)
            w.Close()
        End Using
        Assert.Equal(5, My.Settings.SettingImportStep)
        Assert.Equal(3L, CLng(Db.Scalar("SELECT COUNT(*) FROM demo.VOLUME_OBJ WHERE EDS_ID=101 AND Product_ID=2 AND Date>='" & Day(Today.AddDays(-3)) & "' AND VolumeGoal=2000")))
        ' 2200 and 1800 are 2000 scaled by the MODEL row's 1.1 and 0.9.
        Assert.Equal(2200, Dbl("SELECT VolumeGoalUpper FROM demo.VOLUME_OBJ WHERE EDS_ID=101 AND Product_ID=2 AND Date='" & Day(Today.AddDays(-1)) & "'"))
        Assert.Equal(1800, Dbl("SELECT VolumeGoalLower FROM demo.VOLUME_OBJ WHERE EDS_ID=101 AND Product_ID=2 AND Date='" & Day(Today.AddDays(-1)) & "'"))
        ' seven-day windows: the 3rd to last day has 100..300, the last 100..500
        Assert.Equal(200, Dbl("SELECT Rolling_Avg_Volume FROM demo.VOLUME WHERE Date='" & Day(Today.AddDays(-3)) & "'"))
        Assert.Equal(300, Dbl("SELECT Rolling_Avg_Volume FROM demo.VOLUME WHERE Date='" & Day(Today.AddDays(-1)) & "'"))
        ' Day −4 is before the −3..−1 period, so its average stays NULL.
        Assert.Equal(DBNull.Value, Db.Scalar("SELECT Rolling_Avg_Volume FROM demo.VOLUME WHERE Date='" & Day(Today.AddDays(-4)) & "'"))
    End Sub

    <Fact>
    Public Sub AStepOutOfOrderIsRefused()
        Market()
        ' With only step 1 done, steps 3 to 6 must each be refused with their own message.
        My.Settings.SettingImportStep = 1
        Using d As New Dialogs
            Dim w = Wizard()
            w.butStep3.PerformClick()
            w.butStep4.PerformClick()
            w.butStep5.PerformClick()
            w.butStep6.PerformClick()
            Assert.Equal({"Last time stay in step 1", "You missed step 2", "You missed step 2-3",
                          "You cannot do this step until step 4 is completed", "You cannot do this step until step 5 is completed"}, d.Shown)
            ' The refusals leave the stored step unchanged.
            Assert.Equal(1, My.Settings.SettingImportStep)
            ' step 2 waits for step 1 while surveys wait
            Survey(101, Today, 3.2, 3.5)
            ' The survey is added after the wizard opened, so the red colour is set by hand.
            w.butStep1.ForeColor = Color.Red
            w.butStep2.PerformClick()
            Assert.Equal("You missed step 1", d.Shown.Last)
            Assert.Equal(1, My.Settings.SettingImportStep)
            ' Yes answers the closing question.
            d.Answer = DialogResult.Yes
            w.Close()
        End Using
    End Sub

    <Fact>
    Public Sub ExcelAndAccessStepsEndInTheirOwnMessage()
        Market()
        My.Settings.SettingImportStep = 1
        Using d As New Dialogs
            d.OnForm = Sub(f) Answer(f, "0")
            Dim w = Wizard()
            w.txtFile2.Text = "/tmp/precios.xlsx"
            ' The step still advances although its import fails.
            w.butStep2.PerformClick()
            Assert.Equal(2, My.Settings.SettingImportStep)
            w.txtFile3.Text = "/tmp/afiliadas.xlsx"
            w.butStep3.PerformClick()
            Assert.Equal(3, My.Settings.SettingImportStep)
            w.butStep4.PerformClick()
            Assert.Equal(4, My.Settings.SettingImportStep)
            ' Skip(1) drops the opening message; the three imports each end in the same failure,
            ' four messages in all.
            Assert.Equal({"Import Failed, OleDb is not implemented."}, d.Shown.Skip(1).Distinct())
            Assert.Equal(4, d.Shown.Count)
            My.Settings.SettingImportStep = 5
            ' Step 6 opens the workbook placed by PlaceWinterBook.
            Db.PlaceWinterBook()
            w.butStep6.PerformClick()
            Assert.Equal(6, My.Settings.SettingImportStep)
            Assert.Equal("OleDb is not implemented.", d.Shown.Last)
            w.Close()
        End Using
        ' This runs pending finalizers now, inside this test, rather than during a later one.
        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub

    <Fact>
    Public Sub FilePickersAndTheFormerFormatBoxFillTheirBoxes()
        Market()
        ' The folder name is fixed, and CreateDirectory does not fail if it already exists.
        Dim dir = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "wizard")).FullName
        ' OnForm reads pick when the dialog opens, so each assignment must come before its click.
        Dim pick As String = Nothing
        My.Settings.SettingImportStep = 6
        Using d As New Dialogs
            d.OnForm = Sub(f)
                           ' The open dialog's editable combo, the only DropDown-style one, takes
                           ' the file name.
                           f.Controls.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = pick
                           Find(Of Button)(f, "Open").PerformClick()
                       End Sub
            Dim w = Wizard()
            pick = IO.Path.Combine(dir, "precios.xlsx")
            ' An empty file is written so that the picked name exists.
            IO.File.WriteAllText(pick, "")
            w.Button2.PerformClick()
            Assert.Equal(pick, w.txtFile2.Text)
            pick = IO.Path.Combine(dir, "volumen.xlsx")
            IO.File.WriteAllText(pick, "")
            w.Button4.PerformClick()
            Assert.Equal(pick, w.txtFile4.Text)
            w.CheckBox1.Checked = True
            ' Ticking CheckBox1 switches txtPrecios to the former format's name, and unticking
            ' restores "DB ACTUAL".
            Assert.Equal("DB PRICING COMPLETA PANAMA", w.txtPrecios.Text)
            w.CheckBox1.Checked = False
            Assert.Equal("DB ACTUAL", w.txtPrecios.Text)
            d.Answer = DialogResult.Yes
            w.Close()
        End Using
    End Sub

    <Fact>
    Public Sub QualityListsTheMissingDates()
        Market()
        Models(10)
        My.Settings.SettingImportStep = 6
        Dim gaps As DataTable = Nothing
        Using d As New Dialogs
            d.OnForm = Sub(f)
                           If TypeOf f Is frmGaps Then gaps = CType(CType(f, frmGaps).DataGridView1.DataSource, DataTable)
                       End Sub
            Dim w = Wizard()
            ' Since is recomputed from the picker because AddMonths clips month ends, so since may
            ' differ slightly from Today − 4.
            w.dtpFrom6.Value = Today.AddDays(-4).AddMonths(3)
            Dim since = w.dtpFrom6.Value.AddMonths(-3).Date
            ' From since to today, VOLUME_OBJ and VOLUME get every day, while PRICE skips since +
            ' 2 and COST skips since + 1.
            For Each dd In Enumerable.Range(0, (Today - since).Days + 1).Select(Function(i) since.AddDays(i))
                Db.Exec("INSERT INTO demo.VOLUME_OBJ (EDS_ID, Product_ID, Date, VolumeGoal) VALUES (1, 1, @p0, 1)", dd)
                Db.Exec("INSERT INTO demo.VOLUME (EDS_ID, Product_ID, Date, Volume) VALUES (1, 1, @p0, 1)", dd)
                If dd <> since.AddDays(2) Then Db.Exec("INSERT INTO demo.PRICE (KC_ID, Product_ID, Date, PRICE) VALUES (1, 1, @p0, 1)", dd)
                If dd <> since.AddDays(1) Then Db.Exec("INSERT INTO demo.COST (EDS_ID, Product_ID, Date, Cost_Before_Taxes) VALUES (1, 1, @p0, 1)", dd)
            Next
            w.Button10.PerformClick()
            ' Exactly those two gaps must be listed, in date order.
            Assert.Equal({Day(since.AddDays(1)) & " COST", Day(since.AddDays(2)) & " PRICE"},
                         gaps.Rows.Cast(Of DataRow).Select(Function(r) Day(CDate(r("MISSING"))) & " " & r("TYPE")))
            d.Answer = DialogResult.Yes
            w.Close()
        End Using
    End Sub

    <Fact>
    Public Sub SurveyCodesAreSavedToOUTL()
        Market()
        Db.Clear("OUTL")
        Db.Exec("INSERT INTO demo.OUTL (OUTL_ID, OUTL_NAME, P1_BR_NAME, PRICE_ID, CLNT_OUTL_ID) VALUES (101, 'Delta Norte', 'Delta', 'A1', 'V1'), (102, 'Puma Sur', 'Puma', 'A2', 'V2')")
        My.Settings.SettingImportStep = 6
        Using d As New Dialogs
            d.OnForm = Sub(f)
                           If Not TypeOf f Is frmUpdatePriceID Then Return
                           Dim u = CType(f, frmUpdatePriceID)
                           ' Row 1 is outlet 102; its codes change from A2/V2 to B2/W2 before
                           ' saving.
                           u.DataGridView1.Rows(1).Cells("PRICE_ID").Value = "B2"
                           u.DataGridView1.Rows(1).Cells("CLNT_OUTL_ID").Value = "W2"
                           u.but_Save.PerformClick()
                       End Sub
            Dim w = Wizard()
            ' the copy into the Access OUTL that follows has no OleDb here: it ends in its message
            w.butUpdateSurveyCodes.PerformClick()
            ' The follow-on copy is checked only by its message prefix.
            Assert.Contains(d.Shown, Function(m) m.StartsWith("Import Failed, "))
            d.Answer = DialogResult.Yes
            w.Close()
        End Using
        Assert.Equal("B2", Db.Scalar("SELECT PRICE_ID FROM demo.OUTL WHERE OUTL_ID=102"))
        Assert.Equal("W2", Db.Scalar("SELECT CLNT_OUTL_ID FROM demo.OUTL WHERE OUTL_ID=102"))
        ' Outlet 101 was not edited, so it keeps A1.
        Assert.Equal("A1", Db.Scalar("SELECT PRICE_ID FROM demo.OUTL WHERE OUTL_ID=101"))
        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub

    <Fact>
    Public Sub CeilingsLoadTheLastSetAndSaveANewOne()
        Market()
        Db.Clear("PRICES_CEILING_INFO", "PRICES_CEILING", "AREA_PRICE_CEILING")
        Db.Exec("INSERT INTO demo.AREA_PRICE_CEILING (ID, NAME, Enabled) VALUES (1, 'Norte', 1), (2, 'Sur', 1)")
        ' Set 5, from 1 to 15 March, is the only existing set. Only area 1 has values in it.
        Db.Exec("INSERT INTO demo.PRICES_CEILING (PRICE_CEILING_ID, SINCE, `TO`) VALUES (5, '2024-03-01', '2024-03-15')")
        Db.Exec("INSERT INTO demo.PRICES_CEILING_INFO (PRICE_CEILING_ID, AREA_PRICE_CEILING_ID, GAS_95, GAS_91, DSL) VALUES (5, 1, 3.9, 3.7, 3.5)")
        My.Settings.SettingImportStep = 6
        Dim since As Date
        Dim handled As New HashSet(Of Form)
        Using d As New Dialogs
            d.OnForm = Sub(f)
                           If Not TypeOf f Is frmPricesCeiling OrElse Not handled.Add(f) Then Return
                           Dim c = CType(f, frmPricesCeiling)
                           ' Button1 loads the last set, so the start date read next must be 1
                           ' March.
                           c.Button1.PerformClick()
                           since = c.dtpDesde.Value.Date
                           c.dtpDesde.Value = New Date(2024, 3, 16)
                           c.dtpHAsta.Value = New Date(2024, 3, 31)
                           ' Area 2 gets only GAS_91, and Button2 saves the new set.
                           c.DataGridView1.Rows(1).Cells("GAS_91").Value = 3.6
                           c.Button2.PerformClick()
                       End Sub
            Dim w = Wizard()
            w.Button3.PerformClick()
            Assert.Contains("Finished", d.Shown)
            d.Answer = DialogResult.Yes
            w.Close()
        End Using
        Assert.Equal(New Date(2024, 3, 1), since)
        ' The new set is the one with the highest id.
        Dim id = CInt(Db.Scalar("SELECT MAX(PRICE_CEILING_ID) FROM demo.PRICES_CEILING"))
        Assert.Equal(New Date(2024, 3, 16), CDate(Db.Scalar("SELECT SINCE FROM demo.PRICES_CEILING WHERE PRICE_CEILING_ID=" & id)))
        ' Area 1's GAS_95 of 3.9 is carried over from the loaded set.
        Assert.Equal(3.9, Dbl("SELECT GAS_95 FROM demo.PRICES_CEILING_INFO WHERE AREA_PRICE_CEILING_ID=1 AND PRICE_CEILING_ID=" & id))
        Assert.Equal(3.6, Dbl("SELECT GAS_91 FROM demo.PRICES_CEILING_INFO WHERE AREA_PRICE_CEILING_ID=2 AND PRICE_CEILING_ID=" & id))
        ' Area 2's DSL was left blank and is saved as 0.
        Assert.Equal(0, Dbl("SELECT DSL FROM demo.PRICES_CEILING_INFO WHERE AREA_PRICE_CEILING_ID=2 AND PRICE_CEILING_ID=" & id))
    End Sub

    <Fact>
    Public Sub ClosingBeforeStep6AsksThenShowsTheGaps()
        Market()
        Models(5)
        My.Settings.SettingImportStep = 5
        Using d As New Dialogs(DialogResult.No)
            Wizard().Close()
            ' Answering No to the question shown by step 5's closing leads on to the gaps form.
            Assert.Equal({"Last time stay in step 5", "You did not complete all the 6 steps, you wish to leave without the analisys ? ", "frmGaps"}, d.Shown)
        End Using
        Using d As New Dialogs(DialogResult.Yes)
            Wizard().Close()
            ' Answering Yes leaves without the gaps form.
            Assert.DoesNotContain("frmGaps", d.Shown)
        End Using
    End Sub

    <Fact>
    Public Sub SavedForecastsFillOnlyTheMissingTargets()
        Market()
        ' Today's targets are NULL, 0 and 50 for products 1 to 3.
        Db.Exec("INSERT INTO demo.VOLUME (EDS_ID, Product_ID, Date, Volume, Target_Volume) VALUES (101, 1, @p0, 10, NULL), (101, 2, @p0, 10, 0), (101, 3, @p0, 10, 50)", Today)
        For p As Integer = 1 To 3
            Db.Exec("INSERT INTO demo.VOLUME_FORECASTED (EDS_ID, Product_ID, Date, Target_Volume, AVG1) VALUES (101, @p0, @p1, 70, 7)", p, Today)
        Next
        Using w As New frmImportPricesPanama
            ' The private method is invoked directly, without showing the form.
            GetType(frmImportPricesPanama).GetMethod("updateSavedForcasted", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(w, Nothing)
        End Using
        Assert.Equal(70, Dbl("SELECT Target_Volume FROM demo.VOLUME WHERE Product_ID=1"))
        ' A target of 0 counts as missing, like NULL, so product 2 takes the forecast's AVG1.
        Assert.Equal(7, Dbl("SELECT AVG1 FROM demo.VOLUME WHERE Product_ID=2"))
        Assert.Equal(50, Dbl("SELECT Target_Volume FROM demo.VOLUME WHERE Product_ID=3"))
        ' Product 3's target of 50 is kept, and its AVG1 is left NULL.
        Assert.Equal(DBNull.Value, Db.Scalar("SELECT AVG1 FROM demo.VOLUME WHERE Product_ID=3"))
    End Sub
End Class
