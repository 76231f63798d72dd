' Reads the pricing rules of one station, chosen by the _EDS_ID property, which must be set before
' returnRulesbyEDS is called.
Namespace GalneNia
Public Class clsRULES
    Private EDS_ID As Integer

    Public Property _EDS_ID() As Integer
        Get
            Return EDS_ID
        End Get
        Set(ByVal value As Integer)
            EDS_ID = value
        End Set
    End Property


    ' Tabla Rule
    Function returnRulesbyEDS() As DataTable
        ' The left join keeps rules that have no RULE_PROD, giving a null ProdRule. If EDS_ID was
        ' never set, the query filters on 0.
        Return BD.ConsultView("SELECT ID, PRODUCT.PROD_NAME as Producto, Benchmark, P2.Prod_ID as ProdRule, Range1 as Rango1, Range2  as Rango2, ChangeMin, ChangeMax FROM RULES inner join PRODUCT on RULES.Product_ID = PRODUCT.Prod_ID left join PRODUCT as P2 on RULES.RULE_PROD = P2.Prod_ID where EDS_ID = " + EDS_ID.ToString() + " order by PRODUCT.Prod_ID ")
    End Function


End Class
End Namespace
