' Recalculates target volumes for the chosen outlets and date range, and is gated on the import
' step saved in the user settings. VOLUME rows for a window around the range are copied from BD
' into the local Pricing.mdb table. Each outlet, product and day is then handed to
' winter_Fix_Anomalies while an Excel workbook stays open. The results are exported to a CSV file
' and bulk-loaded into VOLUME_INTER, then written back into VOLUME and VOLUME_FORECASTED. The
' Excel objects live in shared fields, so they are released on both the normal path and the error
' path.
Imports System.Data.OleDb
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.IO
Imports System.Text.RegularExpressions

Namespace GalneNia
Partial Public Class frmImportPricesPanama
    Inherits Syncfusion.Windows.Forms.MetroForm


    Private Sub butStep6_Click(ByVal sender As Object, ByVal e As EventArgs) Handles butStep6.Click

        Try

            ' Step 6 may run right after step 5 or be repeated; any other saved step blocks it.
            If My.Settings.SettingImportStep <> 5 And My.Settings.SettingImportStep <> 6 Then
                MsgBox("You cannot do this step until step 5 is completed")
                Exit Sub
            End If
            ' The step is saved before the ID prompt, so cancelling the prompt still leaves the
            ' setting at 6.
            My.Settings.SettingImportStep = 6
            My.Settings.Save()
            Dim ids As String = InputBox("Input 0 to do ALL outlets, or indicate the respective DORVANEX ID(s) :")
            If ids = "" Then Exit Sub
            ' Accepts one or more integers separated by commas, with optional spaces. For example
            ' "0" and "12, 34" pass, while "12,,34" and "a1" fail. The list is then pasted
            ' directly into IN clauses.
            If Not Regex.IsMatch(ids, "^\s*\d+(\s*,\s*\d+)*\s*$") Then
                MsgBox("Invalid ID list")
                Exit Sub
            End If

            ' Compares the full DateTime values, so two pickers on the same day with different
            ' times also trigger this prompt.
            If dtpFrom6.Value <> dtpTo6.Value Then
                Dim res As MsgBoxResult = MsgBox("You selected more than one day, you want to continue with this ? ", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, " Notification ")
                If res = MsgBoxResult.No Then Exit Sub
            End If
            Dim dtbl As DataTable
            If ids = "0" Then
                ' Only the From date is checked: a count of zero means no row for that day still
                ' lacks a target.
                dtbl = BD.ConsultView("select count(*) from VOLUME where  Date = '" & AssembleDate(dtpFrom6.Value) & "' and (Target_Volume is null or Target_Volume =0)  order by Date ")
            Else
                dtbl = BD.ConsultView("select  count(*) from VOLUME where  eds_id  in ( " + ids + ") and Date = '" & AssembleDate(dtpFrom6.Value) & "'  and (Target_Volume is null or Target_Volume =0) order by Date ")
            End If
            If dtbl.Rows(0)(0) = 0 Then
                Dim res As MsgBoxResult = MsgBox("The targets are already calculated for this day, you want to re do it? ", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, " Notification ")
                If res = MsgBoxResult.No Then Exit Sub

            End If

            xlappl = New Excel.Application
            With xlappl
                ' Excel is shown only when running on one named machine and stays hidden
                ' everywhere else.
                If My.Computer.Name = "DEVBOX-01" Then
                    .Visible = True
                Else
                    .Visible = False

                End If

                ' The workbook and worksheet are kept in form fields, so they stay open through
                ' every winter_Fix_Anomalies call in the loop below.
                xlBook = .Workbooks.Open(AppDomain.CurrentDomain.BaseDirectory & "winter.dorvanex")
                xlworksheet = CType(xlappl.Worksheets("WorkSht_DORVANEX"), Excel.Worksheet)
            End With

            ' dfrom is 28 days before From, and the queries below subtract another 28 days. The
            ' window therefore runs from 56 days before From to 7 days after To.
            Dim dfrom As Date = DateAdd("d", -28, dtpFrom6.Value)
            Dim dtVol As DataTable
            If ids = "0" Then
                dtVol = BD.ConsultView("select * from VOLUME where   Date >= '" & AssembleDate(DateAdd("d", -28, dfrom)) & "' and Date <= '" & AssembleDate(DateAdd("d", 7, dtpTo6.Value)) & "' order by Date ")
            Else
                dtVol = BD.ConsultView("select * from VOLUME where  eds_id  in ( " + ids + ") and Date >= '" & AssembleDate(DateAdd("d", -28, dfrom)) & "' and Date <= '" & AssembleDate(DateAdd("d", 7, dtpTo6.Value)) & "' order by Date ")

            End If
            ' The VOLUME table reached through BD2 is emptied so that it holds only the rows
            ' copied in below.
            BD2.ConsultDelete("VOLUME where 1=1")
            Dim MyDbFileName As String
            MyDbFileName = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=Pricing.mdb"

            Dim OleSelectstringVOL As String = "SELECT * from VOLUME WHERE 1=0"
            ' Parameter order must match the VALUES list, because OleDb binds parameters by
            ' position, not by name.
            Dim OleInsertString As String = "INSERT INTO VOLUME(EDS_ID, Product_ID, `Date`, Volume, Target_Volume, DORVANEXTarget, Adjusted_Volume, Rolling_Avg_Volume, Recommended, Approved,AVG1) VALUES (@EDS_ID, @Product_ID, @Date, @Volume, @Target_Volume, @DORVANEXTarget, @Adjusted_Volume, @Rolling_Avg_Volume, @Recommended, @Approved, @AVG1)"
            Dim OleConn As New OleDbConnection(MyDbFileName)

            Dim OleDbDataAdapter1 As New OleDbDataAdapter(OleSelectstringVOL, OleConn)
            OleDbDataAdapter1.InsertCommand = New OleDbCommand(OleInsertString)
            OleDbDataAdapter1.InsertCommand.Parameters.Add("@EDS_ID", OleDbType.Integer, 50, "EDS_ID")
            OleDbDataAdapter1.InsertCommand.Parameters.Add("@Product_ID", OleDbType.Integer, 50, "Product_ID")
            OleDbDataAdapter1.InsertCommand.Parameters.Add("@Date", OleDbType.Date, 50, "Date")
            OleDbDataAdapter1.InsertCommand.Parameters.Add("@Volume", OleDbType.Double, 24, "Volume")
            OleDbDataAdapter1.InsertCommand.Parameters.Add("@Target_Volume", OleDbType.Double, 24, "Target_Volume")
            OleDbDataAdapter1.InsertCommand.Parameters.Add("@DORVANEXTarget", OleDbType.Double, 24, "DORVANEXTarget")
            OleDbDataAdapter1.InsertCommand.Parameters.Add("@Adjusted_Volume", OleDbType.Double, 24, "Adjusted_Volume")
            OleDbDataAdapter1.InsertCommand.Parameters.Add("@Rolling_Avg_Volume", OleDbType.Double, 24, "Rolling_Avg_Volume")
            OleDbDataAdapter1.InsertCommand.Parameters.Add("@Recommended", OleDbType.Double, 24, "Recommended")
            OleDbDataAdapter1.InsertCommand.Parameters.Add("@Approved", OleDbType.Double, 24, "Approved")
            OleDbDataAdapter1.InsertCommand.Parameters.Add("@AVG1", OleDbType.Double, 24, "AVG1")

            OleDbDataAdapter1.InsertCommand.Connection = OleConn
            OleDbDataAdapter1.InsertCommand.Connection.Open()

            ' Rows loaded by ConsultView are Unchanged, so Update would skip them. Marking each
            ' row Added makes Update run the InsertCommand for every row.
            For Each dr In dtVol.Rows
                dr.setAdded()
            Next
            OleDbDataAdapter1.Update(dtVol)
            OleDbDataAdapter1.InsertCommand.Connection.Close()

            ' All targets in the selected range are reset to zero. This makes the null-or-zero
            ' filter below pick up every product again, even on a re-run.
            Dim query1 As String = "update VOLUME set target_volume=0 where Date >= #" & AssembleDate(dtpFrom6.Value) & "#  and Date <=#" & AssembleDate(dtpTo6.Value) & "#"
            BD2.ConsultUpdate(query1, 0)
            Dim dtDays As DataTable = BD2.ConsultView("select distinct Date from VOLUME where Date >= #" & AssembleDate(dtpFrom6.Value) & "# and Date <=#" & AssembleDate(dtpTo6.Value) & "#")
            For i As Integer = 0 To dtDays.Rows.Count - 1

                Dim dt2 As DataTable
                If ids = "0" Then
                    dt2 = BD2.ConsultView("select distinct EDS_ID from VOLUME ")
                Else
                    dt2 = BD2.ConsultView("select distinct EDS_ID from VOLUME where eds_id  in ( " + ids + ")")

                End If
                For j As Integer = 0 To dt2.Rows.Count - 1
                    Dim idNumber As Integer = dt2.Rows(j)(0)
                    ' Lists the products of this outlet on this day whose target is still null or
                    ' zero.
                    Dim dt As DataTable = BD2.ConsultView("SELECT distinct product_id FROM VOLUME  WHERE (target_volume is null or target_volume=0 ) and EDS_ID=" & idNumber & " and Date = #" & AssembleDate(dtDays.Rows(i)(0)) & "#")

                    ' The title bar doubles as a progress indicator: day index, outlet index and,
                    ' below, product id.
                    Me.Text = i & "  -- " & j

                    Me.Text = i & "  -- " & j
                    For k As Integer = 0 To dt.Rows.Count - 1
                        Me.Text = i & "  -- " & j & " prod " & dt.Rows(k)(0)

                        If dt.Rows.Count > 0 Then
                            Dim dr As DataRow = dt.Rows(0)
                            ' The product id is used as a Boolean, so an id of zero is skipped.
                            If dt.Rows(k)(0) Then
                                ' The inner Try shows the error for one product and moves on, so a
                                ' single failure does not stop the other outlets and days.
                                Try
                                    ' The same day is passed as both the start and the end date.
                                    winter_Fix_Anomalies(idNumber, CInt(dt.Rows(k)(0)), CDate(dtDays.Rows(i)(0)), CDate(dtDays.Rows(i)(0)))

                                Catch ex As Exception
                                    MsgBox(ex.Message)

                                End Try
                            Else
                            End If
                        End If
                    Next
                Next
            Next

            ' Excel is closed once every day has been processed, before the upload starts.
            xlworksheet = Nothing
            xlBook = Nothing
            xlappl.Quit()
            xlappl = Nothing
            Me.Text = "Uploading data"

            OleConn = New OleDb.OleDbConnection(MyDbFileName)
            OleConn.Open()
            ' The old export is removed so that the SELECT INTO below writes a fresh file.
            File.Delete(Directory.GetCurrentDirectory & "\VOLUME_INTER.csv")

            ' The Jet text driver writes VOLUME to a CSV file with a header row, with dates
            ' formatted as yyyy-mm-dd. The column order here must match the column list in the
            ' LOAD DATA statement.
            Dim oleCommand = New OleDb.OleDbCommand("Select PRODUCT_ID,EDS_ID,Format(Date, ""yyyy-mm-dd"")  As `Date`,VOLUME,Target_Volume,AVG1  INTO [Text;HDR=YES;DATABASE=" & Directory.GetCurrentDirectory & "\].VOLUME_INTER.csv FROM VOLUME", OleConn)
            oleCommand.ExecuteNonQuery()
            OleConn.Close()
            OleConn.Close()
            BD.ConsultDelete("VOLUME_INTER where 1=1")

            ' Backslashes are doubled because the path sits inside an SQL string literal. IGNORE 1
            ' LINES skips the header written by HDR=YES, and the IGNORE keyword drops rows that
            ' would duplicate a unique key.
            BD.ConsultUpdate("LOAD DATA LOW_PRIORITY LOCAL INFILE '" & (Directory.GetCurrentDirectory & "\").ToString.Replace("\", "\\") & "VOLUME_INTER.csv' IGNORE INTO TABLE VOLUME_INTER " & _
    "CHARACTER SET latin1 FIELDS TERMINATED BY ',' OPTIONALLY ENCLOSED BY '""' ESCAPED BY '""' LINES TERMINATED BY '\r\n' IGNORE 1 LINES" & _
    " (`PRODUCT_ID`, `EDS_ID`, `DATE`, `Volume`,`Target_Volume`,`AVG1`)")
            updateSavedForcasted()
            ' Target_Volume and AVG1 are copied back onto VOLUME rows that match on outlet,
            ' product and date.
            BD.ConsultUpdate("update VOLUME_INTER inner join VOLUME on VOLUME_INTER.EDS_ID=VOLUME.EDS_ID and VOLUME_INTER.PRODUCT_ID=VOLUME.PRODUCT_ID and VOLUME_INTER.Date=VOLUME.Date " & _
                          "set VOLUME.Target_Volume=VOLUME_INTER.Target_Volume,VOLUME.AVG1=VOLUME_INTER.AVG1")
            ' INSERT IGNORE skips staged rows that would collide with a unique key already in
            ' VOLUME_FORECASTED.
            BD.ConsultInsert("INSERT IGNORE INTO VOLUME_FORECASTED(EDS_ID,Product_ID,DATE,Target_Volume,AVG1) SELECT EDS_ID,Product_ID,DATE,Target_Volume,AVG1 FROM VOLUME_INTER ")
            ' Removes forecast rows whose VOLUME row now has a nonzero target. The derived table
            ' tab1 is needed because MySQL does not allow a subquery to select directly from the
            ' table being deleted from.
            BD.ConsultDelete("VOLUME_FORECASTED WHERE ID IN  (SELECT tab1.ID  FROM (  SELECT VOLUME_FORECASTED.ID  FROM VOLUME_FORECASTED INNER JOIN VOLUME On VOLUME.EDS_ID= VOLUME_FORECASTED.EDS_ID And VOLUME.Product_ID= VOLUME_FORECASTED.Product_ID And VOLUME.Date= VOLUME_FORECASTED.Date AND (VOLUME.Target_Volume IS NOT NULL AND VOLUME.Target_Volume <>0 )) As tab1)")


            ' Outlets that still lack a target on the To date are reported by model name. The ID
            ' filter is added only when specific IDs were entered.
            Dim dt3 As DataTable = BD.ConsultView("Select MODEL.Name FROM MODEL INNER JOIN (Select DISTINCT VOLUME.EDS_ID  FROM VOLUME WHERE (VOLUME.Target_Volume Is NULL Or Target_Volume=0) And VOLUME.Date = '" & AssembleDate(dtpTo6.Value) & "'" & If(ids = "0", "", " And VOLUME.EDS_ID IN (" & ids & ")") & " ) AS tab ON tab.eds_id= MODEL.EDS_ID AND MODEL.eds_id=KC_ID")

            If dt3.Rows.Count > 0 Then
                Dim cadena As String = ""
                For i As Integer = 0 To dt3.Rows.Count - 1
                    cadena &= dt3.Rows(i)(0) & ", "
                Next
                MsgBox("This oulets failed : " & cadena)

            Else
                MsgBox("Done " & Now())
            End If
        Catch ex As Exception
            ' Quits Excel on failure as well, so no hidden Excel instance is left running.
            MsgBox(ex.Message)
            If xlappl IsNot Nothing Then
                xlworksheet = Nothing
                xlBook = Nothing
                xlappl.Quit()
                xlappl = Nothing
            End If
        End Try
    End Sub


End Class
End Namespace
