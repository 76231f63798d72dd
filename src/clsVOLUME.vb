' Holds the key of one VOLUME row (EDS_ID, Product_ID, Date_) along with its volume, rolling
' average and target, and turns them into SQL text for the BD helper (MySQL-style backticks and
' date_format) or the BD2 helper (Access-style #date# literals). The key is set through the
' properties first; every query and write then reads it, and Date_ also serves as the start of the
' range in the ZeroAxes reports. Several methods pool products 1 and 2, or 4 and 5, by summing
' them per date before averaging or returning. Exists tells whether the key already has a row;
' Modify, ModifyRollingAverage and UpdateTarget only change such a row, Insert adds one, and
' CalcRollingAverage fills Rolling_Avg_Volume for those writes to store.
Namespace GalneNia
Public Class clsVOLUME

    Private ID As Integer
    Private EDS_ID As Integer
    Private Product_ID As Integer
    ''' <summary>
    ''' Key date used by Exists, Modify, Insert, Delete and the target updates, and the lower bound
    ''' of the ZeroAxes date ranges.
    ''' </summary>
    Private Date_ As Date
    ''' <summary>
    ''' Kept as text so it can hold the SQL keyword NULL, which Modify and Insert splice into the
    ''' statement unquoted.
    ''' </summary>
    Private Volume As String
    ''' <summary>
    ''' Only carried through the property; none of the writes in this class store it.
    ''' </summary>
    Private Adjusted_Volume As Integer
    ''' <summary>
    ''' Filled by CalcRollingAverage and written by Modify, ModifyRollingAverage and Insert.
    ''' </summary>
    Public Rolling_Avg_Volume As Single
    ''' <summary>
    ''' Written by UpdateTarget and UpdateTargetAccess; no property wraps it.
    ''' </summary>
    Public Target_Volume As Single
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
    Public Property _Product_ID() As Integer
        Get
            Return Product_ID
        End Get
        Set(ByVal value As Integer)
            Product_ID = value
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
    Public Property _Volume() As String
        Get
            Return Volume
        End Get
        Set(ByVal value As String)
            ' An empty input becomes NULL, so the later write stores SQL NULL rather than an empty
            ' or zero value; e.g. "" stores NULL and "350" stores "350".
            If value = "" Then Volume = "NULL" Else Volume = value
        End Set
    End Property
    Public Property _Adjusted_Volume() As Integer
        Get
            Return Adjusted_Volume
        End Get
        Set(ByVal value As Integer)
            Adjusted_Volume = value
        End Set
    End Property
    Public Function getAllEDSID() As DataTable
        ' Reads distinct EDS_ID values from MODEL, each returned twice, the second copy under the
        ' alias Name.
        Return BD.ConsultView("distinct EDS_ID,  EDS_ID as Name", "MODEL", "", "EDS_ID")
    End Function

    ''' <summary>
    ''' Monthly report for this station and product between Date_ and date2: one row per model
    ''' (KC_ID) and month.
    ''' </summary>
    Public Function ToReturnZeroAxes(ByVal date2 As Date) As DataTable

        ' The inner query groups PRICE by model and month; Vs SO subtracts the average price of
        ' the station's own model row (EDS_ID = KC_ID) in the same month. Volume and cost
        ' subqueries also require EDS_ID = KC_ID, so they yield NULL for other models. Margins
        ' divide by 1000: Precio 1200, Cost 1000, TotalVolum 5000 give Unit Margin 200, Total
        ' Margin 0.2 × 5000 = 1000 and Total Revenue 1.2 × 5000 = 6000.
        Return BD.ConsultView("select convert(NumDays,char(2)) as Days, Month, Name, Brand, Precio, PrecioDif as 'Vs SO', AVGVolum as 'AVG Vol', TotalVolum as 'Total Vol', Cost, Precio-Cost as 'Unit Margin',((Precio-Cost)/1000) * TotalVolum as 'Total Margin' ,(Precio/1000) * TotalVolum as 'Total Revenue' from (select count(PRICE.date) as NumDays, MODEL.Name, MODEL.Brand, date_format(PRICE.date, '%M-%Y') as Month, avg(PRICE) as Precio, avg(PRICE)- (select avg(PRICE) from PRICE as P inner join MODEL as M on P.KC_ID=M.KC_ID where M.EDS_ID=M.KC_ID and M.EDS_ID=MODEL.EDS_ID and P.Product_ID= PRICE.Product_ID and M.EDS_ID=MODEL.EDS_ID and P.Date between '" & AssembleDate(Date_) & "' and '" & AssembleDate(date2) & "' and date_format(P.Date,'%M-%Y')=date_format(PRICE.Date,'%M-%Y')) as PrecioDif, (select avg(VOLUME) from VOLUME as V where V.EDS_ID=MODEL.EDS_ID AND V.EDS_ID=MODEL.KC_ID and V.Product_ID= PRICE.Product_ID and V.Date between '" & AssembleDate(Date_) & "' and '" & AssembleDate(date2) & "' and date_format(V.Date,'%M-%Y')=date_format(PRICE.Date,'%M-%Y')) as AVGVolum, (select sum(VOLUME) from VOLUME as V where V.EDS_ID=MODEL.EDS_ID AND V.EDS_ID=MODEL.KC_ID and V.Product_ID= PRICE.Product_ID and V.Date between '" & AssembleDate(Date_) & "' and '" & AssembleDate(date2) & "' and date_format(V.Date,'%M-%Y')=date_format(PRICE.Date,'%M-%Y')) as TotalVolum, (select avg(Total_Cost) from COST as V where V.EDS_ID=MODEL.EDS_ID AND V.EDS_ID=MODEL.KC_ID and V.Product_ID= PRICE.Product_ID and V.Date between '" & AssembleDate(Date_) & "' and '" & AssembleDate(date2) & "' and date_format(V.Date,'%M-%Y')=date_format(PRICE.Date,'%M-%Y')) as Cost from PRICE inner join MODEL on PRICE.KC_ID=MODEL.KC_ID where active=1 and MODEL.EDS_ID= " & EDS_ID.ToString & "  and PRICE.Product_ID=" & Product_ID.ToString & " and PRICE.Date between '" & AssembleDate(Date_) & "' and '" & AssembleDate(date2) & "'group by PRICE.KC_ID,date_format(PRICE.DATE, '%M-%Y') order by date_format(PRICE.DATE, '%m %Y'),Sort_Order) as tab1;")

    End Function

    ''' <summary>
    ''' Same report per day: it groups by the exact PRICE date, the subqueries match that date
    ''' instead of the month, and the Month column holds the date.
    ''' </summary>
    Public Function ToReturnZeroAxesDiario(ByVal date2 As Date) As DataTable
        Return BD.ConsultView("select convert(NumDays,char(2)) as Days, Month, Name, Brand, Precio, PrecioDif as 'Vs SO', AVGVolum as 'AVG Vol', TotalVolum as 'Total Vol', Cost, Precio-Cost as 'Unit Margin',((Precio-Cost)/1000) * TotalVolum as 'Total Margin' ,(Precio/1000) * TotalVolum as 'Total REVENUE'  from (select count(PRICE.date) as NumDays, MODEL.Name, MODEL.Brand, PRICE.date as Month, avg(PRICE) as Precio, avg(PRICE)- (select avg(PRICE) from PRICE as P inner join MODEL as M on P.KC_ID=M.KC_ID where M.EDS_ID=M.KC_ID and M.EDS_ID=MODEL.EDS_ID and P.Product_ID= PRICE.Product_ID and M.EDS_ID=MODEL.EDS_ID and P.Date between '" & AssembleDate(Date_) & "' and '" & AssembleDate(date2) & "' and P.Date=PRICE.Date) as PrecioDif,  (select avg(VOLUME) from VOLUME as V where V.EDS_ID=MODEL.EDS_ID AND V.EDS_ID=MODEL.KC_ID and V.Product_ID= PRICE.Product_ID and V.Date between '" & AssembleDate(Date_) & "' and '" & AssembleDate(date2) & "' and V.Date=PRICE.Date) as AVGVolum,  (select sum(VOLUME) from VOLUME as V where V.EDS_ID=MODEL.EDS_ID AND V.EDS_ID=MODEL.KC_ID and V.Product_ID= PRICE.Product_ID and V.Date between '" & AssembleDate(Date_) & "' and '" & AssembleDate(date2) & "' and V.Date=PRICE.Date) as TotalVolum,   (select avg(Total_Cost) from COST as V where V.EDS_ID=MODEL.EDS_ID AND V.EDS_ID=MODEL.KC_ID and V.Product_ID= PRICE.Product_ID and V.Date between '" & AssembleDate(Date_) & "' and '" & AssembleDate(date2) & "' and V.Date=PRICE.Date) as Cost  from PRICE inner join MODEL on PRICE.KC_ID=MODEL.KC_ID where active=1 and MODEL.EDS_ID= " & EDS_ID.ToString & " and PRICE.Product_ID=" & Product_ID.ToString & " and PRICE.Date between '" & AssembleDate(Date_) & "' and '" & AssembleDate(date2) & "'  group by PRICE.KC_ID,PRICE.DATE   order by PRICE.DATE,Sort_Order) as tab1;")


    End Function
    Public Function ToReturnMyInfo() As DataTable

        ' Volumes of every product for this station on Date_, joined to PRODUCT for the name; only
        ' EDS_ID and Date_ from the key are used.
        Return BD.ConsultView("PRODUCT.Prod_id, PRODUCT.PROD_NAME, VOLUME.Volume, VOLUME.Date", "VOLUME  inner join PRODUCT on VOLUME.Product_id = PRODUCT.Prod_id", "EDS_ID = " & EDS_ID.ToString & "  and VOLUME.Date =  '" & AssembleDate(Date_) & "'")
    End Function
    Public Function ToReturnByEDSDateProduct(ByVal FromDate As Date, ByVal ToDate As Date) As DataTable
        ' Daily rows for this station and product within the inclusive range, ordered by date,
        ' with volume aliased as Volumen.
        Return BD.ConsultView("SELECT Date, Volume as Volumen FROM VOLUME where EDS_ID = " & EDS_ID & "  AND ((Date) Between '" & AssembleDate(FromDate) & "' And '" & AssembleDate(ToDate) & "') and Product_ID =" & Product_ID.ToString & " order by Date")
    End Function
    Public Function ToReturnAVGbyEDSDateProductAccess(ByVal FromDate As Date, ByVal ToDate As Date) As DataTable
        ' Products 1 and 2 (and 4 and 5) are pooled. Each date's volumes are summed, then the
        ' daily sums are averaged and rounded: days with 300+200 and 250+50 give 500 and 300,
        ' averaging 400. Volume>0 drops zero and NULL rows first.
        If Product_ID = 1 Or Product_ID = 2 Then
            Return BD2.ConsultView("select round(avg(tab1.sumVol),0) as AvgVol " & _
" from (select sum(Volume) As sumVol " & _
"           from VOLUME  where Volume>0 and EDS_ID=" & EDS_ID & "  AND Date BETWEEN #" & AssembleDate(FromDate) & "# AND #" & AssembleDate(ToDate) & "# AND (Product_ID=1 or Product_ID=2)  group by VOLUME.Date) as tab1 ")
        ElseIf Product_ID = 4 Or Product_ID = 5 Then
            Return BD2.ConsultView("select round(avg(tab1.sumVol),0) as AvgVol " & _
" from (select sum(Volume) As sumVol " & _
"           from VOLUME  where Volume>0 and EDS_ID=" & EDS_ID & "  AND Date BETWEEN #" & AssembleDate(FromDate) & "# AND #" & AssembleDate(ToDate) & "# AND (Product_ID=4 or Product_ID=5)  group by VOLUME.Date) as tab1 ")
        Else
            ' Any other product averages its own positive daily volumes directly.
            Return BD2.ConsultView("select round(avg(Volume),0) As AvgVol from VOLUME where Volume>0 and EDS_ID=" & EDS_ID & " AND Date BETWEEN #" & AssembleDate(FromDate) & "# AND #" & AssembleDate(ToDate) & "# AND Product_ID=" & Product_ID & ";")
        End If

    End Function


    ''' <summary>
    ''' Same logic as ToReturnAVGbyEDSDateProductAccess, but sent through BD with quoted dates
    ''' instead of #-delimited Access literals.
    ''' </summary>
    Public Function ToReturnAVGbyEDSDateProduct(ByVal FromDate As Date, ByVal ToDate As Date) As DataTable
        If Product_ID = 1 Or Product_ID = 2 Then
            Return BD.ConsultView("select round(avg(tab1.sumVol),0) as AvgVol " & _
" from (select sum(Volume) As sumVol " & _
"           from VOLUME  where Volume>0 and EDS_ID=" & EDS_ID & "  AND Date BETWEEN '" & AssembleDate(FromDate) & "' AND '" & AssembleDate(ToDate) & "' AND (Product_ID=1 or Product_ID=2)  group by VOLUME.Date) as tab1 ")
        ElseIf Product_ID = 4 Or Product_ID = 5 Then
            Return BD.ConsultView("select round(avg(tab1.sumVol),0) as AvgVol " & _
" from (select sum(Volume) As sumVol " & _
"           from VOLUME  where Volume>0 and EDS_ID=" & EDS_ID & "  AND Date BETWEEN '" & AssembleDate(FromDate) & "' AND '" & AssembleDate(ToDate) & "' AND (Product_ID=4 or Product_ID=5)  group by VOLUME.Date) as tab1 ")
        Else
            Return BD.ConsultView("select round(avg(Volume),0) As AvgVol from VOLUME where Volume>0 and EDS_ID=" & EDS_ID & " AND Date BETWEEN '" & AssembleDate(FromDate) & "' AND '" & AssembleDate(ToDate) & "' AND Product_ID=" & Product_ID & ";")
        End If

    End Function
    Public Function ToReturnByEDSDate(ByVal date1 As Date) As DataTable
        ' Number of days in date1's month, so the range runs from the 1st to the last day; a date
        ' in a 30-day month gives the 1st through the 30th.
        Dim days As Integer = Date.DaysInMonth(date1.Year, date1.Month)
        ' All products of the station for that month, ordered by date; Product_ID is ignored here.
        Return BD.ConsultView("SELECT Date, Volume, Product_ID " & _
                              " FROM VOLUME where EDS_ID = " & EDS_ID & " AND ((Date) Between '" & AssembleDate(New Date(date1.Year, date1.Month, 1)) & "' And '" & AssembleDate(New Date(date1.Year, date1.Month, days)) & "') " & _
                              " order by Date")
    End Function


    ''' <summary>
    ''' Returns actual and forecast rows together in one DataSet.
    ''' </summary>
    Public Function returnVOLUMEByEDSProduct(ByVal FromDate As Date, ByVal toDate As Date) As DataSet

        ' The second SELECT fills Volume and Adjusted_Volume with 0, so forecast dates show only
        ' their Target_Volume. Column names come from the first SELECT, and UNION removes exact
        ' duplicate rows.
        Return BD.ConsultViewDataSet("SELECT date(VOLUME.Date) as Fecha, " & _
                                       " (VOLUME.Volume) as Volume, " & _
                                       " (VOLUME.Target_Volume) as Target_Volume, " & _
                                       " (VOLUME.Adjusted_Volume) as Adjusted_Volume" & _
                                       " FROM " & _
                                       " VOLUME " & _
                                       " WHERE ((EDS_ID=" & EDS_ID.ToString & ") AND ((VOLUME.Product_ID)=" & Product_ID.ToString & ") AND (VOLUME.Date BETWEEN '" & AssembleDate(FromDate) & "' AND '" & AssembleDate(toDate) & "')) " & _
                                       " UNION" & _
                                        " SELECT date(Date) as Fecha ,0, Target_Volume ,0" & _
                                        " FROM VOLUME_FORECASTED" & _
                                        " WHERE " & _
                                        " ((EDS_ID=" & EDS_ID.ToString & ") AND ((Product_ID)=" & Product_ID.ToString & ") AND (Date BETWEEN '" & AssembleDate(FromDate) & "' AND '" & AssembleDate(toDate) & "')) ")


    End Function

    Public Function returnVOLUMERollinAverageVolumenByEDSProduct(ByVal FromDate As Date, ByVal toDate As Date) As DataSet

        ' Pooled products get one row per date, holding the sum of both products' rolling
        ' averages; other products return their stored value.
        If Product_ID = 1 Or Product_ID = 2 Then
            Return BD.ConsultViewDataSet("SELECT VOLUME.EDS_ID, VOLUME.Date as Fecha, " & _
                                       " sum(Rolling_Avg_Volume) as Rolling_Avg_Volume" & _
                                       " FROM " & _
                                       " VOLUME " & _
                                       " WHERE ((VOLUME.EDS_ID=" & EDS_ID.ToString & ") AND (VOLUME.Product_ID=1 or VOLUME.Product_ID=2 ) AND (VOLUME.Date BETWEEN '" & AssembleDate(FromDate) & "' AND '" & AssembleDate(toDate) & "')) group by VOLUME.EDS_ID, VOLUME.Date;")
        ElseIf Product_ID = 4 Or Product_ID = 5 Then
            Return BD.ConsultViewDataSet("SELECT VOLUME.EDS_ID, VOLUME.Date as Fecha, " & _
                     " sum(Rolling_Avg_Volume) as Rolling_Avg_Volume" & _
                     " FROM " & _
                     " VOLUME " & _
                     " WHERE ((VOLUME.EDS_ID=" & EDS_ID.ToString & ") AND (VOLUME.Product_ID=4 or VOLUME.Product_ID=5 ) AND (VOLUME.Date BETWEEN '" & AssembleDate(FromDate) & "' AND '" & AssembleDate(toDate) & "')) group by VOLUME.EDS_ID, VOLUME.Date;")
        Else
            ' Only this branch wraps Date in date(), so Fecha can differ in type from the pooled
            ' branches.
            Return BD.ConsultViewDataSet("SELECT VOLUME.EDS_ID, date(VOLUME.Date) as Fecha, " & _
                                       " Rolling_Avg_Volume" & _
                                       " FROM " & _
                                       " VOLUME " & _
                                       " WHERE ((VOLUME.EDS_ID=" & EDS_ID.ToString & ") AND ((VOLUME.Product_ID)=" & Product_ID.ToString & ") AND (VOLUME.Date BETWEEN '" & AssembleDate(FromDate) & "' AND '" & AssembleDate(toDate) & "')); ")
        End If

    End Function
    ''' <summary>
    ''' Not limited to this station: every MODEL row with EDS_ID = KC_ID whose column named by
    ''' Level_name equals Filter_Name is included, one averaged rolling-average row per brand and
    ''' date.
    ''' </summary>
    Public Function returnVolumeRollinAvgbyProductDateModel(ByVal FromDate As Date, ByVal toDate As Date, ByVal Level_name As String, ByVal Filter_Name As String) As DataSet

        ' For pooled products each product is averaged separately, the two results are combined
        ' with UNION, and the outer query sums them per date.
        If Product_ID = 1 Or Product_ID = 2 Then
            Return BD.ConsultViewDataSet("select fecha, sum(Rolling_Avg_Volume) as Rolling_Avg_Volume from ( " &
                                         "SELECT DATE(VOLUME.Date) as Fecha, Avg(VOLUME.Rolling_Avg_Volume) AS Rolling_Avg_Volume " &
                                         " FROM MODEL INNER JOIN VOLUME ON MODEL.EDS_ID = VOLUME.EDS_ID " &
                                         " WHERE ((MODEL.EDS_ID=MODEL.KC_ID) AND ((VOLUME.Product_ID)=1) AND (VOLUME.Date Between '" & AssembleDate(FromDate) & "' AND '" & AssembleDate(toDate) & "')) GROUP BY " &
                                         " MODEL." & ColumnName(Level_name) & ", MODEL.Brand, VOLUME.Date " &
                                         " HAVING (MODEL." & ColumnName(Level_name) & "=""" & TextValue(Filter_Name) & """)" &
                                         " UNION " &
                                         " SELECT DATE(VOLUME.Date) as Fecha, Avg(VOLUME.Rolling_Avg_Volume) AS Rolling_Avg_Volume" &
                                         " FROM MODEL INNER JOIN VOLUME ON MODEL.EDS_ID = VOLUME.EDS_ID " &
                                         " WHERE ((MODEL.EDS_ID=MODEL.KC_ID) AND ((VOLUME.Product_ID)=2) AND (VOLUME.Date Between '" & AssembleDate(FromDate) & "' AND '" & AssembleDate(toDate) & "')) GROUP BY " &
                                         " MODEL." & ColumnName(Level_name) & ", MODEL.Brand, VOLUME.Date " &
                                         " HAVING (MODEL." & ColumnName(Level_name) & "=""" & TextValue(Filter_Name) & """)) as tab1 group by Fecha;")
        ElseIf Product_ID = 4 Or Product_ID = 5 Then
            Return BD.ConsultViewDataSet("select fecha, sum(Rolling_Avg_Volume) as Rolling_Avg_Volume from ( " &
                                         "SELECT DATE(VOLUME.Date) as Fecha, Avg(VOLUME.Rolling_Avg_Volume) AS Rolling_Avg_Volume " &
                                         " FROM MODEL INNER JOIN VOLUME ON MODEL.EDS_ID = VOLUME.EDS_ID " &
                                         " WHERE ((MODEL.EDS_ID=MODEL.KC_ID) AND ((VOLUME.Product_ID)=4) AND (VOLUME.Date Between '" & AssembleDate(FromDate) & "' AND '" & AssembleDate(toDate) & "')) GROUP BY " &
                                         " MODEL." & ColumnName(Level_name) & ", MODEL.Brand, VOLUME.Date " &
                                         " HAVING (MODEL." & ColumnName(Level_name) & "=""" & TextValue(Filter_Name) & """)" &
                                         " UNION " &
                                         " SELECT DATE(VOLUME.Date) as Fecha, Avg(VOLUME.Rolling_Avg_Volume) AS Rolling_Avg_Volume" &
                                         " FROM MODEL INNER JOIN VOLUME ON MODEL.EDS_ID = VOLUME.EDS_ID " &
                                         " WHERE ((MODEL.EDS_ID=MODEL.KC_ID) AND ((VOLUME.Product_ID)=5) AND (VOLUME.Date Between '" & AssembleDate(FromDate) & "' AND '" & AssembleDate(toDate) & "')) GROUP BY " &
                                         " MODEL." & ColumnName(Level_name) & ", MODEL.Brand, VOLUME.Date " &
                                         " HAVING (MODEL." & ColumnName(Level_name) & "=""" & TextValue(Filter_Name) & """)) as tab1 group by Fecha;")
        Else
            ' Other products return the per-brand rows directly, so one date can appear once per
            ' brand.
            Return BD.ConsultViewDataSet("SELECT DATE(VOLUME.Date) as Fecha, Avg(VOLUME.Rolling_Avg_Volume) AS Rolling_Avg_Volume" & _
                                     " FROM MODEL INNER JOIN VOLUME ON MODEL.EDS_ID = VOLUME.EDS_ID " & _
                                     " WHERE ((MODEL.EDS_ID=MODEL.KC_ID) AND ((VOLUME.Product_ID)=" & Product_ID.ToString & ") AND (VOLUME.Date Between '" & AssembleDate(FromDate) & "' AND '" & AssembleDate(toDate) & "')) GROUP BY " & _
                                     " MODEL." & ColumnName(Level_name) & ", MODEL.Brand, VOLUME.Date " & _
                                     " HAVING (MODEL." & ColumnName(Level_name) & "=""" & TextValue(Filter_Name) & """);")

        End If

    End Function

    ''' <summary>
    ''' Same per-brand, per-date grouping as returnVolumeRollinAvgbyProductDateModel, but over
    ''' Volume and with no pooling of products.
    ''' </summary>
    Public Function returnVolumebyProductDateModel1(ByVal FromDate As Date, ByVal toDate As Date, ByVal Level_name As String, ByVal Filter_Name As String) As DataSet

        Return BD.ConsultViewDataSet("SELECT DATE(VOLUME.Date) as Fecha, Avg(VOLUME.Volume) AS Volume" & _
                                     " FROM MODEL INNER JOIN VOLUME ON MODEL.EDS_ID = VOLUME.EDS_ID " & _
                                     " WHERE ((MODEL.EDS_ID=MODEL.KC_ID) AND ((VOLUME.Product_ID)=" & Product_ID.ToString & ") AND (VOLUME.Date Between '" & AssembleDate(FromDate) & "' AND '" & AssembleDate(toDate) & "')) GROUP BY " & _
                                     " MODEL." & ColumnName(Level_name) & ", MODEL.Brand, VOLUME.Date " & _
                                     " HAVING (MODEL." & ColumnName(Level_name) & "=""" & TextValue(Filter_Name) & """);")


    End Function
    Public Function returnVolumebyEDSProductDateModel(ByVal FromDate As Date, ByVal toDate As Date) As DataSet

        ' Raw rows for this station and product in the range, with no pooling or aggregation.
        Return BD.ConsultViewDataSet("SELECT VOLUME.EDS_ID, date(VOLUME.Date) as Fecha, " & _
                                      " VOLUME.Volume as Volume, " & _
                                      " VOLUME.Target_Volume as Target_Volume, " & _
                                      " VOLUME.Adjusted_Volume as Adjusted_Volume " & _
                                      " FROM " & _
                                      " VOLUME " & _
                                      " WHERE ((VOLUME.EDS_ID=" & EDS_ID.ToString & ") AND ((VOLUME.Product_ID)=" & Product_ID.ToString & ") AND (VOLUME.Date BETWEEN '" & AssembleDate(FromDate) & "' AND '" & AssembleDate(toDate) & "')); ")

    End Function
    Public Function returnVolumeRollingAveragebyEDSProductDateModel(ByVal FromDate As Date, ByVal toDate As Date) As DataSet
        ' Like returnVOLUMERollinAverageVolumenByEDSProduct but without the EDS_ID column; pooled
        ' products are summed per date.
        If Product_ID = 1 Or Product_ID = 2 Then
            Return BD.ConsultViewDataSet("SELECT date(VOLUME.Date) as Fecha, sum( VOLUME.Rolling_Avg_Volume) as Rolling_Avg_Volume " & _
    " FROM " & _
    " VOLUME " & _
    " WHERE ((VOLUME.EDS_ID=" & EDS_ID.ToString & ") AND ((VOLUME.Product_ID)=1 or VOLUME.Product_ID=2) AND (VOLUME.Date BETWEEN '" & AssembleDate(FromDate) & "' AND '" & AssembleDate(toDate) & "')) " & _
    " group by VOLUME.EDS_ID, VOLUME.Date;")
        ElseIf Product_ID = 4 Or Product_ID = 5 Then
            Return BD.ConsultViewDataSet("SELECT date(VOLUME.Date) as Fecha, sum( VOLUME.Rolling_Avg_Volume) as Rolling_Avg_Volume " & _
    " FROM " & _
    " VOLUME " & _
    " WHERE ((VOLUME.EDS_ID=" & EDS_ID.ToString & ") AND ((VOLUME.Product_ID)=4 or VOLUME.Product_ID=5) AND (VOLUME.Date BETWEEN '" & AssembleDate(FromDate) & "' AND '" & AssembleDate(toDate) & "')) " & _
    " group by VOLUME.EDS_ID, VOLUME.Date;")

        Else
            Return BD.ConsultViewDataSet("SELECT date(VOLUME.Date) as Fecha,  VOLUME.Rolling_Avg_Volume as Rolling_Avg_Volume " & _
                                       " FROM " & _
                                       " VOLUME " & _
                                       " WHERE ((VOLUME.EDS_ID=" & EDS_ID.ToString & ") AND ((VOLUME.Product_ID)=" & Product_ID.ToString & ") AND (VOLUME.Date BETWEEN '" & AssembleDate(FromDate) & "' AND '" & AssembleDate(toDate) & "')); ")

        End If


    End Function


    ''' <summary>
    ''' Stores the average of positive volumes for this station and product in Rolling_Avg_Volume;
    ''' unlike the AvgVol queries it neither pools products nor rounds.
    ''' </summary>
    Public Function CalcRollingAverage(ByVal FromDate As Date, ByVal ToDate As Date) As Single
        Dim d As DataTable = BD.ConsultView("select avg(Volume) As AvgVol from VOLUME where Volume>0 and EDS_ID=" & EDS_ID & " AND Date BETWEEN '" & AssembleDate(FromDate) & "' AND '" & AssembleDate(ToDate) & "' AND Product_ID=" & Product_ID & ";")
        ' Rows.Count is used as a Boolean, so any row counts as found; NZ turns a NULL average (no
        ' positive volumes in the range) into 0.
        If d.Rows.Count Then
            Rolling_Avg_Volume = NZ(d.Rows(0)(0), 0)
        Else
            Rolling_Avg_Volume = 0
        End If
    End Function
    ''' <summary>
    ''' Changes only Rolling_Avg_Volume of the keyed row. It returns 1 whenever no exception is
    ''' raised, even if no row matched, and 0 otherwise.
    ''' </summary>
    Public Function ModifyRollingAverage() As Integer

        Try
            BD.ConsultUpdate("VOLUME", "Rolling_Avg_Volume=" & Str(Rolling_Avg_Volume.ToString), "Product_ID=" & Product_ID.ToString & " and Date='" & AssembleDate(Date_) & "' and EDS_ID=" & EDS_ID)
            Return 1

        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' This returns the stored Volume of the matching row (0 when it is NULL), not an ID, or -1 when
    ''' the station, date and product have no row.
    ''' </summary>
    Public Function Exists() As Integer
        Dim d As DataTable = BD.ConsultView("VOLUME", "VOLUME", "EDS_ID = " & EDS_ID.ToString & " and Date = '" & AssembleDate(Date_) & "' and Product_ID=" & Product_ID.ToString)
        ' The stored volume itself is returned, so callers must compare with -1 to test for
        ' existence; a zero or NULL volume also gives 0.
        If d.Rows.Count Then Return NZ(d.Rows(0)(0), 0) Else Return -1
    End Function
    ''' <summary>
    ''' Changes only an existing row, matched on station, product and date; when Exists returns -1,
    ''' a row has to be added with Insert instead. Set _Volume first, because Volume.ToString is
    ''' evaluated even when Volume was never assigned.
    ''' </summary>
    Public Function Modify() As Integer

        Try
            ' NULL goes in unquoted as the SQL keyword; any other text is passed through Str
            ' first.
            BD.ConsultUpdate("VOLUME", "Volume=" & If(Volume = "NULL", Volume, Str(Volume.ToString)) & ",Rolling_Avg_Volume=" & Str(Rolling_Avg_Volume.ToString), "Product_ID=" & Product_ID.ToString & " and Date='" & AssembleDate(Date_) & "' and EDS_ID=" & EDS_ID)
            Return 1

        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Adds a row with the key, volume and rolling average. Exceptions are caught and discarded, so
    ''' the caller gets no sign that the insert failed.
    ''' </summary>
    Public Sub Insert()

        Try
            BD.ConsultInsert(EDS_ID.ToString & "," & Product_ID.ToString & ",'" & AssembleDate(Date_) & "'," & If(Volume = "NULL", Volume, Str(Volume.ToString)) & "," & Str(Rolling_Avg_Volume.ToString), "VOLUME (EDS_ID,Product_ID,Date,Volume,Rolling_Avg_Volume)")
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' This deletes the volume row of the station, product and date. When nothing is removed it shows a
    ''' message but still returns 1; it returns 0 only on an exception.
    ''' </summary>
    Public Function Delete() As Integer
        Try
            ' A zero result from ConsultDelete triggers the message.
            If BD.ConsultDelete("VOLUME", "EDS_ID=" & EDS_ID & " and Product_ID =" & Product_ID & "  and Date='" & AssembleDate(Date_) & "'") = 0 Then
                MsgBox("Can't delete , is in use")
            End If
            Return 1
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Update only: if no VOLUME row has this key, nothing is written.
    ''' </summary>
    Public Sub UpdateTarget()
        BD.ConsultUpdate("VOLUME", "Target_Volume=  " & Target_Volume.ToString, "EDS_ID=" & EDS_ID & " and Product_ID=" & Product_ID & " and Date='" & AssembleDate(Date_) & "'")

    End Sub

    ''' <summary>
    ''' Update-or-insert against the BD2 connection, using #-delimited Access date literals.
    ''' </summary>
    Public Sub UpdateTargetAccess()
        Dim rowsAffected As Integer = 0
        BD2.ConsultUpdate("VOLUME", "Target_Volume=  " & Target_Volume.ToString, "EDS_ID=" & EDS_ID & " and Product_ID=" & Product_ID & " and Date=#" & AssembleDate(Date_) & "#", rowsAffected)
        ' If rowsAffected is still 0 after the update, a row holding only the key and target is
        ' inserted, leaving Volume empty.
        If rowsAffected = 0 Then
            BD2.ConsultInsert("INSERT INTO VOLUME(EDS_ID,Product_ID,[DATE],Target_Volume) VALUES (" & EDS_ID & "," & Product_ID & ",#" & AssembleDate(Date_) & "#," & Target_Volume & ")")
        End If
    End Sub

    ''' <summary>
    ''' Wraps the name in backticks and doubles any backtick inside it, e.g. Brand becomes `Brand`
    ''' and a`b becomes `a``b`.
    ''' </summary>
    Private Shared Function ColumnName(ByVal name As String) As String
        Return "`" & Replace(name, "`", "``") & "`"
    End Function

    ''' <summary>
    ''' Doubles backslashes first, then double quotes, for use inside the double-quoted literals of
    ''' the HAVING clauses; e.g. a"b becomes a""b.
    ''' </summary>
    Private Shared Function TextValue(ByVal value As String) As String
        Return Replace(Replace(value, "\", "\\"), """", """""")
    End Function

End Class
End Namespace
