' Computes recommended fuel prices and volumes for one station (EDS) on the form's TodayDate and
' shows them in the form's grids. OPTGENERAL first lets PricingFunctions.Optimize fill six
' price/volume results and the dgvOpt grids, then reloads the day's info table through ctl. It
' caps prices at the station's ceilings and writes recommendations, method tags, deltas and
' margins row by row into the parallel dgvMyInfo grids. Finally it queries RULES for each
' product's benchmark and appends station rows plus benchmark rows to dtsInfo1, which dgvOptSub
' displays. All dgvMyInfo grids are addressed by the same row index, so they must share row order.
Namespace GalneNia
Partial Public Class frmMain1
    Inherits Syncfusion.Windows.Forms.MetroForm

    ''' <summary>
    ''' Summary table shown by dgvOptSub. OPTGENERAL appends to it without clearing it, so it must
    ''' already hold a table before the method runs, and each call adds to the rows earlier calls
    ''' left.
    ''' </summary>
    Dim dtsInfo1 As dtsMyInfo.MyInfoDataTable
    ''' <summary>
    ''' Runs the optimisation for station EDS and fills the grids. Name is used only in the
    ''' "EDS/Name" label of each summary row. errors is handed to Optimize; if it holds text
    ''' afterwards, products with a zero optimised volume are tagged ERR instead of OUT.
    ''' </summary>
    Public Sub OPTGENERAL(ByVal EDS As Integer, ByVal Name As String, ByRef errors As String)
        ' One slot per product, prod1name to prod6name. They get values only through the Optimize
        ' call below; nothing else in the method sets them before they are read.
        Dim Price_OPT_1, Price_OPT_2, Price_OPT_3, Price_OPT_4, Price_OPT_5, Price_OPT_6 As Single
        Dim Volume_OPT_1, Volume_OPT_2, Volume_OPT_3, Volume_OPT_4, Volume_OPT_5, Volume_OPT_6 As Integer

        ' Three ceilings serve six products: P1 caps options 1 and 4, P2 caps 2 and 5, and P3 caps
        ' 3 and 6.
        Dim topCeilingP1, topCeilingP2, topCeilingP3 As Single

        ' Set when a price was cut down to its ceiling. Such rows are tagged TOP, which overrides
        ' OPT, OUT or ERR.
        Dim talketopCeilingP1, talketopCeilingP2, talketopCeilingP3 As Boolean
        Dim talketopCeilingP4, talketopCeilingP5, talketopCeilingP6 As Boolean

        ' Relative change of the recommended price over the current price, reused by every
        ' fallback branch in the row loop.
        Dim deltaPrice As Single
        flagAcomodarGrillas = False

        ' The station id is stored in ctl first, because obtenerCeilingsByEDS below reads it back
        ' through ctl.GetEDS_ID rather than taking EDS.
        ctl.SetEDS_ID(EDS)
        ' The returned table feeds dgvOpt1. The dgvOpt2 to dgvOpt4 data sources, the Target, Equi
        ' and E_EC fields, both check states and errors go along with it.
        dgvOpt1.DataSource = PricingFunctions.Optimize(EDS, TodayDate, Price_OPT_1, Volume_OPT_1, Me.Target1, Price_OPT_2, Volume_OPT_2, Me.Target2, Price_OPT_3, Volume_OPT_3, Me.Target3, Price_OPT_4, Volume_OPT_4, Me.Target4, Price_OPT_5, Volume_OPT_5, Me.Target5, Price_OPT_6, Volume_OPT_6, Me.Target6, dgvOpt2.DataSource, dgvOpt3.DataSource, dgvOpt4.DataSource, Me.Equi1, Me.Equi2, Me.Equi3, Me.Equi4, Me.Equi5, Me.Equi6, Me.E_EC1, Me.E_EC2, Me.E_EC3, Me.E_EC4, Me.E_EC5, Me.E_EC6, chbOptTableAll.Checked, rbOptMargin.Checked, errors)

        ' Reloads the form-level dtsInfo for the date string built by AssembleDate. This is
        ' Me.dtsInfo, not the local of the same name declared further down.
        ctl.ReturnMyInfo(AssembleDate(TodayDate), Me.dtsInfo, "")

        ' Zero means no ceiling, because every cap below also requires the ceiling to be above
        ' zero. The ceilings are therefore reset before obtenerCeilingsByEDS fills whichever ones
        ' it finds.
        topCeilingP1 = 0
        topCeilingP2 = 0
        topCeilingP3 = 0
        talketopCeilingP1 = False
        talketopCeilingP2 = False
        talketopCeilingP3 = False

        talketopCeilingP4 = False
        talketopCeilingP5 = False
        talketopCeilingP6 = False


        obtenerCeilingsByEDS(ctl.GetEDS_ID(), TodayDate, topCeilingP1, topCeilingP2, topCeilingP3)
        'This is for gassouline ratail price...

        'First deal with the big issu Price Recom.... but if Price and Rec are 0 then Rec is 0 and volume 0...
        If Price_OPT_1 > topCeilingP1 And topCeilingP1 > 0 Then
            ' Example: an optimised 3.15 with ceiling 2.99 becomes 2.99 and is tagged TOP. With a
            ' ceiling of 0, the optimised 3.15 stays.
            Price_OPT_1 = topCeilingP1
            talketopCeilingP1 = True
        End If

        ' Option 4 shares ceiling P1 with option 1. The two are checked independently, so either,
        ' both or neither may be capped.
        If Price_OPT_4 > topCeilingP1 And topCeilingP1 > 0 Then
            Price_OPT_4 = topCeilingP1
            talketopCeilingP4 = True
        End If

        ' Options 2 and 5 are capped by P2, and options 3 and 6 by P3, with the same
        ' zero-means-no-cap rule.
        If Price_OPT_2 > topCeilingP2 And topCeilingP2 > 0 Then
            Price_OPT_2 = topCeilingP2
            talketopCeilingP2 = True
        End If

        If Price_OPT_5 > topCeilingP2 And topCeilingP2 > 0 Then
            Price_OPT_5 = topCeilingP2
            talketopCeilingP5 = True
        End If

        If Price_OPT_3 > topCeilingP3 And topCeilingP3 > 0 Then
            Price_OPT_3 = topCeilingP3
            talketopCeilingP3 = True
        End If

        If Price_OPT_6 > topCeilingP3 And topCeilingP3 > 0 Then
            Price_OPT_6 = topCeilingP3
            talketopCeilingP6 = True
        End If

        ' Row i of the products grid is taken to be the same product in the price, volume, margin
        ' and revenue grids, so every write below uses the same index. Names are upper-cased
        ' before comparing, so prod1name to prod6name only match if they are upper case.
        For i As Integer = 0 To dgvMyInfoProducts.RowCount - 1 Step 1
            If dgvMyInfoProducts.Rows(i).Cells("ProductName").Value.ToString.ToUpper = prod1name Then

                dgvMyInfoPrice.Rows(i).Cells("PriceRecom").Value = Price_OPT_1
                ' The current volume is replaced by Equi1 and the column is relabelled Actual;
                ' only this first product's branch sets that header.
                dgvMyInfoVolume.Rows(i).Cells("Volume").Value = Me.Equi1
                dgvMyInfoVolume.Columns("Volume").HeaderText = "Actual"
                ' The recommendation is the optimised volume plus Target1. When Volume_OPT_1 is
                ' zero, the fallback below overwrites it.
                dgvMyInfoVolume.Rows(i).Cells("VolumeRecom").Value = Volume_OPT_1 + Me.Target1

                ' A zero optimised volume is treated as no result. The row is tagged ERR when
                ' errors holds text, otherwise OUT, and its volume is re-estimated from the price
                ' change.
                If Volume_OPT_1 = 0 Then
                    If errors.Length > 0 Then
                        dgvMyInfoPrice.Rows(i).Cells("Metodo").Value = "ERR"
                    Else
                        dgvMyInfoPrice.Rows(i).Cells("Metodo").Value = "OUT"
                    End If

                    ' With no current price the ratio cannot be formed, so the recommended volume
                    ' falls back to zero.
                    If dgvMyInfoVolume.Rows(i).Cells("Price").Value = 0 Then
                        deltaPrice = 0
                        dgvMyInfoVolume.Rows(i).Cells("VolumeRecom").Value = 0
                    Else
                        ' Both prices are read from the volume grid's cells. Example: Price 100
                        ' and PriceRecom 105 give deltaPrice 0.05.
                        deltaPrice = (dgvMyInfoVolume.Rows(i).Cells("PriceRecom").Value - dgvMyInfoVolume.Rows(i).Cells("Price").Value) / dgvMyInfoVolume.Rows(i).Cells("Price").Value
                        ' Continuing the example with E_EC1 -2 and Equi1 1000: -2*0.05*1000 =
                        ' -100, times Exp(0.1/2.5) ≈ 1.0408, gives about -104.1, and Target1 is
                        ' then added. Because of Abs, the exponential factor enlarges the response
                        ' for price rises and cuts alike.
                        dgvMyInfoVolume.Rows(i).Cells("VolumeRecom").Value = deltaPrice * Me.E_EC1 * Me.Equi1 * Math.Exp(Math.Abs(Me.E_EC1 * deltaPrice) / 2.5) + Me.Target1
                    End If
                Else
                    dgvMyInfoPrice.Rows(i).Cells("Metodo").Value = "OPT"
                End If


                ' The ceiling check comes last, so TOP replaces whatever tag was set above.
                If talketopCeilingP1 = True Then
                    dgvMyInfoPrice.Rows(i).Cells("Metodo").Value = "TOP"
                End If
            End If


            ' Second product, handled like the first with Target2, Equi2 and E_EC2; the tag
            ' override uses the P2 flag.
            If dgvMyInfoProducts.Rows(i).Cells("ProductName").Value.ToString.ToUpper = prod2name Then
                dgvMyInfoPrice.Rows(i).Cells("PriceRecom").Value = Price_OPT_2
                dgvMyInfoVolume.Rows(i).Cells("Volume").Value = Me.Equi2
                dgvMyInfoVolume.Rows(i).Cells("VolumeRecom").Value = Volume_OPT_2 + Me.Target2

                If Volume_OPT_2 = 0 Then

                    If errors.Length > 0 Then
                        dgvMyInfoPrice.Rows(i).Cells("Metodo").Value = "ERR"
                    Else
                        dgvMyInfoPrice.Rows(i).Cells("Metodo").Value = "OUT"

                    End If

                    If dgvMyInfoVolume.Rows(i).Cells("Price").Value = 0 Then
                        deltaPrice = 0
                        dgvMyInfoVolume.Rows(i).Cells("VolumeRecom").Value = 0
                    Else
                        deltaPrice = (dgvMyInfoVolume.Rows(i).Cells("PriceRecom").Value - dgvMyInfoVolume.Rows(i).Cells("Price").Value) / dgvMyInfoVolume.Rows(i).Cells("Price").Value
                        dgvMyInfoVolume.Rows(i).Cells("VolumeRecom").Value = deltaPrice * Me.E_EC2 * Me.Equi2 * Math.Exp(Math.Abs(Me.E_EC2 * deltaPrice) / 2.5) + Me.Target2

                    End If


                Else
                    dgvMyInfoPrice.Rows(i).Cells("Metodo").Value = "OPT"


                End If
                If talketopCeilingP2 = True Then
                    dgvMyInfoPrice.Rows(i).Cells("Metodo").Value = "TOP"
                End If
            End If


            ' Third product, same steps with Target3, Equi3 and E_EC3, overridden by the P3 flag.
            If dgvMyInfoProducts.Rows(i).Cells("ProductName").Value.ToString.ToUpper = prod3name Then
                dgvMyInfoPrice.Rows(i).Cells("PriceRecom").Value = Price_OPT_3
                dgvMyInfoVolume.Rows(i).Cells("Volume").Value = Me.Equi3
                dgvMyInfoVolume.Rows(i).Cells("VolumeRecom").Value = Volume_OPT_3 + Me.Target3
                If Volume_OPT_3 = 0 Then
                    If errors.Length > 0 Then
                        dgvMyInfoPrice.Rows(i).Cells("Metodo").Value = "ERR"
                    Else
                        dgvMyInfoPrice.Rows(i).Cells("Metodo").Value = "OUT"
                    End If

                    If dgvMyInfoVolume.Rows(i).Cells("Price").Value = 0 Then
                        deltaPrice = 0
                        dgvMyInfoVolume.Rows(i).Cells("VolumeRecom").Value = 0
                    Else
                        deltaPrice = (dgvMyInfoVolume.Rows(i).Cells("PriceRecom").Value - dgvMyInfoVolume.Rows(i).Cells("Price").Value) / dgvMyInfoVolume.Rows(i).Cells("Price").Value
                        dgvMyInfoVolume.Rows(i).Cells("VolumeRecom").Value = deltaPrice * Me.E_EC3 * Me.Equi3 * Math.Exp(Math.Abs(Me.E_EC3 * deltaPrice) / 2.5) + Me.Target3
                    End If

                Else
                    dgvMyInfoPrice.Rows(i).Cells("Metodo").Value = "OPT"
                End If


                If talketopCeilingP3 = True Then
                    dgvMyInfoPrice.Rows(i).Cells("Metodo").Value = "TOP"
                End If
            End If

            ' Fourth product: priced and tagged like the others, with its TOP flag P4 set from
            ' ceiling P1.
            If dgvMyInfoProducts.Rows(i).Cells("ProductName").Value.ToString.ToUpper = prod4name Then
                dgvMyInfoPrice.Rows(i).Cells("PriceRecom").Value = Price_OPT_4
                dgvMyInfoPrice.Rows(i).Cells("Volume").Value = Me.Equi4
                dgvMyInfoVolume.Rows(i).Cells("VolumeRecom").Value = Volume_OPT_4 + Me.Target4
                If Volume_OPT_4 = 0 Then

                    If errors.Length > 0 Then
                        dgvMyInfoPrice.Rows(i).Cells("Metodo").Value = "ERR"
                    Else
                        dgvMyInfoPrice.Rows(i).Cells("Metodo").Value = "OUT"
                    End If

                    If dgvMyInfoVolume.Rows(i).Cells("Price").Value = 0 Then
                        deltaPrice = 0
                        dgvMyInfoVolume.Rows(i).Cells("VolumeRecom").Value = 0
                    Else
                        deltaPrice = (dgvMyInfoVolume.Rows(i).Cells("PriceRecom").Value - dgvMyInfoVolume.Rows(i).Cells("Price").Value) / dgvMyInfoVolume.Rows(i).Cells("Price").Value
                        dgvMyInfoVolume.Rows(i).Cells("VolumeRecom").Value = deltaPrice * Me.E_EC4 * Me.Equi4 * Math.Exp(Math.Abs(Me.E_EC4 * deltaPrice) / 2.5) + Me.Target4
                    End If

                Else
                    dgvMyInfoPrice.Rows(i).Cells("Metodo").Value = "OPT"
                End If


                If talketopCeilingP4 = True Then
                    dgvMyInfoPrice.Rows(i).Cells("Metodo").Value = "TOP"
                End If
            End If


            ' Fifth product, using Target5, Equi5 and E_EC5, with its TOP flag P5 set from ceiling
            ' P2.
            If dgvMyInfoProducts.Rows(i).Cells("ProductName").Value.ToString.ToUpper = prod5name Then
                dgvMyInfoPrice.Rows(i).Cells("PriceRecom").Value = Price_OPT_5
                dgvMyInfoPrice.Rows(i).Cells("Volume").Value = Me.Equi5
                dgvMyInfoVolume.Rows(i).Cells("VolumeRecom").Value = Volume_OPT_5 + Me.Target5

                If Volume_OPT_5 = 0 Then

                    If errors.Length > 0 Then
                        dgvMyInfoPrice.Rows(i).Cells("Metodo").Value = "ERR"
                    Else
                        dgvMyInfoPrice.Rows(i).Cells("Metodo").Value = "OUT"
                    End If

                    If dgvMyInfoVolume.Rows(i).Cells("Price").Value = 0 Then
                        deltaPrice = 0
                        dgvMyInfoVolume.Rows(i).Cells("VolumeRecom").Value = 0
                    Else
                        deltaPrice = (dgvMyInfoVolume.Rows(i).Cells("PriceRecom").Value - dgvMyInfoVolume.Rows(i).Cells("Price").Value) / dgvMyInfoVolume.Rows(i).Cells("Price").Value
                        dgvMyInfoVolume.Rows(i).Cells("VolumeRecom").Value = deltaPrice * Me.E_EC5 * Me.Equi5 * Math.Exp(Math.Abs(Me.E_EC5 * deltaPrice) / 2.5) + Me.Target5
                    End If
                Else
                    dgvMyInfoPrice.Rows(i).Cells("Metodo").Value = "OPT"
                End If
                If talketopCeilingP5 = True Then
                    dgvMyInfoPrice.Rows(i).Cells("Metodo").Value = "TOP"
                End If
            End If

            ' Sixth product, using Target6, Equi6 and E_EC6, with its TOP flag P6 set from ceiling
            ' P3.
            If dgvMyInfoProducts.Rows(i).Cells("ProductName").Value.ToString.ToUpper = prod6name Then
                dgvMyInfoPrice.Rows(i).Cells("PriceRecom").Value = Price_OPT_6
                dgvMyInfoPrice.Rows(i).Cells("Volume").Value = Me.Equi6
                dgvMyInfoVolume.Rows(i).Cells("VolumeRecom").Value = Volume_OPT_6 + Me.Target6
                If Volume_OPT_6 = 0 Then

                    If errors.Length > 0 Then
                        dgvMyInfoPrice.Rows(i).Cells("Metodo").Value = "ERR"
                    Else
                        dgvMyInfoPrice.Rows(i).Cells("Metodo").Value = "OUT"
                    End If

                    If dgvMyInfoVolume.Rows(i).Cells("Price").Value = 0 Then
                        deltaPrice = 0
                        dgvMyInfoVolume.Rows(i).Cells("VolumeRecom").Value = 0
                    Else
                        deltaPrice = (dgvMyInfoVolume.Rows(i).Cells("PriceRecom").Value - dgvMyInfoVolume.Rows(i).Cells("Price").Value) / dgvMyInfoVolume.Rows(i).Cells("Price").Value
                        dgvMyInfoVolume.Rows(i).Cells("VolumeRecom").Value = deltaPrice * Me.E_EC6 * Me.Equi6 * Math.Exp(Math.Abs(Me.E_EC6 * deltaPrice) / 2.5) + Me.Target6
                    End If


                Else
                    dgvMyInfoPrice.Rows(i).Cells("Metodo").Value = "OPT"
                End If

                If talketopCeilingP6 = True Then
                    dgvMyInfoPrice.Rows(i).Cells("Metodo").Value = "TOP"
                End If
            End If


            ' Runs for every row, matched or not. NZ turns empty cells into 0, so a row with no
            ' recommended price shows the negative of its current price.
            dgvMyInfoPrice.Rows(i).Cells("PriceDelta").Value = (NZ(dgvMyInfoPrice.Rows(i).Cells("PriceRecom").Value, 0) _
                                                 - NZ(dgvMyInfoPrice.Rows(i).Cells("Price").Value, 0))
            dgvMyInfoVolume.Rows(i).Cells("VolumeDelta").Value = (NZ(dgvMyInfoVolume.Rows(i).Cells("VolumeRecom").Value, 0) _
                                                 - NZ(dgvMyInfoVolume.Rows(i).Cells("Volume").Value, 0))

            Dim Costo As Single
            ' Cost is read per row from the margin grid, and the same value serves both the
            ' current and the recommended margin.
            Costo = NZ(dgvMyInfoMarge.Rows(i).Cells("Costo").Value, 0)

            ' Price minus cost is divided by 1000, multiplied by 3.7854118, then by volume.
            ' Example: Price 1000, Costo 900 and Volume 500 give 100/1000*3.7854118 ≈ 0.3785 per
            ' unit, times 500 ≈ 189.27.
            dgvMyInfoMarge.Rows(i).Cells("Marge").Value = ((NZ(dgvMyInfoPrice.Rows(i).Cells("Price").Value, 0) - Costo) / 1000 * 3.7854118) * NZ(dgvMyInfoVolume.Rows(i).Cells("Volume").Value, 0)
            ' Same formula with the recommended price and volume, so the delta on the next line
            ' reflects both the price change and the volume change.
            dgvMyInfoMarge.Rows(i).Cells("MargeRecom").Value = ((NZ(dgvMyInfoPrice.Rows(i).Cells("PriceRecom").Value, 0) - Costo) / 1000 * 3.7854118) * NZ(dgvMyInfoVolume.Rows(i).Cells("VolumeRecom").Value, 0)
            dgvMyInfoMarge.Rows(i).Cells("MargeDelta").Value = dgvMyInfoMarge.Rows(i).Cells("MargeRecom").Value - dgvMyInfoMarge.Rows(i).Cells("Marge").Value
            ' Same per-unit margin scaled by 100 with no volume factor: 0.3785 in the example
            ' above becomes about 37.85.
            dgvMyInfoRevenue.Rows(i).Cells("MarginCtsGalon").Value = ((NZ(dgvMyInfoPrice.Rows(i).Cells("Price").Value, 0) - Costo) / 1000 * 3.7854118) * 100
            dgvMyInfoRevenue.Rows(i).Cells("MarginCtsGalonRecom").Value = ((NZ(dgvMyInfoPrice.Rows(i).Cells("PriceRecom").Value, 0) - Costo) / 1000 * 3.7854118) * 100
            dgvMyInfoRevenue.Rows(i).Cells("MarginCtsGalonDelta").Value = NZ(dgvMyInfoRevenue.Rows(i).Cells("MarginCtsGalonRecom").Value, 0) - NZ(dgvMyInfoRevenue.Rows(i).Cells("MarginCtsGalon").Value, 0)
        Next

        ' Reused for both kinds of summary row in the loop at the end.
        Dim drs As DataRow
        ' For every RULES row of station EDS on the AssembleDate(TodayDate) date, builds a Driver
        ' text, a Prod name and a PRICE by benchmark code. LWSTG1F, LWSTG2F and LWSTG3F take the
        ' cheapest competitor (KC_ID unlike EDS_ID) for product ids 4, 5 and 6 and report
        ' prod4name to prod6name. LOWEST, HIGHEST and Average take the cheapest, dearest and mean
        ' competitor price for the rule's product. Grade1 takes the station's own price for
        ' RULE_PROD, and COST takes Total_Cost. Any other value is matched as a competitor KC_ID.
        ' Only Active rows count.
        Dim dt1 As DataTable = BD.ConsultView("Select EDS_ID, cast(" & _
"If(Benchmark = ""LWSTG1F"", (select CONCAT(MODEL.KC_ID, '/',NAME, ' ', BRAND) " & _
        "From PRICE inner join MODEL on PRICE.KC_ID=MODEL.KC_ID " & _
        "where Active=1 " & _
        "and MODEL.EDS_ID=RULES.EDS_ID " & _
        "and 4=Product_ID " & _
        "and MODEL.KC_ID<>MODEL.EDS_ID  " & _
        "And date='" & AssembleDate(TodayDate) & "' ORDER BY PRICE ASC LIMIT 1)," & _
        "if(Benchmark=""LWSTG2F"",(select CONCAT(EDS_ID, '/',NAME, ' ', BRAND) " & _
        "from PRICE inner join MODEL on PRICE.KC_ID=MODEL.KC_ID " & _
        "where Active=1 " & _
        "and MODEL.EDS_ID=RULES.EDS_ID " & _
        "and 5=Product_ID " & _
        "and MODEL.KC_ID<>MODEL.EDS_ID  " & _
        "And date='" & AssembleDate(TodayDate) & "' ORDER BY PRICE ASC LIMIT 1)," & _
        "if(Benchmark=""LWSTG3F"",(select CONCAT(EDS_ID, '/',NAME, ' ', BRAND) " & _
        "from PRICE inner join MODEL on PRICE.KC_ID=MODEL.KC_ID " & _
        "where Active=1 " & _
        "and MODEL.EDS_ID=RULES.EDS_ID " & _
        "and 6=Product_ID " & _
        "and MODEL.KC_ID<>MODEL.EDS_ID  " & _
        "And date='" & AssembleDate(TodayDate) & "' ORDER BY PRICE ASC LIMIT 1)," & _
       "if(Benchmark=""LOWEST"",(select CONCAT(EDS_ID, '/',NAME, ' ', BRAND) " & _
        "from PRICE inner join MODEL on PRICE.KC_ID=MODEL.KC_ID " & _
        "where Active=1 " & _
        "and MODEL.EDS_ID=RULES.EDS_ID " & _
        "and PRoduct_ID=RULES.PRODUCT_ID " & _
        "and MODEL.KC_ID<>MODEL.EDS_ID  " & _
       "And date='" & AssembleDate(TodayDate) & "' ORDER BY PRICE ASC LIMIT 1), " & _
        "if(Benchmark=""HIGHEST"",(Select CONCAT(EDS_ID, '/',NAME, ' ', BRAND) " & _
        "from PRICE inner join MODEL on MODEL.KC_ID=PRICE.KC_ID " & _
        "where Active=1 " & _
        "and  MODEL.EDS_ID= RULES.EDS_ID " & _
        "and MODEL.KC_ID<>MODEL.EDS_ID " & _
        "AND PRoduct_ID= RULES.PRODUCT_ID " & _
       "And date='" & AssembleDate(TodayDate) & "' ORDER BY PRICE DESC LIMIT 1), " & _
       "if(Benchmark=""Average"",(Select CONCAT('AVG', ' -> ',AVG(PRICE)) " & _
        "from PRICE inner join MODEL on MODEL.KC_ID=PRICE.KC_ID " & _
        "where Active=1 " & _
        "and MODEL.EDS_ID= RULES.EDS_ID " & _
        "and MODEL.KC_ID<>MODEL.EDS_ID " & _
        "AND PRoduct_ID= RULES.PRODUCT_ID " & _
       "And date='" & AssembleDate(TodayDate) & "'), " & _
       "if(Benchmark=""Grade1"",(Select CONCAT(EDS_ID, '/',NAME, ' ', BRAND) " & _
        "from PRICE inner join MODEL on MODEL.KC_ID=PRICE.KC_ID " & _
        "where Active=1 " & _
        "and  MODEL.EDS_ID= RULES.EDS_ID " & _
        "and MODEL.KC_ID=MODEL.EDS_ID " & _
        "AND PRoduct_ID= RULES.RULE_PROD " & _
       "And date='" & AssembleDate(TodayDate) & "'), " & _
       "if(Benchmark=""COST"",(Select  CONCAT('COST', ' -> ',Total_Cost) " & _
        "from COST " & _
        "where COST.EDS_ID= RULES.EDS_ID " & _
        "and PRoduct_ID= RULES.PRODUCT_ID " & _
       "And date='" & AssembleDate(TodayDate) & "'), " & _
        "(select CONCAT(EDS_ID, '/', NAME, ' ', BRAND) " & _
        "from PRICE inner join MODEL on PRICE.KC_ID=MODEL.KC_ID " & _
        "where Active=1 " & _
        "and MODEL.EDS_ID=RULES.EDS_ID " & _
        "And PRoduct_ID=RULES.RULE_PROD " & _
        "and PRICE.KC_ID =Benchmark  " & _
       "And date='" & AssembleDate(TodayDate) & "')  )))))))) AS CHAR)" & _
                " as Driver,   " & _
                "PRODUCT.Prod_Name,   " & _
        "if(Benchmark=""LWSTG1F"", '" & prod4name & "' ,  " & _
        "if(Benchmark=""LWSTG2F"",'" & prod5name & "'," & _
        "if(Benchmark=""LWSTG3F"",'" & prod6name & "'," & _
       "if(Benchmark=""LOWEST"",PRODUCT.Prod_Name, " & _
        "if(Benchmark=""HIGHEST"",PRODUCT.Prod_Name, " & _
        "if(Benchmark=""Average"",PRODUCT.Prod_Name, " & _
        "if(Benchmark=""Grade1"",PRODUCT.Prod_Name, " & _
        "if(Benchmark=""COST"",PRODUCT.Prod_Name, " & _
       "PRODUCT.Prod_Name  " & _
        "))))))))  as Prod,  " & _
       " if(Benchmark=""LWSTG1F"",(select PRICE from PRICE inner join MODEL on PRICE.KC_ID=MODEL.KC_ID " & _
        "where Active=1 " & _
        "and MODEL.EDS_ID=RULES.EDS_ID " & _
        "and PRoduct_ID=4 " & _
        "and MODEL.KC_ID<>MODEL.EDS_ID  " & _
       "And date='" & AssembleDate(TodayDate) & "' ORDER BY PRICE ASC LIMIT 1), " & _
        "if(Benchmark=""LWSTG2F"",(select PRICE from PRICE inner join MODEL on PRICE.KC_ID=MODEL.KC_ID " & _
        "where Active=1 " & _
        "and MODEL.EDS_ID=RULES.EDS_ID " & _
        "and PRoduct_ID=5 " & _
        "and MODEL.KC_ID<>MODEL.EDS_ID  " & _
       "And date='" & AssembleDate(TodayDate) & "' ORDER BY PRICE ASC LIMIT 1)," & _
       "if(Benchmark=""LWSTG3F"",(select PRICE from PRICE inner join MODEL on PRICE.KC_ID=MODEL.KC_ID " & _
        "where Active=1 " & _
        "and MODEL.EDS_ID=RULES.EDS_ID " & _
        "and PRoduct_ID=6 " & _
        "and MODEL.KC_ID<>MODEL.EDS_ID  " & _
        "And date='" & AssembleDate(TodayDate) & "' ORDER BY PRICE ASC LIMIT 1), " & _
        "if(Benchmark=""LOWEST"",(select PRICE from PRICE inner join MODEL on PRICE.KC_ID=MODEL.KC_ID " & _
        "where Active=1 " & _
        "and MODEL.EDS_ID=RULES.EDS_ID " & _
        "and PRoduct_ID=RULES.PRODUCT_ID " & _
        "and MODEL.KC_ID<>MODEL.EDS_ID  " & _
        "And date='" & AssembleDate(TodayDate) & "' ORDER BY PRICE ASC LIMIT 1), " & _
        "if(Benchmark=""HIGHEST"",(Select PRICE from PRICE inner join MODEL on MODEL.KC_ID=PRICE.KC_ID " & _
        "where Active=1 " & _
        "and  MODEL.EDS_ID= RULES.EDS_ID " & _
        "and MODEL.KC_ID<>MODEL.EDS_ID " & _
        "AND PRoduct_ID= RULES.PRODUCT_ID " & _
        "And date='" & AssembleDate(TodayDate) & "' ORDER BY PRICE DESC LIMIT 1), " & _
        "if(Benchmark=""Average"",(Select AVG(PRICE) from PRICE inner join MODEL on MODEL.KC_ID=PRICE.KC_ID " & _
        "where Active=1 " & _
        "and MODEL.EDS_ID= RULES.EDS_ID " & _
        "and MODEL.KC_ID<>MODEL.EDS_ID " & _
        "AND PRoduct_ID= RULES.PRODUCT_ID " & _
        "And date='" & AssembleDate(TodayDate) & "'), " & _
        "if(Benchmark=""Grade1"",(Select PRICE from PRICE inner join MODEL on MODEL.KC_ID=PRICE.KC_ID " & _
        "where Active=1 " & _
        "and  MODEL.EDS_ID= RULES.EDS_ID " & _
        "and MODEL.KC_ID=MODEL.EDS_ID " & _
        "AND PRoduct_ID= RULES.RULE_PROD " & _
        "And date='" & AssembleDate(TodayDate) & "'), " & _
       "if(Benchmark=""COST"",(Select  Total_Cost " & _
        "from COST " & _
        "where COST.EDS_ID= RULES.EDS_ID " & _
        "and PRoduct_ID= RULES.PRODUCT_ID " & _
        "And date='" & AssembleDate(TodayDate) & "'), " & _
        "(select PRICE from PRICE inner join MODEL on PRICE.KC_ID=MODEL.KC_ID " & _
        "where Active=1 " & _
        "and MODEL.EDS_ID=RULES.EDS_ID " & _
        "and PRoduct_ID=RULES.RULE_PROD " & _
        "and PRICE.KC_ID =Benchmark  " & _
        "And date='" & AssembleDate(TodayDate) & "')  " & _
        ")))))))) " & _
        " as PRICE " & _
                " from RULES inner join PRODUCT on RULES.Product_ID = PRODUCT.Prod_ID  where EDS_ID=" & EDS)

        ' The new table is replaced at once by the price grid's data source, so the loop reads the
        ' rows bound to dgvMyInfoPrice.
        Dim dtsInfo As dtsMyInfo.MyInfoDataTable = New dtsMyInfo.MyInfoDataTable

        dtsInfo = dgvMyInfoPrice.DataSource

        ' dtsInfo1 is bound before it is filled, so dgvOptSub picks up rows as they are added.
        dgvOptSub.DataSource = dtsInfo1
        ' Each info row yields a station row and, when a rule matches its product, a benchmark row
        ' right after it, so the summary alternates between the two.
        For j As Integer = 0 To dtsInfo.Rows.Count - 1
            drs = dtsInfo1.NewMyInfoRow
            ' Column 0 becomes the label, e.g. "12/North" for EDS 12 and Name North. Columns 1 to
            ' 15 are copied as they stand, so both tables need at least 16 columns in the same
            ' order.
            drs(0) = EDS & "/" & Name
            For i As Integer = 1 To 15
                drs.Item(i) = dtsInfo.Rows(j)(i)
            Next
            dtsInfo1.AddMyInfoRow(drs)
            drs = Nothing

            Dim o As DataRow()
            ' Column 1 holds the product name, matched against the query's Prod_name; only the
            ' first matching rule is used.
            o = dt1.Select("Prod_name='" & dtsInfo.Rows(j)(1) & "'")
            If o.Length > 0 Then
                drs = dtsInfo1.NewMyInfoRow
                ' The benchmark row fills columns 0 to 2 with the driver text, product and price,
                ' and leaves the other columns empty.
                drs(0) = o(0)("Driver")
                drs(1) = o(0)("Prod")
                drs(2) = o(0)("Price")
                dtsInfo1.AddMyInfoRow(drs)
                drs = Nothing
            End If

        Next


    End Sub


End Class
End Namespace
