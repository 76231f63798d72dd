' Loads the optimization screen's grids for today's date and looks up area price ceilings.
' GetOptdata asks ctl for the station's info and its competitors. It loads a rules grid whose
' benchmark price is resolved per rule inside one SQL query, then adds each rule's two ranges to
' that price. It then strips the leading word from each competitor column header and stores the
' distinct words in the form-level array and cantColum fields. Finally it calls setOptStyle and
' hides helper columns. obtenerCeilingsByEDS works on its own: it returns three scaled ceilings
' through ByRef arguments and reports whether a ceiling row was found.
Imports Microsoft.VisualBasic.PowerPacks
Imports System.Data.Odbc
Imports Syncfusion.GridHelperClasses
Imports Syncfusion.Windows.Forms.Grid
Imports System.Drawing.SystemIcons
Imports System.Drawing.Drawing2D
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports ZedGraph
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports GMap.NET.MapProviders
Imports GMap.NET.Internals
Namespace GalneNia
Partial Public Class frmMain1
    Inherits Syncfusion.Windows.Forms.MetroForm

    ''' <summary>
    ''' Filled by GetOptdata with the distinct leading words of the competitor column headers, in
    ''' column order; cantColum counts how many were stored. Both keep their values on the form
    ''' after the method returns.
    ''' </summary>
    Dim array() As String
    Dim cantColum As Integer

    Public Sub GetOptdata()
        ctl.ReturnMyInfo(Utilities.AssembleDate(TodayDate), dtsInfo, "")
        dgvCompetitors.DataSource = Nothing
        dgvCompetitors.DataSource = ctl.returnCompetitorsInfo(Utilities.AssembleDate(TodayDate), dtsInfo)

        dgvOptimizeRules.DataSource = Nothing
        ' Each rule row belongs to the station given by ctl.GetEDS_ID, and its Benchmark picks how
        ' the reference price is found among today's active rows. LWSTG1F, LWSTG2F and LWSTG3F
        ' take the cheapest competitor price (MODEL.KC_ID<>EDS_ID) for Product_ID 4, 5 or 6.
        ' LOWEST, HIGHEST and Average take the minimum, maximum or mean competitor price for the
        ' rule's product. Grade1 takes the station's own price (KC_ID=EDS_ID) for RULE_PROD, and
        ' COST takes Total_Cost. Any other Benchmark is matched as a KC_ID. Precio holds a
        ' labelled string, while PRICE holds the bare value, and both are cast to CHAR.
        dgvOptimizeRules.DataSource = BD.ConsultView("select PRODUCT.Prod_Name, Range1, Range2, Benchmark, " & _
                     " cast( if(Benchmark=""LWSTG1F""," & _
                      "(select CONCAT(NAME, ' ', CONCAT(BRAND, ' -> ',PRICE)) from PRICE inner join MODEL on PRICE.KC_ID=MODEL.KC_ID where Active=1 and MODEL.EDS_ID=RULES.EDS_ID" & _
                       " and 4=Product_ID and MODEL.KC_ID<>MODEL.EDS_ID  And date='" & Utilities.AssembleDate(TodayDate) & "' ORDER BY PRICE ASC LIMIT 1), " & _
                      " if(Benchmark=""LWSTG2F""," & _
                      "(select CONCAT(NAME, ' ', CONCAT(BRAND, ' -> ',PRICE)) from PRICE inner join MODEL on PRICE.KC_ID=MODEL.KC_ID where Active=1 and MODEL.EDS_ID=RULES.EDS_ID" & _
                       " and 5=Product_ID and MODEL.KC_ID<>MODEL.EDS_ID  And date='" & Utilities.AssembleDate(TodayDate) & "' ORDER BY PRICE ASC LIMIT 1), " & _
                      " if(Benchmark=""LWSTG3F""," & _
                      "(select CONCAT(NAME, ' ', CONCAT(BRAND, ' -> ',PRICE)) from PRICE inner join MODEL on PRICE.KC_ID=MODEL.KC_ID where Active=1 and MODEL.EDS_ID=RULES.EDS_ID" & _
                      " and 6=Product_ID and MODEL.KC_ID<>MODEL.EDS_ID  And date='" & Utilities.AssembleDate(TodayDate) & "' ORDER BY PRICE ASC LIMIT 1), " & _
                      " if(Benchmark=""LOWEST""," & _
                      "(select CONCAT(NAME, ' ', CONCAT(BRAND, ' -> ',PRICE)) from PRICE inner join MODEL on PRICE.KC_ID=MODEL.KC_ID where Active=1 and MODEL.EDS_ID=RULES.EDS_ID" & _
                      " and PRoduct_ID=RULES.PRODUCT_ID and MODEL.KC_ID<>MODEL.EDS_ID  And date='" & Utilities.AssembleDate(TodayDate) & "' ORDER BY PRICE ASC LIMIT 1), " & _
                      " if(Benchmark=""HIGHEST""," & _
                      "(Select CONCAT(NAME, ' ', CONCAT(BRAND, ' -> ',PRICE)) from PRICE inner join MODEL on MODEL.KC_ID=PRICE.KC_ID where Active=1 and " & _
                      " MODEL.EDS_ID= RULES.EDS_ID and MODEL.KC_ID<>MODEL.EDS_ID AND PRoduct_ID= RULES.PRODUCT_ID And date='" & Utilities.AssembleDate(TodayDate) & "' ORDER BY PRICE DESC LIMIT 1), " & _
                      " if(Benchmark=""Average""," & _
                      "(Select CONCAT('AVG', ' -> ',AVG(PRICE)) from PRICE inner join MODEL on MODEL.KC_ID=PRICE.KC_ID where Active=1 and MODEL.EDS_ID= RULES.EDS_ID and MODEL.KC_ID<>MODEL.EDS_ID AND PRoduct_ID= RULES.PRODUCT_ID And date='" & Utilities.AssembleDate(TodayDate) & "'), " & _
                       " if(Benchmark=""Grade1""," & _
                      "(Select CONCAT(NAME, ' ', CONCAT(BRAND, ' -> ',PRICE)) from PRICE inner join MODEL on MODEL.KC_ID=PRICE.KC_ID where Active=1 and " & _
                      " MODEL.EDS_ID= RULES.EDS_ID and MODEL.KC_ID=MODEL.EDS_ID AND PRoduct_ID= RULES.RULE_PROD And date='" & Utilities.AssembleDate(TodayDate) & "'), " & _
                       " if(Benchmark=""COST""," & _
                      "(Select  CONCAT('COST', ' -> ',Total_Cost) from COST where COST.EDS_ID= RULES.EDS_ID and PRoduct_ID= RULES.PRODUCT_ID And date='" & Utilities.AssembleDate(TodayDate) & "'), " & _
                      " (select CONCAT(NAME, ' ', CONCAT(BRAND, ' -> ',PRICE)) from PRICE inner join MODEL on PRICE.KC_ID=MODEL.KC_ID where Active=1 and MODEL.EDS_ID=RULES.EDS_ID and PRoduct_ID=RULES.RULE_PROD" & _
                      " and PRICE.KC_ID =Benchmark  And date='" & Utilities.AssembleDate(TodayDate) & "') " & _
                      " )))))))) AS CHAR) as Precio," & _
                       " cast( if(Benchmark=""LWSTG1F""," & _
                      "(select PRICE from PRICE inner join MODEL on PRICE.KC_ID=MODEL.KC_ID where Active=1 and MODEL.EDS_ID=RULES.EDS_ID" & _
                       " and PRoduct_ID=4 and MODEL.KC_ID<>MODEL.EDS_ID  And date='" & Utilities.AssembleDate(TodayDate) & "' ORDER BY PRICE ASC LIMIT 1), " & _
                      " if(Benchmark=""LWSTG2F""," & _
                      "(select PRICE from PRICE inner join MODEL on PRICE.KC_ID=MODEL.KC_ID where Active=1 and MODEL.EDS_ID=RULES.EDS_ID" & _
                       " and PRoduct_ID=5 and MODEL.KC_ID<>MODEL.EDS_ID  And date='" & Utilities.AssembleDate(TodayDate) & "' ORDER BY PRICE ASC LIMIT 1), " & _
                      " if(Benchmark=""LWSTG3F""," & _
                      "(select PRICE from PRICE inner join MODEL on PRICE.KC_ID=MODEL.KC_ID where Active=1 and MODEL.EDS_ID=RULES.EDS_ID" & _
                      " and PRoduct_ID=6 and MODEL.KC_ID<>MODEL.EDS_ID  And date='" & Utilities.AssembleDate(TodayDate) & "' ORDER BY PRICE ASC LIMIT 1), " & _
                      " if(Benchmark=""LOWEST""," & _
                      "(select PRICE from PRICE inner join MODEL on PRICE.KC_ID=MODEL.KC_ID where Active=1 and MODEL.EDS_ID=RULES.EDS_ID" & _
                      " and PRoduct_ID=RULES.PRODUCT_ID and MODEL.KC_ID<>MODEL.EDS_ID  And date='" & Utilities.AssembleDate(TodayDate) & "' ORDER BY PRICE ASC LIMIT 1), " & _
                      " if(Benchmark=""HIGHEST""," & _
                      "(Select PRICE from PRICE inner join MODEL on MODEL.KC_ID=PRICE.KC_ID where Active=1 and " & _
                      " MODEL.EDS_ID= RULES.EDS_ID and MODEL.KC_ID<>MODEL.EDS_ID AND PRoduct_ID= RULES.PRODUCT_ID And date='" & Utilities.AssembleDate(TodayDate) & "' ORDER BY PRICE DESC LIMIT 1), " & _
                      " if(Benchmark=""Average""," & _
                      "(Select AVG(PRICE) from PRICE inner join MODEL on MODEL.KC_ID=PRICE.KC_ID where Active=1 and MODEL.EDS_ID= RULES.EDS_ID and MODEL.KC_ID<>MODEL.EDS_ID AND PRoduct_ID= RULES.PRODUCT_ID And date='" & Utilities.AssembleDate(TodayDate) & "'), " & _
                       " if(Benchmark=""Grade1""," & _
                      "(Select PRICE from PRICE inner join MODEL on MODEL.KC_ID=PRICE.KC_ID where Active=1 and " & _
                      " MODEL.EDS_ID= RULES.EDS_ID and MODEL.KC_ID=MODEL.EDS_ID AND PRoduct_ID= RULES.RULE_PROD And date='" & Utilities.AssembleDate(TodayDate) & "'), " & _
                       " if(Benchmark=""COST""," & _
                      "(Select  Total_Cost from COST where COST.EDS_ID= RULES.EDS_ID and PRoduct_ID= RULES.PRODUCT_ID And date='" & Utilities.AssembleDate(TodayDate) & "'), " & _
                      " (select PRICE from PRICE inner join MODEL on PRICE.KC_ID=MODEL.KC_ID where Active=1 and MODEL.EDS_ID=RULES.EDS_ID and PRoduct_ID=RULES.RULE_PROD" & _
                      " and PRICE.KC_ID =Benchmark  And date='" & Utilities.AssembleDate(TodayDate) & "') " & _
                      " )))))))) AS CHAR) as PRICE, 0 as PrecioRange1, 0 as PrecioRange2 from RULES inner join PRODUCT on RULES.Product_ID = PRODUCT.Prod_ID  where EDS_ID=" & ctl.GetEDS_ID)
        Dim i As Integer
        ' Each rule gets two derived prices, PRICE plus Range1 and PRICE plus Range2, each added
        ' through Utilities.NZ with 0 as its second argument. The zero placeholder columns from
        ' the query exist so these cells can be written here.
        For i = 0 To dgvOptimizeRules.RowCount - 1
            dgvOptimizeRules.Rows(i).Cells("PrecioRange1").Value = Utilities.NZ(dgvOptimizeRules.Rows(i).Cells("PRICE").Value, 0) + Utilities.NZ(dgvOptimizeRules.Rows(i).Cells("Range1").Value, 0)
            dgvOptimizeRules.Rows(i).Cells("PrecioRange2").Value = Utilities.NZ(dgvOptimizeRules.Rows(i).Cells("PRICE").Value, 0) + Utilities.NZ(dgvOptimizeRules.Rows(i).Cells("Range2").Value, 0)

        Next
        ' PRICE is kept only for the sums above; the visible Precio column already shows the value
        ' with its source.
        dgvOptimizeRules.Columns("PRICE").Visible = False

        Dim Header As String
        Dim lista As String
        lista = ""


        ' With no rules the method returns here, so the competitor headers keep their prefixes,
        ' array and cantColum keep their previous contents, and setOptStyle is not called.
        If dgvOptimizeRules.Rows.Count = 0 Then
            Exit Sub
        End If
        With dgvCompetitors
            Dim cant As Integer
            ' The columns after the first two are treated as groups of three per competitor. For
            ' example, 11 columns give (11-2)/3-1 = 2, so array is sized for indices 0 to 2, one
            ' entry per competitor.
            cant = (.Columns.Count - 2) / 3 - 1
            ReDim array(cant)
            cantColum = 0
            ' Each header is read as "<word> <rest>" and is renamed to the trimmed rest. The word
            ' is appended to array only when it differs from the previous column's word. For
            ' example, "S12 Price", "S12 Volume" and "S12 Marge" become "Price", "Volume" and
            ' "Marge", while "S12" is stored once.
            For i = 2 To .Columns.Count - 1
                Header = .Columns(i).HeaderText
                Dim array2() As String = Split(Header, " ")

                ' The substring starts one character past the first word, which skips the
                ' separating space, and its length is the remaining characters.
                .Columns(i).HeaderText = Header.Substring((array2(0).Length + 1), Header.Length - array2(0).Length - 1).Trim
                ' Only the immediately preceding column is compared, so a word that reappears
                ' after a different word is stored again.
                If Not lista = array2(0) Then
                    array(cantColum) = array2(0)
                    cantColum += 1
                    lista = array2(0)
                End If
            Next
        End With
        dgvCompetitors.Refresh()
        ' Styling runs only after the headers have been shortened and array has been filled.
        setOptStyle()

        ' The dgvMyInfo grids are not bound in this method, so these lines assume they already
        ' have ProductID, Costo and Volume columns.
        dgvMyInfoVolume.Columns("Volume").HeaderText = "Actual"


        ' ProductID and Costo columns are hidden in the info grids.
        dgvMyInfoProducts.Columns("ProductID").Visible = False
        dgvMyInfoPrice.Columns("ProductID").Visible = False
        dgvMyInfoVolume.Columns("ProductID").Visible = False
        dgvMyInfoMarge.Columns("ProductID").Visible = False
        dgvMyInfoRevenue.Columns("ProductID").Visible = False
        dgvMyInfoProducts.Columns("Costo").Visible = False
        dgvMyInfoPrice.Columns("Costo").Visible = False
        dgvMyInfoVolume.Columns("Costo").Visible = False
        dgvMyInfoMarge.Columns("Costo").Visible = False
        dgvMyInfoRevenue.Columns("ProductID").Visible = False

    End Sub

    ''' <summary>
    ''' Joins the model with KC_ID equal to eds_id to its area ceiling and to the ceiling period
    ''' whose SINCE..TO range contains fecha. Only the first matching row is read. A True result
    ''' means the three ByRef values came from the database; False means they were set to 0.
    ''' </summary>
    Public Function obtenerCeilingsByEDS(ByVal eds_id As Integer, ByVal fecha As Date, ByRef gas91 As Single, ByRef gas95 As Single, ByRef dsl As Single) As Boolean
        Dim dTable As DataTable = BD.ConsultView("SELECT GAS_91, GAS_95, DSL " & _
                                                 " FROM MODEL INNER JOIN AREA_PRICE_CEILING on AREA_PRICE_CEILING.ID = MODEL.Area_Ceiling_ID " & _
                                                 " INNER JOIN  PRICES_CEILING_INFO ON PRICES_CEILING_INFO.AREA_PRICE_CEILING_ID= AREA_PRICE_CEILING.id " & _
                                                 " INNER JOIN PRICES_CEILING ON '" & Utilities.AssembleDate(fecha) & "' BETWEEN SINCE AND `TO` " & _
                                                 " AND PRICES_CEILING.PRICE_CEILING_ID=PRICES_CEILING_INFO.PRICE_CEILING_ID " & _
                                                 " where MODEL.KC_ID=" & eds_id)
        ' The outputs are zeroed on a miss so callers never keep stale values; the Boolean result
        ' is the way to tell a missing ceiling apart from a stored zero.
        If dTable.Rows.Count = 0 Then
            gas91 = 0
            gas95 = 0
            dsl = 0
            Return False
        End If
        ' Stored ceilings are multiplied by 1000 into Single; for example, a GAS_91 of 0.85
        ' becomes 850.
        gas91 = Utilities.NZ(dTable.Rows(0).Item("GAS_91"), 0) * 1000
        gas95 = Utilities.NZ(dTable.Rows(0).Item("GAS_95"), 0) * 1000
        dsl = Utilities.NZ(dTable.Rows(0).Item("DSL"), 0) * 1000

        Return True
    End Function

End Class
End Namespace
