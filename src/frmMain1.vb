' Builds the station navigation tree, decides the licensed state and reacts to inactivity events
' for the main form. Load2 takes an ordered region/market/submarket/station table and a list of
' alarmed stations for TodayDate from the ctlMain instance, nests them as tree nodes and paints
' alarmed stations coral. verify reads two values under the current user's
' DORVANEX_PRICE_OPTIMIZER registry key, checks them through License.IsGoodKey and shows
' frmLicense when they are absent or rejected. verify2 repeats the check without prompting, and
' both set versionUnregister. TimeElapsed and Reactivated set and clear the shared Elapsed flag
' and counter.
Imports System.Data
Imports MySql.Data.MySqlClient
Imports System.Security.Cryptography
Imports Microsoft.Win32
Imports System.Runtime.CompilerServices
Imports System.Threading
Imports System.Net.NetworkInformation
Imports System.Timers
Imports System.Drawing.Printing
Imports GMap.NET
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports Microsoft.VisualBasic.DateAndTime
Imports System.Timers.Timer
Imports System.Object

Namespace GalneNia
Partial Public Class frmMain1

    Inherits Syncfusion.Windows.Forms.MetroForm
    Friend WithEvents AutomaticRulesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChangeFolderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ComplianceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblNewPrices As System.Windows.Forms.Label
    Friend WithEvents TimerPrices As System.Windows.Forms.Timer
    Friend WithEvents SummaryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents butBrands As System.Windows.Forms.Button
    Friend WithEvents CheckedListBox1 As System.Windows.Forms.CheckedListBox
    Friend WithEvents StatusStrip2 As System.Windows.Forms.StatusStrip
    Friend WithEvents tslErrores1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tslErrores2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tslErrores3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tslErroresMain As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents PriceComplianceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents butCopyClipboard As System.Windows.Forms.Button
    Friend WithEvents butSearch As System.Windows.Forms.Button
    Friend WithEvents SearchTextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents tsErrors4 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsErrors5 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsbRefreshTree As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Generate_Excel As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button


    Dim Submarket As String
    Dim Market As String
    ''' <summary>
    ''' Data source for Load2: returnTree supplies the hierarchy rows and AlarmDateEnterOnlyStations
    ''' supplies the alarmed station ids.
    ''' </summary>
    Dim ctl As New ctlMain
    Dim TodayDate As Date
    ''' <summary>
    ''' True when either registry value is missing or IsGoodKey rejects the pair; set by verify and
    ''' verify2.
    ''' </summary>
    Dim versionUnregister As Boolean
    Dim PriceSO As ZedGraph.DataSourcePointList
    Dim m_SelectedStyle As DataGridViewCellStyle
    Dim inactivityMonitor As UserInactivityMonitoring.IInactivityMonitor
    ''' <summary>
    ''' As New in a multi-name Dim gives each of the seven names its own Label instance, unlike the
    ''' TabPage variables below, which start as Nothing.
    ''' </summary>
    Dim lbl1, lbl2, lbl3, lbl4, lbl5, lbl6, lbl7 As New Label
    Dim flagTab As Boolean = True
    Dim tabPageSave2, tabPageSave3, tabPageSave4, tabPageSave5 As TabPage
    Dim flagCheckNode As Boolean

    Public Sub Load2()
        On Error GoTo E_Handler

        ' Each of the five names gets a fresh TreeNode; nodeSubmarket remains that detached node
        ' if the table has no rows.
        Dim nodet, nodeRegion, nodeTempo, nodeEDS, nodeSubmarket As New TreeNode
        Dim dt As New DataTable


        Me.Text = "PRICING DORVANEX"
        Me.lblStationName.Text = Me.Text
        Me.TreeView1.ImageList = ImageList1
        Me.TreeView1.Nodes.Clear()

        ' Every other node hangs below this root: regions under it, markets under regions,
        ' submarkets under markets, stations under submarkets.
        nodet = Me.TreeView1.Nodes.Add(ApplicationName)
        nodet.SelectedImageKey = SettingLogo & ".png"
        nodet.ImageKey = SettingLogo & ".png"
        nodet.TreeView.ShowPlusMinus = True

        Dim RowData As DataRow
        ' Alarm rows are consumed as they match, so each alarm colours at most one station node.
        Dim dtAlarms As DataTable

        ''PART TIME ALARMS
        dtAlarms = ctl.AlarmDateEnterOnlyStations(TodayDate)
        dgvData.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill

        '*****************TREE REGION

        dt.Rows.Clear()
        dt = ctl.returnTree

        ' Grouping relies on rows arriving sorted by Region, Market, Submarket and NAME, since a
        ' node is added only when a value differs from the previous row's. Rows (North, A),
        ' (North, B), (South, C) give one North node with markets A and B, then South with C; a
        ' North row after South would create a second North node.
        If dt.Rows.Count > 0 Then
            Dim TRegion As String = ""
            Dim TLocation As String = ""
            Dim TSubmarket As String = ""
            Dim Tstation As String = ""
            For x As Integer = 0 To dt.Rows.Count - 1
                RowData = dt.Rows(x)
                ' Region, market and submarket are compared upper-cased and trimmed, so "north "
                ' and "North" share one node whose text keeps the first row's raw value. Station
                ' names are compared as they are, with NULL read as an empty string.
                If TRegion <> RowData("Region").ToString.ToUpper.Trim() Then
                    nodeRegion = nodet.Nodes.Add(RowData("Region"))
                    TRegion = RowData("Region").ToString.ToUpper.Trim
                    ' Clearing the lower trackers forces new market and submarket nodes under a
                    ' new region, even when their names repeat those of the previous region.
                    TLocation = ""
                    TSubmarket = ""
                    nodeRegion.SelectedImageKey = "WORLD.png"
                    nodeRegion.ImageKey = "WORLD.png"
                End If
                If TLocation <> RowData("Market").ToString.ToUpper.Trim Then
                    nodeTempo = nodeRegion.Nodes.Add(RowData("Market"))
                    TLocation = RowData("Market").ToString.ToUpper.Trim
                    TSubmarket = ""
                    nodeTempo.SelectedImageKey = "WORLD.png"
                    nodeTempo.ImageKey = "WORLD.png"
                End If

                If TSubmarket <> RowData("Submarket").ToString.ToUpper.Trim Then
                    nodeSubmarket = nodeTempo.Nodes.Add(RowData("Submarket"))
                    TSubmarket = RowData("Submarket").ToString.ToUpper.Trim
                    Tstation = ""
                    nodeSubmarket.SelectedImageKey = "WORLD.png"
                    nodeSubmarket.ImageKey = "WORLD.png"
                End If
                If Tstation <> NZ(RowData("NAME"), "") Then
                    nodeEDS = nodeSubmarket.Nodes.Add(NZ(RowData("NAME"), ""))
                    Tstation = NZ(RowData("NAME"), "")
                    ' The Tag holds eds_id as text, which the alarm loop compares against the
                    ' first column of dtAlarms.
                    nodeEDS.Tag = RowData("eds_id").ToString

                    ' Image keys are the brand text plus ".png", so the ImageList needs one entry
                    ' per brand name.
                    nodeEDS.ImageKey = RowData("Brand").ToString.Trim() & ".png"
                    nodeEDS.SelectedImageKey = RowData("Brand").ToString.Trim() & ".png"

                    ' Stops at the first alarm row whose id matches, colours the station and
                    ' deletes that row so it cannot match again.
                    For x2 As Integer = 0 To dtAlarms.Rows.Count - 1 Step 1
                        If nodeEDS.Tag = dtAlarms.Rows(x2)(0) Then
                            nodeEDS.BackColor = Color.Coral
                            dtAlarms.Rows(x2).Delete()
                            Exit For
                        End If
                    Next
                    ' Commits the deletion so the row leaves dtAlarms; a row left in Deleted state
                    ' would throw when the next station's loop reads its first column. This runs
                    ' once per new station, even when nothing matched.
                    dtAlarms.AcceptChanges()
                End If
            Next
        End If

        nodet.Expand()
        ' Expands the root and its first region. Below that, only the last submarket node built is
        ' expanded.
        If TreeView1.Nodes.Item(0).Nodes.Count > 0 Then
            TreeView1.Nodes.Item(0).Nodes.Item(0).Expand()
        End If
        nodeSubmarket.Expand()
        ' Keeps the selected station highlighted when the tree loses focus.
        Me.TreeView1.HideSelection = False

        Exit Sub
