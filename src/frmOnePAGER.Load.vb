' Loads and shows one OUTL record. Callers store the record id, and optionally a tactic id, before
' the form opens. The Load handler then sets up the lookup combos and print margins, reads the row
' and the language-specific lookup table, and calls Fill_Form. Last, it translates captions and
' hides a fixed set of controls.
Imports Syncfusion.Windows.Forms
Namespace GalneNia
Partial Public Class frmOnePAGER
    Inherits Syncfusion.Windows.Forms.MetroForm




    ''' <summary>
    ''' Only flags the form as a tactic and stores the id; nothing here reloads data.
    ''' </summary>
    Public Sub set_is_a_Tactic(ByVal tactic_id As Integer)


        IS_THIS_A_TACTIC = True
        myTacticID = tactic_id

    End Sub

    ''' <summary>
    ''' Call before the form loads, because Load builds both the query and the header from this id.
    ''' </summary>
    Public Sub iniID(ByVal ID As Integer)


        myOutlID = ID


        '--- Formulario para informacion de estacion


    End Sub

    Private Sub ROForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        combobcg1.LookUp = "TYPE_OF_OPERATION"        ' Filling ComboDorvanex with data sources
        combobcg23.LookUp = "Disposicion_Islas2"
        combobcg14.LookUp = "FORECOURT_LAYOUT"


        ' Setting for print preview

        Dim margins As New Printing.Margins(10, 10, 10, 10)
        PrintDocument1.DefaultPageSettings.Margins = margins
        PrintDocument1.DefaultPageSettings.Landscape = False

        Form_Header.Text = Utilities.Translated_Str("Atributos de la Estación") + ": " + CStr(myOutlID)


        'Dit must be changed when editing other tables instead of OUTL
        dt = BD.queryDataTable("SELECT * from OUTL Where OUTL_ID= " + CStr(myOutlID))
        ' DataTable is a reference type, so dt2 and dt are the same table and dr2 is the same row
        ' as dr.
        dt2 = dt
        ' Rows(0) throws when no OUTL row matches the id.
        dr = dt.Rows(0)
        dr2 = dt2.Rows(0)

        Dim sinttext As String

        ' The language picks which LK column supplies the display text; the English query orders
        ' by group name instead of base code.
        If Utilities.Language = "" Then sinttext = "select BASE_CODE,CODE_NAME, LK_GRP_NAME from LK order by BASE_CODE" Else _
            If Utilities.Language.Contains("Spanish") Then sinttext = "select BASE_CODE,Spanish, LK_GRP_NAME from LK order by BASE_CODE" Else _
            If Utilities.Language.Contains("English") Then sinttext = "select BASE_CODE,English, LK_GRP_NAME from LK order by LK_GRP_NAME"


        tabComboDORVANEX = BD.QueryView(sinttext)


        ToolTip1.RemoveAll()                'Borra tooltips
        ToolTip1.Active = True              'Reactiva los tooltips
        'Llenar el formulario según la informacion de los combos
        Fill_Form()
        'Cambiamos el idioma de los label y mensajes con Utilities.Translated_str
        For Each rr As Object In Panel1.Controls

            ' TypeName compares the exact runtime class name, so subclasses and controls nested
            ' inside child containers are not translated.
            If TypeName(rr) = "Label" Or _
               TypeName(rr) = "Button" Or _
               TypeName(rr) = "CheckBox" Then
                Try
                    rr.Text = Utilities.Translated_Str(rr.Text)             'cambiar a idioma
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
            End If


        Next


        ' Runs after Fill_Form, so these controls stay hidden whatever values they received.
        Label18.Visible = False
        TextBox12.Visible = False
        TextBox11.Visible = False
        Label100.Visible = False
        combobcg22.Visible = False
        TextBox66.Visible = False
        ComboDORVANEX15.Visible = False
        Label70.Visible = False
        Label38.Visible = False
        Label35.Visible = False
        TextBox47.Visible = False
        TextBox44.Visible = False
        TextBox46.Visible = False
        TextBox45.Visible = False
        TextBox43.Visible = False
        CheckBox18.Visible = False
        Label22.Visible = False
        TextBox85.Visible = False
        Label101.Visible = False
        combobcg23.Visible = False
        Label99.Visible = False
        TextBox82.Visible = False
        TextBox81.Visible = False

    End Sub


End Class
End Namespace
