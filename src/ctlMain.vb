Namespace GalneNia
Public Class ctlMain

    'Entidades
    Dim clsVolObj As New clsVOLUME_OBJ
    ''' <summary>
    ''' Every entity instance is created once per ctlMain and reused by every call. Methods pass
    ''' parameters by assigning properties such as _EDS_ID, _Date_ and _Product_ID on these
    ''' instances before calling their query or write methods. Values left from an earlier call stay
    ''' in place until something overwrites them.
    ''' </summary>
    Dim clsRul As New clsRULES
    Dim clsPro As New clsPRODUCT
    Dim clsBud As New clsBUDGET
    Dim clsCos As New clsCOST
    Dim clsMod As New clsMODEL
    Dim clsVOL As New clsVOLUME
    Dim clsPRI As New clsPRICE

    'Llama a Model y actualiza el EDS_ID
    Public Function GetEDS_ID() As Integer
        ' Reads the station ID from clsVOL only. It agrees with the other entities only after
        ' SetEDS_ID, which writes the same value to six of them. clsPro and clsBud never receive
        ' it.
        Return clsVOL._EDS_ID
    End Function
    ''' <summary>
    ''' Call this before any station-scoped query or write. GetDataReportDaily passes GetEDS_ID to
    ''' clsPro, and ReturnMyInfo builds its MODEL query from it. Without this call those methods see
    ''' whatever ID was set last, or the entity's default.
    ''' </summary>
    Public Sub SetEDS_ID(ByVal ID As Integer)
        clsPRI._EDS_ID = ID
        clsVOL._EDS_ID = ID
        clsCos._EDS_ID = ID
        clsMod._EDS_ID = ID
        clsRul._EDS_ID = ID
        clsVolObj._EDS_ID = ID


    End Sub


    ''' <summary>
    ''' Forwards to clsMod.returnEECbyEDS even though this method's own name says KC.
    ''' </summary>
    Public Function returnModelKCbyEDS1() As DataSet
        Return clsMod.returnEECbyEDS
    End Function
    Public Function returnRulesbyEDS1() As DataTable
        Return clsRul.returnRulesbyEDS
    End Function


    ''' <summary>
    ''' Returns the first-column value of each row from the "not entered" query whose first two
    ''' columns match no row of the "entered" query, using a nested linear scan. For example, a
    ''' candidate (5, 2) matched by an entered row (5, 2) is dropped, but a candidate (5, 3) is
    ''' kept. Duplicate candidate rows give duplicate output rows.
    ''' </summary>
    Public Function AlarmDateEnterOnlyStations(ByVal TodayDate As Date) As DataTable

        Dim flag As Boolean
        Dim tbPricesNotEnter As DataTable
        Dim tbEnterPriceDate As DataTable
        Dim tbRes As New DataTable
        Dim newRow As DataRow
        Dim idx As Integer
        Dim idx2 As Integer
        '-- Add Columns
        Dim column As DataColumn

        ' Both clsPRI queries below read this date from clsPRI state, so it must be assigned
        ' before they run.
        clsPRI._Date_ = TodayDate

        tbPricesNotEnter = clsPRI.ToReturnAllStationsNotDateOnlyEDS
        tbEnterPriceDate = clsPRI.ToReturnStationsenterDatainDateOnlyEDS

        column = New DataColumn()
        column.DataType = System.Type.GetType("System.String")
        column.ColumnName = "EDS_ID"
        tbRes.Columns.Add(column)

        For idx = 0 To tbPricesNotEnter.Rows.Count - 1

            flag = False
            For idx2 = 0 To tbEnterPriceDate.Rows.Count - 1
                ' Uses And, not AndAlso, so both comparisons always run. They compare Object
                ' values through late binding, so each pair is compared after VB's runtime type
                ' conversion.
                If tbPricesNotEnter.Rows(idx)(0) = tbEnterPriceDate.Rows(idx2)(0) And tbPricesNotEnter.Rows(idx)(1) = tbEnterPriceDate.Rows(idx2)(1) Then
                    flag = True
                    Exit For
                End If
            Next

            If flag = False Then
                newRow = tbRes.NewRow
                newRow(0) = tbPricesNotEnter.Rows(idx)(0)
                tbRes.Rows.Add(newRow)
            End If
        Next

        Return tbRes
    End Function

    'Retorna las estaciones que no ingresaron precio a la fecha TodayDate
    Public Function AlarmDateEnter(ByVal TodayDate As Date) As DataTable

        ' Does the same anti-join as AlarmDateEnterOnlyStations but matches on column 0 alone. For
        ' each unmatched row it copies columns 0 to 4 into EDS_ID, Marca, Estacion, Usuario and
        ' Usuario Email, so the not-entered query must return at least five columns in that order.
        Dim flag As Boolean
        Dim tbPricesNotEnter As DataTable
        Dim tbEnterPriceDate As DataTable
        Dim tbRes As New DataTable
        Dim newRow As DataRow
        Dim idx As Integer
        Dim idx2 As Integer
        '-- Add Columns
        Dim column As DataColumn

        ' The two query methods below take the day from this property rather than from an
        ' argument.
        clsPRI._Date_ = TodayDate

        tbPricesNotEnter = clsPRI.ToReturnAllStationsNotDate
        tbEnterPriceDate = clsPRI.ToReturnStationsenterDatainDate

        column = New DataColumn()
        column.DataType = System.Type.GetType("System.String")
        column.ColumnName = "EDS_ID"
        tbRes.Columns.Add(column)

        column = New DataColumn()
        column.DataType = System.Type.GetType("System.String")
        column.ColumnName = "Marca"
        tbRes.Columns.Add(column)

        column = New DataColumn()
        column.DataType = System.Type.GetType("System.String")
        column.ColumnName = "Estacion"
        tbRes.Columns.Add(column)

        column = New DataColumn()
        column.DataType = System.Type.GetType("System.String")
        column.ColumnName = "Usuario"
        tbRes.Columns.Add(column)

        column = New DataColumn()
        column.DataType = System.Type.GetType("System.String")
        column.ColumnName = "Usuario Email"
        tbRes.Columns.Add(column)

        For idx = 0 To tbPricesNotEnter.Rows.Count - 1

            flag = False

            For idx2 = 0 To tbEnterPriceDate.Rows.Count - 1
                If tbPricesNotEnter.Rows(idx)(0) = tbEnterPriceDate.Rows(idx2)(0) Then
                    flag = True
                    Exit For
                End If
            Next
            If flag = False Then
                newRow = tbRes.NewRow
                newRow(0) = tbPricesNotEnter.Rows(idx)(0)
                newRow(1) = tbPricesNotEnter.Rows(idx)(1)
                newRow(2) = tbPricesNotEnter.Rows(idx)(2)
                newRow(3) = tbPricesNotEnter.Rows(idx)(3)
                newRow(4) = tbPricesNotEnter.Rows(idx)(4)
                tbRes.Rows.Add(newRow)
            End If
        Next
        Return tbRes
    End Function

    'Retorna las estaciones que poseen cambios de precio a el dia TodayDate
    Public Function PricesChanged(ByVal TodayDate As Date, ByVal Level_Click As Integer, ByVal node As String, ByVal outl_id As Integer, ByVal brands As String) As DataTable

        ' Builds a pivot table with one row per station and one Single column per product holding
        ' that day's price change. tb gives the products: its column 0 is matched against the
        ' price rows and its column 1 names the header.
        Dim tb As New DataTable
        tb = clsPro.ToReturnProductsByPrice(TodayDate)
        Dim tbLev As String() = {"Country", "Region", "Market", "Submarket"}
        Dim where_Lib As String = ""

        ' tbLev is indexed by level, so 2 filters on Market and 3 on Submarket; every other level
        ' filters on the single station outl_id. For example, Level_Click 2 with node North gives
        ' Market='North'. Single quotes in node are doubled, so a'b becomes 'a''b'.
        If Level_Click = 2 Or Level_Click = 3 Then
            where_Lib = tbLev(Level_Click) + "=" + "'" + Replace(node, "'", "''") + "'"
        Else
            where_Lib = "EDS_ID=" + CStr(outl_id)
        End If

        ' brands is appended verbatim after " and ", so the caller must pass a complete predicate.
        ' An empty string adds no condition.
        If brands.Length > 0 Then
            where_Lib = where_Lib & " and " & brands
        End If

        clsPRI._Date_ = TodayDate
        ' The filter string goes straight into the price-change query, and the query reads its
        ' date from the _Date_ assigned just above.
        Dim tbP As DataTable = clsPRI.ToReturnPriceOneDayChange(where_Lib)
        Dim tbT As New DataTable
        Dim column As DataColumn

        'Creacion de tabla
        column = New DataColumn()
        column.DataType = System.Type.GetType("System.String")
        column.ColumnName = "Region"
        tbT.Columns.Add(column)

        column = New DataColumn()
        column.DataType = System.Type.GetType("System.String")
        column.ColumnName = "Mercado"
        tbT.Columns.Add(column)

        column = New DataColumn()
        column.DataType = System.Type.GetType("System.String")
        column.ColumnName = "Submercado"
        tbT.Columns.Add(column)

        column = New DataColumn()
        column.DataType = System.Type.GetType("System.String")
        column.ColumnName = "Marca"
        tbT.Columns.Add(column)

        column = New DataColumn()
        column.DataType = System.Type.GetType("System.String")
        column.ColumnName = "Estacion"
        tbT.Columns.Add(column)

        Dim x As Integer = 0
        Dim y As Integer = 0
        Dim vector(tb.Rows.Count) As String
        Dim i As Integer = 0

        ' Adds one column per product after the five text columns, in tb row order. Product j
        ' therefore lands in column j + 5, e.g. the third product in column 7.
        While x < tb.Rows.Count
            column = New DataColumn()
            column.DataType = System.Type.GetType("System.Single")
            column.ColumnName = tb.Rows(x)(1) & " Δ"
            tbT.Columns.Add(column)
            i += 1
            x += 1
        End While

        'Fin de la creacion de la tabla

        Dim newRow As DataRow = tbT.NewRow
        i = 0

        ' Rows are grouped by tbP column 0, so tbP must arrive ordered by station. If one
        ' station's rows are not contiguous, that station produces more than one output row.
        Dim estacionAnterior As Integer
        Dim j As Integer

        While i < tbP.Rows.Count
            ' A change of station flushes the row being built (skipped for the first price row)
            ' and starts a new one. The new row takes station name from column 2, brand from 3,
            ' and region, market and submarket from 5 to 7.
            If estacionAnterior <> tbP.Rows(i)(0) Then
                If i <> 0 Then
                    tbT.Rows.Add(newRow)
                    newRow = Nothing
                End If
                newRow = tbT.NewRow
                newRow(4) = tbP.Rows(i)(2)
                newRow(3) = tbP.Rows(i)(3)
                newRow(0) = tbP.Rows(i)(5)
                newRow(1) = tbP.Rows(i)(6)
                newRow(2) = tbP.Rows(i)(7)
                estacionAnterior = tbP.Rows(i)(0)
            End If

            j = 0
            ' Finds the product's position in tb by linear search and stores the change from tbP
            ' column 4 in column j + 5. A product missing from tb is silently dropped.
            While j < tb.Rows.Count
                If tb.Rows(j)(0) = tbP.Rows(i)(1) Then
                    newRow(j + 5) = tbP.Rows(i)(4)
                    Exit While
                End If
                j += 1
            End While
            i += 1
        End While

        ' The last station is never flushed inside the loop, so it is added here. When tbP is
        ' empty, the result has its columns but no rows.
        If tbP.Rows.Count > 0 Then
            tbT.Rows.Add(newRow)
            newRow = Nothing
        End If
        Return tbT
    End Function
    'Retorna un rango de datos de volumen para ser graficado las comparaciones vs SO
    Public Function VsSO1(ByVal date1 As Date, ByVal date2 As Date, ByVal prodID As Integer) As DataTable

        ' The product and start date travel as clsVOL state, while the end date is passed as an
        ' argument.
        clsVOL._Product_ID = prodID
        clsVOL._Date_ = date1
        Return clsVOL.ToReturnZeroAxes(date2)

    End Function

    'Retorna un rango de datos de volumen para ser graficado las comparaciones vs SO
    Public Function VsSODiario(ByVal date1 As Date, ByVal date2 As Date, ByVal prodID As Integer) As DataTable

        ' Same setup as VsSO1 but calls the daily variant, which receives the end date the same
        ' way.
        clsVOL._Product_ID = prodID
        clsVOL._Date_ = date1
        Return clsVOL.ToReturnZeroAxesDiario(date2)

    End Function

    ''' <summary>
    ''' Loads product, date and target into clsVOL, then asks it to persist the target.
    ''' UpdateTargetAccess below differs only in the final method called.
    ''' </summary>
    Public Sub UpdateTarget(ByVal Target As Single, ByVal date1 As Date, ByVal prodID As Integer)
        clsVOL._Product_ID = prodID
        clsVOL._Date_ = date1
        clsVOL.Target_Volume = Target
        clsVOL.UpdateTarget()
    End Sub

    Public Sub UpdateTargetAccess(ByVal Target As Single, ByVal date1 As Date, ByVal prodID As Integer)
        clsVOL._Product_ID = prodID
        clsVOL._Date_ = date1
        clsVOL.Target_Volume = Target
        clsVOL.UpdateTargetAccess()
    End Sub

    ''' <summary>
    ''' Builds one row per calendar day of date1's month. Each product gets Volumen, Costo, Precio
    ''' and Margen columns, followed by Total Volumen and WAM. nroProd returns the product count so
    ''' the caller can walk the four-column blocks.
    ''' </summary>
    Public Function GetDataReportDaily(ByVal date1 As Date, ByRef nroProd As Integer, ByVal UnitMargin As Boolean) As DataTable

        Dim tbRes As New DataTable
        Dim newRow As DataRow
        Dim idx As Integer
        '-- Add Columns
        Dim column As DataColumn

        ' Add Date Column
        column = New DataColumn()
        column.DataType = System.Type.GetType("System.DateTime")
        column.ColumnName = "Fecha"
        tbRes.Columns.Add(column)

        ' Add Product Columns
        Dim daysInMonth As Integer
        ' Only year and month of date1 matter; a 30-day month yields 30 rows.
        daysInMonth = Date.DaysInMonth(date1.Year, date1.Month)

        Dim tbProd As New DataTable
        ' The product list depends on the station from GetEDS_ID, so SetEDS_ID must have been
        ' called first.
        tbProd = clsPro.ToReturnProductsByEDSDateFromCostAndVolumeandPrice(GetEDS_ID(), date1)

        For idx = 0 To tbProd.Rows.Count - 1

            column = New DataColumn()
            column.DataType = System.Type.GetType("System.Single")
            column.ColumnName = "Volumen " & tbProd.Rows(idx)("PROD_NAME")
            tbRes.Columns.Add(column)

            column = New DataColumn()
            column.DataType = System.Type.GetType("System.Single")
            column.ColumnName = "Costo " & tbProd.Rows(idx)("PROD_NAME")
            tbRes.Columns.Add(column)

            column = New DataColumn()
            column.DataType = System.Type.GetType("System.Single")
            column.ColumnName = "Precio " & tbProd.Rows(idx)("PROD_NAME")
            tbRes.Columns.Add(column)

            column = New DataColumn()
            column.DataType = System.Type.GetType("System.Single")
            column.ColumnName = "Margen " & tbProd.Rows(idx)("PROD_NAME")
            tbRes.Columns.Add(column)

        Next

        nroProd = tbProd.Rows.Count
        'Add Ultimate Column

        column = New DataColumn()
        column.DataType = System.Type.GetType("System.Single")
        column.ColumnName = "Total Volumen"
        tbRes.Columns.Add(column)

        column = New DataColumn()
        column.DataType = System.Type.GetType("System.Single")
        column.ColumnName = "WAM"
        tbRes.Columns.Add(column)

        ' The day rows are created up front so the fill loops can address a row directly as Dt.Day
        ' - 1.
        For idx = 1 To daysInMonth
            newRow = tbRes.NewRow
            newRow(0) = New Date(date1.Year, date1.Month, idx)
            tbRes.Rows.Add(newRow)
        Next

        'Fin de Creacion de Tabla
        Dim tbCost, tbVolumen As DataTable
        tbCost = clsCos.ToReturnCostByEDSMonthly(date1)

        tbVolumen = clsVOL.ToReturnByEDSDate(date1)

        Dim Dt As Date
        Dim x As Integer

        For Each rRow As DataRow In tbVolumen.Rows
            Dt = rRow("Date")
            ' The column comes from Product_ID, not from the product's position in tbProd: volume
            ' is at (Product_ID - 1) * 4 + 1. Product 2 therefore fills columns 5 to 8. The layout
            ' lines up only when product IDs run 1 to n in tbProd order, and rows must fall inside
            ' date1's month.
            x = (rRow("Product_ID") - 1) * 4 + 1
            tbRes.Rows(Dt.Day - 1)(x) = rRow("Volume")
        Next

        For Each rRow As DataRow In tbCost.Rows
            Dt = rRow("Date")
            ' Cost uses offset + 2 in the same product block, right after volume.
            x = (rRow("Product_ID") - 1) * 4 + 2
            tbRes.Rows(Dt.Day - 1)(x) = rRow("Total_Cost")
        Next

        Dim tbPrice As DataTable
        tbPrice = clsPRI.ToReturnByEDSDate(date1)

        tbPrice = clsPRI.ToReturnByEDSDate(date1)
        ' Price uses offset + 3. Margin (+ 4) is derived below rather than read.
        For Each rRow As DataRow In tbPrice.Rows
            Dt = rRow("Date")
            x = (rRow("Product_ID") - 1) * 4 + 3
            tbRes.Rows(Dt.Day - 1)(x) = rRow("PRICE")
        Next
        Dim total_volumen, total_margin As Single
        ' Null cells count as 0 through NZ. With UnitMargin, margin = price - cost; otherwise it
        ' is (price - cost) * volume. For example, price 100, cost 80 and volume 50 give 20 per
        ' unit, or 1000 in total.
        For j As Integer = 0 To tbRes.Rows.Count - 1
            total_volumen = 0
            total_margin = 0
            For i As Integer = 0 To tbProd.Rows.Count - 1

                If UnitMargin Then
                    tbRes.Rows(j)(i * 4 + 4) = Utilities.NZ(tbRes.Rows(j)(i * 4 + 3), 0) - Utilities.NZ(tbRes.Rows(j)(i * 4 + 2), 0)
                    total_margin += Utilities.NZ(tbRes.Rows(j)(i * 4 + 4), 0)
                Else
                    tbRes.Rows(j)(i * 4 + 4) = (Utilities.NZ(tbRes.Rows(j)(i * 4 + 3), 0) - Utilities.NZ(tbRes.Rows(j)(i * 4 + 2), 0)) * Utilities.NZ(tbRes.Rows(j)(i * 4 + 1), 0)
                    total_margin += Utilities.NZ(tbRes.Rows(j)(i * 4 + 4), 0)
                End If

                ' The total adds volume over every product in tbProd, including products with no
                ' data that day.
                total_volumen += Utilities.NZ(tbRes.Rows(j)(i * 4 + 1), 0)

            Next
            ' The second-to-last column gets total volume. The last column gets either the sum of
            ' unit margins or total margin divided by total volume, which is a volume-weighted
            ' margin: (1000 + 1500) / (50 + 150) = 12.5. A day with zero total volume gives NaN,
            ' because the Single division does not throw.
            tbRes.Rows(j)(tbRes.Columns.Count - 2) = total_volumen
            If UnitMargin Then
                tbRes.Rows(j)(tbRes.Columns.Count - 1) = total_margin
            Else
                tbRes.Rows(j)(tbRes.Columns.Count - 1) = total_margin / total_volumen
            End If

        Next

        Return tbRes
    End Function

    ''' <summary>
    ''' Builds one row per budget station. Column 0 is the name, each product gets seven columns
    ''' (Margen, Volumen, UB, Margen Real, Margen PPTO, Volumen Real, Volumen PPTO), and the last
    ''' column is Region. nroProd returns the product count.
    ''' </summary>
    Public Function GetDataReportMonthly(ByVal date1 As Date, ByRef nroProd As Integer) As DataTable

        Dim tbRes As New DataTable
        Dim newRow As DataRow
        Dim idx As Integer
        '-- Add Columns
        Dim column As DataColumn

        column = New DataColumn()
        column.DataType = System.Type.GetType("System.String")
        column.ColumnName = "Nombre"
        tbRes.Columns.Add(column)

        ' Add Product Columns
        Dim daysInMonth As Integer
        daysInMonth = Date.DaysInMonth(date1.Year, date1.Month)

        Dim tbProd As New DataTable
        ' The products come from the budget for date1's period. Their order fixes the seven-column
        ' block for each product.
        tbProd = clsPro.ToReturnProductFromBudget(date1)

        For idx = 0 To tbProd.Rows.Count - 1
            ' Margin
            column = New DataColumn()
            column.DataType = System.Type.GetType("System.Single")
            column.ColumnName = "Margen " & tbProd.Rows(idx)("PROD_NAME")
            tbRes.Columns.Add(column)
            ' Volumen
            column = New DataColumn()
            column.DataType = System.Type.GetType("System.Single")
            column.ColumnName = "Volumen " & tbProd.Rows(idx)("PROD_NAME")
            tbRes.Columns.Add(column)

            ' UB
            column = New DataColumn()
            column.DataType = System.Type.GetType("System.Single")
            column.ColumnName = "UB " & tbProd.Rows(idx)("PROD_NAME")
            tbRes.Columns.Add(column)

            ' Margin Real
            column = New DataColumn()
            column.DataType = System.Type.GetType("System.Single")
            column.ColumnName = "Margen Real " & tbProd.Rows(idx)("PROD_NAME")
            tbRes.Columns.Add(column)

            ' Margin Budget
            column = New DataColumn()
            column.DataType = System.Type.GetType("System.Single")
            column.ColumnName = "Margen PPTO " & tbProd.Rows(idx)("PROD_NAME")
            tbRes.Columns.Add(column)

            ' Volumen Real
            column = New DataColumn()
            column.DataType = System.Type.GetType("System.Single")
            column.ColumnName = "Volumen Real " & tbProd.Rows(idx)("PROD_NAME")
            tbRes.Columns.Add(column)

            ' Volumen Budget
            column = New DataColumn()
            column.DataType = System.Type.GetType("System.Single")
            column.ColumnName = "Volumen PPTO " & tbProd.Rows(idx)("PROD_NAME")
            tbRes.Columns.Add(column)

        Next
        nroProd = tbProd.Rows.Count
        'Add Ultimate Column

        column = New DataColumn()
        column.DataType = System.Type.GetType("System.String")
        column.ColumnName = "Region"
        tbRes.Columns.Add(column)

        Dim tbBudget As New DataTable
        tbBudget = clsBud.ToReturnBudget(date1)

        Dim idxRow As Integer = 0
        newRow = tbRes.NewRow
        Dim lastStation As String = ""
        idxRow = 0
        idx = 0
        newRow = tbRes.NewRow
        While (idxRow < tbBudget.Rows.Count)

            ' Stations are compared upper-cased and trimmed, so the budget rows must be ordered so
            ' that each station's rows are contiguous. A change of station flushes the previous
            ' row, except before the first budget row.
            If Not lastStation = tbBudget.Rows(idxRow)(0).ToString.ToUpper.Trim Then

                If (idxRow <> 0) Then
                    tbRes.Rows.Add(newRow)
                    newRow = Nothing
                End If

                newRow = tbRes.NewRow
                newRow(0) = tbBudget.Rows(idxRow)(0)
                ' (count - 1) * 7 + 8 equals count * 7 + 1, the Region column. With 3 products
                ' this is column 22. The value is budget column 9, lower-cased.
                newRow((tbProd.Rows.Count - 1) * 7 + 8) = tbBudget.Rows(idxRow)(9).ToString.ToLower
                lastStation = tbBudget.Rows(idxRow)(0).ToString.ToUpper.Trim
            End If
            idx = 0
            While idx < tbProd.Rows.Count

                ' A product is matched on tbProd column 1 against budget column 1. Budget columns
                ' 2 to 8 copy in order into the product's block at idx * 7 + 1 to idx * 7 + 7,
                ' e.g. columns 8 to 14 for idx 1.
                If tbProd.Rows(idx)(1) = tbBudget.Rows(idxRow)(1) Then
                    newRow(idx * 7 + 1) = tbBudget.Rows(idxRow)(2)
                    newRow(idx * 7 + 2) = tbBudget.Rows(idxRow)(3)
                    newRow(idx * 7 + 3) = tbBudget.Rows(idxRow)(4)
                    newRow(idx * 7 + 4) = tbBudget.Rows(idxRow)(5)
                    newRow(idx * 7 + 5) = tbBudget.Rows(idxRow)(6)
                    newRow(idx * 7 + 6) = tbBudget.Rows(idxRow)(7)
                    newRow(idx * 7 + 7) = tbBudget.Rows(idxRow)(8)
                End If
                idx += 1
            End While
            idxRow += 1
        End While

        ' Adds the last station, which the loop itself never flushes; an empty budget gives no
        ' rows.
        If tbBudget.Rows.Count > 0 Then
            tbRes.Rows.Add(newRow)
            newRow = Nothing
        End If


        Return tbRes
    End Function

    ''' <summary>
    ''' Pivots the station's prices into one row per date, with one String column per name from tb2
    ''' column 0. The same tb2 is handed back through tbComp1 so the caller knows the column order.
    ''' </summary>
    Public Function generatedGridPrices(ByVal dateFrom As Date, ByVal dateTo As Date, ByVal ProductID As Integer, ByRef tbComp1 As DataTable) As DataTable

        ' Both queries below read the product from clsPRI state.
        clsPRI._Product_ID = ProductID
        Dim tb As DataTable
        tb = clsPRI.ToReturnByEDSDateProduct(dateFrom, dateTo)
        Dim tb2 As DataTable
        tb2 = clsPRI.ToReturnCompetitorsByEDSDateProduct1(dateFrom, dateTo)

        '_______________Creacion de tabla y columnas_______________________

        Dim tbT As New DataTable
        Dim columnF As New DataColumn()
        columnF.DataType = System.Type.GetType("System.DateTime")
        columnF.ColumnName = "Fecha"
        tbT.Columns.Add(columnF)
        Dim column As DataColumn
        Dim x As Integer = 0
        Dim y As Integer = 0

        While x < tb2.Rows.Count
            column = New DataColumn()
            column.DataType = System.Type.GetType("System.String")
            ' Each tb2 value becomes a column name, so a repeated name makes DataTable raise a
            ' duplicate-name error.
            column.ColumnName = tb2.Rows(x)(0)
            tbT.Columns.Add(column)
            x += 1
        End While

        x = 0
        Dim newRow As DataRow = tbT.NewRow
        Dim Date_ As Date

        While x < tb.Rows.Count

            ' Date_ is compared with the row's date converted to text, so grouping requires tb
            ' ordered by date. Each date change flushes the previous row, except at the start.
            If Not Date_ = tb.Rows(x)(0).ToString.ToUpper.Trim Then

                If x <> 0 Then
                    tbT.Rows.Add(newRow)
                    newRow = Nothing
                End If

                newRow = tbT.NewRow
                newRow(0) = tb.Rows(x)(0)
                Date_ = tb.Rows(x)(0).ToString.ToUpper.Trim
            End If

            y = 0
            While y < tb2.Rows.Count

                ' Matches the row's upper-cased, trimmed name from column 1 against tb2 column 0
                ' exactly, so tb2 names must already be in that form to match. The price from
                ' column 2 is stored as trimmed upper-case text.
                If tb2.Rows(y)(0) = CStr(tb.Rows(x)(1).ToString.ToUpper.Trim) Then
                    newRow(y + 1) = tb.Rows(x)(2).ToString.ToUpper.Trim
                End If

                y += 1
            End While
            x += 1
        End While

        ' Adds the last date's row, which the loop never flushes.
        If tb.Rows.Count > 0 Then
            tbT.Rows.Add(newRow)
            newRow = Nothing
        End If
        tbComp1 = tb2
        Return tbT
    End Function


    ''' <summary>
    ''' Returns one row per distinct Key Competitor and Brand pair taken from tb columns 0 and 1.
    ''' Each competitor brand from column 2 gets three Int32 columns: Actual, CC Δ and vs. SO. A
    ''' final Average row follows. dts supplies the value that vs. SO is measured against.
    ''' </summary>
    Public Function returnCompetitorsInfo(ByVal date_ As Date, ByVal dts As dtsMyInfo.MyInfoDataTable) As DataTable

        Try
            Dim tb As New DataTable
            clsPRI._Date_ = date_
            tb = clsPRI.ToReturnCompetitors   'dt


            '_______________Creacion de tabla y columnas_______________________

            Dim tbT As New DataTable
            Dim column As DataColumn
            column = New DataColumn()

            column.DataType = System.Type.GetType("System.String")
            column.ColumnName = "Key Competitor"
            tbT.Columns.Add(column)

            column = New DataColumn()

            column.DataType = System.Type.GetType("System.String")
            column.ColumnName = "Brand"
            tbT.Columns.Add(column)

            Dim i As Integer = 0
            Dim j As Integer = 0
            Dim brand_ant As Integer = 0
            ' Holds at most 11 brand IDs, indexes 0 to 10. The first loop adds one per brand
            ' change, so more changes than that overflow it, and unused slots read back as 0 in
            ' the For Each.
            Dim vectorCompetitors(10) As String
            Dim newRow As DataRow
            Dim k As Integer = 0
            Dim l2 As Integer
            While i < tb.Rows.Count

                ' A new brand is detected whenever column 2 differs from the previous row, so tb
                ' must be ordered by brand. brand_ant starts at 0, so a first brand ID of 0 would
                ' get no columns. Headers use the brand name from column 3.
                If Not brand_ant = tb.Rows(i)(2) Then

                    column = New DataColumn()

                    column.DataType = System.Type.GetType("System.Int32")
                    column.ColumnName = tb.Rows(i)(3) & " Actual"
                    tbT.Columns.Add(column)

                    column = New DataColumn()

                    column.DataType = System.Type.GetType("System.Int32")
                    column.ColumnName = tb.Rows(i)(3) & " CC Δ"
                    tbT.Columns.Add(column)

                    column = New DataColumn()

                    column.DataType = System.Type.GetType("System.Int32")
                    column.ColumnName = tb.Rows(i)(3) & " vs. SO"
                    tbT.Columns.Add(column)

                    vectorCompetitors(k) = CStr(tb.Rows(i)(2))
                    k += 1
                    brand_ant = CInt(tb.Rows(i)(2))

                End If
                i += 1
            End While
            Dim flag As Boolean = False
            k = 0
            Dim n As Integer
            Dim vector As Integer
            ' Second pass: each tb row either starts a new output row, when its column 0 and 1
            ' pair is unseen, or updates the existing row. The first row (k = 0) always starts a
            ' new one.
            While k < tb.Rows.Count
                If k = 0 Then
                    flag = False
                Else
                    j = 0
                    flag = False
                    While j < tbT.Rows.Count
                        If tbT.Rows(j)(0) = tb.Rows(k)(0) And tbT.Rows(j)(1) = tb.Rows(k)(1) Then
                            flag = True
                            Exit While
                        End If
                        j += 1
                    End While
                End If
                If flag = False Then
                    newRow = tbT.NewRow
                    newRow(0) = tb.Rows(k)(0)
                    newRow(1) = tb.Rows(k)(1)
                    n = 0
                    ' The brand's slot n in vectorCompetitors locates its column block at n * 3 +
                    ' 2, e.g. slot 1 gives columns 5 to 7. The dts scan takes column 2 from the
                    ' last dts row whose column 0 equals the brand ID. If no dts row matches,
                    ' vector keeps its previous value, starting at 0.
                    For Each l As Integer In vectorCompetitors
                        If l = tb.Rows(k)(2) Then
                            l2 = 0
                            While l2 < dts.Rows.Count
                                If dts.Rows(l2)(0) = l Then
                                    vector = dts.Rows(l2)(2)
                                End If
                                l2 += 1
                            End While
                            Exit For
                        End If
                        n += 1
                    Next
                    n = n * 3 + 2
                    ' Actual = column 4, CC Δ = column 4 - column 5, vs. SO = column 4 - vector.
                    ' For example, 750, 740 and 745 give Actual 750, CC Δ 10 and vs. SO 5. A null
                    ' Actual leaves both deltas empty.
                    newRow(n) = tb.Rows(k)(4)
                    If Not IsDBNull(tb.Rows(k)(4)) Then
                        newRow(n + 1) = Convert.ToInt32(Utilities.NZ(tb.Rows(k)(4), 0)) - Convert.ToInt32(Utilities.NZ(tb.Rows(k)(5), 0))
                        newRow(n + 2) = Convert.ToInt32(Utilities.NZ(tb.Rows(k)(4), 0)) - vector
                    End If

                    tbT.Rows.Add(newRow)
                    newRow = Nothing
                Else
                    n = 0
                    For Each l As Integer In vectorCompetitors
                        If l = tb.Rows(k)(2) Then
                            l2 = 0
                            While l2 < dts.Rows.Count
                                If dts.Rows(l2)(0) = l Then
                                    vector = dts.Rows(l2)(2)
                                End If
                                l2 += 1
                            End While
                            Exit For
                        End If
                        n += 1
                    Next
                    n = n * 3 + 2
                    ' j still points at the matching row because the search loop exited on the
                    ' match.
                    tbT.Rows(j)(n) = tb.Rows(k)(4)
                    If Not IsDBNull(tb.Rows(k)(4)) Then
                        tbT.Rows(j)(n + 1) = Utilities.NZ(tb.Rows(k)(4), 0) - Utilities.NZ(tb.Rows(k)(5), 0)
                        tbT.Rows(j)(n + 2) = Convert.ToInt32(Utilities.NZ(tb.Rows(k)(4), 0)) - vector
                    End If
                End If
                k += 1
            End While
            newRow = tbT.NewRow
            newRow(0) = "Average"

            Dim count As Integer
            Dim tot As Single 'total
            ' For each column from index 2, averages only the non-null, non-zero cells, so 700, 0
            ' and 720 average to 710. A column with no such cell stays empty in the Average row.
            For i = 2 To tbT.Columns.Count - 1
                tot = 0
                count = 0
                For k = 0 To tbT.Rows.Count - 1
                    If Not Utilities.NZ(tbT.Rows(k).Item(i), 0) = 0 Then
                        tot = tot + tbT.Rows(k).Item(i)
                        count = count + 1
                    End If
                Next
                If count > 0 Then
                    newRow(i) = tot / count
                End If
            Next

            tbT.Rows.Add(newRow)
            newRow = Nothing

            Return tbT
        Catch ex As Exception
            ' Any failure shows the message in a message box, and the function then ends without a
            ' Return, so the caller receives Nothing.
            MsgBox(ex.Message)
        End Try


    End Function


    ''' <summary>
    ''' Empties dts and refills it with one row per product that MODEL enables for the station. Each
    ''' row holds price, recommended price, volume and cost for date_. Price, volume and cost all
    ''' read date_ from their entity state, set just below.
    ''' </summary>
    Public Sub ReturnMyInfo(ByVal date_ As Date, ByRef dts As dtsMyInfo.MyInfoDataTable, ByVal email As String)
        Dim tb As New DataTable
        Dim tb2 As New DataTable
        Dim tb3 As New DataTable


        clsPRI._Date_ = date_
        clsVOL._Date_ = date_
        clsCos._Date_ = date_

        tb = clsPRI.ToReturnMyInfo
        tb2 = clsVOL.ToReturnMyInfo
        tb3 = clsCos.ToReturnCostByEDSDate
        dts.Clear()

        Dim i As Integer
        Dim j As Integer
        Dim tbModel As DataTable
        ' The constant column kc_p0 shifts the columns so that product ID n selects KC_Pn by
        ' index. Only the first result row is read, so the station must have a MODEL row where
        ' eds_id equals kc_id; otherwise Rows(0) fails.
        tbModel = BD.ConsultView("select 0 as kc_p0,KC_P1, KC_P2, KC_P3, KC_P4, KC_P5, KC_P6 FROM MODEL where eds_id=kc_id and eds_id=" + CStr(GetEDS_ID))
        While i < tb.Rows.Count
            ' A flag of exactly 1 includes the product; null counts as 0 and skips it.
            If Utilities.NZ(tbModel.Rows(0).Item(tb.Rows(i)(0)), 0) = 1 Then
                Dim row As dtsMyInfo.MyInfoRow
                row = dts.NewMyInfoRow
                row.Email = email
                row.ProductID = tb.Rows(i)(0)
                row.ProductName = tb.Rows(i)(1)

                If IsDBNull(tb.Rows(i)(2)) Then
                    row.Price = 0
                Else
                    row.Price = CInt(tb.Rows(i)(2))
                End If
                If IsDBNull(tb.Rows(i)(3)) Then
                    row.PriceRecom = 0
                Else
                    row.PriceRecom = CInt(tb.Rows(i)(3))
                End If
                ' Nulls have already become 0, so a price of 750 with a recommendation of 760
                ' gives a delta of 10.
                row.PriceDelta = row.PriceRecom - row.Price

                j = 0
                While j < tb2.Rows.Count

                    If row.ProductID = tb2.Rows(j)(0) Then
                        If IsDBNull(tb2.Rows(j)(2)) Then
                            row.Volume = 0
                        Else
                            row.Volume = CInt(tb2.Rows(j)(2))
                        End If
                        ' The recommended volume is always 0 here, so VolumeDelta is the negated
                        ' volume.
                        row.VolumeRecom = 0
                        row.VolumeDelta = Utilities.NZ(row.VolumeRecom, 0) - row.Volume
                        Exit While
                    End If
                    j += 1
                End While

                j = 0
                While j < tb3.Rows.Count

                    ' Cost is matched on tb3 column 0 and read from column 1; a product with no
                    ' cost row leaves Costo unset.
                    If row.ProductID = tb3.Rows(j)(0) Then
                        If IsDBNull(tb3.Rows(j)(1)) Then
                            row.Costo = 0
                        Else
                            row.Costo = Utilities.NZ(tb3.Rows(j)(1), 0)
                        End If
                        Exit While
                    End If
                    j += 1
                End While
                dts.AddMyInfoRow(row)
                row = Nothing
            End If
            i += 1
        End While

    End Sub

    Public Function returnAVGVolumen(ByVal FromDate As Date, ByVal ToDate As Date, ByVal ProductID As Integer) As DataTable
        clsVOL._Product_ID = ProductID
        ' The product travels as clsVOL state and the date range as arguments.
        Return clsVOL.ToReturnAVGbyEDSDateProduct(FromDate, ToDate)
    End Function

    Public Function returnAVGVolumenAccess(ByVal FromDate As Date, ByVal ToDate As Date, ByVal ProductID As Integer) As DataTable
        clsVOL._Product_ID = ProductID
        Return clsVOL.ToReturnAVGbyEDSDateProductAccess(FromDate, ToDate)
    End Function


    ''' <summary>
    ''' Merges cost and volume rows by date into Fecha, Volumen and Costo, keeping dates that appear
    ''' in only one source. The longer table drives the loop, and each matched row of the shorter
    ''' table is removed. Whatever remains of the shorter table is appended at the end, so the
    ''' output is not sorted by date.
    ''' </summary>
    Public Function returnVolumenCostData(ByVal FromDate As Date, ByVal ToDate As Date, ByVal ProductID As Integer) As DataTable
        clsCos._Product_ID = ProductID
        Dim tb3 As DataTable = clsCos.returnCostByEDSProduct(FromDate, ToDate).Tables(0)
        clsVOL._Product_ID = ProductID
        Dim tb2 As DataTable = clsVOL.ToReturnByEDSDateProduct(FromDate, ToDate)
        '_______________Creacion de tabla y columnas_______________________

        Dim tbT As New DataTable
        Dim newRow As DataRow
        Dim column As DataColumn
        column = New DataColumn()

        column.DataType = System.Type.GetType("System.DateTime")
        column.ColumnName = "Fecha"
        tbT.Columns.Add(column)

        column = New DataColumn()

        column.DataType = System.Type.GetType("System.Int32")
        column.ColumnName = "Volumen"
        tbT.Columns.Add(column)

        column = New DataColumn()

        column.DataType = System.Type.GetType("System.Single")
        column.ColumnName = "Costo"
        tbT.Columns.Add(column)

        Dim flag As Boolean

        ' On equal counts the volume branch drives the merge. For example, cost dates d1, d2, d3
        ' and volume dates d2, d4 give rows d1, d2 (both values), d3, then d4.
        If tb3.Rows.Count > tb2.Rows.Count Then
            For i As Integer = 0 To tb3.Rows.Count - 1
                '___Creacion de una nueva fila
                newRow = tbT.NewRow
                newRow("Fecha") = tb3.Rows(i)(0)
                newRow("Costo") = tb3.Rows(i)(1)

                '___Conocer si hay elemento que inserte en el row sino es el final
                flag = False
                For j As Integer = 0 To tb2.Rows.Count - 1
                    If newRow("Fecha") = tb2.Rows(j)(0) Then
                        newRow("Volumen") = tb2.Rows(j)(1)
                        ' Delete followed by AcceptChanges physically removes the matched row, so
                        ' it cannot match again and is not appended later as a leftover. The loop
                        ' exits straight after deleting, so the index shift never affects it.
                        tb2.Rows(j).Delete()
                        flag = True
                        Exit For
                    End If
                Next
                tb2.AcceptChanges()
                '___Agrego el row al final
                tbT.Rows.Add(newRow)
            Next

            If tb2.Rows.Count > 0 Then
                For i As Integer = 0 To tb2.Rows.Count - 1
                    '___Creacion de una nueva fila
                    newRow = tbT.NewRow
                    newRow("Fecha") = tb2.Rows(i)(0)
                    newRow("Volumen") = tb2.Rows(i)(1)
                    tbT.Rows.Add(newRow)
                Next
            End If
        Else
            For i As Integer = 0 To tb2.Rows.Count - 1
                '__Creacion de una nueva fila
                newRow = tbT.NewRow
                newRow("Fecha") = tb2.Rows(i)(0)
                newRow("Volumen") = tb2.Rows(i)(1)

                '___Conocer si hay elemento que inserte en el row sino es el final
                flag = False
                For j As Integer = 0 To tb3.Rows.Count - 1
                    If newRow("Fecha") = tb3.Rows(j)(0) Then
                        newRow("Costo") = tb3.Rows(j)(1)
                        tb3.Rows(j).Delete()
                        flag = True
                        Exit For
                    End If
                Next
                tb3.AcceptChanges()
                '___Agrego el row al final
                tbT.Rows.Add(newRow)
            Next

            If tb3.Rows.Count > 0 Then
                For i As Integer = 0 To tb3.Rows.Count - 1
                    '___Creacion de una nueva fila
                    newRow = tbT.NewRow
                    newRow("Fecha") = tb3.Rows(i)(0)
                    newRow("Costo") = tb3.Rows(i)(1)
                    tbT.Rows.Add(newRow)
                Next
            End If
        End If
        Return tbT
    End Function

    Public Function returnAllProductsByModelEDS_ID() As DataTable
        ' Uses the station stored in clsMod, which SetEDS_ID keeps in step.
        Return clsPro.returnAllProductsByModelEDS_ID(clsMod._EDS_ID)
    End Function

    Public Function returnAllProducts() As DataTable
        Return clsPro.returnAllProducts
    End Function
    Public Function returnTree() As DataTable
        Return clsMod.returnTree
    End Function

    Public Function returnKCbyEDSNameByProduct_ID(ByVal carrefour As Boolean, ByVal brand_name As String, ByVal prod As Integer) As Integer
        ' The product travels as clsMod state, while carrefour and brand_name are passed as
        ' arguments.
        clsMod._Product_ID = prod
        Return clsMod.returnKCbyEDSNameByProduct_ID(carrefour, brand_name)
    End Function

    '-- Checks for previous date with prices when you have a gap between days without any entry
    Public Function verificarDiaPresente(ByVal date1 As Date) As Boolean
        ' Both checks read the date from clsPRI state.
        clsPRI._Date_ = date1
        Return clsPRI.verificarDiaPresente
    End Function

    Public Function verificarDiaAnterior(ByVal date1 As Date) As Boolean
        clsPRI._Date_ = date1
        Return clsPRI.verificarDiaAnterior
    End Function
