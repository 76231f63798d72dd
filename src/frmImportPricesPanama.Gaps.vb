' Advances the price import to step two and fills day gaps in stored prices. The step-two handler
' stops if step one looks skipped, saves step two in settings, then picks an upload routine from
' the price source text. GAPS walks every outlet and products 1 to 6, reads their PRICE rows from
' two weeks before dtpFrom6 in date order, and inserts a row for each missing day at the earlier
' price.
Imports Syncfusion.Windows.Forms
Imports Syncfusion.Windows.Forms.Tools
Imports MySql.Data.MySqlClient
Imports Syncfusion.GridExcelConverter
Imports Syncfusion.GridConverter
Imports Syncfusion.Grouping
Imports Syncfusion.Windows.Forms.Grid

Namespace GalneNia
Partial Public Class frmImportPricesPanama
    Inherits Syncfusion.Windows.Forms.MetroForm

    Private Sub butStep2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butStep2.Click
        ' Both conditions must hold to block: a saved step below 2 and a red step-one button.
        If My.Settings.SettingImportStep < 2 And butStep1.ForeColor = Color.Red Then
            MsgBox("You missed step 1")
            Return
        End If

        ' The step is saved before dispatch, so it is recorded even when txtPrecios matches none
        ' of the three sources and nothing uploads.
        My.Settings.SettingImportStep = 2
        My.Settings.Save()

        If txtPrecios.Text = "SIN_ENCUESTA" Then
            NewUploadPriceSinEncuentas(txtFile2.Text, txtPrecios.Text)
        ElseIf txtPrecios.Text = "DB PRICING COMPLETA PANAMA" Then
            NewUploadPrice(txtFile2.Text, txtPrecios.Text, False)
        ElseIf txtPrecios.Text = "DB ACTUAL" Then
            NewUploadPrice(txtFile2.Text, txtPrecios.Text, True)
        End If
    End Sub
    Public Sub GAPS()

        'itera a través de los locales
        Dim locales = BD.QueryView("select outl_id   from OUTL")
        For r = 0 To locales.Rows.Count - 1
            Dim Outl_id As Integer = locales.Rows(r).Item(0)



            'itera a través de los productos
            For p = 1 To 6
                Dim Product_id As Integer = p

                'Nuevo algoritmo clausula para ver si hay gaps en el precio

                'itera a través e los precios para ver los gaps
                Dim actuales = BD.QueryView("SELECT * FROM PRICE WHERE KC_ID=" & Outl_id & " AND PRODUCT_ID=" & Product_id & " and date>='" & Utilities.AssembleDate(dtpFrom6.Value.AddDays(-14)) & "' order by DATE ")
                ' Each pass compares a row with the next, so the loop ends one row early; with
                ' zero or one row it never runs.
                For q = 0 To actuales.Rows.Count - 2
                    ' itera la función del fixed gap
                    Dim diferencia As Integer = DateDiff(DateInterval.Day, CDate(actuales.Rows(q).Item("Date")), CDate(actuales.Rows(q + 1).Item("Date")))
                    Dim fechControl As Date = actuales.Rows(q).Item("Date")
                    Dim veces As Integer = 0
                    ' Example: rows dated the 1st and 4th give a difference of 3, inserting the
                    ' 2nd and 3rd at the 1st's price; same-day or next-day rows insert nothing.
                    While diferencia > 1
                        'reparar solución del tramo
                        veces += 1
                        BD.ConsultInsert(Outl_id.ToString & "," & Product_id.ToString & "," & "'" & Utilities.AssembleDate(fechControl.AddDays(veces)) & "'," & actuales.Rows(q).Item("PRICE") & "", "PRICE(KC_ID,Product_ID,Date,PRICE)")
                        diferencia -= 1
                    End While

                Next
            Next
        Next
    End Sub

End Class
End Namespace
