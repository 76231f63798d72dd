' Builds a checkbox tree of regions, markets, submarkets and stores from rows returned by ctl, and
' then edits the rule ranges for the stores the user checks. Both buttons first collect the eds_id
' tags of checked store nodes into the shared NodosCheck array, by counting them and then filling
' them in. Button2 loads the benchmarks of the chosen product at those stores into cboBenchmark.
' Button1 then updates Range1 and Range2 for that benchmark, product and those stores. ini_ must
' run before the form loads, because the tree's images come from the list passed to it.
Imports GalneNia.Utilities

Namespace GalneNia
Public Class frmAutomaticsRules
    Dim ctl As New ctlMain
    Dim ImageList1 As ImageList
    ''' <summary>
    ''' Set while a check cascades, so that the AfterCheck events raised by the cascade do not start
    ''' their own cascades.
    ''' </summary>
    Dim flagCheckNode As Boolean = False
    ''' <summary>
    ''' Holds the eds_id of each checked store. It is resized before each use, so its starting size
    ''' does not matter.
    ''' </summary>
    Dim NodosCheck(5) As String

    Public Sub ini_(ByVal ImageList2 As ImageList)
        ImageList1 = ImageList2
    End Sub

    Private Sub frmAutomaticsRules_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Dim tree As New TreeNode
        tree = TreeView1.SelectedNode
        TreeView1.CheckBoxes = True
        TreeView1.SelectedNode = tree
        Load2()
        FillComboBox(cboProducts, ctl.returnAllProducts, False, "")

    End Sub

#Region "TREE EXCEL"
    ''' <summary>
    ''' Rows must come ordered by region, market and submarket, because a new node is added only
    ''' when a value differs from the row before. For example, rows (East, M1, S1, A) and (East, M1,
    ''' S1, B) give one region, market and submarket with two stores. Region, market and submarket
    ''' are compared trimmed and in upper case; store names are compared as stored.
    ''' </summary>
    Sub Load2()

        ' On any error, the message is shown and the tree is left partly built.
        On Error GoTo L0
        Dim node1 As New TreeNode
        Dim node2 As New TreeNode
        Dim node3 As New TreeNode
        Dim node4 As New TreeNode
        Dim nod3 As New TreeNode
        Dim dtNodes As New DataTable
        Dim drFila As DataRow
        'imagenes
        TreeView1.ImageList = ImageList1

        TreeView1.Nodes.Clear()

        node1 = TreeView1.Nodes.Add(ApplicationName)
        node1.SelectedImageKey = SettingLogo & ".png"
        node1.ImageKey = SettingLogo & ".png"
        node1.TreeView.ShowPlusMinus = True

        dtNodes.Rows.Clear()
        dtNodes = ctl.returnTree()
        'Consulto los Marketss
        If dtNodes.Rows.Count > 0 Then
            Dim REGION As String = ""
            Dim MARKET As String = ""
            Dim SUBMARKET As String = ""
            Dim STORE As String = ""
            For i As Integer = 0 To dtNodes.Rows.Count - 1 Step 1
                drFila = dtNodes.Rows(i)
                If REGION <> drFila("Region").ToString.ToUpper.Trim Then
                    node2 = node1.Nodes.Add(drFila("Region"))
                    REGION = drFila("Region").ToString.ToUpper.Trim
                    ' Clearing the lower trackers forces new child nodes under a new parent, even
                    ' when the names repeat.
                    MARKET = ""
                    node2.SelectedImageKey = "WORLD.png"
                    node2.ImageKey = "WORLD.png"
                End If
                If MARKET <> drFila("Market").ToString.ToUpper.Trim Then
                    node3 = node2.Nodes.Add(drFila("Market"))
                    MARKET = drFila("Market").ToString.ToUpper.Trim
                    SUBMARKET = ""
                    node3.SelectedImageKey = "WORLD.png"
                    node3.ImageKey = "WORLD.png"
                End If
                If SUBMARKET <> drFila("Submarket").ToString.ToUpper.Trim Then
                    nod3 = node3.Nodes.Add(drFila("Submarket"))
                    SUBMARKET = drFila("Submarket").ToString.ToUpper.Trim
                    STORE = ""
                    nod3.SelectedImageKey = "WORLD.png"
                    nod3.ImageKey = "WORLD.png"
                End If
                If STORE <> NZ(drFila("NAME"), "") Then
                    node4 = nod3.Nodes.Add(drFila("NAME"))
                    STORE = drFila("NAME")
                    ' The tag of each store node holds the eds_id that the SQL in both buttons
                    ' filters on.
                    node4.Tag = drFila("eds_id").ToString
                    node4.ImageKey = drFila("Brand").ToString.Trim & ".png"
                    node4.SelectedImageKey = drFila("Brand").ToString.Trim & ".png"
                End If
            Next
        End If
        node1.Expand()
        If TreeView1.Nodes(0).Nodes.Count > 0 Then
            TreeView1.Nodes(0).Nodes(0).Expand()
        End If
        ' Expands the last submarket node added.
        nod3.Expand()
        TreeView1.HideSelection = False

        Exit Sub
