' Forecasts the next volume with multiplicative Holt-Winters triple exponential smoothing over
' exactly four sales cycles of history. Pronostico reads the table from its last row backward. It
' first derives starting slope, level and seasonal indices from the four cycle averages, then
' smooths through every row. When the row count is not four cycles, it falls back to GetRollAvg
' instead. Ceiling maps each step to its cycle number.
Option Strict Off
Namespace GalneNia
Module Forecast
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'Funcion: Function Pronostico
    '
    'Retorna:  Integer, pronostico con suavización exponencial triple Winters
    '
    'Parametros: lnSalesCycle = ciclo de venta
    '            rsWinters = historial de volumen
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Function Pronostico(ByVal SO_ID As String, ByVal Product_ID As String, ByVal lnSalesCycle As Long, ByVal Fecha As Date, ByVal rsWinters As DataTable) As Integer
        '''Variables de iteración
        'i = indica cual es el último dato disponible del ciclo de ventas que corresponde a un día específico
        ' n es la posición en la matriz FIFO del registro de datos
        Dim i As Integer, n As Long, j As Long
        Dim rg As DataRow ''''Recordset temporal
        Dim lnCycles As Long
        Dim CyclesAvg(4) As Double
        ' Any error shows a message and is then raised to the caller.
        On Error GoTo err_Pronostico
        ' With a 7-day cycle, the history must hold exactly 28 rows to use the smoothing path.
        lnCycles = 4
        Dim lnVolumeToEval As Long
        Dim lpxDatesInCycle As Long
        lpxDatesInCycle = lnSalesCycle
        lnVolumeToEval = lnCycles * lpxDatesInCycle
        ' SeasonalIndex holds one extra cycle, because the smoothing loop writes each updated
        ' index one full cycle ahead.
        Dim Level(lnVolumeToEval + 1) As Double, Trend(lnVolumeToEval + 1) As Double, TrendTmp As Double, SumIndicesD As Double, WeekIndice(lnVolumeToEval + 1) As Double, AvgLevels(lpxDatesInCycle) As Double, SeasonalIndex((lnCycles + 1) * lpxDatesInCycle) As Double 'arreglos para las variables de suavizacion (donde estan las winter)
        Dim lnCycleAvg As Long
        Dim lnTmpCycles As Long, lnPosInCycle As Double
        Const Alpha As Double = 0.05, Beta As Double = 0.05, Gamma As Double = 0.05
        Dim dtDateTemp As String = Year(Fecha) & "-" & Month(Fecha) & "-" & DateAndTime.Day(Fecha)


        ' An empty table skips both branches and returns 0.
        If rsWinters.Rows.Count > 0 Then
            If Not rsWinters.Rows.Count = lnVolumeToEval Then
                ' GetRollAvg returns a rounded whole-number string, which CLng converts back to a
                ' number.
                Pronostico = CLng(GetRollAvg(rsWinters, "Volume", lnSalesCycle))
            Else
                i = rsWinters.Rows.Count - 1

                ' Rows are read from the end, so CyclesAvg(0) averages the last cycle and
                ' CyclesAvg(3) the first. The guard on i keeps the index at 0 or above.
                For n = 1 To lnCycles
                    lnCycleAvg = 0
                    For j = 1 To lpxDatesInCycle
                        rg = rsWinters.Rows(i)
                        lnCycleAvg = lnCycleAvg + rg("Volume")
                        If i > 0 Then i = i - 1
                    Next j

                    CyclesAvg(n - 1) = lnCycleAvg / lpxDatesInCycle
                Next n

                ' Level holds the per-step slope and Trend holds the level. For example, with L =
                ' 7, CyclesAvg(3) = 121 and CyclesAvg(0) = 100, the slope is 21 / 21 = 1 and the
                ' starting level is 100 - 3.5 = 96.5.
                Level(0) = (CyclesAvg(3) - CyclesAvg(0)) / ((lnCycles - 1) * lpxDatesInCycle)
                Trend(0) = CyclesAvg(0) - (lpxDatesInCycle / 2) * Level(0)

                i = rsWinters.Rows.Count - 1
                For n = 1 To lnVolumeToEval
                    rg = rsWinters.Rows(i)
                    ' For L = 7 and n = 9, Ceiling gives cycle 2 and position 2 within it.
                    lnTmpCycles = Ceiling(n, lpxDatesInCycle)
                    lnPosInCycle = n - ((lnTmpCycles - 1) * lpxDatesInCycle)
                    ' Each volume is divided by its cycle average, adjusted by the slope for where
                    ' the day falls within the cycle.
                    WeekIndice(n - 1) = rg("Volume") / (CyclesAvg(lnTmpCycles - 1) - ((lpxDatesInCycle + 1) / 2 - lnPosInCycle) * Level(0))
                    If i > 0 Then i = i - 1
                Next n

                SumIndicesD = 0
                ' Each in-cycle position is averaged over the four cycles. SumIndicesD lets the
                ' next loop scale the indices so they sum to L.
                For n = 1 To lpxDatesInCycle
                    TrendTmp = 0
                    For j = 0 To lnCycles - 1
                        TrendTmp = TrendTmp + WeekIndice(n - 1 + (j * lpxDatesInCycle))
                    Next j
                    AvgLevels(n - 1) = (1 / lnCycles) * TrendTmp
                    SumIndicesD = SumIndicesD + AvgLevels(n - 1)
                Next n

                For n = 1 To lpxDatesInCycle
                    SeasonalIndex(n - 1) = AvgLevels(n - 1) * (lpxDatesInCycle / SumIndicesD)
                Next n


                i = rsWinters.Rows.Count - 1

                For n = 1 To lnVolumeToEval
                    rg = rsWinters.Rows(i)
                    ' Each step updates the level from the deseasonalised volume, then the slope
                    ' from the level change, then the seasonal index for the same position one
                    ' cycle later.
                    Trend(n) = (Alpha * rg("Volume") / SeasonalIndex(n - 1)) + ((1 - Alpha) * (Trend(n - 1) + Level(n - 1)))
                    Level(n) = Beta * (Trend(n) - Trend(n - 1)) + (1 - Beta) * Level(n - 1)
                    SeasonalIndex(n - 1 + lpxDatesInCycle) = (Gamma * rg("Volume") / Trend(n)) + ((1 - Gamma) * (SeasonalIndex(n - 1)))
                    If i > 0 Then i = i - 1
                Next

                ' The index read here is the one written at step lnVolumeToEval - L + 1.
                Pronostico = CLng((Trend(lnVolumeToEval) + Level(lnVolumeToEval)) * SeasonalIndex(lnVolumeToEval))
            End If
        End If

        ' The caller's table is disposed on success but not when an error jumps to the handler.
        rsWinters.Dispose()

        Exit Function