' Any error during the build ends up here, so the message is shown and the tree keeps only the
' nodes added so far.
E_Handler:
        MsgBox(Err.Description & " / " & Err.HelpFile)
    End Sub

    Public Sub verify2()
        ' Or does not short-circuit, so both values are read; if either one is missing, the copy
        ' is marked unregistered without calling IsGoodKey.
        If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\DORVANEX_PRICE_OPTIMIZER", "Username", Nothing) Is Nothing Or My.Computer.Registry.GetValue("HKEY_CURRENT_USER\DORVANEX_PRICE_OPTIMIZER", "Key", Nothing) Is Nothing Then
            versionUnregister = True
        Else


            Dim llave3, Nombre3 As String
            llave3 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\DORVANEX_PRICE_OPTIMIZER", "Username", Nothing)
            Nombre3 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\DORVANEX_PRICE_OPTIMIZER", "Key", Nothing)
            Dim miL As New License
            Dim ver As Boolean
            ' The two registry values go to IsGoodKey together with the application name and two
            ' fixed strings; its Boolean result alone sets the flag.
            ver = miL.IsGoodKey(ApplicationName, llave3, Nombre3, "&&&&&&&&&&&&&&&&", "0123456789ABCDEFGHJKLMNPQRSTUVWXYZ")

            If ver = True Then
                versionUnregister = False
            Else
                versionUnregister = True
            End If
        End If
    End Sub

    Public Sub verify()
        ' Unlike verify2, shows frmLicense modally when the values are missing or rejected, then
        ' calls verify2 so the registry contents after the dialog closes decide versionUnregister.
        ' The dialog appears at most once per call.
        If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\DORVANEX_PRICE_OPTIMIZER", "Username", Nothing) Is Nothing Or My.Computer.Registry.GetValue("HKEY_CURRENT_USER\DORVANEX_PRICE_OPTIMIZER", "Key", Nothing) Is Nothing Then
            Dim v As New frmLicense
            v.ShowDialog()
            verify2()
        Else
            Dim llave3, Nombre3 As String
            llave3 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\DORVANEX_PRICE_OPTIMIZER", "Username", Nothing)
            Nombre3 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\DORVANEX_PRICE_OPTIMIZER", "Key", Nothing)
            Dim miL As New License
            Dim ver As Boolean
            ver = miL.IsGoodKey(ApplicationName, llave3, Nombre3, "&&&&&&&&&&&&&&&&", "0123456789ABCDEFGHJKLMNPQRSTUVWXYZ")

            If ver = True Then
                versionUnregister = False
            Else

                Dim v As New frmLicense
                v.ShowDialog()
                verify2()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shared by TimeElapsed, which sets Elapsed, and Reactivated, which clears both fields.
    ''' </summary>
    Dim Elapsed As Boolean
    Dim ElapsedCount As Integer
    Private Sub TimeElapsed(sender As Object, e As ElapsedEventArgs)
        Try
            ' Both branches do the same thing, so the handler never marshals to the UI thread; it
            ' only writes a Boolean field.
            If Me.InvokeRequired Then
                WriteOutput("Elapsed")
            Else
                WriteOutput("Elapsed")
            End If
            Elapsed = True

        Catch exception As Exception
            WriteOutput("Exception occured: " & exception.Message)
        End Try
    End Sub
    Private Sub Reactivated(sender As Object, e As EventArgs)
        Try
            If Me.InvokeRequired Then
                WriteOutput("Reactivated")
            Else
                WriteOutput("Reactivated")
            End If
            Elapsed = False
            ElapsedCount = 0
        Catch exception As Exception
            WriteOutput("Exception occured: " & exception.Message)
        End Try
    End Sub

    Private Sub WriteOutput(output As String)
    End Sub


    ''' <summary>
    ''' Returns False unconditionally.
    ''' </summary>
    Public Function MycallBack() As Boolean
        Return False
    End Function


End Class
End Namespace