L0:
        MsgBox(Err.Description & " / " & Err.HelpFile)
    End Sub
    ''' <summary>
    ''' Walks depth first and collects the tags of checked nodes at every level, not only stores.
    ''' </summary>
    Private Sub GetSelectedNodes1(ByVal nodes As TreeNodeCollection, ByRef list As List(Of String))
        For Each node As TreeNode In nodes
            If node.Checked Then
                list.Add(node.Tag)
            End If
            GetSelectedNodes1(node.Nodes, list)
        Next
    End Sub

    Private Sub NodosCheckRecursive(ByVal n As TreeNode, ByVal check As Boolean)
        Dim node As TreeNode

        n.Checked = check

        For Each node In n.Nodes
            Call NodosCheckRecursive(node, check)
        Next
    End Sub

    ''' <summary>
    ''' A node at level 4 is a store: the root is level 0, then region, market and submarket.
    ''' Checking or unchecking any higher node sets the same state on its whole subtree.
    ''' </summary>
    Private Sub TreeView1_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterCheck
        If Not flagCheckNode Then
            flagCheckNode = True
            If Not e.Node.Level = 4 Then
                Call NodosCheckRecursive(e.Node, e.Node.Checked)
            End If
            flagCheckNode = False
        End If
    End Sub

#End Region

#Region "Rules VS Specific Values"
    Private Sub RadioButton2_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton2.CheckedChanged
        If RadioButton2.Checked = True Then
            GroupBox1.Visible = True
        Else
            GroupBox1.Visible = False
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Dim Node2 As TreeNode
        Dim icont As Integer
        Dim strSql As String


        ' The first pass counts the checked stores so the array can be sized. The second pass
        ' fills it in the same order.
        For Each Node2 In TreeView1.Nodes
            Call ContNodesCheckRecursive(Node2, icont)
        Next

        ' If nothing is checked, the count is 0 and this makes an empty array, so the message
        ' below appears.
        ReDim NodosCheck(icont - 1)
        icont = 0
        For Each Node2 In TreeView1.Nodes
            Call GetNodesCheckRecursive(Node2, icont)
        Next
        If icont = 0 Then
            MsgBox("Please select at least one node of the tree")
            Exit Sub
        End If
        ' RadioButton1 sets absolute values. Otherwise each range is changed relative to itself,
        ' e.g. operator "+" with 5 gives "Range1 + 5".
        If RadioButton1.Checked = True Then
            If Not IsNumeric(txtSpecific1.Text) Or Not IsNumeric(txtSpecific2.Text) Then
                MsgBox("Please enter numeric values")
                Exit Sub
            End If
            strSql = "update RULES set Range1=" & Str(txtSpecific1.Text) & ",Range2=" & Str(txtSpecific2.Text) & "  where Benchmark=" & SqlText(cboBenchmark.Text) & " and Product_id= " & SqlText(cboProducts.SelectedValue) & " and ("
        Else
            strSql = "update RULES set Range1= Range1 " & cboOper1.Text + Str(txtRule1.Text) & ",Range2= Range2 " & cboOper2.Text + Str(txtRule2.Text) & "  where Benchmark=" & SqlText(cboBenchmark.Text) & " and Product_id= " & SqlText(cboProducts.SelectedValue) & " and ("
        End If

        ' Builds an OR list of the selected stores, e.g. ids 7 and 9 give " EDS_ID='7' or
        ' EDS_ID='9'" inside the parentheses.
        For i = 0 To icont - 1
            If i = 0 Then
                strSql = strSql & " EDS_ID=" & SqlText(NodosCheck(i))
            Else
                strSql = strSql + " or EDS_ID=" & SqlText(NodosCheck(i))
            End If
        Next
        strSql = strSql & ") "
        BD.ConsultUpdate(strSql)
        MsgBox("Done")
    End Sub
    ''' <summary>
    ''' Converts any value, such as SelectedValue, to text, escapes it with
    ''' MySqlHelper.EscapeString, and wraps it in single quotes.
    ''' </summary>
    Private Function SqlText(ByVal value As Object) As String
        Return "'" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(Convert.ToString(value)) & "'"
    End Function

    ''' <summary>
    ''' Counts checked level-4 nodes through the whole subtree, using the same rule that
    ''' GetNodesCheckRecursive uses to fill the array, so the two counts agree.
    ''' </summary>
    Private Sub ContNodesCheckRecursive(ByVal n As TreeNode, ByRef cont As Integer)
        Dim node As TreeNode
        If n.Level = 4 And n.Checked = True Then
            cont = cont + 1
        End If

        For Each node In n.Nodes
            Call ContNodesCheckRecursive(node, cont)
        Next
    End Sub
    Private Sub GetNodesCheckRecursive(ByVal n As TreeNode, ByRef cont As Integer)
        Dim node As TreeNode
        If n.Level = 4 And n.Checked = True Then
            NodosCheck(cont) = n.Tag
            cont = cont + 1
        End If

        For Each node In n.Nodes
            Call GetNodesCheckRecursive(node, cont)
        Next
    End Sub

#End Region


    ''' <summary>
    ''' Applies the same two-pass store selection as Button1. cboBenchmark is filled only here, so
    ''' this button must run before Button1 has a benchmark to update.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        Dim Node2 As TreeNode
        Dim icont As Integer
        Dim strSql As String
        Dim dt As DataTable


        For Each Node2 In TreeView1.Nodes
            Call ContNodesCheckRecursive(Node2, icont)
        Next

        ReDim NodosCheck(icont - 1)
        icont = 0
        For Each Node2 In TreeView1.Nodes
            Call GetNodesCheckRecursive(Node2, icont)
        Next
        If icont = 0 Then
            MsgBox("Please select at least one node of the tree")
            Exit Sub
        End If

        ' Only benchmarks that appear for the chosen product at the selected stores are listed,
        ' without duplicates.
        strSql = "Select distinct Benchmark,Benchmark from RULES where Product_id= " & SqlText(cboProducts.SelectedValue) & " and ("

        For i = 0 To icont - 1
            If i = 0 Then
                strSql = strSql & " EDS_ID=" & SqlText(NodosCheck(i))
            Else
                strSql = strSql + " or EDS_ID=" & SqlText(NodosCheck(i))
            End If
        Next
        strSql = strSql & ") order by Benchmark"
        dt = BD.ConsultView(strSql)
        FillComboBox(cboBenchmark, dt, False, "")
    End Sub
End Class
End Namespace
