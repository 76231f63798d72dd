' Computes one elasticity value per outlet and writes it, negated, into MODEL_TEST. The outlets
' are those in VVSR with positive CALC_VOL for the brand and reference product 1. For each outlet,
' every VVSR row inside that outlet's area polygon is scored. Each of the row's five scores is
' divided by the area average, raised to a fixed exponent, and the five results are summed. The
' outlet's own average total is then scaled linearly between the area's minimum and maximum onto
' the range 3.3 to 9.2.
Option Strict Off
Imports MySql.Data.MySqlClient
Namespace GalneNia
Module Elasticity
    Public Sub Calculate_Elasticities()
        Dim j As Integer
        ' Index 0 is never used. Indices 1 to 5 are the exponents for demand, traffic, facilities,
        ' merchandising and BA, in that order.
        Dim ElastMatrix(5) As Double
        Dim E_Min As Double
        Dim E_Max As Double
        Dim E_Min2 As Decimal
        Dim E_Max2 As Decimal

        ElastMatrix(0) = 0
        ElastMatrix(1) = 0.45
        ElastMatrix(2) = 0.65
        ElastMatrix(3) = 0.4
        ElastMatrix(4) = 0.45
        ElastMatrix(5) = 0.25

        ' This is the output range. The lowest-scoring row in an area maps to 3.3 and the highest
        ' to 9.2.
        E_Max = 9.2
        E_Min = 3.3

        Dim tab_Retailers As DataTable = BD.queryDataTable("Select distinct OUTL_ID FROM VVSR where CALC_VOL>0 And BR_NAME='TERPEL' And Ref_PROD=1;")
        For j = 0 To tab_Retailers.Rows.Count - 1
            ' The Avgs subquery returns a single row of area averages. The cross join pairs it
            ' with every row in the area, so each score becomes a ratio to its area mean.
            ' Tot_SCORE is only a placeholder column that the loop below fills.
            Dim tab_subset As DataTable = BD.queryDataTable(" Select SO.OUTL_ID, SO.DMD_SCR/Avgs.A_DMD As STD_DMD, SO.TRAFFIC_SCR/Avgs.A_TRAFFIC As STD_TRAFFIC, SO.FAC_SCR/Avgs.A_FAC As STD_FAC, " &
                                                           " SO.MERCH_SCR/ Avgs.A_MERCH As STD_MERCH, SO.BA_SCR /Avgs.A_BA As STD_BA, 0.000000000000001 As Tot_SCORE From " &
                                                           " (   Select " & tab_Retailers.Rows(j).Item(0) & " As OUTL_ID, AVG(DMD_SCR) As A_DMD, AVG(VVSR.TRAFFIC_SCR) As A_TRAFFIC, AVG(FAC_SCR) As A_FAC, AVG(BA_SCR) As A_BA,  " &
                                                           " AVG(MERCH_SCR) As A_MERCH, AVG(AREA_SCR) As A_AREA, AVG(OPER_SCR) As A_Oper " &
                                                           " From VVSR " &
                                                           "  Where ST_CONTAINS((Select AREAS.BOUNDS From AREAS where OUTL_ID=" & tab_Retailers.Rows(j).Item(0) & "), point( VVSR.LATY_NUM, VVSR.LONX_NUM))  " &
                                                           " And REF_PROD=1 ) as Avgs " &
                                                           "  Cross Join " &
                                                           " (Select OUTL_ID, DMD_SCR , TRAFFIC_SCR, FAC_SCR, BA_SCR, MERCH_SCR " &
                                                           "  From VVSR " &
                                                           "  Where ST_CONTAINS((Select AREAS.BOUNDS From AREAS where OUTL_ID=" & tab_Retailers.Rows(j).Item(0) & "), point( VVSR.LATY_NUM, VVSR.LONX_NUM)) And REF_PROD=1) As SO ;")


            For Each prueba As DataRow In tab_subset.Rows
                prueba.Item("Tot_SCORE") = (CDbl(prueba.Item("STD_DMD")) ^ ElastMatrix(1)) + (CDbl(prueba.Item("STD_TRAFFIC")) ^ ElastMatrix(2)) + (CDbl(prueba.Item("STD_FAC")) ^ ElastMatrix(3)) + (CDbl(prueba.Item("STD_MERCH")) ^ ElastMatrix(4)) + (CDbl(prueba.Item("STD_BA")) ^ ElastMatrix(5))
                Dim idOutlet As Object = prueba.Item(0)
                ' A ratio of 1 gives 1 for any exponent, so a row at exactly the area average
                ' totals 5. A demand ratio of 4 contributes 4^0.45, about 1.87.
                Dim scoreDmd As Decimal = CDbl(prueba.Item("STD_DMD")) ^ ElastMatrix(1)
                Dim scoreTraffic As Decimal = CDbl(prueba.Item("STD_TRAFFIC")) ^ ElastMatrix(2)
                Dim scoreFac As Decimal = CDbl(prueba.Item("STD_FAC")) ^ ElastMatrix(3)
                Dim scoreMerch As Decimal = CDbl(prueba.Item("STD_MERCH")) ^ ElastMatrix(4)
                Dim scoreBa As Decimal = CDbl(prueba.Item("STD_BA")) ^ ElastMatrix(5)
                Dim scoreTotal As Decimal = scoreDmd + scoreTraffic + scoreFac + scoreMerch + scoreBa
                prueba.Item("Tot_SCORE") = scoreTotal
            Next

            E_Min2 = tab_subset.Compute("MIN(Tot_SCORE)", "")
            E_Max2 = tab_subset.Compute("MAX(Tot_SCORE)", "")
            ' Only rows whose OUTL_ID is the outlet itself are averaged. This ties the result to
            ' the outlet appearing inside its own area.
            Dim ponderated As Decimal = tab_subset.Compute("AVG(Tot_SCORE)", "OUTL_ID=" & tab_Retailers.Rows(j).Item(0).ToString)
            Dim E_Final2 As Decimal = 0
            If Not E_Min2 = E_Max2 Then
                ' Example: area min 4, max 6, outlet average 5 gives 3.3 + 0.5 × 5.9 = 6.25.
                E_Final2 = E_Min + ((ponderated - E_Min2) / (E_Max2 - E_Min2)) * (E_Max - E_Min)
            Else
                ' When min equals max, every total in the area is equal, so the outlet average
                ' equals the min and the result is 3.3.
                E_Final2 = E_Min + (ponderated - E_Min2) / (0.00001) * (E_Max - E_Min)
            End If
            ' The value is stored with a leading minus sign, and both EDS_ID and KC_ID are matched
            ' to the outlet id.
            BD.ConsultUpdate("Update MODEL_TEST Set E_EC1= -" & E_Final2.ToString & " Where EDS_ID=" & tab_Retailers.Rows(j).Item(0).ToString & " And KC_ID=" & tab_Retailers.Rows(j).Item(0).ToString)
        Next
        MsgBox("Finished Populating ELAST...")
    End Sub
End Module
End Namespace