' The error is shown in a message box and then raised again with its original number, so callers
' still see it.
err_Pronostico:
        MsgBox(Err.Description)
        Err.Raise(Err.Number, Err.Source, Err.Description)
    End Function

    ''' <summary>
    ''' Every row of the column is summed, whatever lnSalesCycle is. The mean is rounded to a
    ''' whole-number string, and DBNull is returned for an empty table.
    ''' </summary>
    Public Function GetRollAvg(ByVal rsSubject As DataTable, ByVal szFindInCol As String, ByVal lnSalesCycle As Integer) As Object
        Dim lnValue As Double
        lnValue = 0

        Dim lnSum As Long
        lnSum = 0
        Dim lnCounter As Double
        lnCounter = 0

        Dim rgTemp As DataRow


        Dim lpx As Integer = 0
        While lpx <= rsSubject.Rows.Count - 1
            rgTemp = rsSubject.Rows(lpx)
            lnValue = rgTemp(szFindInCol)
            lnCounter = lnCounter + lnValue
            lnSum = lnSum + 1
            ' This exit only fires on the final row, so the loop always reads every row before it
            ' stops.
            If (lpx = rsSubject.Rows.Count - 1) And lnSum >= lnSalesCycle Then Exit While
            lpx = lpx + 1
        End While

        If (lnSum > 0) Then
            GetRollAvg = Format(lnCounter / lnSum, 0)
        Else
            GetRollAvg = DBNull.Value
        End If

    End Function
    ''' <summary>
    ''' Integer ceiling division: 9 and 7 give 2, and 14 and 7 give 2. A zero denominator throws.
    ''' </summary>
    Public Function Ceiling(ByVal lnNumerator As Long, ByVal lnDenominator As Long) As Long
        If (lnNumerator Mod lnDenominator) <> 0 Then
            Ceiling = Fix(lnNumerator / lnDenominator) + 1
        Else
            Ceiling = lnNumerator / lnDenominator
        End If
    End Function
End Module
End Namespace
