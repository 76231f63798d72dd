' Shows one station's attributes from the OUTL table in a tabbed form whose controls are disabled.
' On load it reloads the table into dt_ROData and fills a toolbar icon combo with "EDS_ID / name"
' entries, each with an icon chosen by Key_Num. It preselects the entry whose EDS_ID equals
' nSubjectNum. Picking an entry later parses the ID from the combo text, points dr_ROData at the
' matching row and calls Fill_Form, which binds each tab control to the column named in its Tag.
' On closing, the user may save, which inserts or updates depending on NEW_RECORD.
Imports System.Data.OleDb
Namespace GalneNia
Partial Public Class RO_Entry
    Inherits System.Windows.Forms.Form

    Friend WithEvents tcOptions As System.Windows.Forms.TabControl
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList

    ''' <summary>
    ''' Shared loop variables reused by ReadOnlyForm, Clear_Form and Fill_Form.
    ''' </summary>
    Dim cntl As Control, combo As Windows.Forms.ComboBox, myCheckbox As Windows.Forms.CheckBox
    Dim Current_Row As Integer
    ''' <summary>
    ''' EDS_ID of the selected station; Load uses it to preselect an entry, and the change handler
    ''' overwrites it.
    ''' </summary>
    Dim nSubjectNum As Integer
    ''' <summary>
    ''' Set through changeMycomboicon and shown in the combo at the end of Load.
    ''' </summary>
    Dim StationName As String


    ''' <summary>
    ''' Maps a brand name to an ImageList index for the combo icons. A null brand becomes
    ''' "DORVANEX", which falls to Case Else, so null, unknown names and "SIN MARCA" all give 17.
    ''' Matching is exact and case-sensitive.
    ''' </summary>
    Public Function Key_Num(Marca) As Object
        Select Case NZ(Marca, "DORVANEX")
            Case "ECOS"
                Return 1
            Case "ESSO"
                Return 2
            Case "GAZEL"
                Return 3
            Case "MOBIL"
                Return 4
            Case "PETROMIL"
                Return 5
            Case "PUNTO GAS"
                Return 6
            Case "SAVE"
                Return 7
            Case "SHELL"
                Return 8
            Case "TERPEL"
                Return 9
            Case "TEXACO"
                Return 10
            Case "PETROBRAS"
                Return 11
            Case "BRIO"
                Return 12
            Case "BIOMAX"
                Return 13
            Case "CARREFOUR"
                Return 14
            Case "SIN MARCA"
                Return 17
            Case "GASV"
                Return 15
            Case "INDEPENDIENTE"
                Return 16
            Case "EXITO"
                Return 19
            Case "ECOSPetroleo"
                Return 20
            Case Else
                Return 17
        End Select
    End Function

    Private Sub RO_Entry_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo HANDLER
        ToolStrip1.Text = "PRODUCTION mode!!!!!!!!!!!"
        dt_ROData.Rows.Clear()
        dt_ROData.Columns.Clear()
        dt_ROData = BD.ConsultView("SELECT * from OUTL Order by OUTL_ID;")
        Language = "Spanish"

        mycomboicon.Width = 200
        Dim host As New ToolStripControlHost(mycomboicon)
        ToolStrip1.SuspendLayout()
        ToolStrip1.Items.Add(host)
        ToolStrip1.ResumeLayout()
        With mycomboicon
            .ImageList = ImageList1
            .Items.Clear()
            Dim i As Integer
            Dim Index As Integer

            ' SelectedIndex is set here before the change handler is attached, so this
            ' preselection does not run Fill_Form.
            For i = 0 To dt_ROData.Rows.Count - 1
                dr_ROData = dt_ROData.Rows(i)
                .Items.Add(New ComboBoxIconItem(dr_ROData("EDS_ID") & " / " & dr_ROData("OUTL_NAME"), Key_Num(dr_ROData("P1_BR_Name"))))

                If dr_ROData("EDS_ID") = nSubjectNum Then
                    .SelectedIndex = i
                    Index = i
                End If
            Next
            ' Index stays 0 when no EDS_ID matches, so dr_ROData falls back to the first row. An
            ' empty table makes this line fail, and the error is shown by HANDLER.
            dr_ROData = dt_ROData.Rows(Index)
            .DropDownWidth = 62
        End With

        ' The handler is attached only after the list is built, so filling the list does not
        ' trigger row lookups.
        AddHandler mycomboicon.SelectedValueChanged, AddressOf COMBOICON_CHANGED_INDEX
        ReadOnlyForm()
        Me.mycomboicon.Text = Me.StationName
        Exit Sub
HANDLER:
        MsgBox(Err.Description & " / " & Err.HelpFile)
    End Sub

    Private Sub RO_Entry_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' DefaultButton2 makes "No" the default. Closing is never cancelled; the answer only
        ' decides whether data is written.
        Dim msg As MsgBoxResult = MsgBox("Desea guardar los cambios ? ", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, " Cerrando Formulario ")
        If msg = MsgBoxResult.Yes Then
            If NEW_RECORD Then
                Insert_Attributes_to_EDS()
            Else
                Save_Attributes_to_EDS()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Disables only combos, text boxes and check boxes that sit directly on each tab page;
    ''' controls inside nested containers are not reached.
    ''' </summary>
    Sub ReadOnlyForm()
        For i = 0 To tcOptions.TabPages.Count - 1

            For Each cntl In tcOptions.TabPages(i).Controls
                If TypeOf cntl Is ComboBox Then
                    cntl.Enabled = False
                ElseIf TypeOf cntl Is TextBox Then
                    cntl.Enabled = False
                ElseIf TypeOf cntl Is CheckBox Then
                    cntl.Enabled = False
                End If
            Next
        Next
    End Sub
    Sub changeMycomboicon(ByVal _Text As String)
        ' Takes effect only if called before Load, which copies this value into the combo text.
        StationName = _Text
    End Sub

    Private Sub COMBOICON_CHANGED_INDEX(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim i As Integer
        For i = 0 To dt_ROData.Rows.Count - 1
            dr_ROData = dt_ROData.Rows(i)
            If IsDBNull(mycomboicon.Text) Then
                Exit Sub
            Else
                Dim mySep As Integer = 0
                Dim Lencap As Integer = Len(NZ(Val(mycomboicon.Text), 1))
                ' For "123 / Station" the slash is at position 5. Mid(text, 1, 4) gives "123 ",
                ' which converts to 123 when assigned to the Integer nSubjectNum. Text without a
                ' slash is converted whole.
                mySep = (InStr(1, mycomboicon.Text, "/", CompareMethod.Binary))
                If mySep = 0 Then
                    nSubjectNum = mycomboicon.Text
                Else
                    nSubjectNum = Mid(mycomboicon.Text, 1, mySep - 1)
                End If
                ' Matching compares string forms. If nothing matches, dr_ROData is left on the
                ' last row and the form is not refilled.
                If dr_ROData("EDS_ID").ToString = nSubjectNum.ToString Then
                    Current_Row = i
                    NEW_RECORD = False
                    Fill_Form()
                    Exit For
                End If
            End If
        Next
    End Sub


    Private Sub Clear_Form()

        For i = 0 To tcOptions.TabPages.Count - 1
            For Each cntl In tcOptions.TabPages(i).Controls
                If TypeOf cntl Is ComboBox Then
                    combo = DirectCast(cntl, Windows.Forms.ComboBox)
                    combo.Items.Clear()
                    ' Each combo's Tag names the lookup source for its item list.
                    combo.Items.AddRange(DLookup_Array(combo.Tag))
                    combo.SelectedIndex = 0
                ElseIf TypeOf cntl Is TextBox Then
                    ' A Tag starting with "#" marks a numeric field, so it is cleared to 0 instead
                    ' of an empty string.
                    If Microsoft.VisualBasic.Left(cntl.Tag, 1) = "#" Then
                        cntl.Text = 0
                    Else
                        cntl.Text = ""
                    End If
                ElseIf TypeOf cntl Is CheckBox Then
                    myCheckbox = DirectCast(cntl, Windows.Forms.CheckBox)
                    myCheckbox.CheckState = CheckState.Unchecked
                End If
            Next
        Next
        Me.Text = "Atributos EDS: " & dr_ROData("EDS_ID") & " / " & dr_ROData("Outl_Name")
    End Sub


    Private Sub Fill_Form()
        For i = 0 To tcOptions.TabPages.Count - 1
            For Each cntl In tcOptions.TabPages(i).Controls
                If TypeOf cntl Is ComboBox Then
                    combo = DirectCast(cntl, Windows.Forms.ComboBox)
                    combo.Items.Clear()
                    combo.Items.AddRange(DLookup_Array(combo.Tag))
                    ' The stored column value is used directly as the item index, for example 2
                    ' selects the third lookup item. A null value selects the first item.
                    combo.SelectedIndex = IIf(IsDBNull(dr_ROData.Item(DirectCast(combo, ComboBox).Tag)), 0, dr_ROData.Item(DirectCast(combo, ComboBox).Tag))
                ElseIf TypeOf cntl Is TextBox Then
                    If Microsoft.VisualBasic.Left(cntl.Tag, 1) = "#" Then
                        ' Strips the "#" marker to get the column name, so Tag "#AREA" reads
                        ' column "AREA". A null value shows as 0.
                        cntl.Text = NZ(dr_ROData(Microsoft.VisualBasic.Right(cntl.Tag, Len(cntl.Tag) - 1)), 0)
                    Else
                        cntl.Text = NZ(dr_ROData.Item(cntl.Tag), "")
                    End If
                ElseIf TypeOf cntl Is CheckBox Then
                    myCheckbox = DirectCast(cntl, Windows.Forms.CheckBox)

                    ' The box is checked only when the column holds 1. A null value counts as 0,
                    ' so the box is left unchecked.
                    If NZ(dr_ROData.Item(myCheckbox.Tag), 0) = 1 Then
                        myCheckbox.CheckState = CheckState.Checked
                    Else
                        myCheckbox.CheckState = CheckState.Unchecked
                    End If
                End If
            Next
        Next
        Me.Text = "Atributos EDS: " & dr_ROData("EDS_ID") & " / " & dr_ROData("Outl_Name")
    End Sub
End Class
End Namespace
