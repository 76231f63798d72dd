' Lists products as ID and name rows for a period or station id, drawn from price, cost, volume or
' budget data. Each method builds SQL text with AssembleDate-formatted dates and concatenated ids,
' runs it through BD.ConsultView and joins to PRODUCT for names; the methods share no state.
Namespace GalneNia
Public Class clsPRODUCT
    Private ID As Integer
    Private Product_ID As Integer
    Private Product As String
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
    'Tabla Producto

    Function ToReturnProductsByEDSDateFromCostAndVolumeandPrice(ByVal EDS_ID As Integer, ByVal date1 As Date) As DataTable
        Dim days As Integer = date1.DaysInMonth(date1.Year, date1.Month)
        ' The range starts at date1 minus its own day number, which is the last day of the
        ' previous month, and ends at date1, so the 15th of April spans 31 March to 15 April
        ' inclusive. UNION drops ids repeated across PRICE (matched on KC_ID), COST and VOLUME.
        Return BD.ConsultView("select distinct Product_ID, PROD_NAME from (SELECT distinct Product_ID FROM PRICE where KC_ID = " & EDS_ID & " AND ((Date) Between '" & AssembleDate(date1.AddDays(date1.Day * -1)) & "' And '" & AssembleDate(date1) & "') UNION " & " SELECT distinct Product_ID FROM COST where EDS_ID = " & EDS_ID & " AND ((Date) Between '" & AssembleDate(date1.AddDays(date1.Day * -1)) & "' And '" & AssembleDate(date1) & "') UNION " & " SELECT distinct Product_ID  FROM VOLUME where EDS_ID = " & EDS_ID & "  AND ((Date) Between '" & AssembleDate(date1.AddDays(date1.Day * -1)) & "' And '" & AssembleDate(date1) & "')) as tab1 inner join PRODUCT on tab1.Product_ID = PRODUCT.PROD_ID order by Product_ID")
    End Function

    'tabla Product
    Function ToReturnProductFromBudget(ByVal date1 As Date) As DataTable
        Dim days As Integer = date1.DaysInMonth(date1.Year, date1.Month)
        ' For any day in April, days is 30, so the BETWEEN range covers day 1 through day 30 of
        ' that month.
        Dim dateInitial As Date = New Date(date1.Year, date1.Month, 1)
        Dim dateEnd As Date = New Date(date1.Year, date1.Month, days)
        Return BD.ConsultView("select distinct Product_ID, PROD_NAME from BUDGET inner join PRODUCT on BUDGET.Product_ID= PRODUCT.Prod_ID  where Date Between '" & AssembleDate(dateInitial) & "' And '" & AssembleDate(dateEnd) & "'")
    End Function

    Function ToReturnProductsByPrice(ByVal Date_ As Date) As DataTable
        ' Keeps a product only if its price on Date_ differs from its price the day before for the
        ' same KC_ID. When there is no prior-day row, the subquery yields NULL and the row is
        ' dropped.
        Return BD.ConsultView("SELECT DISTINCT PRICE.Product_ID, PROD_NAME FROM PRICE inner join MODEL on (PRICE.KC_ID=MODEL.KC_ID) inner join PRODUCT on (PRICE.Product_ID= PRODUCT.Prod_ID) where PRICE.Date = '" & AssembleDate(Date_) & "' and MODEL.EDS_ID = MODEL.KC_ID and (PRICE <> (select PRICE2.Price from PRICE as PRICE2 where PRICE2.Product_ID=PRICE.Product_ID and PRICE2.KC_ID = PRICE.KC_ID and PRICE2.Date =  DATE_ADD(PRICE.Date,INTERVAL -1 DAY))) order by Product_ID;")
    End Function

    Function returnAllProductsByModelEDS_ID(EDS_ID As Integer) As DataTable
        ' Returns every product ever priced under this KC_ID, whatever the date.
        Return BD.ConsultView("select distinct Prod_ID,PROD_NAME  from PRICE inner join PRODUCT on  PRODUCT.Prod_ID = PRICE.PRODUCT_ID where PRICE.KC_ID=" + EDS_ID.ToString())
    End Function
    Function returnAllProducts() As DataTable
        Return BD.ConsultView("Prod_ID, PROD_NAME", "PRODUCT")
    End Function
End Class
End Namespace