#Region "Volume Functions"
    ''' <summary>
    ''' Llama a volume y actualiza la variable PublicID de la clase volume para poder hacer las modificaciones
    ''' correspondientes para luego actualizar los datos
    ''' </summary>
    ''' <value>le asigna a la variable PublicID de volume el ID</value>
    ''' <returns>retorna la variable publicID de volume</returns>
    ''' <remarks></remarks>

    Public Function GetVolumeID() As Integer
        ' Reads and writes the record ID kept on clsVOL; DeleteVolume acts on that state.
        Return clsVOL._ID
    End Function
    Public Sub SetVolumeID(ByVal ID As Integer)
        clsVOL._ID = ID
    End Sub
    ''' <summary>
    ''' Procedimiento llamado para validar si la fecha es mayor a la ultima con costo
    ''' </summary>
    ''' <param name="Product_ID">Producto</param>
    ''' <param name="Date_">Fecha a insertar costo</param>
    ''' <param name="Cost">Cost de la fecha seleccionada</param>
    ''' <remarks></remarks>
    Public Sub InsertCost(ByVal Product_ID As Integer, ByVal Date_ As Date, ByVal Cost As String)
        ' Inserts unconditionally, without the Exists check that SaveCost makes.
        clsCos._Product_ID = Product_ID
        clsCos._Date_ = Date_
        clsCos._Total_Cost = Cost
        clsCos.Insert()
    End Sub
    ''' <summary>
    ''' Llama a Exists, Modify, Insert o Delete dependiendo del resultado de Exists
    ''' </summary>
    ''' <param name="Product_ID">Producto</param>
    ''' <param name="Date_">Fecha</param>
    ''' <param name="Cost">Costo</param>
    ''' <remarks></remarks>
    Public Sub SaveCost(ByVal Product_ID As Integer, ByVal Date_ As Date, ByVal Cost As String)
        clsCos._Product_ID = Product_ID
        clsCos._Date_ = Date_
        clsCos._Total_Cost = Cost
        ' Exists returns -1 when no record is found; any other value is compared with the new
        ' cost.
        Dim res As Integer = clsCos.Exists
        ' An existing record is deleted when Cost is empty, modified when it differs, and left
        ' alone when it is equal. For example, stored 500 with "500" does nothing, with "520"
        ' modifies and with "" deletes. No record leads to Insert.
        If res > -1 Then
            If Cost = "" Then
                clsCos.Delete()
            Else
                If Not res = Cost Then
                    clsCos.Modify()
                End If
            End If
        Else
            clsCos.Insert()
        End If
    End Sub

    '___________________INSERT, DELETE, MODIFY Y EXISTENCE de Volume.______________________________
    ''' <summary>
    ''' Insert
    ''' </summary>
    ''' <param name="Product_ID">Id del Producto a insertar</param>
    ''' <param name="Date_">Dia a insertar con el volumen</param>
    ''' <param name="Volume">Volumen que va a ser ingresado</param>
    ''' <remarks>Procedimiento para insertar volumen</remarks>
    Public Sub InsertVolume(ByVal Product_ID As Integer, ByVal Date_ As Date, ByVal Volume As String)
        clsVOL._Product_ID = Product_ID
        clsVOL._Date_ = Date_
        clsVOL._Volume = Volume
        ' The rolling average covers the seven days ending on Date_ (Date_ - 6 through Date_) and
        ' is computed before the insert.
        clsVOL.CalcRollingAverage(DateAdd("d", -6, Date_), Date_)
        clsVOL.Insert()

        clsVolObj._Date_ = Date_
        clsVolObj._Product_ID = Product_ID
        clsVolObj.cargarVolumeObjetivoDiario()
        ' The daily objective is written only when a positive goal was loaded.
        If clsVolObj._VolumeGoal > 0 Then
            clsVolObj.InsertVolumeObj()
        End If
    End Sub

    ''' <summary>
    ''' Llama a Exists, Modify, Insert o Delete dependiendo del resultado de Exists
    ''' </summary>
    ''' <param name="Product_ID">Producto</param>
    ''' <param name="Date_">Fecha</param>
    ''' <param name="Volume">Volumen</param>
    ''' <remarks></remarks>
    Public Sub SaveVolume(ByVal Product_ID As Integer, ByVal Date_ As Date, ByVal Volume As String)
        clsVOL._Product_ID = Product_ID
        clsVOL._Date_ = Date_
        clsVOL._Volume = Volume
        ' Here Exists is read as Single, and the rolling average runs before whichever branch
        ' follows.
        Dim res As Single = clsVOL.Exists
        clsVOL.CalcRollingAverage(DateAdd("d", -6, Date_), Date_)
        If res > -1 Then
            If Volume = "" Then
                clsVOL.Delete()
            Else
                ' Compares the stored value with the string through late binding, so the two are
                ' compared after VB's runtime type conversion.
                If Not res = Volume Then
                    clsVOL.Modify()
                End If
            End If
        Else
            clsVOL.Insert()

            ' Only the insert path writes a daily objective; modify and delete leave the
            ' objectives untouched.
            clsVolObj._Date_ = Date_
            clsVolObj._Product_ID = Product_ID

            clsVolObj.cargarVolumeObjetivoDiario()
            If clsVolObj._VolumeGoal > 0 Then
                clsVolObj.InsertVolumeObj()
            End If
        End If
    End Sub

    '_________________________________________________________________________________________
    '____________________________Funciones para DELETE al Volumen
    ''' <summary>
    ''' Funcion para borrar el volumen
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub DeleteVolume()
        ' Deletes whatever volume record clsVOL currently describes, i.e. the state left by
        ' SetVolumeID or the last save call.
        clsVOL.Delete()
    End Sub

    Public Sub UpdateVolObj(ByVal Product_ID As Integer, ByVal VolumeOBJ As Integer, ByVal from As Date, ByVal toD As Date)
        clsVolObj._Product_ID = Product_ID
        clsVolObj._VolumeGoal = VolumeOBJ

        Dim deltaVarUp As Single
        Dim deltaVarDown As Single

        ' The code relies on this call filling the two factors. With factors 1.1 and 0.9 and a
        ' goal of 1000, the bounds below become 1100 and 900.
        clsMod.returnModelVolumeOBJUpperLower(deltaVarUp, deltaVarDown)

        clsVolObj._VolumeGoalUpper = deltaVarUp * VolumeOBJ
        clsVolObj._VolumeGoalLower = deltaVarDown * VolumeOBJ

        ' Rewrites the objectives between from and toD with the goal and bounds set above.
        clsVolObj.update_VOLUME_OBJ(from, toD)
    End Sub

    Public Sub UpdateMODELVolObj(ByVal Product_ID As Integer, ByVal VolumeOBJ As Integer, ByVal from As Date, ByVal toD As Date, ByVal withVolOb As Boolean)

        clsVolObj._Product_ID = Product_ID
        clsVolObj._VolumeGoal = VolumeOBJ

        Dim ex As Single
        'Exists returns information that is printed if the volume object does not exist for some reason
        'If exists using the pricevolumeobj
        ex = clsVolObj.Exists_MODEL_VOLUME_OBJ

        Dim deltaVarUp As Single
        Dim deltaVarDown As Single
        'Gets the Variation Up and Down from the Model, used to calculate and write to the Volume_Obj 
        'Upper and Lower Variation Bounds
        clsMod.returnModelVolumeOBJUpperLower(deltaVarUp, deltaVarDown)

        'This code assigns the variation ups and downs to the upper and lower volume target for the VolObj
        'and therefore on the model used in MODEL_VOLUME_OBJ tab
        clsVolObj._VolumeGoalUpper = deltaVarUp * VolumeOBJ
        clsVolObj._VolumeGoalLower = deltaVarDown * VolumeOBJ


        ' Updates only when the stored goal differs, and inserts when it is absent. The bounds are
        ' set before either call so both writes carry them.
        If ex > -1 Then
            If Not ex = VolumeOBJ Then
                clsVolObj.update_MODEL_VOLUME_OBJ()
            End If
        Else
            clsVolObj.Insert_MODEL_VOLUME_OBJ()
        End If

        ' Optionally pushes the same goal and bounds to the daily objectives over the from to toD
        ' range.
        If withVolOb Then
            clsVolObj.update_VOLUME_OBJ(from, toD)
        End If

    End Sub
#End Region

#Region "Price Functions"
    ''' <summary>
    ''' Llama a price y actualiza la variable PublicID de la clase volume para poder hacer las modificaciones
    ''' correspondientes para luego actualizar los datos
    ''' </summary>
    ''' <value>le asigna a la variable PublicID de object el ID</value>
    ''' <returns>retorna la variable publicID de Price</returns>
    ''' <remarks></remarks>
    Public Function GetPriceID() As Integer
        ' Reads and writes the record ID on clsPRI; DeletePrice acts on that state.
        Return clsPRI._ID
    End Function
    Public Sub SetPriceID(ByVal ID As Integer)
        clsPRI._ID = ID
    End Sub

    '_________________________________________________________________________________________
    '__________________________________Funciones para INSERT al Price

    ''' <summary>
    ''' Procedimiento para insertar un Price
    ''' </summary>
    ''' <param name="StationName"></param>
    ''' <param name="Product_ID">El ID del Producto</param>
    ''' <param name="Date_">La fecha que se inserta</param>
    ''' <param name="KC_ID">El id de la est que manda</param>
    ''' <param name="PRICE">El Price que quiere insertar</param>
    ''' <remarks></remarks>
    Public Function InsertPrice(ByVal StationName As String, ByVal Product_ID As Integer, ByVal Date_ As Date, ByVal KC_ID As Integer, ByVal PRICE As String) As String
        ' Always inserts the price and returns a warning text, or an empty string. The warning
        ' fires when the price moves more than 3% from the previous one: with a previous price of
        ' 1000, above 1030 is reported as higher and below 970 as lower. A previous price of -1 or
        ' 0 skips the check.
        clsPRI._KC_ID = KC_ID
        clsPRI._Product_ID = Product_ID
        clsPRI._Date_ = Date_
        clsPRI._PRICE = PRICE

        'verificar si upper bound o lower bound
        Dim price_prev As Integer
        ' PrecioPrevio works from the station, product and date assigned just above.
        price_prev = clsPRI.PrecioPrevio()
        Dim val As String = ""
        'ojo hay que verificar si es que la anterior es 0
        If Not PRICE = "" Then
            If Not price_prev = -1 And Not price_prev = 0 Then
                ' PRICE is text and is compared numerically through late binding, so a non-numeric
                ' PRICE fails here.
                If price_prev * 1.03 < PRICE Then
                    val = ("El precio del día " + Date_.ToString + " de la estacion " + StationName + " es mayor al 3% del día anterior." + vbCrLf)
                End If
                If price_prev * 0.97 > PRICE Then
                    val = "El precio del día " + Date_.ToString + " de la estacion " + StationName + " es menor al 3% del día anterior." + vbCrLf
                End If
            End If
        End If

        clsPRI.Insert()
        Return val
    End Function

    ''' <summary>
    ''' Llama a Exists, Modify, Insert o Delete dependiendo del resultado de Exists
    ''' </summary>
    ''' <param name="StationName"></param>
    ''' <param name="Product_ID">Producto</param>
    ''' <param name="Date_">Fecha</param>
    ''' <param name="KC_ID">KC</param>
    ''' <param name="PRICE">Price</param>
    ''' <remarks></remarks>
    Public Function SavePrice(ByVal StationName As String, ByVal Product_ID As Integer, ByVal Date_ As Date, ByVal KC_ID As Integer, ByVal PRICE As String) As String
        clsPRI._KC_ID = KC_ID
        clsPRI._Product_ID = Product_ID
        clsPRI._Date_ = Date_
        clsPRI._PRICE = PRICE

        ' Exists and PrecioPrevio both read the state set above. Exists returns -1 when there is
        ' no stored price for this station, product and date.
        Dim res As Integer = clsPRI.Exists
        Dim price_prev As Integer = clsPRI.PrecioPrevio()

        'ojo hay que verificar si es que la anterior es 0
        Dim val As String = ""
        If Not PRICE = "" Then
            If Not price_prev = -1 And Not price_prev = 0 Then
                If price_prev * 1.03 < PRICE Then
                    val = ("El precio del día " + Date_.ToString + " de la estacion " + StationName + " es mayor al 3% del día anterior." + vbCrLf)
                End If
                If price_prev * 0.97 > PRICE Then
                    val = "El precio del día " + Date_.ToString + " de la estacion " + StationName + " es menor al 3% del día anterior." + vbCrLf
                End If
            End If
        End If

        ' Follows the same delete, modify, skip or insert rules as SaveCost. The 3% warning is
        ' built first and returned whichever write happens.
        If res > -1 Then
            If PRICE = "" Then
                clsPRI.Delete()
            Else
                If Not res = PRICE Then
                    clsPRI.Modify()
                End If
            End If
        Else
            clsPRI.Insert()
        End If
        Return val
    End Function

    '_________________________________________________________________________________________
    '____________________________Funciones para DELETE al Price
    ''' <summary>
    ''' Funcion para borrar un Price
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub DeletePrice()
        ' Deletes whatever price clsPRI currently describes, i.e. the state left by SetPriceID or
        ' the last save call.
        clsPRI.Delete()
    End Sub
#End Region

End Class
End Namespace
