' Runs the pricing optimization for the current station and date and shows its results in a set of
' parallel product grids. Optimizacion calls PricingFunctions.Optimize, caps the six recommended
' prices by ceilings read through obtenerCeilingsByEDS, and fills the price, volume, margin and
' revenue grids row by row. It then saves each recommended price to the PRICE table. When a user
' edits a recommended price, the row is marked as an override, and tbReCalc_Click later re-derives
' volumes and margins with the same elasticity formula. The Equi and Target fields, the E_EC
' values and the prodN names are shared by both paths.
Imports DateRangePicker
Imports MySql.Data.MySqlClient
Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.GridHelperClasses
Imports Syncfusion.Grouping
Imports Syncfusion.Grid
Imports System.Drawing
Imports System.Windows.Forms


Namespace GalneNia
Partial Public Class frmMain1
    Inherits Syncfusion.Windows.Forms.MetroForm


#Region "Variables declaration"


    ''' <summary>
    ''' Per-product base volumes, one for each of the six product slots. They are passed to
    ''' PricingFunctions.Optimize, written to the Volume column, and used as the volume factor in
    ''' the elasticity formula in both Optimizacion and tbReCalc_Click.
    ''' </summary>
    Private Equi1 As Single
    Private Equi2 As Single
    Private Equi3 As Single
    Private Equi4 As Single
    Private Equi5 As Single
    Private Equi6 As Single

    ''' <summary>
    ''' Per-product offsets. Each one is added to every recommended volume for its slot, whether
    ''' that volume comes from the optimizer (op_vN + TargetN) or from the elasticity formula.
    ''' </summary>
    Private Target1 As Single
    Private Target2 As Single
    Private Target3 As Single
    Private Target4 As Single
    Private Target5 As Single
    Private Target6 As Single

#End Region

#Region "Pricing Optimization"

    ''' <summary>
    ''' Runs the optimizer and fills the grids. It relies on grid row i being the same product in
    ''' dgvMyInfoProducts, dgvMyInfoPrice, dgvMyInfoVolume, dgvMyInfoMarge and dgvMyInfoRevenue,
    ''' because every grid is indexed with the same i.
    ''' </summary>
    Sub Optimizacion()


        ' Stays False for the whole grid update and is set back to True just before
        ' acomodarGrillas runs. An early Exit Sub after an error leaves it False.
        flagAcomodarGrillas = False

        ' The recommended price (op_pN) and volume (op_vN) for each of the six slots. They start
        ' at 0 and are handed to Optimize together with the shared fields.
        Dim op_p1 As Single, op_v1 As Integer
        Dim op_p2 As Single, op_v2 As Integer
        Dim op_p3 As Single, op_v3 As Integer
        Dim op_p4 As Single, op_v4 As Integer
        Dim op_p5 As Single, op_v5 As Integer
        Dim op_p6 As Single, op_v6 As Integer


        ' Starts empty. Any text in it after Optimize returns is treated as an error to show the
        ' user.
        Dim error_descr As String = ""

        '-- https://msdn.microsoft.com/en-us/library/zcsbhz4y(v=vs.100).aspx

        dgvOpt1.DataSource = PricingFunctions.Optimize(ctl.GetEDS_ID, TodayDate,
                        op_p1, op_v1, Target1,
                        op_p2, op_v2, Target2,
                        op_p3, op_v3, Target3,
                        op_p4, op_v4, Target4,
                        op_p5, op_v5, Target5,
                        op_p6, op_v6, Target6,
                        dgvOpt2.DataSource, dgvOpt3.DataSource, dgvOpt4.DataSource,
                        Equi1, Equi2, Equi3, Equi4, Equi5, Equi6, E_EC1, E_EC2, E_EC3, E_EC4, E_EC5, E_EC6, chbOptTableAll.Checked, rbOptMargin.Checked, error_descr)

        ' An error does not always stop the run. The message is shown, and the method continues
        ' unless all six prices are still 0.
        If error_descr.Length > 0 Then

            MsgBox(error_descr)
            If op_p1 = 0 And op_p2 = 0 And op_p3 = 0 And op_p4 = 0 And op_p5 = 0 And op_p6 = 0 Then
                '-- Si no hay datos que podamos usar, o significativos, salimos sin hacer mas nada.
                Exit Sub

            End If

        End If



        ' Ceilings per product group. A ceiling of 0 means no cap, because each test below also
        ' requires the ceiling to be greater than 0.
        Dim CeilNKD, CeilNGDL, CeilLDNL As Single
        Dim bndCeil_NKD, bndCeil_NGDL, bndCeil_LDNL As Boolean
        Dim bndTop_NKD, bndTop_NGDL, bndTop_LDNL As Boolean
        CeilNKD = 0 : CeilNGDL = 0 : CeilLDNL = 0

        bndCeil_NKD = False : bndCeil_NGDL = False : bndCeil_LDNL = False
        bndTop_NKD = False : bndTop_NGDL = False : bndTop_LDNL = False


        ' Ceilings are loaded for the same station ID and date that were passed to Optimize.
        obtenerCeilingsByEDS(ctl.GetEDS_ID, TodayDate, CeilNKD, CeilNGDL, CeilLDNL)


        '-- Obtenemos y acomodamos los Ceilings para el Piso, ya que lo que esta en la DB es el Posted Floor

        If op_p1 > CeilNKD And CeilNKD > 0 Then
            ' Example: op_p1 = 1100 and CeilNKD = 1050 gives op_p1 = 1050, and product 1 is later
            ' labelled TOP. CeilNKD caps slots 1 and 4, CeilNGDL caps slots 2 and 5, and CeilLDNL
            ' caps slots 3 and 6.
            op_p1 = CeilNKD
            bndCeil_NKD = True
        End If

        ' Slot 4 is capped by CeilNKD, and its flag bndCeil_NGDL is the one read for the product 4
        ' row.
        If op_p4 > CeilNKD And CeilNKD > 0 Then
            op_p4 = CeilNKD
            bndCeil_NGDL = True
        End If

        ' Slot 2 sets bndTop_NKD, which is read for the product 2 row, so each flag follows the
        ' slot it capped.
        If op_p2 > CeilNGDL And CeilNGDL > 0 Then
            op_p2 = CeilNGDL
            bndTop_NKD = True
        End If

        If op_p5 > CeilNGDL And CeilNGDL > 0 Then
            op_p5 = CeilNGDL
            bndTop_NGDL = True
        End If

        If op_p3 > CeilLDNL And CeilLDNL > 0 Then
            op_p3 = CeilLDNL
            bndCeil_LDNL = True
        End If

        If op_p6 > CeilLDNL And CeilLDNL > 0 Then
            op_p6 = CeilLDNL
            bndTop_LDNL = True
        End If

        ' Called after the caps are applied and before the rows are filled.
        GetOptdata()

        ' Each row is checked against all six product names, compared in upper case. Rows that
        ' match none still get their deltas and margins recomputed below.
        For i = 0 To dgvMyInfoProducts.RowCount - 1
            If dgvMyInfoProducts.Rows(i).Cells("ProductName").Value.ToString.ToUpper = prod1name Then
                dgvMyInfoPrice.Rows(i).Cells("PriceRecom").Value = op_p1
                dgvMyInfoVolume.Rows(i).Cells("Volume").Value = Equi1
                dgvMyInfoVolume.Columns("Volume").HeaderText = "Actual"
                ' Product 1 is the only branch that also renames the Volume column header.
                dgvMyInfoVolume.Rows(i).Cells("VolumeRecom").Value = op_v1 + Target1
                ' A zero optimizer volume marks the product "Out", and its recommended volume is
                ' rebuilt from the price change instead. Example: Price 1000, PriceRecom 1050, so
                ' DeltaPrice = 0.05; with E_EC1 = -2 and Equi1 = 100, the volume is 0.05 * -2 *
                ' 100 * Exp(0.1 / 2.5) ≈ -10.41 + Target1.
                If op_v1 = 0 Then
                    dgvMyInfoPrice.Rows(i).Cells("Metodo").Value = "Out"
                    ' Both the PriceRecom and Price cells are read from the volume grid. A Price
                    ' of 0 in that row makes the division non-finite.
                    Dim DeltaPrice As Single = (dgvMyInfoVolume.Rows(i).Cells("PriceRecom").Value - dgvMyInfoVolume.Rows(i).Cells("Price").Value) / dgvMyInfoVolume.Rows(i).Cells("Price").Value
                    dgvMyInfoVolume.Rows(i).Cells("VolumeRecom").Value = DeltaPrice * E_EC1 * Equi1 * Math.Exp((Math.Abs(E_EC1 * DeltaPrice)) / 2.5) + Target1
                Else
                    dgvMyInfoPrice.Rows(i).Cells("Metodo").Value = "OPT"
                End If
                ' TOP is assigned last, so a capped price overrides both OPT and Out.
                If bndCeil_NKD Then dgvMyInfoPrice.Rows(i).Cells("Metodo").Value = "TOP"


            End If
            If dgvMyInfoProducts.Rows(i).Cells("ProductName").Value.ToString.ToUpper = prod2name Then
                dgvMyInfoPrice.Rows(i).Cells("PriceRecom").Value = op_p2
                dgvMyInfoVolume.Rows(i).Cells("Volume").Value = Equi2
                dgvMyInfoVolume.Rows(i).Cells("VolumeRecom").Value = op_v2 + Target2
                If op_v2 = 0 Then
                    dgvMyInfoPrice.Rows(i).Cells("Metodo").Value = "Out"
                    Dim DeltaPrice As Single = (dgvMyInfoVolume.Rows(i).Cells("PriceRecom").Value - dgvMyInfoVolume.Rows(i).Cells("Price").Value) / dgvMyInfoVolume.Rows(i).Cells("Price").Value
                    dgvMyInfoVolume.Rows(i).Cells("VolumeRecom").Value = DeltaPrice * E_EC2 * Equi2 * Math.Exp((Math.Abs(E_EC2 * DeltaPrice)) / 2.5) + Target2
                Else
                    dgvMyInfoPrice.Rows(i).Cells("Metodo").Value = "OPT"
                End If
                If bndTop_NKD Then dgvMyInfoPrice.Rows(i).Cells("Metodo").Value = "TOP"

            End If
            If dgvMyInfoProducts.Rows(i).Cells("ProductName").Value.ToString.ToUpper = prod3name Then
                dgvMyInfoPrice.Rows(i).Cells("PriceRecom").Value = op_p3
                dgvMyInfoVolume.Rows(i).Cells("Volume").Value = Equi3
                dgvMyInfoVolume.Rows(i).Cells("VolumeRecom").Value = op_v3 + Target3
                If op_v3 = 0 Then
                    dgvMyInfoPrice.Rows(i).Cells("Metodo").Value = "Out"
                    Dim DeltaPrice As Single = (dgvMyInfoVolume.Rows(i).Cells("PriceRecom").Value - dgvMyInfoVolume.Rows(i).Cells("Price").Value) / dgvMyInfoVolume.Rows(i).Cells("Price").Value
                    dgvMyInfoVolume.Rows(i).Cells("VolumeRecom").Value = DeltaPrice * E_EC3 * Equi3 * Math.Exp((Math.Abs(E_EC3 * DeltaPrice)) / 2.5) + Target3
                Else
                    dgvMyInfoPrice.Rows(i).Cells("Metodo").Value = "OPT"
                End If
                If bndCeil_LDNL Then dgvMyInfoPrice.Rows(i).Cells("Metodo").Value = "TOP"

            End If
            If dgvMyInfoProducts.Rows(i).Cells("ProductName").Value.ToString.ToUpper = prod4name Then
                dgvMyInfoPrice.Rows(i).Cells("PriceRecom").Value = op_p4
                dgvMyInfoVolume.Rows(i).Cells("Volume").Value = Equi4
                dgvMyInfoVolume.Rows(i).Cells("VolumeRecom").Value = op_v4 + Target4
                If op_v4 = 0 Then
                    dgvMyInfoPrice.Rows(i).Cells("Metodo").Value = "Out"
                    Dim DeltaPrice As Single = (dgvMyInfoVolume.Rows(i).Cells("PriceRecom").Value - dgvMyInfoVolume.Rows(i).Cells("Price").Value) / dgvMyInfoVolume.Rows(i).Cells("Price").Value
                    dgvMyInfoVolume.Rows(i).Cells("VolumeRecom").Value = DeltaPrice * E_EC4 * Equi4 * Math.Exp((Math.Abs(E_EC4 * DeltaPrice)) / 2.5) + Target4
                Else
                    dgvMyInfoPrice.Rows(i).Cells("Metodo").Value = "OPT"
                End If
                If bndCeil_NGDL Then dgvMyInfoPrice.Rows(i).Cells("Metodo").Value = "TOP"

            End If
            If dgvMyInfoProducts.Rows(i).Cells("ProductName").Value.ToString.ToUpper = prod5name Then
                dgvMyInfoPrice.Rows(i).Cells("PriceRecom").Value = op_p5
                dgvMyInfoVolume.Rows(i).Cells("Volume").Value = Equi5
                dgvMyInfoVolume.Rows(i).Cells("VolumeRecom").Value = op_v5 + Target5

                If op_v5 = 0 Then
                    dgvMyInfoPrice.Rows(i).Cells("Metodo").Value = "Out"
                    Dim DeltaPrice As Single = (dgvMyInfoVolume.Rows(i).Cells("PriceRecom").Value - dgvMyInfoVolume.Rows(i).Cells("Price").Value) / dgvMyInfoVolume.Rows(i).Cells("Price").Value
                    dgvMyInfoVolume.Rows(i).Cells("VolumeRecom").Value = DeltaPrice * E_EC5 * Equi5 * Math.Exp((Math.Abs(E_EC5 * DeltaPrice)) / 2.5) + Target5
                Else
                    dgvMyInfoPrice.Rows(i).Cells("Metodo").Value = "OPT"
                End If
                If bndTop_NGDL Then dgvMyInfoPrice.Rows(i).Cells("Metodo").Value = "TOP"

            End If
            If dgvMyInfoProducts.Rows(i).Cells("ProductName").Value.ToString.ToUpper = prod6name Then
                dgvMyInfoPrice.Rows(i).Cells("PriceRecom").Value = op_p6
                dgvMyInfoVolume.Rows(i).Cells("Volume").Value = Equi6
                dgvMyInfoVolume.Rows(i).Cells("VolumeRecom").Value = op_v6 + Target6


                If op_v6 = 0 Then
                    dgvMyInfoPrice.Rows(i).Cells("Metodo").Value = "Out"
                    Dim DeltaPrice As Single = (dgvMyInfoVolume.Rows(i).Cells("PriceRecom").Value - dgvMyInfoVolume.Rows(i).Cells("Price").Value) / dgvMyInfoVolume.Rows(i).Cells("Price").Value
                    dgvMyInfoVolume.Rows(i).Cells("VolumeRecom").Value = DeltaPrice * E_EC6 * Equi6 * Math.Exp((Math.Abs(E_EC6 * DeltaPrice)) / 2.5) + Target6
                Else
                    dgvMyInfoPrice.Rows(i).Cells("Metodo").Value = "OPT"
                End If
                If bndTop_LDNL Then dgvMyInfoPrice.Rows(i).Cells("Metodo").Value = "TOP"

            End If

            ' NZ turns an empty cell into 0, so a row with no current price gets its whole
            ' recommended price as the delta.
            dgvMyInfoPrice.Rows(i).Cells("PriceDelta").Value = Utilities.NZ(dgvMyInfoPrice.Rows(i).Cells("PriceRecom").Value, 0) - Utilities.NZ(dgvMyInfoPrice.Rows(i).Cells("Price").Value, 0)
            dgvMyInfoVolume.Rows(i).Cells("VolumeDelta").Value = Utilities.NZ(dgvMyInfoVolume.Rows(i).Cells("VolumeRecom").Value, 0) - Utilities.NZ(dgvMyInfoVolume.Rows(i).Cells("Volume").Value, 0)

            '-- Calculos de Marge y Revenue Ctvs / Galón

            Dim CostoCompra As Single = Utilities.NZ(dgvMyInfoMarge.Rows(i).Cells("Costo").Value, 0)

            ' Margin = (price - cost) / 1000 * 3.7854118 * volume. Example: price 1000, cost 800,
            ' volume 500 gives 0.2 * 3.7854118 * 500 ≈ 378.54. MargeRecom applies the same formula
            ' to the recommended price and volume.
            dgvMyInfoMarge.Rows(i).Cells("Marge").Value = ((Utilities.NZ(dgvMyInfoPrice.Rows(i).Cells("Price").Value, 0) - CostoCompra) / 1000) * 3.7854118 * Utilities.NZ(dgvMyInfoVolume.Rows(i).Cells("Volume").Value, 0)
            dgvMyInfoMarge.Rows(i).Cells("MargeRecom").Value = ((Utilities.NZ(dgvMyInfoPrice.Rows(i).Cells("PriceRecom").Value, 0) - CostoCompra) / 1000) * 3.7854118 * Utilities.NZ(dgvMyInfoVolume.Rows(i).Cells("VolumeRecom").Value, 0)
            dgvMyInfoMarge.Rows(i).Cells("MargeDelta").Value = dgvMyInfoMarge.Rows(i).Cells("MargeRecom").Value - dgvMyInfoMarge.Rows(i).Cells("Marge").Value

            ' Per-unit margin with no volume factor. Price 1000 and cost 800 give 0.2 * 3.7854118
            ' * 100 ≈ 75.71.
            dgvMyInfoRevenue.Rows(i).Cells("MarginCtsGalon").Value = ((Utilities.NZ(dgvMyInfoPrice.Rows(i).Cells("Price").Value, 0) - CostoCompra) / 1000) * 3.7854118 * 100
            dgvMyInfoRevenue.Rows(i).Cells("MarginCtsGalonRecom").Value = ((Utilities.NZ(dgvMyInfoPrice.Rows(i).Cells("PriceRecom").Value, 0) - CostoCompra) / 1000) * 3.7854118 * 100
            dgvMyInfoRevenue.Rows(i).Cells("MarginCtsGalonDelta").Value = Utilities.NZ(dgvMyInfoRevenue.Rows(i).Cells("MarginCtsGalonRecom").Value, 0) - Utilities.NZ(dgvMyInfoRevenue.Rows(i).Cells("MarginCtsGalon").Value, 0)
        Next

        ' Runs only after every row has been recomputed, so it sees the finished grids.
        dtsInfoCombinado(dtsInfo)

        flagAcomodarGrillas = True
        acomodarGrillas()


        Dim precioRecom As Single

        ' The save loop runs after the grids are laid out and writes one UPDATE per row.
        For IDX = 0 To dgvMyInfoPrice.RowCount - 1

            ' Rows with ProductId 0 or less, and rows whose PriceRecom does not parse as a Single,
            ' are not saved. The price is formatted with InvariantCulture so the SQL always uses a
            ' dot as the decimal separator.
            If dgvMyInfoPrice.Rows(IDX).Cells("ProductId").Value > 0 AndAlso Single.TryParse(Convert.ToString(dgvMyInfoPrice.Rows(IDX).Cells("PriceRecom").Value), precioRecom) Then
                BD.ConsultUpdate("update PRICE set  Recommended_Price=" & precioRecom.ToString(System.Globalization.CultureInfo.InvariantCulture) & " where kc_id=" & ctl.GetEDS_ID & " and Product_id= " & dgvMyInfoPrice.Rows(IDX).Cells("ProductId").Value & " and date='" & Utilities.AssembleDate(TodayDate) & "'")
            End If
        Next

    End Sub

