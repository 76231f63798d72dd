Namespace GalneNia
Module WintersNew
    ''' <summary>
    ''' Forecasts volume for one station and product with Winters smoothing. This needs exactly 4
    ''' times lnSalesCycle rows, otherwise it returns the rolling average. With no rows it returns
    ''' 0.
    ''' </summary>
    Public Function GetWintersMethod(SO_ID As String, Product_ID As String, lnSalesCycle As Long) As Double
        'all this code ported from visual foxpro original code


        Dim lnP As Long

        Dim lnPerCal As Long
        Dim lnSalesCycleNext As Long

        Dim lnSumaDec As Double
        Dim lnSumDec As Double

        Dim lnI As Long, lnJ As Long


        'These variables are for arrays. We are doing this manually to avoid risk with visual foxpro code.
        '**************************************************************************
        '*** Basicamente son implementaciones de la metodologia de Winters
        '**************************************************************************
        '---Define variables

        Dim lnMaxPer As Long

        Dim lnTrim As Double
        Dim lnIndice As Long

        'this variable below replaces the lnN_T Foxpro Array to store the different seasonal indices using the winters method
        Dim lnTemRat(4) As Double

        ' Any runtime error shows its message and is then passed on to the caller.
        On Error GoTo ERR_GOT_NOW

        lnP = 4
        lnPerCal = lnSalesCycle 'practically always 13 weeks
        ' Training length in weeks, for example 4 * 13 = 52.
        lnSalesCycleNext = lnP * lnPerCal

        ' The last index is lnSalesCycleNext + 1 because the level loop writes up to index
        ' lnSalesCycleNext.
        Dim lnS_T(lnSalesCycleNext + 1) As Double
        Dim lnB_t(lnSalesCycleNext + 1) As Double

        Dim lnTrimPromDesest As Double
        Dim lnTrimPromD(lnSalesCycleNext + 1) As Double
        ' Updated seasonal indexes are written one cycle ahead, up to index 5 * 13 - 1 = 64 for a
        ' 13 week cycle.
        Dim lnP_T((lnP + 1) * lnPerCal) As Double
        Dim lnWeek(lnPerCal) As Double

        'lower bounds are always 0 (zero) so we only need to define how many rows in the foxpro array or in this case the last position in the array when it is converted to vb.net

        '**************************************************************************
        '---Definicion de parametros
        '   lnP:=Definicion de numero de trimestres de entrenamiento
        '   lnPerCal:=Periodicidad del calculo de pronosticos
        '**************************************************************************
        '*** Variables para calculo de medias
        Dim lnTrimProm As Long

        'First check if there are volume records for the selected SO and product. if the combination exist then execute the winters method, else the volume is the rolling average
        Dim szGetVolume As String


        ' Zero and null volumes are left out. The newest rows come first, so the loops below walk
        ' from the last row to the first to go oldest first.
        szGetVolume = " Select Volume, Date FROM VOLUME " &
                      " WHERE  VOLUME.EDS_ID = '" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(SO_ID) & "' And VOLUME.Product_ID = '" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(Product_ID) & "' And VOLUME.Volume > 0" &
                      " And Not IsNull(VOLUME.Volume) ORDER BY VOLUME.Date DESC Limit 0, " & lnSalesCycleNext

        Dim oData As DataTable

        oData = BD.queryDataTable(szGetVolume)

        '*** Check if there are at least the minimun number of records if not then leave.
        If oData.Rows.Count > 0 Then
            '******** minimun number of records is 4 times the sales cycle used by the user ************************
            If oData.Rows.Count <> lnSalesCycleNext Then
                '*** Return the rolling average
                Return CLng(GetRollAvg(oData, "Volume"))
            Else
                '*** Recuperar registros
                Dim x As Integer = oData.Rows.Count - 1
                For x = x To 0 Step -1
                    '*** Promedios iniciales
                    '*****************************************************************************************
                    '*** lnP:=Definicion de numero de trimestres de entrenamiento   in our case is 4 weeks
                    '*****************************************************************************************

                    For lnJ = 1 To lnP


                        '*****************************************************************************************
                        '*** lnPerCal:=Periodicidad del calculo de pronosticos  for gas station is 13 weeks or 4 months
                        '*****************************************************************************************
                        lnMaxPer = lnPerCal
                        lnTrimProm = 0
                        For lnI = 1 To lnMaxPer
                            lnTrimProm = lnTrimProm + oData.Rows(oData.Rows.Count - ((lnJ - 1) * lnPerCal + lnI)).Item("Volume")

                        Next
                        lnTrimPromDesest = lnTrimProm / lnMaxPer
                        lnTemRat(lnJ - 1) = lnTrimPromDesest
                    Next
                Next

                ' The initial trend is the change from the first to the last period average spread
                ' over 3 periods. For example (1300 - 1000) / (3 * 13) = 7.69 per week.
                lnS_T(0) = (lnTemRat(3) - lnTemRat(0)) / ((lnP - 1) * lnPerCal)
                '---Calculo de valor inicial del promedio
                lnB_t(0) = lnTemRat(0) - (lnPerCal / 2) * lnS_T(0)

                '---Desestacionar la serie
                'lnTrimPromDesest por trimestres 
                'recorrido por el cursor completo
                For x = oData.Rows.Count - 1 To 0 Step -1
                    '---R=1 has 52, R=2 has 52

                    For lnJ = 1 To lnSalesCycleNext 'r=1 hasta 52

                        '*****************************************************************************************
                        '*** lnPerCal:=Periodicidad del calculo de pronosticos  in our case is 13 weeks or 4 months
                        '*****************************************************************************************
                        lnTrim = Ceiling(lnJ, lnPerCal) 'It Is including a ceiling function below because all periods above 14 go in order. the fourth by fourth
                        ' Position of week lnJ inside its period, from 1 to lnPerCal. For lnJ = 15
                        ' and lnPerCal = 13, lnTrim = 2 and lnIndice = 2.
                        lnIndice = lnJ - (lnTrim - 1) * lnPerCal

                        ' Ratio of the volume to the trend line at that position. The trend line
                        ' is centred on week (13 + 1) / 2 = 7.
                        lnTrimPromD(lnJ - 1) = oData.Rows(oData.Rows.Count - lnJ).Item("Volume") / (lnTemRat(lnTrim - 1) - ((lnPerCal + 1) / 2 - lnIndice) * lnS_T(0))

                    Next

                Next 'recorrido del cursor

                '*** Average per trimestre of the decomposition
                lnSumaDec = 0
                For lnI = 1 To lnPerCal

                    lnSumDec = 0
                    '---Calculo promedio de trimestre

                    For lnJ = 0 To lnP - 1

                        ' Averages the ratio for the same week position across the 4 training
                        ' periods.
                        lnSumDec = lnSumDec + lnTrimPromD(lnI - 1 + lnJ * lnPerCal)

                    Next

                    lnWeek(lnI - 1) = (1 / lnP) * lnSumDec
                    lnSumaDec = lnSumaDec + lnWeek(lnI - 1)

                Next

                '---Calculo de indice de estacionalidad
                For lnI = 1 To lnPerCal

                    ' Scales the indexes so they sum to lnPerCal, which gives them an average of
                    ' 1. If the week averages sum to 12.5, each one is multiplied by 13 / 12.5.
                    lnP_T(lnI - 1) = lnWeek(lnI - 1) * (lnPerCal / lnSumaDec)

                Next

                For x = oData.Rows.Count - 1 To 0 Step -1

                    '---Estimacion de niveles

                    For lnJ = 1 To lnSalesCycleNext 'r=1 until first 13 weeks or month 1

                        ' Level, trend and seasonal updates all give a weight of 0.05 to the new
                        ' data and 0.95 to the previous estimate.
                        lnB_t(lnJ) = (0.05 * oData.Rows(oData.Rows.Count - lnJ)("Volume") / lnP_T(lnJ - 1)) + 0.95 * (lnB_t(lnJ - 1) + lnS_T(lnJ - 1))

                        lnS_T(lnJ) = 0.05 * (lnB_t(lnJ) - lnB_t(lnJ - 1)) + (0.95 * lnS_T(lnJ - 1))

                        lnP_T(lnJ - 1 + lnPerCal) = (0.05 * oData.Rows(oData.Rows.Count - lnJ)("Volume") / lnB_t(lnJ)) + 0.95 * lnP_T(lnJ - 1)

                    Next

                Next
                '*** Promedio de los ultimos trimestres y componentes
                '    lnY_hat_T=Artotp(R+1,P_T) + S_T[R]*p + B_t[R]

                Return CLng((lnB_t(lnSalesCycleNext) + lnS_T(lnSalesCycleNext)) * lnP_T(lnSalesCycleNext))

            End If  'Finally the checking of the maximum number of records 13*4 = 52 ends here.
        End If

        oData = Nothing
        ' This is reached only when there are no rows, and it returns the default of 0.
        Exit Function

ERR_GOT_NOW:
        Dim exErr As Exception = Err.GetException()
        MsgBox(Err.Description)
        Err.Clear()
        Throw exErr

    End Function

    ''' <summary>
    ''' Mean of the column over all rows, formatted as a whole number string that the caller
    ''' converts with CLng. Returns DBNull when there are no rows, which never happens from
    ''' GetWintersMethod because it calls this only when rows exist.
    ''' </summary>
    Private Function GetRollAvg(ByVal rsSubject As DataTable, ByVal szFindInCol As String)

        Dim lnFind As Double : Dim lnTemp As Double : Dim lnCount As Long

        lnFind = 0

        lnCount = 0

        lnTemp = 0

        For j = 0 To rsSubject.Rows.Count - 1

            Dim rw As DataRow = rsSubject.Rows(j)



            Dim foundIn As String = If(szFindInCol Is Nothing, "", szFindInCol)



            lnFind = rw(foundIn)

            lnTemp = lnTemp + lnFind

            lnCount = lnCount + 1

        Next



        If lnCount > 0 Then

            GetRollAvg = Format(lnTemp / lnCount, CStr(0))

        Else

            GetRollAvg = DBNull.Value

        End If



    End Function

    ''' <summary>
    ''' Integer ceiling of the division, so 14 / 13 gives 2 and 26 / 13 gives 2. lnDenominator must
    ''' not be zero, because Mod by zero throws.
    ''' </summary>
    Private Function Ceiling(ByVal lnNumerator As Long, ByVal lnDenominator As Long) As Long
        'equivalent to foxpro code  vlresto=dec
        'This is a bit hard to wrap your head around but it works..!

        If lnNumerator Mod lnDenominator <> 0 Then
            Ceiling = Fix(lnNumerator / lnDenominator) + 1

        Else
            Ceiling = Fix(lnNumerator / lnDenominator)

        End If

    End Function
End Module
End Namespace
