Imports MySql.Data.MySqlClient

Namespace GalneNia
''' <summary>
''' Holds one PRICE row key (KC_ID, Product_ID, Date_) with its price text and recommended price,
''' and builds many reporting queries that join PRICE with MODEL, PRODUCT, COST and VOLUME. Most
''' read queries filter on EDS_ID, Product_ID and Date_, and several match the EDS_ID field against
''' the KC_ID column. Exists, PrecioPrevio, Modify, Insert and Delete key on KC_ID instead, so both
''' IDs must be set for the call in use. The price is held as text with the sentinel "NULL", and
''' PriceLiteral converts it into an SQL NULL or a culture-independent number before any write.
''' </summary>
Public Class clsPRICE
#Region "variables"

    Private ID As Integer
    Private EDS_ID As Integer
    Private KC_ID As Integer
    Private Product_ID As Integer
    Private Product As String
    Private Date_ As Date
    ''' <summary>
    ''' Kept as text so that an empty input can be carried as the sentinel "NULL" until a write.
    ''' </summary>
    Private PRICE As String
    Private Recommended_Price As Integer

#End Region


#Region "propiedades"

    Public Property _ID() As Integer
        Get
            Return ID
        End Get
        Set(ByVal value As Integer)
            ID = value
        End Set
    End Property

 
    Public Property _EDS_ID() As Integer
        Get
            Return EDS_ID
        End Get
        Set(ByVal value As Integer)
            EDS_ID = value
        End Set
    End Property
    
    ''' <summary>
    ''' KEY ACCOUNT ID
    ''' </summary>
    Public Property _KC_ID() As Integer
        Get
            Return KC_ID
        End Get
        Set(ByVal value As Integer)
            KC_ID = value
        End Set
    End Property
    Public Property _Product_ID() As Integer
        Get
            Return Product_ID
        End Get
        Set(ByVal value As Integer)
            Product_ID = value
        End Set
    End Property
    Public Property _Product() As String
        Get
            Return Product
        End Get
        Set(ByVal value As String)
            Product = value
        End Set
    End Property
    Public Property _Date_() As Date
        Get
            Return Date_
        End Get
        Set(ByVal value As Date)
            Date_ = value
        End Set
    End Property
    ''' <summary>
    ''' An empty string or Nothing is stored as "NULL". If the property is never assigned, the field
    ''' stays Nothing, and PriceLiteral later raises a FormatException for it.
    ''' </summary>
    Public Property _PRICE() As String
        Get
            Return PRICE
        End Get
        Set(ByVal value As String)
            If value = "" Then
                PRICE = "NULL"
            Else
                PRICE = value
            End If
        End Set
    End Property
    Public Property _Recommended_Price() As Integer
        Get
            Return Recommended_Price
        End Get
        Set(ByVal value As Integer)
            Recommended_Price = value
        End Set
    End Property
