' Builds a monthly budget compliance report that joins BUDGET to PRODUCT and to MODEL rows whose
' EDS_ID equals KC_ID, computing margin, volume and combined compliance as real over budget times
' 100.
Imports MySql.Data.MySqlClient
Imports System.Data
Namespace GalneNia
Public Class clsBUDGET

    Function ToReturnBudget(ByVal date1 As Date) As DataTable
        ' DaysInMonth gives the last day, so the range covers the whole month of date1 whatever
        ' its day, for example 1 to 30 for a 30-day month.
        Dim days As Integer = Date.DaysInMonth(date1.Year, date1.Month)
        Debug.Print("SELECT MODEL.Name, PRODUCT.PROD_NAME as Producto, MargenReal/MargenPPTO*100 as CumplimientoMargen, VolumenReal/VolumenPPTO*100 as CumplimientoVolumen,  (VolumenReal*MargenReal)/(VolumenPPTO*MargenPPTO)*100 as CumplimientoUB, MargenReal,MargenPPTO,VolumenReal,VolumenPPTO, MODEL.REGION  FROM BUDGET inner join MODEL on (BUDGET.EDS_ID=MODEL.EDS_ID and MODEL.EDS_ID=MODEL.KC_ID) inner join PRODUCT on BUDGET.Product_ID= PRODUCT.Prod_ID  where Date between '" & AssembleDate(New Date(date1.Year, date1.Month, 1)) & "' And '" & AssembleDate(New Date(date1.Year, date1.Month, days)) & "' order by Name, Product_ID;")
        ' CumplimientoUB multiplies both ratios: margin 12 on 10 and volume 90 on 100 give
        ' 1080/1000*100 = 108. The Debug.Print above must keep the same text.
        Return BD.ConsultView("SELECT MODEL.Name, PRODUCT.PROD_NAME as Producto, MargenReal/MargenPPTO*100 as CumplimientoMargen, VolumenReal/VolumenPPTO*100 as CumplimientoVolumen,  (VolumenReal*MargenReal)/(VolumenPPTO*MargenPPTO)*100 as CumplimientoUB, MargenReal,MargenPPTO,VolumenReal,VolumenPPTO, MODEL.REGION  FROM BUDGET inner join MODEL on (BUDGET.EDS_ID=MODEL.EDS_ID and MODEL.EDS_ID=MODEL.KC_ID) inner join PRODUCT on BUDGET.Product_ID= PRODUCT.Prod_ID  where Date between '" & AssembleDate(New Date(date1.Year, date1.Month, 1)) & "' And '" & AssembleDate(New Date(date1.Year, date1.Month, days)) & "' order by Name, Product_ID;")

    End Function
End Class
End Namespace
