' A form for recording fuel price ceilings: a date range, plus GAS_95, GAS_91 and DSL prices for
' each area, entered in a grid. Loading with zero lists the areas with empty prices, and loading
' with an id also fills the date pickers from that ceiling. Button1 loads the newest ceiling as a
' starting point. Button2 never updates what was loaded: it inserts a new ceiling and new price
' rows, then closes.
Namespace GalneNia
Public Class frmPricesCeiling

    Private PRICE_CEILING_ID As Integer = 0
    Private _loading As Boolean = False


    '******************************************************************************************************************
    '                                         EVENTOS DE LA PANTALLA
    '******************************************************************************************************************

    Private Sub frmPricesCeiling_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.DataGridView1.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        ' Nothing becomes 0 for an Integer, so the dates stay as they are and the grid opens with
        ' blank prices.
        CargarDatos(Nothing)
    End Sub

    '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~Methods~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
    Sub CargarDatos(ByVal PRICE_CEILING_ID1 As Integer)
        _loading = True
        PRICE_CEILING_ID = PRICE_CEILING_ID1
        ' The id must match a PRICES_CEILING row, because the first row is read without a check.
        If PRICE_CEILING_ID1 > 0 Then
            Dim dt As DataTable = BD.ConsultView("select since, `to` from PRICES_CEILING where PRICE_CEILING_ID=" & PRICE_CEILING_ID1)
            dtpDesde.Value = dt.Rows(0)(0)
            dtpHAsta.Value = dt.Rows(0)(1)
        End If
        CargarGrilla(PRICE_CEILING_ID1)
        _loading = False

    End Sub

    ''' <summary>
    ''' Holds the grid's current data source, which is replaced on every load.
    ''' </summary>
    Dim dt As DataTable

    Sub CargarGrilla(ByVal PRICE_CEILING_ID As Integer)
        dt = Nothing
        ' The filters sit in the ON clause, so each area stays in the list. An area with no
        ' matching price row shows null prices.
        If PRICE_CEILING_ID = 0 Then
            dt = BD.ConsultView("SELECT AREA_PRICE_CEILING.ID, AREA_PRICE_CEILING.NAME," + _
                             "PRICES_CEILING_INFO.PRICE_CEILING_INFO_ID , PRICES_CEILING_INFO.GAS_95, " + _
                            "PRICES_CEILING_INFO.GAS_91, PRICES_CEILING_INFO.DSL " + _
                            " FROM AREA_PRICE_CEILING left JOIN  PRICES_CEILING_INFO ON " + _
                                "PRICES_CEILING_INFO.AREA_PRICE_CEILING_ID=AREA_PRICE_CEILING.ID AND AREA_PRICE_CEILING.Enabled=1 " + _
                                 " and PRICES_CEILING_INFO.PRICE_CEILING_ID=0 ")
        Else
            dt = BD.ConsultView("SELECT AREA_PRICE_CEILING.ID, AREA_PRICE_CEILING.NAME," + _
                             "PRICES_CEILING_INFO.PRICE_CEILING_INFO_ID , PRICES_CEILING_INFO.GAS_95, " + _
                            "PRICES_CEILING_INFO.GAS_91, PRICES_CEILING_INFO.DSL " + _
                            " FROM AREA_PRICE_CEILING left JOIN  PRICES_CEILING_INFO ON " + _
                                "PRICES_CEILING_INFO.AREA_PRICE_CEILING_ID=AREA_PRICE_CEILING.ID AND AREA_PRICE_CEILING.Enabled=1 " + _
                                 " and PRICES_CEILING_INFO.PRICE_CEILING_ID= " & PRICE_CEILING_ID)
        End If

        DataGridView1.DataSource = dt
        ' ID is hidden but still read on save as the area key.
        DataGridView1.Columns("ID").Visible = False
        DataGridView1.Columns("PRICE_CEILING_INFO_ID").Visible = False

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Dim pos As Integer
        ' Moving the current cell through every row and back to row 0 ends any open cell edit, so
        ' typed values are in the cells before they are read below.
        Do While pos < Me.DataGridView1.RowCount

            Me.DataGridView1.CurrentCell = Me.DataGridView1.Rows(pos).Cells("Name")
            pos = pos + 1
        Loop
        If DataGridView1.RowCount <> 0 Then
            Me.DataGridView1.CurrentCell = Me.DataGridView1.Rows(0).Cells("Name")
        End If

        BD.ConsultInsert("INSERT INTO PRICES_CEILING(SINCE,`TO`) values ('" + Utilities.AssembleDate(dtpDesde.Value) + _
            "','" + Utilities.AssembleDate(dtpHAsta.Value) + "')")

        ' Takes the new ceiling's id as the highest id, which should be the row just inserted.
        Dim PRICE_CEILING_ID As Integer = BD.ConsultView("select max(PRICE_CEILING_ID) from PRICES_CEILING").Rows(0)(0)

        pos = 0
        Do While pos < Me.DataGridView1.RowCount

            ' A row is saved when any price differs from the -99 fallback. For example, with
            ' GAS_95 empty and GAS_91 at 1200, the row is saved with GAS_95 as 0.
            If Utilities.NZ(DataGridView1.Rows(pos).Cells("GAS_95").Value, -99) <> -99 Or _
                Utilities.NZ(DataGridView1.Rows(pos).Cells("GAS_91").Value, -99) <> -99 Or _
                Utilities.NZ(DataGridView1.Rows(pos).Cells("DSL").Value, -99) <> -99 Then


                BD.ConsultInsert("INSERT INTO PRICES_CEILING_INFO(GAS_95,GAS_91,DSL,PRICE_CEILING_ID,AREA_PRICE_CEILING_ID) values ( " & _
                                 CDec(Utilities.NZ(DataGridView1.Rows(pos).Cells("GAS_95").Value, 0)).ToString(System.Globalization.CultureInfo.InvariantCulture) & "," & _
                                 CDec(Utilities.NZ(DataGridView1.Rows(pos).Cells("GAS_91").Value, 0)).ToString(System.Globalization.CultureInfo.InvariantCulture) & "," & _
                                 CDec(Utilities.NZ(DataGridView1.Rows(pos).Cells("DSL").Value, 0)).ToString(System.Globalization.CultureInfo.InvariantCulture) & "," & _
                                 PRICE_CEILING_ID & "," & CLng(Utilities.NZ(DataGridView1.Rows(pos).Cells("ID").Value, 0)) & ")")
            End If

            pos = pos + 1
        Loop

        MsgBox("Finished")
        Me.Close()

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' When the table is empty, max returns null and NZ turns it into 0, which loads blank
        ' areas.
        CargarDatos(Utilities.NZ(BD.ConsultView("select max(PRICE_CEILING_ID) from PRICES_CEILING").Rows(0)(0), 0))
    End Sub
End Class
End Namespace