#End Region

    ''' <summary>
    ''' Shared by both optimize buttons.
    ''' </summary>
    Private Sub tbOpt_Click(sender As Object, e As EventArgs) Handles tbOpt.Click, tbOptimize.Click

        fromDTP.Focus() '-- Hack para que el activecell de la grilla de Optimización no sea editable (cell negro).

        ' The wait cursor covers the whole optimization, including the database updates.
        Cursor.Current = Cursors.WaitCursor
        Optimizacion()
        Cursor.Current = Cursors.Default


    End Sub


    ''' <summary>
    ''' Only labels the row and enables recalculation. Volumes and margins are not recomputed until
    ''' tbReCalc_Click runs.
    ''' </summary>
    Private Sub dgvMyInfoPrice_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvMyInfoPrice.CellEndEdit
        '-- Si se edita el Precio, debemos calcular el nuevo volumen "Vol_new"

        tbReCalc.Enabled = True

        ' The Ovr. label is kept through a recalculation, because tbReCalc_Click never writes
        ' Metodo.
        dgvMyInfoPrice.Rows(e.RowIndex).Cells("Metodo").Value = "Ovr."

    End Sub

    ''' <summary>
    ''' Rebuilds recommended volumes, deltas and margins from the current PriceRecom values. Unlike
    ''' Optimizacion, it does not query the optimizer, apply ceilings or save to the database.
    ''' </summary>
    Private Sub tbReCalc_Click(sender As Object, e As EventArgs) Handles tbReCalc.Click


        Dim delta_p As Single

        ' Runs through every grid row, up to RowCount - 1.
        For i = 0 To dgvMyInfoProducts.RowCount - 1

            ' Rows with ProductID 0 are skipped entirely, so their deltas and margins are left
            ' unchanged.
            If dgvMyInfoProducts.Rows(i).Cells("ProductID").Value <> 0 Then

                If dgvMyInfoProducts.Rows(i).Cells("ProductName").Value.ToString.ToUpper = prod1name Then
                    ' Every matching row goes through the elasticity formula, whatever its earlier
                    ' label. Even rows labelled OPT get their optimizer volume replaced by the
                    ' formula result.
                    delta_p = (dgvMyInfoVolume.Rows(i).Cells("PriceRecom").Value - dgvMyInfoVolume.Rows(i).Cells("Price").Value) / dgvMyInfoVolume.Rows(i).Cells("Price").Value
                    dgvMyInfoVolume.Rows(i).Cells("VolumeRecom").Value = delta_p * E_EC1 * Equi1 * Math.Exp((Math.Abs(E_EC1 * delta_p)) / 2.5) + Target1
                End If
                If dgvMyInfoProducts.Rows(i).Cells("ProductName").Value.ToString.ToUpper = prod2name Then
                    delta_p = (dgvMyInfoVolume.Rows(i).Cells("PriceRecom").Value - dgvMyInfoVolume.Rows(i).Cells("Price").Value) / dgvMyInfoVolume.Rows(i).Cells("Price").Value
                    dgvMyInfoVolume.Rows(i).Cells("VolumeRecom").Value = delta_p * E_EC2 * Equi2 * Math.Exp((Math.Abs(E_EC2 * delta_p)) / 2.5) + Target2
                End If
                If dgvMyInfoProducts.Rows(i).Cells("ProductName").Value.ToString.ToUpper = prod3name Then
                    delta_p = (dgvMyInfoVolume.Rows(i).Cells("PriceRecom").Value - dgvMyInfoVolume.Rows(i).Cells("Price").Value) / dgvMyInfoVolume.Rows(i).Cells("Price").Value
                    dgvMyInfoVolume.Rows(i).Cells("VolumeRecom").Value = delta_p * E_EC3 * Equi3 * Math.Exp((Math.Abs(E_EC3 * delta_p)) / 2.5) + Target3
                End If
                ' Products 1 to 6 all get a new volume here, then fresh deltas and margins.
                If dgvMyInfoProducts.Rows(i).Cells("ProductName").Value.ToString.ToUpper = prod4name Then
                    delta_p = (dgvMyInfoVolume.Rows(i).Cells("PriceRecom").Value - dgvMyInfoVolume.Rows(i).Cells("Price").Value) / dgvMyInfoVolume.Rows(i).Cells("Price").Value
                    dgvMyInfoVolume.Rows(i).Cells("VolumeRecom").Value = delta_p * E_EC4 * Equi4 * Math.Exp((Math.Abs(E_EC4 * delta_p)) / 2.5) + Target4
                End If
                If dgvMyInfoProducts.Rows(i).Cells("ProductName").Value.ToString.ToUpper = prod5name Then
                    delta_p = (dgvMyInfoVolume.Rows(i).Cells("PriceRecom").Value - dgvMyInfoVolume.Rows(i).Cells("Price").Value) / dgvMyInfoVolume.Rows(i).Cells("Price").Value
                    dgvMyInfoVolume.Rows(i).Cells("VolumeRecom").Value = delta_p * E_EC5 * Equi5 * Math.Exp((Math.Abs(E_EC5 * delta_p)) / 2.5) + Target5
                End If
                If dgvMyInfoProducts.Rows(i).Cells("ProductName").Value.ToString.ToUpper = prod6name Then
                    delta_p = (dgvMyInfoVolume.Rows(i).Cells("PriceRecom").Value - dgvMyInfoVolume.Rows(i).Cells("Price").Value) / dgvMyInfoVolume.Rows(i).Cells("Price").Value
                    dgvMyInfoVolume.Rows(i).Cells("VolumeRecom").Value = delta_p * E_EC6 * Equi6 * Math.Exp((Math.Abs(E_EC6 * delta_p)) / 2.5) + Target6
                End If

                dgvMyInfoPrice.Rows(i).Cells("PriceDelta").Value = Utilities.NZ(dgvMyInfoPrice.Rows(i).Cells("PriceRecom").Value, 0) - Utilities.NZ(dgvMyInfoPrice.Rows(i).Cells("Price").Value, 0)
                ' No NZ here, unlike the price delta above, so both volume cells must hold
                ' numbers.
                dgvMyInfoVolume.Rows(i).Cells("VolumeDelta").Value = dgvMyInfoVolume.Rows(i).Cells("VolumeRecom").Value - dgvMyInfoVolume.Rows(i).Cells("Volume").Value


                '-- Calculos de Marge y Revenue Ctvs / Galón

                Dim CostoCompra As Single = Utilities.NZ(dgvMyInfoMarge.Rows(i).Cells("Costo").Value, 0)

                ' Same margin formulas as in Optimizacion, so a recalculated row agrees with a
                ' freshly optimized one for the same price and volume.
                dgvMyInfoMarge.Rows(i).Cells("Marge").Value = ((Utilities.NZ(dgvMyInfoPrice.Rows(i).Cells("Price").Value, 0) - CostoCompra) / 1000) * 3.7854118 * Utilities.NZ(dgvMyInfoVolume.Rows(i).Cells("Volume").Value, 0)
                dgvMyInfoMarge.Rows(i).Cells("MargeRecom").Value = ((Utilities.NZ(dgvMyInfoPrice.Rows(i).Cells("PriceRecom").Value, 0) - CostoCompra) / 1000) * 3.7854118 * Utilities.NZ(dgvMyInfoVolume.Rows(i).Cells("VolumeRecom").Value, 0)
                dgvMyInfoMarge.Rows(i).Cells("MargeDelta").Value = Utilities.NZ(dgvMyInfoMarge.Rows(i).Cells("MargeRecom").Value, 0) - Utilities.NZ(dgvMyInfoMarge.Rows(i).Cells("Marge").Value, 0)


                dgvMyInfoRevenue.Rows(i).Cells("MarginCtsGalon").Value = ((Utilities.NZ(dgvMyInfoPrice.Rows(i).Cells("Price").Value, 0) - CostoCompra) / 1000) * 3.7854118 * 100
                dgvMyInfoRevenue.Rows(i).Cells("MarginCtsGalonRecom").Value = ((Utilities.NZ(dgvMyInfoPrice.Rows(i).Cells("PriceRecom").Value, 0) - CostoCompra) / 1000) * 3.7854118 * 100
                dgvMyInfoRevenue.Rows(i).Cells("MarginCtsGalonDelta").Value = Utilities.NZ(dgvMyInfoRevenue.Rows(i).Cells("MarginCtsGalonRecom").Value, 0) - Utilities.NZ(dgvMyInfoRevenue.Rows(i).Cells("MarginCtsGalon").Value, 0)

            End If

        Next

        ' Grids are laid out again after the recalculation. flagAcomodarGrillas is not changed
        ' here.
        dtsInfoCombinado(dtsInfo)

        acomodarGrillas()

    End Sub

    Private Sub dgvMyInfoProducts_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgvMyInfoProducts.CellFormatting

    End Sub

    ''' <summary>
    ''' Styles numeric benchmark cells from the fifth column on (index 4 and up).
    ''' </summary>
    Private Sub dgvModelBenchmark_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgvModelBenchmark.CellFormatting
        Try
            ' DBNull cells keep their default style. The format turns 1234567 into 1,234,567,
            ' using the current culture's separator.
            If e.ColumnIndex > 3 And Not IsDBNull(e.Value) Then
                e.CellStyle.Format = "###,###,##0"
                e.CellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                ' CInt rounds, so a value that converts to -0.4 becomes 0 and is not coloured red.
                ' Any exception in this handler is caught and ignored, and the cell keeps whatever
                ' style was already set.
                If CInt(Utilities.EsNumero(e.Value)) < 0 Then

                    If CInt(Utilities.EsNumero(e.Value)) < 0 Then
                        e.CellStyle.ForeColor = Color.Red
                        e.CellStyle.SelectionBackColor = Color.DarkRed
                    End If

                End If

            End If

        Catch ex As Exception

        End Try

    End Sub


End Class
End Namespace
