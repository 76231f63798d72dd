' Computes candidate prices for up to six products of one outlet and picks one price per product
' by sorting simulated price points on total margin or total volume. Optimize reads the outlet's
' MODEL flags, RULES rows, price history, today's target volume and cost, then calls subBenchmark
' to get a reference price for each active product. Candidate prices are the rule range added to
' that reference price. Each candidate's volume change is computed from an exponential elasticity
' formula around an equilibrium volume, written into one of the four tables that BuildTable lays
' out, and then filtered against volume goals. Products 1 and 2 share one table, products 4 and 5
' share another, and products 3 and 6 each have their own.
Namespace GalneNia
Module PricingFunctions
    ' Convert MySql Date
    Public Function FechaMysql(ByVal Fecha As DateTime) As String
        ' Year, month and day are joined with dashes and no zero padding, so a single-digit month
        ' or day comes out as one digit.
        Return Year(Fecha) & "-" & Month(Fecha) & "-" & DateAndTime.Day(Fecha)

    End Function

  
    '******** Build Optimization Results Table
    Public Sub BuildTable(ByRef tblOpt1 As DataTable, ByRef tblOpt2 As DataTable, ByRef tblOpt3 As DataTable, ByRef tblOpt4 As DataTable)
        ' Lays out the result columns for the four tables: tblOpt1 gets products 1 and 2, tblOpt2
        ' gets product 3, tblOpt3 gets products 4 and 5, and tblOpt4 gets product 6. Optimize
        ' writes rows by these exact column names, so renaming a column here breaks it. A
        ' DataColumn can belong to only one table, so a new object is created before every Add.
        Dim DataCol As New DataColumn
        ' Price columns are Int32, so a fractional candidate price assigned by Optimize is stored
        ' as a whole number.
        DataCol.DataType = System.Type.GetType("System.Int32")
        DataCol.ColumnName = "Price1"
        tblOpt1.Columns.Add(dataCol)
        DataCol = New DataColumn
        DataCol.DataType = System.Type.GetType("System.Int32")
        DataCol.ColumnName = "Price2"
        tblOpt1.Columns.Add(dataCol)
        dataCol = New DataColumn
        DataCol.DataType = System.Type.GetType("System.Int32")
        DataCol.ColumnName = "Price3"
        tblOpt2.Columns.Add(dataCol)
        dataCol = New DataColumn
        DataCol.DataType = System.Type.GetType("System.Int32")
        DataCol.ColumnName = "Price4"
        tblOpt3.Columns.Add(dataCol)
        dataCol = New DataColumn
        DataCol.DataType = System.Type.GetType("System.Int32")
        DataCol.ColumnName = "Price5"
        tblOpt3.Columns.Add(dataCol)
        dataCol = New DataColumn
        DataCol.DataType = System.Type.GetType("System.Int32")
        DataCol.ColumnName = "Price6"
        tblOpt4.Columns.Add(dataCol)

        ' Holds the change as a fraction, not a percentage: a candidate price of 95 against a
        ' current price of 100 stores -0.05.
        dataCol = New DataColumn
        DataCol.DataType = System.Type.GetType("System.Single")
        DataCol.ColumnName = "% Price Change1"
        tblOpt1.Columns.Add(dataCol)
        DataCol = New DataColumn
        DataCol.DataType = System.Type.GetType("System.Single")
        DataCol.ColumnName = "% Price Change2"
        tblOpt1.Columns.Add(dataCol)
        dataCol = New DataColumn
        DataCol.DataType = System.Type.GetType("System.Single")
        DataCol.ColumnName = "% Price Change3"
        tblOpt2.Columns.Add(dataCol)
        dataCol = New DataColumn
        DataCol.DataType = System.Type.GetType("System.Single")
        DataCol.ColumnName = "% Price Change4"
        tblOpt3.Columns.Add(dataCol)
        dataCol = New DataColumn
        DataCol.DataType = System.Type.GetType("System.Single")
        DataCol.ColumnName = "% Price Change5"
        tblOpt3.Columns.Add(dataCol)
        dataCol = New DataColumn
        DataCol.DataType = System.Type.GetType("System.Single")
        DataCol.ColumnName = "% Price Change6"
        tblOpt4.Columns.Add(dataCol)

        ' Volume columns hold the change relative to the equilibrium volume, not the absolute
        ' volume; Total Volume adds the equilibrium back.
        dataCol = New DataColumn
        DataCol.DataType = System.Type.GetType("System.Single")
        DataCol.ColumnName = "Volume1"
        tblOpt1.Columns.Add(dataCol)
        DataCol = New DataColumn
        DataCol.DataType = System.Type.GetType("System.Single")
        DataCol.ColumnName = "Volume2"
        tblOpt1.Columns.Add(dataCol)
        dataCol = New DataColumn
        DataCol.DataType = System.Type.GetType("System.Single")
        DataCol.ColumnName = "Volume3"
        tblOpt2.Columns.Add(dataCol)
        dataCol = New DataColumn
        DataCol.DataType = System.Type.GetType("System.Single")
        DataCol.ColumnName = "Volume4"
        tblOpt3.Columns.Add(dataCol)
        dataCol = New DataColumn
        DataCol.DataType = System.Type.GetType("System.Single")
        DataCol.ColumnName = "Volume5"
        tblOpt3.Columns.Add(dataCol)
        dataCol = New DataColumn
        DataCol.DataType = System.Type.GetType("System.Single")
        DataCol.ColumnName = "Volume6"
        tblOpt4.Columns.Add(dataCol)

        ' Every table gets columns named Total Volume and Total Margin because Optimize sorts and
        ' filters each table by those same names.
        dataCol = New DataColumn
        DataCol.DataType = System.Type.GetType("System.Single")
        DataCol.ColumnName = "Total Volume"
        tblOpt1.Columns.Add(dataCol)
        dataCol = New DataColumn
        DataCol.DataType = System.Type.GetType("System.Single")
        DataCol.ColumnName = "Total Volume"
        tblOpt2.Columns.Add(dataCol)
        dataCol = New DataColumn
        DataCol.DataType = System.Type.GetType("System.Single")
        DataCol.ColumnName = "Total Volume"
        tblOpt3.Columns.Add(dataCol)
        dataCol = New DataColumn
        DataCol.DataType = System.Type.GetType("System.Single")
        DataCol.ColumnName = "Total Volume"
        tblOpt4.Columns.Add(dataCol)

        ' Margin columns hold (target + volume change) × (candidate price − cost) for one product.
        dataCol = New DataColumn
        DataCol.DataType = System.Type.GetType("System.Single")
        DataCol.ColumnName = "Margin1"
        tblOpt1.Columns.Add(dataCol)
        dataCol = New DataColumn
        DataCol.DataType = System.Type.GetType("System.Single")
        DataCol.ColumnName = "Margin2"
        tblOpt1.Columns.Add(dataCol)
        dataCol = New DataColumn
        DataCol.DataType = System.Type.GetType("System.Single")
        DataCol.ColumnName = "Margin3"
        tblOpt2.Columns.Add(dataCol)
        dataCol = New DataColumn
        DataCol.DataType = System.Type.GetType("System.Single")
        DataCol.ColumnName = "Margin4"
        tblOpt3.Columns.Add(dataCol)
        dataCol = New DataColumn
        DataCol.DataType = System.Type.GetType("System.Single")
        DataCol.ColumnName = "Margin5"
        tblOpt3.Columns.Add(dataCol)
        dataCol = New DataColumn
        DataCol.DataType = System.Type.GetType("System.Single")
        DataCol.ColumnName = "Margin6"
        tblOpt4.Columns.Add(dataCol)

        dataCol = New DataColumn
        DataCol.DataType = System.Type.GetType("System.Single")
        DataCol.ColumnName = "Total Margin"
        tblOpt1.Columns.Add(dataCol)
        dataCol = New DataColumn
        DataCol.DataType = System.Type.GetType("System.Single")
        DataCol.ColumnName = "Total Margin"
        tblOpt2.Columns.Add(dataCol)
        dataCol = New DataColumn
        DataCol.DataType = System.Type.GetType("System.Single")
        DataCol.ColumnName = "Total Margin"
        tblOpt3.Columns.Add(dataCol)
        dataCol = New DataColumn
        DataCol.DataType = System.Type.GetType("System.Single")
        DataCol.ColumnName = "Total Margin"
        tblOpt4.Columns.Add(dataCol)

        ' Target columns copy today's target into each row so the chosen row carries it back to
        ' the caller.
        dataCol = New DataColumn
        DataCol.DataType = System.Type.GetType("System.Single")
        DataCol.ColumnName = "Target1"
        tblOpt1.Columns.Add(dataCol)
        dataCol = New DataColumn
        DataCol.DataType = System.Type.GetType("System.Single")
        DataCol.ColumnName = "Target2"
        tblOpt1.Columns.Add(dataCol)
        dataCol = New DataColumn
        DataCol.DataType = System.Type.GetType("System.Single")
        DataCol.ColumnName = "Target3"
        tblOpt2.Columns.Add(dataCol)
        dataCol = New DataColumn
        DataCol.DataType = System.Type.GetType("System.Single")
        DataCol.ColumnName = "Target4"
        tblOpt3.Columns.Add(dataCol)
        dataCol = New DataColumn
        DataCol.DataType = System.Type.GetType("System.Single")
        DataCol.ColumnName = "Target5"
        tblOpt3.Columns.Add(dataCol)
        dataCol = New DataColumn
        DataCol.DataType = System.Type.GetType("System.Single")
        DataCol.ColumnName = "Target6"
        tblOpt4.Columns.Add(dataCol)

    End Sub
    ''' <summary>
    ''' Reads the name from the MODEL row whose eds_id equals its own kc_id. Because it takes
    ''' Rows(0), an outlet with no such row throws an exception instead of returning a value.
    ''' </summary>
    Public Function getName(ByVal EDS_ID As Integer) As String
        Return BD.ConsultView("select name from MODEL where eds_id=kc_id and eds_id=" & EDS_ID).Rows(0)(0)
    End Function

    ''' <summary>
    ''' Returns the sorted table for products 1 and 2, with the chosen price, volume change and
    ''' target of every product in the ByRef outputs. The tables for product 3, products 4 and 5,
    ''' and product 6 go to dgvOpt2, dgvOpt3 and dgvOpt4. When the outlet is inactive it returns
    ''' False. Other failures return Nothing with a message in errors, except the elasticity and
    ''' range checks, which show a message box and leave errors unset.
    ''' </summary>
    Public Function Optimize(
                                ByVal EDS_ID As Integer,
                                ByVal TodaysDate As Date,
                                ByRef Price1 As Single,
                                ByRef Volume1 As Integer,
                                ByRef Target1 As Single,
                                ByRef Price2 As Single,
                                ByRef Volume2 As Integer,
                                ByRef Target2 As Single,
                                ByRef Price3 As Single,
                                ByRef Volume3 As Integer,
                                ByRef Target3 As Single,
                                ByRef Price4 As Single,
                                ByRef Volume4 As Integer,
                                ByRef Target4 As Single,
                                ByRef Price5 As Single,
                                ByRef Volume5 As Integer,
                                ByRef Target5 As Single,
                                ByRef Price6 As Single,
                                ByRef Volume6 As Integer,
                                ByRef Target6 As Single,
                                ByRef dgvOpt2 As DataTable,
                                ByRef dgvOpt3 As DataTable,
                                ByRef dgvOpt4 As DataTable,
                                ByRef Equilibrio1 As Single,
                                ByRef Equilibrio2 As Single,
                                ByRef Equilibrio3 As Single,
                                ByRef Equilibrio4 As Single,
                                ByRef Equilibrio5 As Single,
                                ByRef Equilibrio6 As Single,
                                ByRef E_EC1 As Single,
                                ByRef E_EC2 As Single,
                                ByRef E_EC3 As Single,
                                ByRef E_EC4 As Single,
                                ByRef E_EC5 As Single,
                                ByRef E_EC6 As Single,
                                ByVal all As Boolean,
                                ByVal byMargin As Boolean,
                               ByRef errors As String) As Object

        ' Stays Nothing unless product 1 or 2 is active; the final check depends on this.
        Dim optimizados As DataView
        ' The outputs are cleared first, so an inactive product group or an early return leaves
        ' them Nothing.
        dgvOpt2 = Nothing
        dgvOpt3 = Nothing
        dgvOpt4 = Nothing
       
        Dim Table_HTML As String
        Dim sql As String
        Dim RST As New DataTable
        Dim RST2 As New DataTable
        Dim row, row2 As DataRow
        ' The arrays span indexes 0 to 6 and are indexed by product id 1 to 6. A Product_ID read
        ' from the database above 6 throws IndexOutOfRangeException when it is used as an index.
        Dim LASTUPDATE(6) As DateTime
        Dim PRICE(6) As Double
        ' Target and EquilibriumVolume are Integer, so the volumes stored in them are rounded to
        ' whole numbers.
        Dim Target(6) As Integer
        Dim EquilibriumVolume(6) As Integer
        Dim DriverID(6) As Integer
        Dim Range1(6) As Integer
        Dim Range2(6) As Integer
        Dim ChangeMin(6) As Integer
        Dim Rules(6) As Integer
        Dim Benchmark(6) As String
        Dim E_EC(6) As Double
        Dim CostEDS(6) As Double
        Dim BenchmarkDrivers(6) As Double
        Dim Ro As DataRow
        ' element(i) = 1 marks product i for optimization; every later step skips unmarked
        ' products.
        Dim element(6) As Byte
        Dim AuxC, Exitrow As DataRow
        Dim opt1 As New DataTable
        Dim opt2 As New DataTable
        Dim opt3 As New DataTable
        Dim opt4 As New DataTable
        ' The columns must exist before any row is created from these tables.
        BuildTable(opt1, opt2, opt3, opt4)
        Dim dino = New DataTable
        ' These bounds are reused by every candidate loop and are reassigned before each one.
        Dim uBound1, uBound2, changeBound As Double

        '*** Identify Elements to Optimize
        dino = BD.ConsultView("SELECT KC_ID, M.E_EC1, M.E_EC2, M.E_EC3, M.E_EC4,E_EC5,E_EC6, KC_P1,KC_P2,KC_P3,KC_P4,KC_P5,KC_P6 " & _
                    "FROM MODEL M " & _
                    "WHERE Active=1 and M.EDS_ID=" + EDS_ID.ToString() + " and KC_ID = EDS_ID ")
        ' Only the first MODEL row is used; no row means the outlet is not active for
        ' optimization.
        If dino.Rows.Count() = 0 Then
            errors = "Outlet " & CStr(EDS_ID) & " / " & getName(EDS_ID) & " is not active, can't optimaze"
            ' Returns the Boolean False here rather than Nothing, so a caller has to handle both
            ' results.
            Return False

        End If
        Ro = dino.Rows(0)
        ' A product is selected only when its KC_P flag is 1, and only then is its E_EC copied.
        ' Unselected products keep E_EC 0.
        For i As Integer = 1 To 6

            ' VB's And does not short-circuit, so both sides of this condition are evaluated.
            If Not IsDBNull(Ro("KC_P" & i)) And Utilities.NZ(Ro("KC_P" & i), 0) = 1 Then
                E_EC(i) = Utilities.NZ(Ro("E_EC" & i), 0)
                element(i) = 1
            Else
                element(i) = 0
            End If

        Next


        ' Read expresion identifying rules
        RST = BD.ConsultView("Select Product_ID, Benchmark, Range1, Range2, ChangeMin, RULE_PROD from RULES where (Benchmark is not null and Range1 is not null and Range2 is not null) and EDS_ID=" + EDS_ID.ToString())
        ' Only rules with a benchmark and both range bounds count. A later row with the same
        ' Product_ID overwrites an earlier one. A product with no rule keeps Benchmark Nothing,
        ' which is checked before subBenchmark is called.
        If RST.Rows.Count() > 0 Then
           
            For i As Integer = 0 To RST.Rows.Count() - 1
                Ro = RST.Rows(i)
                Benchmark(Ro("Product_ID")) = Ro("Benchmark")
                Range1(Ro("Product_ID")) = Ro("Range1")
                Range2(Ro("Product_ID")) = Ro("Range2")
                ChangeMin(Ro("Product_ID")) = Ro("ChangeMin")
                Rules(Ro("Product_ID")) = Ro("RULE_PROD")
            Next
        Else
            ' Not having a single usable rule for the outlet stops the whole optimization, even
            ' for products that are not active.
            errors = "No price rule have been indicated for current outlet: " + EDS_ID.ToString() + " / " + getName(EDS_ID) + ". Optimization cannot continue."
            Return Nothing

        End If

        ' Read the historical price of the last change in price of the product
        For i As Integer = 1 To 6
            ' The history is read newest first, up to and including today, for each active product
            ' only.
            If element(i) = 1 Then
                sql = "SELECT *  FROM PRICE  Where KC_ID=" + EDS_ID.ToString() + " AND Product_ID=" & i & " and Date <= '" + Utilities.AssembleDate(TodaysDate) + "' Order by Date Desc ;"

                RST = BD.ConsultView(sql)

                If RST.Rows.Count() > 0 Then

                    ' The loop stops at the second-to-last row because each pass compares a row
                    ' with the next older one. With a single row it never runs, so that row's
                    ' price is read and checked after the loop.
                    For j As Integer = 0 To RST.Rows.Count() - 2
                        row = RST.Rows(j)
                        row2 = RST.Rows(j + 1)
                        ' PRICE(i) is set only when the newest row is dated today, comparing the
                        ' date part only. Otherwise it stays 0 and the next check returns the
                        ' error on the first pass.
                        If j = 0 And row("Date") = TodaysDate.Date Then PRICE(i) = Utilities.NZ(row("Price"), 0)


                        If PRICE(i) = 0 Then
                            errors = "Subject Outlet is missing today's price - " + EDS_ID.ToString() + " / " + getName(EDS_ID)
                            Return Nothing
                        End If

                        ' The first row whose price differs from the next older row marks the last
                        ' change. For example, newest-first prices 95, 95, 100 set LASTUPDATE to
                        ' the date of the second row. If no two prices differ, LASTUPDATE keeps
                        ' its default DateTime value.
                        If row("Price") <> row2("Price") Then
                            LASTUPDATE(i) = row("Date")
                            Exit For
                        End If
                    Next
                    If RST.Rows.Count() = 1 AndAlso RST.Rows(0)("Date") = TodaysDate.Date Then PRICE(i) = Utilities.NZ(RST.Rows(0)("Price"), 0)
                End If
                ' This also covers a product with no history at all, since PRICE(i) is then still
                ' 0.
                If PRICE(i) = 0 Then
                    errors = "Subject Outlet is missing today's price - " + EDS_ID.ToString() + " / " + getName(EDS_ID)
                    Return Nothing
                End If
            End If
        Next

        Dim targetfilled As Boolean
        ' Read TODAY'S  TARGET
        dino = BD.ConsultView("SELECT Target_Volume, Product_ID FROM VOLUME where EDS_ID=" & _
                                EDS_ID.ToString() & " AND VOLUME.Date = '" & _
                                Utilities.AssembleDate(TodaysDate) & "'")
        ' Starts True and becomes False as soon as any product has a nonzero target. The error
        ' therefore fires only when every row for today has a zero target or there are no rows.
        targetfilled = True

        For i As Integer = 0 To dino.Rows.Count() - 1
            row = dino.Rows(i)
            ' Products without a VOLUME row for today keep a target of 0.
            Target(row("Product_ID")) = Utilities.NZ(row("Target_Volume"), 0)
            If Utilities.NZ(row("Target_Volume"), 0) <> 0 Then targetfilled = False
        Next
        If targetfilled Then
            errors = "Today's target is not calculated- " + EDS_ID.ToString() + " / " + getName(EDS_ID)
            Return Nothing
        End If

        ' READ TODAY'S COST
        dino = BD.ConsultView("SELECT Product_ID, Total_Cost FROM COST WHERE COST.EDS_ID=" & EDS_ID.ToString() & " AND COST.Date = '" & _
                                Utilities.AssembleDate(TodaysDate) & "' and Total_Cost > 0")
        ' Only positive costs are read. A product with no cost row keeps CostEDS 0, so its margin
        ' is volume × price.
        For i As Integer = 0 To dino.Rows.Count() - 1
            row = dino.Rows(i)
            CostEDS(row("Product_ID")) = row("Total_Cost")
        Next

        ' Identify leading competitor within each price serie...
        Try
            ' For each active product, a rule and a driver price are required. subBenchmark fills
            ' DriverID(i) and BenchmarkDrivers(i) through its String ByRef parameters, and VB
            ' converts the values on the way in and out.
            For i As Integer = 1 To 6
                If element(i) = 1 Then
                    If Benchmark(i) Is Nothing Then
                        errors = "There are no rules for this product: " & CStr(i) & " eds " & getName(EDS_ID)
                        Return Nothing

                    End If


                    If Not subBenchmark(DriverID(i), BenchmarkDrivers(i), Rules(i), Benchmark(i), i, EDS_ID, TodaysDate) Then
                        errors = "The Outlet " & EDS_ID.ToString() & " / " & getName(EDS_ID) & " does not has a driver for this day."
                        Return Nothing
                    End If


                End If
            Next
        Catch ex As Exception
            ' Any exception raised in this loop, including one from getName, ends the run with its
            ' message.
            errors = ex.Message

            Return Nothing
        End Try

        Dim dtPricesEDS, dtPricesEC As New DataTable
        For i As Integer = 1 To 6
            If element(i) = 1 Then
                ' The equilibrium volume of each active product is rebuilt from zero.
                EquilibriumVolume(i) = 0
                ' Competitor effects count only when the product's price changed today or
                ' yesterday. A product with no recorded change has LASTUPDATE at its default, so
                ' the gap is huge and the Else branch uses the target alone.
                If (TodaysDate - LASTUPDATE(i)).Days <= 1 Then
                    ' For these three benchmarks, cod maps product 1 to 4, 2 to 5 and 3 to 6, and
                    ' any other product keeps 0. The query falls back to product cod's price when
                    ' product i has none on either date.
                    If Benchmark(i) = "LWSTG1F" Or Benchmark(i) = "LWSTG2F" Or Benchmark(i) = "LWSTG3F" Then
                        Dim cod As Integer = 0
                        If i = 1 Then cod = 4 Else If i = 2 Then cod = 5 Else If i = 3 Then cod = 6
                        dtPricesEDS = BD.ConsultView("SELECT PRICE.KC_ID, if(  Price is not null, Price, (SELECT Price FROM PRICE as P where P.Product_ID=" & cod & " and P.KC_Id= PRICE.KC_ID and P.Date='" & _
                        Utilities.AssembleDate(LASTUPDATE(i)) & "') ) as Price,KC_P" + i.ToString() + ",  E_EC" + i.ToString() + " ,if(  Price is not null,(SELECT Price FROM PRICE as P where P.Product_ID=PRICE.Product_ID and P.KC_Id= PRICE.KC_ID and P.Date='" & _
                        Utilities.AssembleDate(TodaysDate) & "'), (SELECT Price FROM PRICE as P where P.Product_ID=" & cod & " and P.KC_Id= PRICE.KC_ID and P.Date='" & _
                        Utilities.AssembleDate(TodaysDate) & "') ) as TodaysPrice  FROM PRICE right join MODEL on MODEL.KC_ID=PRICE.KC_ID WHERE Active=1 and MODEL.EDS_ID=" + EDS_ID.ToString() + _
                                    " and MODEL.EDS_ID<>MODEL.KC_ID and Product_ID= " & i & " and Date='" & _
                                    Utilities.AssembleDate(LASTUPDATE(i)) & "' Order By Sort_Order")

                    Else
                        ' For other benchmarks, both the old price and today's price are read from
                        ' the rule's product, Rules(i).
                        Dim cod As Integer = Rules(i)
                        dtPricesEDS = BD.ConsultView("SELECT PRICE.KC_ID,  Price,KC_P" + i.ToString() + ",  E_EC" + i.ToString() + " ,(SELECT Price FROM PRICE as P where P.Product_ID=" & cod & " and P.KC_Id= PRICE.KC_ID and P.Date='" & _
                        Utilities.AssembleDate(TodaysDate) & "') as TodaysPrice  FROM PRICE inner join MODEL on MODEL.KC_ID=PRICE.KC_ID WHERE Active=1 and MODEL.EDS_ID=" + EDS_ID.ToString() + _
                                    " and MODEL.EDS_ID<>MODEL.KC_ID and Product_ID= " & cod & " and Date='" & _
                                   Utilities.AssembleDate(LASTUPDATE(i)) & "' Order By Sort_Order")
                    End If

                    
                    ' Each row is a competitor of the outlet (KC_ID different from EDS_ID), in
                    ' Sort_Order. Only rows whose KC_P flag for this product is 1 contribute.
                    For j As Integer = 0 To dtPricesEDS.Rows.Count() - 1
                        AuxC = dtPricesEDS.Rows(j)

                        If AuxC("KC_P" + i.ToString()) = 1 Then

                            Dim variationPrice As Double = 0
                            If Utilities.NZ(AuxC("Price"), 0) = 0 OrElse Utilities.NZ(AuxC("TodaysPrice"), 0) = 0 Then
                                variationPrice = 0
                            Else
                                ' The relative change divides by today's price, not the old one.
                                ' Example: old 100 and today 95 give -5 / 95 ≈ -0.0526. A null old
                                ' or today's price counts as no change.
                                variationPrice = (AuxC("TodaysPrice") - AuxC("Price")) / AuxC("TodaysPrice")
                            End If
                            ' Each competitor adds variation × E_EC × Target × exp(|E_EC ×
                            ' variation| / 2.5). For example, variation -0.0526, E_EC 2 and target
                            ' 1000 give -105.2 × 1.043 ≈ -109.7. The Integer array stores this as
                            ' -110.
                            If Not IsDBNull(AuxC("E_EC" + i.ToString())) AndAlso AuxC("E_EC" + i.ToString()) > 0 Then
                                EquilibriumVolume(i) += variationPrice * AuxC("E_EC" + i.ToString()) * Target(i) * Math.Exp(Math.Abs(AuxC("E_EC" + i.ToString()) * variationPrice / 2.5))
                            Else
                                ' A contributing competitor with a missing or non-positive
                                ' elasticity aborts the run through a message box, without setting
                                ' errors.
                                MsgBox("Cross-elasticities have not been set for product " & i.ToString() & ".")
                                Return Nothing
                            End If

                        End If

                    Next
                    ' The equilibrium is the target plus the summed competitor effects: 1000 and
                    ' -110 give 890.
                    EquilibriumVolume(i) += Target(i)

                Else
                    ' Without a recent price change, the equilibrium volume equals today's target.
                    EquilibriumVolume(i) = Target(i)
                End If
            End If
        Next

        ' When both products 1 and 2 are active, every pair of candidate prices is tried. With
        ' Range1 -3, Range2 3, a driver price of 100 and ChangeMin 1, each product runs 97 to 103,
        ' which gives 7 × 7 = 49 rows. ChangeMin must be above zero for the loops to advance.
        If element(1) = 1 And element(2) = 1 Then
            ' Here the bounds are rounded with CInt and the loop variables are Integer, unlike the
            ' single-product branches below.
            uBound1 = CInt(Range1(1) + BenchmarkDrivers(1))
            uBound2 = CInt(Range2(1) + BenchmarkDrivers(1))
            changeBound = ChangeMin(1)

            ' VB evaluates a For loop's bounds and step once, at loop entry. Reassigning uBound1,
            ' uBound2 and changeBound for product 2 inside this loop therefore does not change the
            ' product 1 loop.
            For bia1 As Integer = uBound1 To uBound2 Step changeBound
                uBound1 = CInt(Range1(2) + BenchmarkDrivers(2))
                uBound2 = CInt(Range2(2) + BenchmarkDrivers(2))
                changeBound = ChangeMin(2)
                For bia2 As Integer = uBound1 To uBound2 Step changeBound

                    Exitrow = opt1.NewRow()
                    Exitrow("Price1") = bia1
                    Exitrow("Price2") = bia2
                    ' The change is relative to today's price. A candidate of 97 against 100 gives
                    ' -0.03. PRICE is nonzero here because earlier checks returned on a zero
                    ' price.
                    Exitrow("% Price Change1") = (bia1 - PRICE(1)) / PRICE(1)
                    Exitrow("% Price Change2") = (bia2 - PRICE(2)) / PRICE(2)

                    ' Volume change = change × E_EC × equilibrium × exp(|E_EC × change| / 2.5).
                    ' For example, -0.03, E_EC 2 and equilibrium 890 give -53.4 × 1.024 ≈ -54.7.
                    Exitrow("Volume1") = Exitrow("% Price Change1") * E_EC(1) * EquilibriumVolume(1) * Math.Exp(Math.Abs((E_EC(1) * Exitrow("% Price Change1"))) / 2.5)
                    Exitrow("Volume2") = Exitrow("% Price Change2") * E_EC(2) * EquilibriumVolume(2) * Math.Exp(Math.Abs((E_EC(2) * Exitrow("% Price Change2"))) / 2.5)
                    ' Adds the equilibrium volumes back, so the total is an absolute volume; one
                    ' product alone would give 890 − 54.7 = 835.3.
                    Exitrow("Total Volume") = Exitrow("Volume1") + Exitrow("Volume2") + EquilibriumVolume(1) + EquilibriumVolume(2)
                    ' Margin is based on the target, not the equilibrium. For example, (1000 −
                    ' 54.7) × (97 − 90) ≈ 6617 with a cost of 90.
                    Exitrow("Margin1") = (Target(1) + Exitrow("Volume1")) * (Exitrow("Price1") - CostEDS(1))
                    Exitrow("Margin2") = (Target(2) + Exitrow("Volume2")) * (Exitrow("Price2") - CostEDS(2))
                    Exitrow("Total Margin") = Exitrow("Margin1") + Exitrow("Margin2")
                    Exitrow("Target1") = Target(1)
                    Exitrow("Target2") = Target(2)
                    opt1.Rows.Add(Exitrow)

                Next

            Next

        ElseIf element(1) = 1 Then
            ' Single-product branches keep the unrounded Double bounds. A driver price of 99.5
            ' with Range1 -2 starts at 97.5, and the Int32 Price column stores that value as a
            ' whole number. The product 2 cells stay null.
            uBound1 = CDbl(Range1(1) + BenchmarkDrivers(1))
            uBound2 = CDbl(Range2(1) + BenchmarkDrivers(1))
            changeBound = ChangeMin(1)
            For bia1 As Double = uBound1 To uBound2 Step changeBound
                Exitrow = opt1.NewRow()
                Exitrow("Price1") = bia1
                Exitrow("% Price Change1") = (bia1 - PRICE(1)) / PRICE(1)

                Exitrow("Volume1") = Exitrow("% Price Change1") * E_EC(1) * EquilibriumVolume(1) * Math.Exp(Math.Abs((E_EC(1) * Exitrow("% Price Change1"))) / 2.5)
                Exitrow("Margin1") = (Target(1) + Exitrow("Volume1")) * (Exitrow("Price1") - CostEDS(1))
                Exitrow("Total Volume") = Exitrow("Volume1") + EquilibriumVolume(1)
                Exitrow("Total Margin") = Exitrow("Margin1")
                Exitrow("Target1") = Target(1)
                opt1.Rows.Add(Exitrow)
            Next

        ElseIf element(2) = 1 Then
            ' Only product 2 is active, so every product 1 cell in these rows stays null.
            uBound1 = CDbl(Range1(2) + BenchmarkDrivers(2))
            uBound2 = CDbl(Range2(2) + BenchmarkDrivers(2))
            changeBound = ChangeMin(2)
            For bia2 As Double = uBound1 To uBound2 Step changeBound
                Exitrow = opt1.NewRow()

                Exitrow("Price2") = bia2

                Exitrow("% Price Change2") = (bia2 - PRICE(2)) / PRICE(2)

                Exitrow("Volume2") = Exitrow("% Price Change2") * E_EC(2) * EquilibriumVolume(2) * Math.Exp(Math.Abs((E_EC(2) * Exitrow("% Price Change2"))) / 2.5)
                Exitrow("Margin2") = (Target(2) + Exitrow("Volume2")) * (Exitrow("Price2") - CostEDS(2))
                Exitrow("Target2") = Target(2)
                Exitrow("Total Volume") = Exitrow("Volume2") + EquilibriumVolume(2)
                Exitrow("Total Margin") = Exitrow("Margin2")

                opt1.Rows.Add(Exitrow)
            Next
        End If
        ' Product 3 is optimized on its own in opt2, independently of the other products.
        If element(3) = 1 Then
            uBound1 = CDbl(Range1(3) + BenchmarkDrivers(3))
            uBound2 = CDbl(Range2(3) + BenchmarkDrivers(3))
            changeBound = ChangeMin(3)
            For bia3 As Double = uBound1 To uBound2 Step changeBound
                Exitrow = opt2.NewRow()
                Exitrow("Price3") = bia3

                Exitrow("% Price Change3") = (bia3 - PRICE(3)) / PRICE(3)
                Exitrow("Volume3") = Exitrow("% Price Change3") * E_EC(3) * EquilibriumVolume(3) * Math.Exp(Math.Abs((E_EC(3) * Exitrow("% Price Change3"))) / 2.5)
                Exitrow("Margin3") = (Target(3) + Exitrow("Volume3")) * (Exitrow("Price3") - CostEDS(3))
                Exitrow("Target3") = Target(3)
                Exitrow("Total Volume") = Exitrow("Volume3") + EquilibriumVolume(3)
                Exitrow("Total Margin") = Exitrow("Margin3")
                opt2.Rows.Add(Exitrow)
            Next
        End If


        ' Products 4 and 5 form a grid the same way products 1 and 2 do, and the same loop-bound
        ' rule applies.
        If element(4) = 1 And element(5) = 1 Then
            uBound1 = CInt(Range1(4) + BenchmarkDrivers(4))
            uBound2 = CInt(Range2(4) + BenchmarkDrivers(4))
            changeBound = ChangeMin(4)
            For bia4 As Integer = uBound1 To uBound2 Step changeBound
                uBound1 = CInt(Range1(5) + BenchmarkDrivers(5))
                uBound2 = CInt(Range2(5) + BenchmarkDrivers(5))
                changeBound = ChangeMin(5)
                For bia5 As Integer = uBound1 To uBound2 Step changeBound
                    Exitrow = opt3.NewRow()
                    Exitrow("Price4") = bia4
                    Exitrow("Price5") = bia5

                    Exitrow("% Price Change4") = (bia4 - PRICE(4)) / PRICE(4)
                    Exitrow("% Price Change5") = (bia5 - PRICE(5)) / PRICE(5)

                    ' The divisor here is 5.5 instead of 2.5. For E_EC × change = 0.11, the factor
                    ' is exp(0.02) ≈ 1.020 instead of exp(0.044) ≈ 1.045.
                    Exitrow("Volume4") = Exitrow("% Price Change4") * E_EC(4) * EquilibriumVolume(4) * Math.Exp(Math.Abs((E_EC(4) * Exitrow("% Price Change4"))) / 5.5)
                    Exitrow("Volume5") = Exitrow("% Price Change5") * E_EC(5) * EquilibriumVolume(5) * Math.Exp(Math.Abs((E_EC(5) * Exitrow("% Price Change5"))) / 5.5)
                    Exitrow("Total Volume") = Exitrow("Volume4") + Exitrow("Volume5") + EquilibriumVolume(4) + EquilibriumVolume(5)
                    Exitrow("Margin4") = (Target(4) + Exitrow("Volume4")) * (Exitrow("Price4") - CostEDS(4))
                    Exitrow("Margin5") = (Target(5) + Exitrow("Volume5")) * (Exitrow("Price5") - CostEDS(5))
                    Exitrow("Total Margin") = Exitrow("Margin4") + Exitrow("Margin5")
                    Exitrow("Target4") = Target(4)
                    Exitrow("Target5") = Target(5)
                    opt3.Rows.Add(Exitrow)
                Next

            Next


        ElseIf element(4) = 1 Then
            ' Only product 4 is active; the product 5 cells stay null.
            uBound1 = CDbl(Range1(4) + BenchmarkDrivers(4))
            uBound2 = CDbl(Range2(4) + BenchmarkDrivers(4))
            changeBound = ChangeMin(4)
            For bia4 As Double = uBound1 To uBound2 Step changeBound
                Exitrow = opt3.NewRow()
                Exitrow("Price4") = bia4


                Exitrow("% Price Change4") = (bia4 - PRICE(4)) / PRICE(4)


                Exitrow("Volume4") = Exitrow("% Price Change4") * E_EC(4) * EquilibriumVolume(4) * Math.Exp(Math.Abs((E_EC(4) * Exitrow("% Price Change4"))) / 5.5)

                Exitrow("Margin4") = (Target(4) + Exitrow("Volume4")) * (Exitrow("Price4") - CostEDS(4))
                Exitrow("Total Volume") = Exitrow("Volume4") + EquilibriumVolume(4)
                Exitrow("Total Margin") = Exitrow("Margin4")
                Exitrow("Target4") = Target(4)


                opt3.Rows.Add(Exitrow)
            Next
        ElseIf element(5) = 1 Then
            ' Only product 5 is active; the product 4 cells stay null.
            uBound1 = CDbl(Range1(5) + BenchmarkDrivers(5))
            uBound2 = CDbl(Range2(5) + BenchmarkDrivers(5))
            changeBound = ChangeMin(5)
            For bia5 As Double = uBound1 To uBound2 Step changeBound
                Exitrow = opt3.NewRow()
                Exitrow("Price5") = bia5
                Exitrow("% Price Change5") = (bia5 - PRICE(5)) / PRICE(5)
                Exitrow("Volume5") = Exitrow("% Price Change5") * E_EC(5) * EquilibriumVolume(5) * Math.Exp(Math.Abs((E_EC(5) * Exitrow("% Price Change5"))) / 5.5)
                Exitrow("Margin5") = (Target(5) + Exitrow("Volume5")) * (Exitrow("Price5") - CostEDS(5))
                Exitrow("Target5") = Target(5)
                Exitrow("Total Volume") = Exitrow("Volume5") + EquilibriumVolume(5)
                Exitrow("Total Margin") = Exitrow("Margin5")
                opt3.Rows.Add(Exitrow)
            Next
        End If

        ' Product 6 is optimized alone in opt4 and uses the 2.5 divisor.
        If element(6) = 1 Then
            uBound1 = CDbl(Range1(6) + BenchmarkDrivers(6))
            uBound2 = CDbl(Range2(6) + BenchmarkDrivers(6))
            changeBound = ChangeMin(6)
            For bia6 As Double = uBound1 To uBound2 Step changeBound
                Exitrow = opt4.NewRow()
                Exitrow("Price6") = bia6

                Exitrow("% Price Change6") = (bia6 - PRICE(6)) / PRICE(6)
                Exitrow("Volume6") = Exitrow("% Price Change6") * E_EC(6) * EquilibriumVolume(6) * Math.Exp(Math.Abs((E_EC(6) * Exitrow("% Price Change6"))) / 2.5)
                Exitrow("Margin6") = (Target(6) + Exitrow("Volume6")) * (Exitrow("Price6") - CostEDS(6))
                Exitrow("Target6") = Target(6)
                Exitrow("Total Volume") = Exitrow("Volume6") + EquilibriumVolume(6)
                Exitrow("Total Margin") = Exitrow("Margin6")
                opt4.Rows.Add(Exitrow)
            Next
        End If
        ' Format template for the sort expressions below; for example, it yields "[Total Margin]
        ' Desc".
        Table_HTML = "{0} {1}"

        ' Outputs of inactive products stay 0, because only the active groups overwrite them
        ' below.
        Price1 = 0
        Volume1 = 0
        Target1 = 0
        Price2 = 0
        Volume2 = 0
        Target2 = 0
        Price3 = 0
        Volume3 = 0
        Target3 = 0
        Price4 = 0
        Volume4 = 0
        Target4 = 0
        Price5 = 0
        Volume5 = 0
        Target5 = 0
        Price6 = 0
        Volume6 = 0
        Target6 = 0
        Equilibrio1 = 0
        Equilibrio2 = 0
        Equilibrio3 = 0
        Equilibrio4 = 0
        Equilibrio5 = 0
        Equilibrio6 = 0
        ' Inactive products report 0 because their array entries were never set.
        Equilibrio1 = EquilibriumVolume(1)
        Equilibrio2 = EquilibriumVolume(2)
        Equilibrio3 = EquilibriumVolume(3)
        Equilibrio4 = EquilibriumVolume(4)
        Equilibrio5 = EquilibriumVolume(5)
        Equilibrio6 = EquilibriumVolume(6)


        ' The Double elasticities are narrowed to Single for the caller.
        E_EC1 = (E_EC(1))
        E_EC2 = (E_EC(2))
        E_EC3 = (E_EC(3))
        E_EC4 = (E_EC(4))
        E_EC5 = (E_EC(5))
        E_EC6 = (E_EC(6))

        ' Read Volume Goal
        Dim VolumeGoalYears(6) As Single
        ' Today's lower volume goal per product; a product without a row keeps 0.
        dino = BD.ConsultView("SELECT VolumeGoalLower, Product_ID FROM VOLUME_OBJ where EDS_ID=" & _
                                EDS_ID.ToString() & " AND Date = '" & _
                                 Utilities.AssembleDate(TodaysDate) & "'")
        For i As Integer = 0 To dino.Rows.Count() - 1
            row = dino.Rows(i)
            VolumeGoalYears(row("Product_ID")) = Utilities.NZ(row("VolumeGoalLower"), 0)
        Next

        ' The sort key is chosen by byMargin and is descending in both cases, so the first row is
        ' the best one.
        If element(1) = 1 Or element(2) = 1 Then

            If byMargin Then
                opt1.DefaultView.Sort = String.Format(Table_HTML, "[Total Margin]", "Desc")
            Else
                opt1.DefaultView.Sort = String.Format(Table_HTML, "[Total Volume]", "Desc")
            End If
            ' opt1.DefaultView.Table.DefaultView is the same view object as opt1.DefaultView, so
            ' the sort just set applies to it.
            optimizados = opt1.DefaultView.Table.DefaultView
           
            ' The threshold is the smaller of the combined target and the combined goal. Targets
            ' 1000 + 800 with goals 1700 give 1700. Goals of 0 with positive targets give 0, which
            ' lets through every row with non-negative total volume.
            If Target(1) + Target(2) > VolumeGoalYears(1) + VolumeGoalYears(2) Then
                ' Str puts a leading space before non-negative numbers and always writes a period
                ' as the decimal point, which suits the RowFilter syntax.
                optimizados.RowFilter = "[Total Volume] >= " & Str(VolumeGoalYears(1) + VolumeGoalYears(2)).ToString()
            Else
                optimizados.RowFilter = "[Total Volume] >= " & Str(Target(1) + Target(2)).ToString()
            End If
          
            ' The first row of the sorted, filtered view is taken as the chosen price pair.
            If optimizados.Count > 0 Then
                Price1 = Utilities.NZ(optimizados(0).Row("Price1"), 0)
                Volume1 = Utilities.NZ(optimizados(0).Row("Volume1"), 0)
                Target1 = Utilities.NZ(optimizados(0).Row("Target1"), 0)

                ' NZ is needed because the cells of product 1 or 2 are null when only the other
                ' one is active.
                Price2 = Utilities.NZ(optimizados(0).Row("Price2"), 0)
                Volume2 = Utilities.NZ(optimizados(0).Row("Volume2"), 0)
                Target2 = Utilities.NZ(optimizados(0).Row("Target2"), 0)

            Else
                ' When no candidate meets the threshold, the lowest candidate price (Range1 plus
                ' the driver price) is used with zero volume change.
                Price1 = Range1(1) + Val(BenchmarkDrivers(1))
                Volume1 = 0
                Target1 = Target(1)
                Price2 = Range1(2) + Val(BenchmarkDrivers(2))
                Volume2 = 0
                Target2 = Target(2)


            End If
        End If


        If element(3) = 1 Then
            '***************************** Presentacion *****************************
            If byMargin Then
                opt2.DefaultView.Sort = String.Format(Table_HTML, "[Total Margin]", "Desc")
            Else
                opt2.DefaultView.Sort = String.Format(Table_HTML, "[Total Volume]", "Desc")
            End If
            Dim optimizados2 As DataView = opt2.DefaultView.Table.DefaultView
            If Target(3) > VolumeGoalYears(3) Then
                optimizados2.RowFilter = "[Total Volume] >= " & Str(VolumeGoalYears(3)).ToString()
            Else
                optimizados2.RowFilter = "[Total Volume] >= " & Str(Target(3)).ToString()
            End If
            If optimizados2.Count > 0 Then
                ' Product 3's cells are always filled in opt2, so they are read without a null
                ' guard.
                Price3 = optimizados2(0).Row("Price3")
                Volume3 = optimizados2(0).Row("Volume3")
                Target3 = optimizados2(0).Row("Target3")
            Else
                ' Same fallback as for products 1 and 2: the lowest range price with zero volume
                ' change.
                Price3 = Range1(3) + Val(BenchmarkDrivers(3))
                Volume3 = 0
                Target3 = Target(3)

            End If
           
            ' The chosen values are already read. Widening the filter to every row with a non-null
            ' Total Volume now affects only the table handed back.
            If all Then optimizados2.RowFilter = "[Total Volume] = [Total Volume]  "
            ' ToTable copies the view's rows in their current sort order.
            dgvOpt2 = optimizados2.ToTable()

        End If

        If element(4) = 1 Or element(5) = 1 Then
            '***************************** Presentacion *****************************
            If byMargin Then
                opt3.DefaultView.Sort = String.Format(Table_HTML, "[Total Margin]", "Desc")
            Else
                opt3.DefaultView.Sort = String.Format(Table_HTML, "[Total Volume]", "Desc")

            End If
            Dim optimizados3 As DataView = opt3.DefaultView.Table.DefaultView
            If Target(4) + Target(5) > VolumeGoalYears(4) + VolumeGoalYears(5) Then
                optimizados3.RowFilter = "[Total Volume] >= " & Str(VolumeGoalYears(4) + VolumeGoalYears(5)).ToString()
            Else
                optimizados3.RowFilter = "[Total Volume] >= " & Str(Target(4) + Target(5)).ToString()
            End If
            
            If optimizados3.Count > 0 Then
                ' The cells of products 4 and 5 are null when only the other one is active.
                Price4 = Utilities.NZ(optimizados3(0).Row("Price4"), 0)
                Volume4 = Utilities.NZ(optimizados3(0).Row("Volume4"), 0)
                Target4 = Utilities.NZ(optimizados3(0).Row("Target4"), 0)
                Price5 = Utilities.NZ(optimizados3(0).Row("Price5"), 0)
                Volume5 = Utilities.NZ(optimizados3(0).Row("Volume5"), 0)
                Target5 = Utilities.NZ(optimizados3(0).Row("Target5"), 0)
            Else
                ' Fallback for products 4 and 5 when no candidate meets the threshold.
                Price4 = Range1(4) + Val(BenchmarkDrivers(4))
                Volume4 = 0
                Target4 = Target(4)
                Price5 = Range1(5) + Val(BenchmarkDrivers(5))
                Volume5 = 0
                Target5 = Target(5)

            End If
           
            If all Then optimizados3.RowFilter = "[Total Volume] = [Total Volume]  "
            dgvOpt3 = optimizados3.ToTable()
        End If
        If element(6) = 1 Then
            '***************************** Presentacion *****************************
            If byMargin Then
                opt4.DefaultView.Sort = String.Format(Table_HTML, "[Total Margin]", "Desc")
            Else
                opt4.DefaultView.Sort = String.Format(Table_HTML, "[Total Volume]", "Desc")
            End If

            Dim optimizados4 As DataView = opt4.DefaultView.Table.DefaultView
            If Target(6) > VolumeGoalYears(6) Then
                optimizados4.RowFilter = "[Total Volume] >= " & Str(VolumeGoalYears(6)).ToString()
            Else
                optimizados4.RowFilter = "[Total Volume]  >= " & Str(Target(6)).ToString()
            End If
            
            If optimizados4.Count > 0 Then
                ' Product 6's cells are always filled in opt4.
                Price6 = optimizados4(0).Row("Price6")
                Volume6 = optimizados4(0).Row("Volume6")
                Target6 = optimizados4(0).Row("Target6")
            Else
                Price6 = Range1(6) + Val(BenchmarkDrivers(6))
                Volume6 = 0
                Target6 = Target(6)

            End If
           
            ' Widens the filter for the returned product 6 table only after the chosen row has
            ' been read.
            If all Then optimizados4.RowFilter = "[Total Volume] = [Total Volume]  "
            dgvOpt4 = optimizados4.ToTable()
        End If

        ' Widens the filter for products 1 and 2 in the same way, after Price1 and Price2 have
        ' been picked.
        If all AndAlso optimizados IsNot Nothing Then optimizados.RowFilter = "[Total Volume] = [Total Volume]  "

        ' When neither product 1 nor 2 is active, this returns Nothing even though dgvOpt2 to
        ' dgvOpt4 and the other outputs may already be filled.
        If optimizados Is Nothing Then
            MsgBox("Optimization ranges have not been set...Optimization aborted!!!!")
            Return Nothing
        End If


        ' The returned table holds the product 1 and 2 rows in the chosen sort order.
        Return optimizados.ToTable()

    End Function
    ''' <summary>
    ''' Busca el precio del lider competitivo
    ''' </summary>
    ''' <param name="Driver">pote de retorno de benchmarkDriverCompetitor</param>
    ''' <param name="DRIVERS_PRICE">pote de retorno del precio de este</param>
    ''' <param name="RuleProd">Producto del precio que se debe buscar</param>
    ''' <param name="Benchmark">Identificador de la formula</param>
    ''' <param name="ProductID">Producto por optimizar</param>
    ''' <param name="EDS_ID">Out Let por optimizar</param>
    ''' <param name="TodaysDate">Fecha a optimmizar</param>
    ''' <returns>True si se encontro driver o false si no se </returns>
    Function subBenchmark(ByRef Driver As String, ByRef DRIVERS_PRICE As String, ByRef RuleProd As Integer, ByVal Benchmark As String, ByVal ProductID As Integer, ByVal EDS_ID As Integer, ByVal TodaysDate As Date) As Boolean
        ' Builds one SQL statement for the benchmark code, reads the first cell of the result and
        ' reports through the return value whether a usable value was found.
        Try
            Dim sql As String
            Dim RST As DataTable
            Dim isPrice As Boolean = False
            ' Average, LOWEST and HIGHEST aggregate the competitors' prices for ProductID. Grade1
            ' reads the outlet's own price for RuleProd. LWSTG1F to LWSTG3F take the lowest
            ' competitor price for products 4, 5 and 6. COST reads the outlet's cost. Any other
            ' value is taken as a KC_ID.
            Select Case Benchmark.ToString()
                Case "Average"
                    sql = "Select AVG(PRICE) from PRICE inner join MODEL on (MODEL.KC_ID=PRICE.KC_ID) where Active=1 and  MODEL.EDS_ID= " + EDS_ID.ToString() + " and MODEL.KC_ID<>MODEL.EDS_ID AND Product_ID=" & ProductID & " And date='" & Utilities.AssembleDate(TodaysDate) & "'"
                Case "Grade1"

                    sql = "Select PRICE from PRICE inner join MODEL on (MODEL.KC_ID=PRICE.KC_ID) where Active=1 and MODEL.EDS_ID= " + EDS_ID.ToString() + " and MODEL.KC_ID=MODEL.EDS_ID AND Product_ID= " & RuleProd & "  And date='" & Utilities.AssembleDate(TodaysDate) & "'"
                Case "LOWEST"
                    sql = "Select Min(PRICE) from PRICE inner join MODEL on (MODEL.KC_ID=PRICE.KC_ID) where Active=1 and EDS_ID= " + EDS_ID.ToString() + " and MODEL.KC_ID<>MODEL.EDS_ID AND Product_ID= " & ProductID & "  And date='" & Utilities.AssembleDate(TodaysDate) & "'"
                Case "LWSTG1F"
                    sql = "Select Min(PRICE) from PRICE inner join MODEL on (MODEL.KC_ID=PRICE.KC_ID) where Active=1 and EDS_ID= " + EDS_ID.ToString() + " and MODEL.KC_ID<>MODEL.EDS_ID AND Product_ID= 4  And date='" & Utilities.AssembleDate(TodaysDate) & "'"
                Case "LWSTG2F"
                    sql = "Select Min(PRICE) from PRICE inner join MODEL on (MODEL.KC_ID=PRICE.KC_ID) where Active=1 and EDS_ID= " + EDS_ID.ToString() + " and MODEL.KC_ID<>MODEL.EDS_ID AND Product_ID= 5  And date='" & Utilities.AssembleDate(TodaysDate) & "'"
                Case "LWSTG3F"
                    sql = "Select Min(PRICE) from PRICE inner join MODEL on (MODEL.KC_ID=PRICE.KC_ID) where Active=1 and EDS_ID= " + EDS_ID.ToString() + " and MODEL.KC_ID<>MODEL.EDS_ID AND Product_ID= 6  And date='" & Utilities.AssembleDate(TodaysDate) & "'"
                Case "HIGHEST"
                    sql = "Select MAX(PRICE) from PRICE inner join MODEL on (MODEL.KC_ID=PRICE.KC_ID) where Active=1 and  EDS_ID= " + EDS_ID.ToString() + " and MODEL.KC_ID<>MODEL.EDS_ID AND Product_ID= " & ProductID & "  And date='" & Utilities.AssembleDate(TodaysDate) & "'"
                    isPrice = True
                Case "COST"
                    sql = "Select Total_Cost from COST inner join MODEL on MODEL.EDS_ID=COST.EDS_ID where Active=1 and COST.EDS_ID= " + EDS_ID.ToString() + " AND Product_ID= " & ProductID & "  And date='" & Utilities.AssembleDate(TodaysDate) & "'"
                    isPrice = True
                Case Else
                    ' Driver is set only in this branch; every other case leaves the caller's
                    ' value unchanged. Val of a non-numeric code gives 0.
                    Driver = Val(Benchmark.ToString)
                    sql = "Select PRICE from PRICE where KC_ID=" & Driver & " and Product_ID= " & RuleProd & "  And date='" & Utilities.AssembleDate(TodaysDate) & "' ;"
                    isPrice = False
            End Select

            RST = BD.ConsultView(sql)

            ' An aggregate over no rows returns one null row, which the inner check catches. A
            ' plain select with no match returns no rows.
            If RST.Rows.Count = 0 Then
                Return False
            Else
                If IsDBNull(RST.Rows(0)(0)) Then
                    Return False
                End If
            End If
            If isPrice Then
                ' Every benchmark's value is the driver price.
                DRIVERS_PRICE = RST.Rows(0)(0)
            Else
                DRIVERS_PRICE = RST.Rows(0)(0)
            End If

            ' DRIVERS_PRICE now holds the value, and the caller adds the rule ranges to it.
            Return True
        Catch ex As Exception
            ' Any exception, including a failed conversion of the result, reads to the caller as
            ' having no driver.
            Return False
        End Try


    End Function

End Module
End Namespace