#End Region
#Region "metodosReadOnly"
    Function ToReturnMyInfo() As DataTable
        ' The EDS_ID field is compared with the PRICE.KC_ID column, so this returns the prices
        ' recorded under that ID on Date_ with product names, ordered by PRODUCT.Split.
        ToReturnMyInfo = BD.ConsultView("PRODUCT.Prod_id, PRODUCT.PROD_NAME, PRICE.PRICE, PRICE.Recommended_Price, PRICE.Date", "PRICE inner join PRODUCT on PRICE.Product_id = PRODUCT.Prod_id ", "KC_ID = " & EDS_ID.ToString & " and PRICE.Date = '" & Utilities.AssembleDate(Date_) & "'  order by PRODUCT.Split")
    End Function

    Function oneDayLess(ByVal Date1 As Date) As Date
        ' DateAdd crosses month and year boundaries, so the first day of a month yields the last
        ' day of the previous month.
        Return DateAdd(DateInterval.Day, -1, Date1)
    End Function
    Function ToReturnCompetitors() As DataTable

        ' The second argument carries the joins, the full WHERE and the ORDER BY. CC is a
        ' correlated subquery that gives the same KC_ID and product's price on the previous day,
        ' or NULL when that day has no row. Only active MODEL rows of the station whose KC_ID
        ' differs from EDS_ID are listed, ordered by product and then by sort order.
        ToReturnCompetitors = BD.ConsultView("MODEL.Name,MODEL.Brand ,PRODUCT.Prod_id, PRODUCT.PROD_NAME,  PRICE.PRICE, (SELECT Price1.PRICE FROM PRICE as Price1 where Price1.KC_ID = PRICE.KC_ID and Price1.Product_ID= PRICE.Product_ID and Price1.Date = '" & Utilities.AssembleDate(oneDayLess(Date_)) & "') as CC, PRICE.Date",
                                             "PRICE inner join PRODUCT on PRICE.Product_id = PRODUCT.Prod_id inner join MODEL on PRICE.KC_ID = MODEL.KC_ID where MODEL.EDS_ID = " & EDS_ID.ToString & " and MODEL.KC_ID <> MODEL.EDS_ID and PRICE.Date = '" & Utilities.AssembleDate(Date_) & "' and Active=1 order by PRODUCT.Prod_id,MODEL.Sort_Order")
    End Function

    Function ToReturnCompetitorsByEDSDateProduct1(ByVal DateFrom As Date, ByVal DateTo As Date) As DataTable

        ' Returns the distinct active MODEL rows of the station whose KC_P flag for Product_ID is
        ' 1. For Product_ID 3, the condition tests KC_P3.
        ToReturnCompetitorsByEDSDateProduct1 = BD.ConsultView("SELECT distinct MODEL.KC_ID, MODEL.Name, MODEL.Brand FROM  MODEL WHERE Active=1 and MODEL.EDS_ID = " & EDS_ID.ToString & "  AND MODEL.KC_P" & Product_ID & " =1 order by SORT_ORDER;")
    End Function
    Function ToReturnAllStationsNotDate() As DataTable
        ' Lists each active KC_ID that has at least one PRICE row dated differently from Date_,
        ' with its brand, name, user and email, grouped to one row per KC_ID.
        ToReturnAllStationsNotDate = BD.ConsultView("select distinct   PRICE.KC_ID, MODEL.Brand,  MODEL.Name,  MODEL.User AS User, MODEL.Email from PRICE inner join MODEL on (PRICE.KC_ID= MODEL.KC_ID)   where MODEL.ACTIVE=1 AND Date <> '" & Utilities.AssembleDate(Date_) & "' group by   PRICE.KC_ID;")
    End Function


    Function ToReturnStationsenterDatainDate() As DataTable
        ' Returns the KC_IDs with a non-null price on Date_. The inner join drops PRICE rows that
        ' have no MODEL row.
        ToReturnStationsenterDatainDate = BD.ConsultView("select distinct   PRICE.KC_ID  from PRICE inner join MODEL on PRICE.KC_ID=MODEL.KC_ID where Date = '" & Utilities.AssembleDate(Date_) & "' and PRICE is not null;")
    End Function

    Function ToReturnAllStationsNotDateOnlyEDS() As DataTable
        ' Same selection as ToReturnAllStationsNotDate, but limited to MODEL rows whose EDS_ID
        ' equals the price's KC_ID.
        ToReturnAllStationsNotDateOnlyEDS = BD.ConsultView("select distinct MODEL.EDS_ID, PRICE.KC_ID from PRICE inner join MODEL on PRICE.KC_ID=MODEL.KC_ID where Date <> '" & Utilities.AssembleDate(Date_) & "' and MODEL.EDS_ID=PRICE.KC_ID;")
    End Function


    Function ToReturnStationsenterDatainDateOnlyEDS() As DataTable
        ' Same selection as ToReturnStationsenterDatainDate, limited to MODEL rows whose EDS_ID
        ' equals their KC_ID.
        ToReturnStationsenterDatainDateOnlyEDS = BD.ConsultView("select distinct MODEL.EDS_ID, PRICE.KC_ID  from PRICE inner join MODEL on PRICE.KC_ID=MODEL.KC_ID where MODEL.EDS_ID=MODEL.KC_ID and Date = '" & Utilities.AssembleDate(Date_) & "' and PRICE is not null;")
    End Function

    Function ToReturnPriceOneDayChange(ByVal filter As String) As DataTable

        ' PRICE is self-joined to the same KC_ID and product one day earlier, and NewPrice is
        ' today's price minus yesterday's. A move from 10.2 to 10.5 gives 0.3. Days without a
        ' previous-day row, and unchanged prices, are dropped. filter is appended verbatim after
        ' "and", so it must be a non-empty SQL condition over these tables.
        ToReturnPriceOneDayChange = BD.ConsultView("SELECT MODEL.KC_ID, PRICE.Product_ID, " & _
                                " Name, Brand, PRICE.PRICE - PRICE2.PRICE as NewPrice, REGION, Market, Submarket " & _
                                "FROM PRICE inner join PRICE AS PRICE2 " & _
                                "ON (PRICE2.Product_ID=PRICE.Product_ID and PRICE2.KC_ID = PRICE.KC_ID and PRICE2.Date =  DATE_ADD(PRICE.Date,INTERVAL -1 DAY)) " & _
                                "inner join MODEL on (PRICE.KC_ID=MODEL.KC_ID) " & _
                                "where PRICE.Date ='" & Utilities.AssembleDate(Date_) & "' and PRICE2.PRICE <> PRICE.PRICE and " & filter & " " & _
                                "ORDER BY  MODEL.KC_ID, PRICE.Product_ID;")
    End Function

    Function ToReturnByEDSDateProduct(ByVal DateFrom As Date, ByVal DateTo As Date) As DataTable

        ' Returns every KC_ID linked to the station through MODEL for one product over the
        ' inclusive date range, ordered by date and then by KC_ID.
        ToReturnByEDSDateProduct = BD.ConsultView("SELECT PRICE.Date, PRICE.KC_ID, PRICE.PRICE FROM PRICE inner join MODEL on PRICE.KC_ID=MODEL.KC_ID " & _
                                                  "WHERE ((MODEL.EDS_ID = " & EDS_ID.ToString & ") AND ((PRICE.Date) Between '" & Utilities.AssembleDate(DateFrom) & "' And '" & Utilities.AssembleDate(DateTo) & "') AND ((PRICE.Product_ID)=" & Product_ID.ToString & ")) order by date, PRICE.KC_ID;")
    End Function
    Function ToReturnByEDSDate(ByVal date1 As Date) As DataTable

        ' The range spans day 1 to the month's last day, for example 1 to 31, and only the
        ' station's own row (MODEL KC_ID equal to EDS_ID) is included.
        Dim days As Integer = Date.DaysInMonth(date1.Year, date1.Month)
        ToReturnByEDSDate = BD.ConsultView("SELECT Date, PRICE, Product_ID  FROM PRICE inner join MODEL on PRICE.KC_ID=MODEL.KC_ID where MODEL.KC_ID= MODEL.EDS_ID and MODEL.EDS_ID = " & EDS_ID & " AND ((Date) Between '" & Utilities.AssembleDate(New Date(date1.Year, date1.Month, 1)) & "' And '" & Utilities.AssembleDate(New Date(date1.Year, date1.Month, days)) & "') " & _
                                           " order by Date")

    End Function

    Function returnMarginByEDSProduct(ByVal FromDate As Date, ByVal toDate As Date) As DataSet
        ' Margin is the price minus COST.Total_Cost for the same ID, date and product; a price of
        ' 12.0 with a cost of 10.5 gives 1.5. The VOLUME join contributes no columns and only
        ' keeps days that also have a VOLUME row.
        returnMarginByEDSProduct = BD.ConsultViewDataSet("SELECT date(PRICE.Date) as Fecha, (PRICE.PRICE - COST.Total_Cost) as Margin " & _
                                                            " FROM PRICE inner join COST on (PRICE.KC_ID=COST.EDS_ID and PRICE.Date=COST.Date and PRICE.Product_ID=COST.Product_ID)  " & _
                                                            " inner join VOLUME on (PRICE.KC_ID=VOLUME.EDS_ID" & _
                                                            " and PRICE.Date=VOLUME.Date and PRICE.Product_ID=VOLUME.Product_ID) " & _
                                                            " WHERE (KC_ID=" & EDS_ID.ToString & ") AND (PRICE.Product_ID=" & Product_ID.ToString & ") AND (PRICE.Date BETWEEN '" & Utilities.AssembleDate(FromDate) & "' AND '" & Utilities.AssembleDate(toDate) & "') " & _
                                                            "Order by PRICE.Date;")
    End Function
    Function returnPriceByEDSProduct(ByVal FromDate As Date, ByVal toDate As Date) As DataSet
        ' Returns the station's own price series, with MODEL.KC_ID equal to EDS_ID, for one
        ' product over the inclusive range.
        returnPriceByEDSProduct = BD.ConsultViewDataSet("SELECT date(PRICE.Date) as Fecha, " & _
                                                        " PRICE.PRICE  as Price " & _
                                                        " FROM PRICE inner join MODEL on PRICE.KC_ID=MODEL.KC_ID " & _
                                                        " WHERE (((MODEL.EDS_ID)=" & EDS_ID.ToString & ") AND ((PRICE.Product_ID)=" & Product_ID.ToString & ") AND (PRICE.Date " & _
                                                        "BETWEEN '" & Utilities.AssembleDate(FromDate) & "' AND '" & Utilities.AssembleDate(toDate) & "') " & _
                                                        " AND ((MODEL.KC_ID) = MODEL.EDS_ID)) Order by PRICE.Date;")
    End Function
    Function returnPriceModelByEDSProductZeroAxes(ByVal FromDate As Date, ByVal toDate As Date) As DataSet
        ' For each other active station linked to EDS_ID, the price is reported relative to that
        ' station's product 1 price on the same date. A product price of 11.0 against a product 1
        ' price of 10.0 gives 1.0, and product 1 itself gives 0. When product 1 has no price that
        ' day, the subquery is NULL and so is Price.
        returnPriceModelByEDSProductZeroAxes = BD.ConsultViewDataSet("SELECT  PRICE.KC_ID, " & _
                                                        "(PRICE.Date) as Fecha, PRICE.PRICE - " & _
                                                        "(SELECT pri.PRICE FROM PRICE as pri  " & _
                                                        "WHERE (pri.KC_ID=PRICE.KC_ID)   AND (pri.Product_ID=1) AND (pri.Date = PRICE.Date)) as Price  , " & _
                                                        "MODEL.NAME as Name, MODEL.Brand  " & _
                                                        "FROM PRICE INNER JOIN MODEL ON (PRICE.KC_ID = MODEL.KC_ID)  " & _
                                                        "WHERE PRICE.PRICE is not null and Active <> 0 and (MODEL.EDS_ID=" & EDS_ID.ToString & ") AND (MODEL.EDS_ID<>MODEL.KC_ID)  " & _
                                                        "AND (PRICE.Product_ID=" & Product_ID.ToString & ") AND (PRICE.Date Between '" & Utilities.AssembleDate(FromDate) & "' AND '" & Utilities.AssembleDate(toDate) & "')  " & _
                                                        "Order by PRICE.KC_ID, Fecha;")
    End Function
    Function returnPriceModelByEDSProduct(ByVal FromDate As Date, ByVal toDate As Date, ByVal AllPricesFull As Boolean) As DataSet
        ' With AllPricesFull and Product_ID at most 3, the product is paired with Product_ID + 3.
        ' For example, 2 selects products 2 and 5 and accepts either the KC_P2 or the KC_P5 flag.
        ' Name joins the model name and the product name so the two series stay apart.
        If AllPricesFull = True And Product_ID <= 3 Then
            Return BD.ConsultViewDataSet("SELECT  PRICE.KC_ID, " & _
                                                        "(PRICE.Date) as Fecha,   PRICE.PRICE as Price,  " & _
                                                        "concat(MODEL.NAME, '-', PRODUCT.PROD_NAME )  as Name, MODEL.Brand  " & _
                                                        "FROM PRICE INNER JOIN MODEL ON (PRICE.KC_ID = MODEL.KC_ID) inner join PRODUCT on PRODUCT.Prod_ID = PRICE.Product_ID " & _
                                                        " WHERE PRICE.PRICE is not null and Active <> 0 and (KC_P" & Product_ID.ToString & " =1 or KC_P" & (Product_ID + 3).ToString & " = 1 ) and (MODEL.EDS_ID=" & EDS_ID.ToString & ") AND (MODEL.EDS_ID<>MODEL.KC_ID)  " & _
                                                        "AND (PRICE.Product_ID=" & Product_ID.ToString & " or PRICE.Product_ID=" & Product_ID.ToString & " + 3) AND (PRICE.Date Between '" & Utilities.AssembleDate(FromDate) & "' AND '" & Utilities.AssembleDate(toDate) & "') " & _
                                                        "Order by MODEL.SORT_ORDER, PRICE.KC_ID, PRICE.Product_ID, Fecha;")
        Else
            ' Otherwise only the single product is read, and the model's KC_P flag for it must be
            ' 1.
            Return BD.ConsultViewDataSet("SELECT  PRICE.KC_ID, " & _
                                                        "(PRICE.Date) as Fecha,   PRICE.PRICE as Price," & _
                                                        " MODEL.NAME as Name, MODEL.Brand  " & _
                                                        "FROM PRICE INNER JOIN MODEL ON (PRICE.KC_ID = MODEL.KC_ID)  " & _
                                                        "WHERE PRICE.PRICE is not null and Active <> 0 and KC_P" & Product_ID.ToString & " =1 and (MODEL.EDS_ID=" & EDS_ID.ToString & ") AND (MODEL.EDS_ID<>MODEL.KC_ID)  " & _
                                                        "AND (PRICE.Product_ID=" & Product_ID.ToString & ") AND (PRICE.Date Between '" & Utilities.AssembleDate(FromDate) & "' AND '" & Utilities.AssembleDate(toDate) & "') " & _
                                                        "Order by   MODEL.SORT_ORDER, PRICE.KC_ID, Fecha;")
        End If
    End Function
    ''' <summary>
    ''' The inner derived table collapses MODEL to one row per KC_Id and Brand using max(active),
    ''' limited to brands matching the client-name setting with LIKE and to the level column equal
    ''' to the trimmed, escaped Filter_Name. Prices are then averaged per date and brand; three
    ''' stations at 10, 11 and 12 give Price 11 and N_Outl 3. Filter_Name must not be Nothing,
    ''' because Trim is called on it.
    ''' </summary>
    Function returnPriceByProductDateModel(ByVal FromDate As Date, ByVal toDate As Date, ByVal Level_name As String, ByVal Filter_Name As String) As DataSet
        Return BD.ConsultViewDataSet("Select tab1.Date as Fecha, tab1.Brand, Product_ID, tab1.Price, N_Outl    " & _
                                      "from (Select PRICE.Date, tab1.Brand, Avg(PRICE.Price) As Price, Product_ID, COUNT(PRICE.KC_ID) AS N_Outl  " & _
                                      "FROM PRICE INNER JOIN (Select  KC_Id, Brand, max(active) AS active FROM MODEL where  MODEL.Brand like '" & Utilities.SettingClienteName & "' and MODEL." & Level_name & "='" & MySqlHelper.EscapeString(Filter_Name.Trim) & "' GROUP BY  KC_Id, Brand) AS tab1 " & _
                                      "ON (PRICE.KC_ID = tab1.KC_ID)  where ((PRICE.Product_ID=" & Product_ID.ToString & ")  " & _
                                      " And (tab1.Active = 1) And (PRICE.Date BETWEEN '" & Utilities.AssembleDate(FromDate) & "' " & _
                                      " And '" & Utilities.AssembleDate(toDate) & "') )  " & _
                                      "GROUP BY PRICE.Date, tab1.Brand order by Brand) tab1   order by  Brand, Fecha asc;")
    End Function

    Function returnPriceByProductDateModel2ZeroAxes(ByVal FromDate As Date, ByVal toDate As Date, ByVal Level_name As String, ByVal Filter_Name As String, ByVal AllPricesFull As Boolean) As DataSet
        ' Each brand's average price among rows with KC_ID different from EDS_ID is reduced by the
        ' subquery's average over all active models of that brand at the level on the same date.
        ' tab2 counts the MODEL rows per brand with KC_ID different from EDS_ID and keeps the nine
        ' largest counts, so the inner join keeps only those brands, and N_Outl here counts
        ' models, not prices.
        Return BD.ConsultViewDataSet("Select tab1.Date as Fecha, tab1.Brand, tab1.Price - " & _
                                      "(SELECT Avg(pri.Price) FROM PRICE as pri INNER JOIN MODEL as mol ON (pri.KC_ID = mol.KC_ID)  " & _
                                      "where ((pri.Product_ID=" & Product_ID.ToString & ") AND (tab1.Brand = mol.Brand) AND  (mol.Active=1) AND (pri.Date = tab1.Date) AND (mol." & Level_name & "='" & MySqlHelper.EscapeString(Filter_Name.Trim) & "'))  " & _
                                      "GROUP BY pri.Date, mol.Brand) as PRICE," & _
                                      " tab2.N_Outl " & _
                                      " from (SELECT PRICE.Date, MODEL.Brand, Avg(PRICE.Price) AS Price  " & _
                                      "FROM PRICE INNER JOIN MODEL ON (PRICE.KC_ID = MODEL.KC_ID)   " & _
                                      " where ((PRICE.Product_ID=" & Product_ID.ToString & ") AND ((MODEL.KC_ID) <> MODEL.EDS_ID) AND (MODEL.Active=1) AND (PRICE.Date BETWEEN '" & Utilities.AssembleDate(FromDate) & "' " & _
                                      " And '" & Utilities.AssembleDate(toDate) & "') AND (MODEL." & Level_name & "='" & MySqlHelper.EscapeString(Filter_Name.Trim) & "'))   " & _
                                      " GROUP BY PRICE.Date, MODEL.Brand order by Brand) as tab1 inner join (SELECT  MODEL.Brand, Count(MODEL.Brand) AS N_Outl  " & _
                                      " FROM(MODEL) WHERE (MODEL.EDS_ID <> MODEL.KC_ID) AND (MODEL." & Level_name & "='" & MySqlHelper.EscapeString(Filter_Name.Trim) & "')   " & _
                                      " GROUP BY  MODEL." & Level_name & ", MODEL.Brand   " & _
                                      " Order By N_Outl Desc Limit 0,9) as tab2 on tab1.Brand = tab2.Brand order by Brand, Fecha;")
    End Function
    Function returnPriceByProductDateModel2(ByVal FromDate As Date, ByVal toDate As Date, ByVal Level_name As String, ByVal Filter_Name As String, ByVal AllPricesFull As Boolean) As DataSet
        ' Like returnPriceByProductDateModel, but with no brand restriction. In this branch,
        ' products Product_ID and Product_ID + 3 are both read, and Product_ID is part of the
        ' GROUP BY, so each brand gets one series per product.
        If AllPricesFull = True And Product_ID <= 3 Then


            Return BD.ConsultViewDataSet("Select tab1.Date as Fecha, tab1.Brand, Product_ID, tab1.Price, N_Outl    " & _
                                          "from (Select PRICE.Date, tab1.Brand, Avg(PRICE.Price) As Price, Product_ID, COUNT(PRICE.KC_ID) AS N_Outl  " & _
                                          "FROM PRICE INNER JOIN (Select  KC_Id, Brand, max(active) AS active FROM MODEL where MODEL." & Level_name & "='" & MySqlHelper.EscapeString(Filter_Name.Trim) & "' GROUP BY  KC_Id, Brand) AS tab1 " & _
                                          "ON (PRICE.KC_ID = tab1.KC_ID)  where (( PRICE.Product_ID=" & Product_ID.ToString & " or PRICE.Product_ID=" & Product_ID.ToString & " + 3)   " & _
                                          " And (tab1.Active = 1) And (PRICE.Date BETWEEN '" & Utilities.AssembleDate(FromDate) & "' " & _
                                          " And '" & Utilities.AssembleDate(toDate) & "') )  " & _
                                          "GROUP BY PRICE.Date, tab1.Brand,Product_ID order by Brand) tab1   order by   Brand, Product_ID, Fecha asc;")
        Else
            ' Single-product form: the average price and the count of price rows per date and
            ' brand.
            Return BD.ConsultViewDataSet("Select tab1.Date as Fecha, tab1.Brand, Product_ID, tab1.Price, N_Outl    " & _
                                         "from (Select PRICE.Date, tab1.Brand, Avg(PRICE.Price) As Price, Product_ID, COUNT(PRICE.KC_ID) AS N_Outl  " & _
                                         "FROM PRICE INNER JOIN (Select  KC_Id, Brand, max(active) AS active FROM MODEL where MODEL." & Level_name & "='" & MySqlHelper.EscapeString(Filter_Name.Trim) & "' GROUP BY  KC_Id, Brand) AS tab1 " & _
                                         "ON (PRICE.KC_ID = tab1.KC_ID)  where ((PRICE.Product_ID=" & Product_ID.ToString & ")  " & _
                                         " And (tab1.Active = 1) And (PRICE.Date BETWEEN '" & Utilities.AssembleDate(FromDate) & "' " & _
                                         " And '" & Utilities.AssembleDate(toDate) & "') )  " & _
                                         "GROUP BY PRICE.Date, tab1.Brand order by Brand) tab1   order by  Brand, Fecha asc;")
        End If
    End Function

    Function PrecioPrevio() As Integer
        Dim dt As DataTable
        dt = BD.ConsultView("PRICE", "PRICE", "PRICE.KC_ID = " & KC_ID.ToString & " and PRICE.Date = '" & Utilities.AssembleDate(DateAdd(DateInterval.Day, -1, Date_)) & "' and Product_ID=" & Product_ID.ToString)
        ' Reads the previous day's price for KC_ID and the product. It returns -1 when there is no
        ' row, 0 when the stored price is null, and otherwise the value as an Integer.
        If dt.Rows.Count > 0 Then Return Utilities.NZ(dt.Rows(0).Item(0), 0) Else Return -1
    End Function

    Function verificarDiaPresente() As Boolean
        Dim dt As DataTable
        ' count(PRICE) skips null prices, so only recorded product 1 prices on Date_ are counted.
        ' The day counts as present from 16 upward: 15 gives False and 16 gives True.
        dt = BD.ConsultView("count(PRICE)", "PRICE", " PRICE.Date = '" & Utilities.AssembleDate(Date_) & "' and Product_ID=1")
        If dt.Rows.Count > 0 Then Return Utilities.NZ(dt.Rows(0).Item(0), 0) > 15 Else Return False
    End Function
    Function verificarDiaAnterior() As Boolean
        Dim dt As DataTable
        ' Applies the same more-than-15 rule as verificarDiaPresente to the day before Date_.
        dt = BD.ConsultView("count(PRICE)", "PRICE", " PRICE.Date = '" & Utilities.AssembleDate(DateAdd(DateInterval.Day, -1, Date_)) & "' and Product_ID=1")
        If dt.Rows.Count > 0 Then Return Utilities.NZ(dt.Rows(0).Item(0), 0) > 15 Else Return False
    End Function

#End Region

#Region "Metodos de actualización"
    Function Exists() As Integer
        Dim dt As DataTable
        dt = BD.ConsultView("PRICE", "PRICE", "PRICE.KC_ID = " & KC_ID.ToString & " and PRICE.Date = '" & Utilities.AssembleDate(Date_) & "' and Product_ID=" & Product_ID.ToString)
        ' Returns the stored price for the key, or -1 when there is no row. A null price and a
        ' zero price both come back as 0.
        If dt.Rows.Count > 0 Then Return Utilities.NZ(dt.Rows(0).Item(0), 0) Else Return -1
    End Function
    ''' <summary>
    ''' The "NULL" sentinel becomes an SQL NULL. Other text is parsed with the invariant culture and
    ''' Float style, so "10.50" is written as "10.5", while a comma such as "10,5" fails to parse
    ''' and raises a FormatException.
    ''' </summary>
    Private Function PriceLiteral() As String
        If PRICE = "NULL" Then Return "NULL"
        Dim value As Double
        If Double.TryParse(PRICE, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, value) Then
            Return value.ToString("R", System.Globalization.CultureInfo.InvariantCulture)
        End If
        Throw New FormatException("Invalid price value.")
    End Function
    Function Modify() As Integer
        Try
            ' Matches on KC_ID, Product_ID and Date_. Any exception, including the FormatException
            ' from PriceLiteral, makes the method return 0 instead of 1.
            BD.ConsultUpdate("PRICE", "PRICE=" & PriceLiteral(), "KC_ID=" & KC_ID.ToString & " and Product_ID=" & Product_ID.ToString & " and Date='" & Utilities.AssembleDate(Date_) & "'")
            Return 1
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Sub Insert()
        Try
            ' The value order must match the column list
            ' PRICE(KC_ID,Product_ID,Date,PRICE,Recommended_Price). An exception is reported in a
            ' message box rather than passed to the caller.
            BD.ConsultInsert(KC_ID.ToString & "," & Product_ID.ToString & ",'" & Utilities.AssembleDate(Date_) & "'," & PriceLiteral() & "," & Recommended_Price.ToString, "PRICE(KC_ID,Product_ID,Date,PRICE,Recommended_Price)")
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Function Delete() As Integer
        Try
            ' When ConsultDelete returns 0, a message is shown and 0 is returned; otherwise the
            ' result is 1. Any exception also gives 0.
            If BD.ConsultDelete("PRICE", "KC_ID=" & KC_ID & " and Product_ID =" & Product_ID & "  and Date='" & Utilities.AssembleDate(Date_) & "'") = 0 Then
                MsgBox("Can't delete , is in use")
                Return 0
            End If
            Return 1
        Catch ex As Exception
            Return 0
        End Try
    End Function
#End Region

End Class
End Namespace
