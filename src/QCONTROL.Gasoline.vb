' Runs quality-control checks on one gasoline survey record held in a DataRow. Each inconsistency
' it finds is passed to Fill_In_List as a message together with the column it concerns. There is a
' lone warning for volume reported without the offered flag. A main block runs only when P1_VOL is
' positive and P1_OFFR_ANS is 1; it checks brand, pumps, nozzles, prices, fueling positions and
' credit terms, then has separate attendant and self-serve subblocks. A final check catches
' gasoline details on a record with neither P1_VOL nor P4_VOL. Checks never stop at the first
' finding, so one row can produce many messages, several naming the same column.
Namespace GalneNia
''' <summary>
''' Being a Module, its public members can be called without an instance or qualifier from code in
''' the same namespace.
''' </summary>
Module QCONTROL
    ''' <summary>
    ''' Reads columns by name through the DataRow indexer, so every name used below must exist in
    ''' the row's table or the indexer throws. The row is only read here, and the method returns
    ''' nothing; its findings leave only through the Fill_In_List calls.
    ''' </summary>
    Public Sub Gasoline_Error_Checks(ByVal dr_erroecheck As DataRow)
        ' Holds just the message built before each Fill_In_List call and is overwritten by the
        ' next one; nothing reads it afterwards.
        Dim str_check As String

        'Possible Error Checks for gasoline in OPIS form qcontrol.   v will be the value name
        ' v > 0 and v not indicated = vol> and not indicated
        ' no brand name = P1_BR_NAME = '' or P1_BR_NAME = null

        If NZ(dr_erroecheck("P1_VOL"), 0) > 0 And NZ(dr_erroecheck("P1_OFFR_ANS"), 0) = 0 Then 'this is duplicate for fuels
            ' Of all the messages here, only this one carries the "Warning: " prefix. A positive
            ' volume with an offered flag of 1 goes to the detailed block instead, while any flag
            ' value other than 0 or 1 triggers neither this warning nor the block.
            str_check = "Warning: " & "Gasoline vol>0 but Gasoline offered flag is not indicated"
            Call Fill_In_List(str_check, "P1_OFFR_ANS")
        End If

        ' Gate for all the detailed checks. VB's And and Or evaluate both sides, so every field
        ' named in a condition is read even when an earlier operand already decides the result.
        If NZ(dr_erroecheck("P1_VOL"), 0) > 0 And NZ(dr_erroecheck("P1_OFFR_ANS"), 0) = 1 Then
            ' P1 - 42
            If NZ(dr_erroecheck("P1_BR_NAME"), "") = "" Then
                ' Unlike the numeric checks, the brand is compared as text against an empty
                ' string.
                str_check = "No Brand name indicated"
                Call Fill_In_List(str_check, "P1_BR_NAME")
            End If

            ' ACCESSIBILITY_RATING - F009
            If NZ(dr_erroecheck("ACCESSIBILITY_RATING"), 0) = 0 Then
                ' A rating of zero counts the same as no rating, so zero can't be used as a real
                ' rating value.
                str_check = "Outlet sells gasoline but no accessibility rating indicated"
                Call Fill_In_List(str_check, "ACCESSIBILITY_RATING")
            End If

            ' GAS_ATTD_PUMPS - F010
            If NZ(dr_erroecheck("GAS_ATTD_PUMPS"), 0) = 0 And NZ(dr_erroecheck("GAS_SELF_PUMPS"), 0) = 0 Then
                ' Fires only when attendant and self pumps are both zero, so one pump type is
                ' enough to pass. The finding points at the attendant column even for a
                ' self-serve-only outlet.
                str_check = "Outlet sells gasoline but no pumps indicated"
                Call Fill_In_List(str_check, "GAS_ATTD_PUMPS")
            End If

            ' GAS_ATTD_NOZZLES - F011
            If NZ(dr_erroecheck("GAS_ATTD_NOZZLES"), 0) = 0 And NZ(dr_erroecheck("GAS_SELF_NOZZLES"), 0) = 0 Then
                str_check = "Outlet sells gasoline but no nozzles indicated"
                Call Fill_In_List(str_check, "GAS_ATTD_NOZZLES")
            End If

            ' Gasoline prices - F012
            If NZ(dr_erroecheck("GAS_ATTD_GRD1_PRICE"), 0) = 0 And NZ(dr_erroecheck("GAS_SELF_GRD1_PRICE"), 0) = 0 And
                NZ(dr_erroecheck("GAS_ATTD_GRD2_PRICE"), 0) = 0 And NZ(dr_erroecheck("GAS_SELF_GRD2_PRICE"), 0) = 0 And
                NZ(dr_erroecheck("GAS_ATTD_GRD3_PRICE"), 0) = 0 And NZ(dr_erroecheck("GAS_SELF_GRD3_PRICE"), 0) = 0 Then
                ' All six grade prices, attendant and self, must be zero to fire. One positive
                ' price in any grade or mode is enough to suppress it.
                str_check = "Outlet has gasoline sold but no prices indicated"
                Call Fill_In_List(str_check, "GAS_ATTD_GRD1_PRICE")
            End If

            ' GAS Fueling Positions - F013
            If NZ(dr_erroecheck("GAS_ATTD_CANOPY_FP"), 0) = 0 And NZ(dr_erroecheck("GAS_ATTD_NO_CANOPY_FP"), 0) = 0 And
                NZ(dr_erroecheck("GAS_SELF_CANOPY_FP"), 0) = 0 And NZ(dr_erroecheck("GAS_SELF_NO_CANOPY_FP"), 0) = 0 Then
                ' Fires only when all four fueling-position counts (attendant and self, canopy and
                ' no canopy) are zero.
                str_check = "Outlet has no gasoline fueling positions indicated"
                Call Fill_In_List(str_check, "GAS_ATTD_CANOPY_FP")
            End If

            'Gasoline Simultaneous_Fueling_Positions - F014
            If NZ(dr_erroecheck("GAS_OCT1_SFP"), 0) = 0 And
                NZ(dr_erroecheck("GAS_OCT2_SFP"), 0) = 0 And
                NZ(dr_erroecheck("GAS_OCT3_SFP"), 0) = 0 Then
                ' For example, SFP values 0, 0, 0 fire here. If a grade 1 price is also set, the
                ' grade 1 check below fires as well, so GAS_OCT1_SFP is reported twice.
                str_check = "Outlet has has no per Grade gasoline fueling positions indicated"
                Call Fill_In_List(str_check, "GAS_OCT1_SFP")
            End If


            'F036 Gasoline credit days
            If NZ(dr_erroecheck("GAS_CREDIT_PCT"), 0) > 0 And
                NZ(dr_erroecheck("GAS_CREDIT_DAYS"), 0) = 0 Then
                ' This check and the next require credit percentage and credit days to be both set
                ' or both zero. Each reports the field that is missing.
                str_check = "Outlet has Gasoline credit percentage but no days"
                Call Fill_In_List(str_check, "GAS_CREDIT_DAYS")
            End If
            'F037 Gasoline credit percentage
            If NZ(dr_erroecheck("GAS_CREDIT_DAYS"), 0) > 0 And
                NZ(dr_erroecheck("GAS_CREDIT_PCT"), 0) = 0 Then
                str_check = "Outlet has Gasoline credit days but no percentage"
                Call Fill_In_List(str_check, "GAS_CREDIT_PCT")
            End If


            'G026 = G001 or G015 (Grade and Price)
            If NZ(dr_erroecheck("GAS_OCT1_SFP"), 0) = 0 And (NZ(dr_erroecheck("GAS_ATTD_GRD1_PRICE"), 0) > 0 Or
                NZ(dr_erroecheck("GAS_SELF_GRD1_PRICE"), 0) > 0) Then
                ' Per grade, a positive attendant or self price needs a positive SFP count. With
                ' the converse checks further down, SFP > 0 holds exactly when that grade has a
                ' price.
                str_check = "Outlet has Gasoline Grade 1 prices but no fueling positions indicated"
                Call Fill_In_List(str_check, "GAS_OCT1_SFP")
            End If
            'G027 = G002 or G016 (Grade and Price)
            If NZ(dr_erroecheck("GAS_OCT2_SFP"), 0) = 0 And (NZ(dr_erroecheck("GAS_ATTD_GRD2_PRICE"), 0) > 0 Or
                NZ(dr_erroecheck("GAS_SELF_GRD2_PRICE"), 0) > 0) Then
                str_check = "Outlet has Gasoline Grade 2 prices but no fueling positions indicated"
                Call Fill_In_List(str_check, "GAS_OCT2_SFP")
            End If
            'G028 = G003 or G017 (Grade and Price)
            If NZ(dr_erroecheck("GAS_OCT3_SFP"), 0) = 0 And (NZ(dr_erroecheck("GAS_ATTD_GRD3_PRICE"), 0) > 0 Or
                NZ(dr_erroecheck("GAS_SELF_GRD3_PRICE"), 0) > 0) Then
                str_check = "Outlet has Gasoline Grade 3 prices but no fueling positions indicated"
                Call Fill_In_List(str_check, "GAS_OCT3_SFP")
            End If


            'G001 = G026 or G015 (Grade and Price)
            If NZ(dr_erroecheck("GAS_OCT1_SFP"), 0) > 0 And (NZ(dr_erroecheck("GAS_ATTD_GRD1_PRICE"), 0) = 0 And
                NZ(dr_erroecheck("GAS_SELF_GRD1_PRICE"), 0) = 0) Then
                ' Converse of the price-without-SFP checks. Example: GAS_OCT1_SFP 2 with both
                ' grade 1 prices at 0 fires and points at the attendant grade 1 price.
                str_check = "Outlet has Gasoline Grade 1 fueling positions but no prices indicated"
                Call Fill_In_List(str_check, "GAS_ATTD_GRD1_PRICE")
            End If
            'G002 = G027 or G016 (Grade and Price)
            If NZ(dr_erroecheck("GAS_OCT2_SFP"), 0) > 0 And (NZ(dr_erroecheck("GAS_ATTD_GRD2_PRICE"), 0) = 0 And
                NZ(dr_erroecheck("GAS_SELF_GRD2_PRICE"), 0) = 0) Then
                str_check = "Outlet has Gasoline Grade 2 fueling positions but no prices indicated"
                Call Fill_In_List(str_check, "GAS_ATTD_GRD2_PRICE")
            End If
            'G003 = G028 or G017 (Grade and Price)
            If NZ(dr_erroecheck("GAS_OCT3_SFP"), 0) > 0 And (NZ(dr_erroecheck("GAS_ATTD_GRD3_PRICE"), 0) = 0 And
                NZ(dr_erroecheck("GAS_SELF_GRD3_PRICE"), 0) = 0) Then
                str_check = "Outlet has Gasoline Grade 3 fueling positions but no prices indicated"
                Call Fill_In_List(str_check, "GAS_ATTD_GRD3_PRICE")
            End If


            ' Gasoline SFP <= # nozzle - F014 = F011 or F031
            If NZ(dr_erroecheck("GAS_OCT1_SFP"), 0) + _
               NZ(dr_erroecheck("GAS_OCT2_SFP"), 0) + _
               NZ(dr_erroecheck("GAS_OCT3_SFP"), 0) > _
               NZ(dr_erroecheck("GAS_ATTD_NOZZLES"), 0) + _
               NZ(dr_erroecheck("GAS_SELF_NOZZLES"), 0) Then
                ' The per-grade SFP total must not exceed the total nozzle count. Example: SFPs 2
                ' + 2 + 1 = 5 against 3 attendant and 1 self nozzles (4) fires.
                str_check = "The Sum of all Gasoline fueling positions by grade is > than the total number of nozzles"
                Call Fill_In_List(str_check, "GAS_OCT1_SFP")
            End If


            ' # of Gasoline SFP = # of gas FP
            If NZ(dr_erroecheck("GAS_OCT1_SFP"), 0) + _
               NZ(dr_erroecheck("GAS_OCT2_SFP"), 0) + _
               NZ(dr_erroecheck("GAS_OCT3_SFP"), 0) < _
               NZ(dr_erroecheck("GAS_ATTD_CANOPY_FP"), 0) + _
               NZ(dr_erroecheck("GAS_ATTD_NO_CANOPY_FP"), 0) + _
               NZ(dr_erroecheck("GAS_SELF_CANOPY_FP"), 0) + _
               NZ(dr_erroecheck("GAS_SELF_NO_CANOPY_FP"), 0) Then
                ' Together with the previous check, the SFP total must lie between the
                ' fueling-position total and the nozzle total. Example: SFPs 1 + 1 + 1 = 3 against
                ' fueling positions 2 + 0 + 2 + 0 = 4 fires.
                str_check = "The Sum of all Gasoline fueling positions by grade is < than the total number of SFPs. Please correct."
                Call Fill_In_List(str_check, "GAS_OCT1_SFP")
            End If

            ' Total fueling positions across both service modes must not exceed total nozzles.
            If NZ(dr_erroecheck("GAS_ATTD_CANOPY_FP"), 0) + _
               NZ(dr_erroecheck("GAS_ATTD_NO_CANOPY_FP"), 0) + _
               NZ(dr_erroecheck("GAS_SELF_CANOPY_FP"), 0) + _
               NZ(dr_erroecheck("GAS_SELF_NO_CANOPY_FP"), 0) > _
               NZ(dr_erroecheck("GAS_ATTD_NOZZLES"), 0) + _
               NZ(dr_erroecheck("GAS_SELF_NOZZLES"), 0) Then
                str_check = "The Sum of all Gasoline fueling positions is > than the total number of nozzles"
                Call Fill_In_List(str_check, "GAS_ATTD_CANOPY_FP")
            End If

            ' Each grade's SFP count alone is compared with the fueling-position total. Example:
            ' positions summing to 4 and GAS_OCT1_SFP 5 fires; a value of 4 passes.
            If NZ(dr_erroecheck("GAS_ATTD_CANOPY_FP"), 0) + _
               NZ(dr_erroecheck("GAS_ATTD_NO_CANOPY_FP"), 0) + _
               NZ(dr_erroecheck("GAS_SELF_CANOPY_FP"), 0) + _
               NZ(dr_erroecheck("GAS_SELF_NO_CANOPY_FP"), 0) < _
               NZ(dr_erroecheck("GAS_OCT1_SFP"), 0) Then
                str_check = "Grade 1 Simultaneous fueling positions is > than all Gasoline fueling positions"
                Call Fill_In_List(str_check, "GAS_OCT1_SFP")
            End If

            If NZ(dr_erroecheck("GAS_ATTD_CANOPY_FP"), 0) + _
               NZ(dr_erroecheck("GAS_ATTD_NO_CANOPY_FP"), 0) + _
               NZ(dr_erroecheck("GAS_SELF_CANOPY_FP"), 0) + _
               NZ(dr_erroecheck("GAS_SELF_NO_CANOPY_FP"), 0) < _
               NZ(dr_erroecheck("GAS_OCT2_SFP"), 0) Then
                str_check = "Grade 2 Simultaneous fueling positions is > than all Gasoline fueling positions"
                Call Fill_In_List(str_check, "GAS_OCT2_SFP")
            End If
            If NZ(dr_erroecheck("GAS_ATTD_CANOPY_FP"), 0) + _
               NZ(dr_erroecheck("GAS_ATTD_NO_CANOPY_FP"), 0) + _
               NZ(dr_erroecheck("GAS_SELF_CANOPY_FP"), 0) + _
               NZ(dr_erroecheck("GAS_SELF_NO_CANOPY_FP"), 0) < _
               NZ(dr_erroecheck("GAS_OCT3_SFP"), 0) Then
                str_check = "Grade 3 Simultaneous fueling positions is > than all Gasoline fueling positions"
                Call Fill_In_List(str_check, "GAS_OCT3_SFP")
            End If

            'AREA for gasoline attendant
            If NZ(dr_erroecheck("GAS_ATTD_PUMPS"), 0) > 0 Or _
               NZ(dr_erroecheck("GAS_ATTD_NOZZLES"), 0) > 0 Then

                ' This subblock runs when attendant pumps or nozzles are positive. Here, zero
                ' nozzles therefore means pumps are positive.
                If NZ(dr_erroecheck("GAS_ATTD_NOZZLES"), 0) = 0 Then
                    str_check = "Outlet has gasoline attendant pumps but no nozzles indicated"
                    Call Fill_In_List(str_check, "GAS_ATTD_NOZZLES")
                End If

                ' Reached only when nozzles are positive, so this finding means nozzles were given
                ' without pumps.
                If NZ(dr_erroecheck("GAS_ATTD_PUMPS"), 0) = 0 Then
                    str_check = "Outlet has no gasoline attendant pumps indicated"
                    Call Fill_In_List(str_check, "GAS_ATTD_PUMPS")
                End If

                'F010 = F011
                If NZ(dr_erroecheck("GAS_ATTD_PUMPS"), 0) > NZ(dr_erroecheck("GAS_ATTD_NOZZLES"), 0) Then
                    ' With pumps 2 and nozzles 0, this fires along with the no-nozzles check
                    ' above.
                    str_check = "Outlet has more gasoline attendant pumps than nozzles"
                    Call Fill_In_List(str_check, "GAS_ATTD_PUMPS")
                End If

                ' Gasoline prices - F015
                If NZ(dr_erroecheck("GAS_ATTD_GRD1_PRICE"), 0) = 0 And
                    NZ(dr_erroecheck("GAS_ATTD_GRD2_PRICE"), 0) = 0 And
                    NZ(dr_erroecheck("GAS_ATTD_GRD3_PRICE"), 0) = 0 Then
                    ' Only attendant prices count here. Self prices don't satisfy it, unlike the
                    ' combined price check earlier.
                    str_check = "Outlet has attendant gasoline sold but no prices indicated"
                    Call Fill_In_List(str_check, "GAS_ATTD_GRD1_PRICE")
                End If

                'F011 > 4 * F010 and MULTI_HOSE_MPD = 0
                If NZ(dr_erroecheck("GAS_ATTD_NOZZLES"), 0) > 4 * NZ(dr_erroecheck("GAS_ATTD_PUMPS"), 0) And _
                    NZ(dr_erroecheck("MULTI_HOSE_MPD"), 0) = 0 Then
                    ' Without a multi-hose flag, more than four nozzles per pump is flagged.
                    ' Example: 2 pumps allow 8 nozzles, and 9 fires. With 0 pumps, any nozzle
                    ' count fires because the limit is 0.
                    str_check = "Outlet does not have Multi Hose MPD and number of attendant nozzles is too large"
                    Call Fill_In_List(str_check, "GAS_ATTD_PUMPS")
                End If

                'F011 > 2 * F010 and MECHANICAL_PUMPS = 1 and ELECTRONIC_PUMPS = 0 and MULTI_HOSE_MPD = 0
                If NZ(dr_erroecheck("GAS_ATTD_NOZZLES"), 0) > 2 * NZ(dr_erroecheck("GAS_ATTD_PUMPS"), 0) And _
                   (NZ(dr_erroecheck("MECHANICAL_PUMPS"), 0) = 1 And _
                   NZ(dr_erroecheck("ELECTRONIC_PUMPS"), 0) = 0 And _
                   NZ(dr_erroecheck("MULTI_HOSE_MPD"), 0) = 0) Then
                    ' A tighter limit applies when only mechanical pumps are marked and there is
                    ' no multi-hose flag. Example: 2 pumps and 5 nozzles exceed 2 × 2 and fire,
                    ' even though 5 passes the 4-per-pump check.
                    str_check = "Outlet has mechanical pumps and the number of Gasoline attendant nozzles is too large"
                    Call Fill_In_List(str_check, "MECHANICAL_PUMPS")
                End If

                If NZ(dr_erroecheck("GAS_ATTD_CANOPY_FP"), 0) + _
                   NZ(dr_erroecheck("GAS_ATTD_NO_CANOPY_FP"), 0) > 2 * NZ(dr_erroecheck("GAS_ATTD_PUMPS"), 0) Then
                    ' Example: 2 attendant pumps allow 4 attendant fueling positions, and 5 fires.
                    ' With 0 pumps, any attendant position fires.
                    str_check = "Outlet has more than 2 gasoline attendant fueling positions per pump"
                    Call Fill_In_List(str_check, "GAS_ATTD_CANOPY_FP")
                End If

                If NZ(dr_erroecheck("GAS_ATTD_CANOPY_FP"), 0) = 0 And _
                    NZ(dr_erroecheck("GAS_ATTD_NO_CANOPY_FP"), 0) = 0 Then
                    ' Within this subblock the outlet has attendant equipment, so at least one
                    ' attendant fueling position is required.
                    str_check = "Outlet has no gasoline attendant fueling positions indicated"
                    Call Fill_In_List(str_check, "GAS_ATTD_CANOPY_FP")
                End If

                If NZ(dr_erroecheck("GAS_ATTD_CANOPY_FP"), 0) + NZ(dr_erroecheck("GAS_ATTD_NO_CANOPY_FP"), 0) > NZ(dr_erroecheck("GAS_ATTD_NOZZLES"), 0) Then
                    ' The attendant-only version of the combined positions-versus-nozzles check
                    ' above. One row can trip both.
                    str_check = "The Sum of attendant Gasoline fueling positions is > than the attendant number of nozzles"
                    Call Fill_In_List(str_check, "GAS_ATTD_CANOPY_FP ")
                End If

                'Gasoline posted prices 
                If NZ(dr_erroecheck("GAS_ATTD_GRD1_PRICE"), 0) = 0 And
                    NZ(dr_erroecheck("GAS_ATTD_OCT1_POSTED"), 0) = 1 Then
                    ' A posted flag of exactly 1 with a zero price fires. Other flag values are
                    ' ignored.
                    str_check = "Outlet has Gasoline Attendant Grade 1 price posted but no price indicated"
                    Call Fill_In_List(str_check, "GAS_ATTD_GRD1_PRICE")
                End If

                If NZ(dr_erroecheck("GAS_ATTD_GRD2_PRICE"), 0) = 0 And
                    NZ(dr_erroecheck("GAS_ATTD_OCT2_POSTED"), 0) = 1 Then
                    str_check = "Outlet has Gasoline Attendant Grade 2 price posted but no price indicated"
                    Call Fill_In_List(str_check, "GAS_ATTD_GRD2_PRICE")
                End If

                If NZ(dr_erroecheck("GAS_ATTD_GRD3_PRICE"), 0) = 0 And
                    NZ(dr_erroecheck("GAS_ATTD_OCT3_POSTED"), 0) = 1 Then
                    str_check = "Outlet has Gasoline Attendant Grade 3 price posted but no price indicated"
                    Call Fill_In_List(str_check, "GAS_ATTD_GRD3_PRICE")
                End If

                'Gasoline Grade Grade Price Checks
                If NZ(dr_erroecheck("GAS_ATTD_GRD1_PRICE"), 0) > 0 And
                    NZ(dr_erroecheck("GAS_ATTD_GRD2_PRICE"), 0) > 0 Then
                    ' Grade prices must not fall as the grade number rises. A pair is compared
                    ' only when both prices are positive, so a missing grade never counts as
                    ' cheaper. Example: grade 1 at 3.59 and grade 2 at 3.49 fires, while grade 1
                    ' at 3.59 with grade 2 at 0 is skipped. Equal prices pass.
                    If NZ(dr_erroecheck("GAS_ATTD_GRD1_PRICE"), 0) > NZ(dr_erroecheck("GAS_ATTD_GRD2_PRICE"), 0) Then
                        str_check = "Outlet has Gasoline Attendant Grade 1 price higher than Grade 2"
                        Call Fill_In_List(str_check, "GAS_ATTD_GRD1_PRICE")
                    End If
                End If

                If NZ(dr_erroecheck("GAS_ATTD_GRD1_PRICE"), 0) > 0 And
                    NZ(dr_erroecheck("GAS_ATTD_GRD3_PRICE"), 0) > 0 Then
                    ' Grade 1 is also checked against grade 3 directly. Prices 3.6, 3.5, 3.4
                    ' therefore produce three findings, two of them on the grade 1 column.
                    If NZ(dr_erroecheck("GAS_ATTD_GRD1_PRICE"), 0) > NZ(dr_erroecheck("GAS_ATTD_GRD3_PRICE"), 0) Then
                        str_check = "Outlet has Gasoline Attendant Grade 1 price higher than Grade 3"
                        Call Fill_In_List(str_check, "GAS_ATTD_GRD1_PRICE")
                    End If
                End If

                If NZ(dr_erroecheck("GAS_ATTD_GRD2_PRICE"), 0) > 0 And
                    NZ(dr_erroecheck("GAS_ATTD_GRD3_PRICE"), 0) > 0 Then
                    ' Last of the three pairwise attendant ordering checks.
                    If NZ(dr_erroecheck("GAS_ATTD_GRD2_PRICE"), 0) > NZ(dr_erroecheck("GAS_ATTD_GRD3_PRICE"), 0) Then
                        str_check = "Outlet has Gasoline Attendant Grade 2 price higher than Grade 3"
                        Call Fill_In_List(str_check, "GAS_ATTD_GRD2_PRICE")
                    End If
                End If
            End If

            'if missing some attendant gasoline information
            If (NZ(dr_erroecheck("GAS_ATTD_CANOPY_FP"), 0) > 0 Or NZ(dr_erroecheck("GAS_ATTD_NO_CANOPY_FP"), 0) > 0 Or
                NZ(dr_erroecheck("GAS_ATTD_GRD1_PRICE"), 0) > 0 Or NZ(dr_erroecheck("GAS_ATTD_GRD2_PRICE"), 0) > 0 Or
                NZ(dr_erroecheck("GAS_ATTD_GRD3_PRICE"), 0) > 0) And
                (NZ(dr_erroecheck("GAS_ATTD_PUMPS"), 0) = 0 And
                NZ(dr_erroecheck("GAS_ATTD_NOZZLES"), 0) = 0) Then
                ' Outside the attendant subblock. It fires only when attendant pumps and nozzles
                ' are both zero, which is exactly the case that subblock skipped, yet attendant
                ' positions or prices were given.
                str_check = "Outlet is missing gasoline attendant pumps and nozzles"
                Call Fill_In_List(str_check, "GAS_ATTD_PUMPS")
            End If

            'area for gasoline self pumps
            If NZ(dr_erroecheck("GAS_SELF_PUMPS"), 0) > 0 Or _
               NZ(dr_erroecheck("GAS_SELF_NOZZLES"), 0) > 0 Then

                ' Same structure as the attendant subblock. Entry needs self pumps or nozzles to
                ' be positive, so zero nozzles here implies pumps are positive.
                If NZ(dr_erroecheck("GAS_SELF_NOZZLES"), 0) = 0 Then
                    str_check = "Outlet has no gasoline self nozzles indicated"
                    Call Fill_In_List(str_check, "GAS_SELF_NOZZLES")
                End If

                ' Reached only with positive self nozzles, so this means self nozzles were given
                ' without pumps.
                If NZ(dr_erroecheck("GAS_SELF_PUMPS"), 0) = 0 Then
                    str_check = "Outlet has no gasoline self pumps indicated"
                    Call Fill_In_List(str_check, "GAS_SELF_PUMPS")
                End If

                'G010 = G011
                If NZ(dr_erroecheck("GAS_SELF_PUMPS"), 0) > NZ(dr_erroecheck("GAS_SELF_NOZZLES"), 0) Then
                    ' Example: 3 self pumps and 2 self nozzles fire.
                    str_check = "Outlet has more gasoline self pumps than nozzles"
                    Call Fill_In_List(str_check, "GAS_SELF_PUMPS")
                End If

                If NZ(dr_erroecheck("GAS_SELF_CANOPY_FP"), 0) = 0 And _
                    NZ(dr_erroecheck("GAS_SELF_NO_CANOPY_FP"), 0) = 0 Then
                    ' Self equipment exists at this point, so at least one self fueling position
                    ' is required.
                    str_check = "Outlet has no gasoline self fueling positions indicated"
                    Call Fill_In_List(str_check, "GAS_SELF_CANOPY_FP")
                End If

                ' Gasoline prices - G019
                If NZ(dr_erroecheck("GAS_SELF_GRD1_PRICE"), 0) = 0 And
                    NZ(dr_erroecheck("GAS_SELF_GRD2_PRICE"), 0) = 0 And
                    NZ(dr_erroecheck("GAS_SELF_GRD3_PRICE"), 0) = 0 Then
                    ' Only self prices count. An attendant price doesn't satisfy this check.
                    str_check = "Outlet sells self gasoline but no prices indicated"
                    Call Fill_In_List(str_check, "GAS_SELF_GRD1_PRICE")
                End If

                'G011 > 4 * G010 and MULTI_HOSE_MPD = 0
                If NZ(dr_erroecheck("GAS_SELF_NOZZLES"), 0) > 4 * NZ(dr_erroecheck("GAS_SELF_PUMPS"), 0) And _
                    NZ(dr_erroecheck("MULTI_HOSE_MPD"), 0) = 0 Then
                    ' Example: 3 self pumps allow 12 nozzles, and 13 fires when MULTI_HOSE_MPD is
                    ' 0. Unlike the attendant version, this finding points at the nozzle column.
                    str_check = "Outlet does not have Multi Hose MPD and number of self nozzles is too large"
                    Call Fill_In_List(str_check, "GAS_SELF_NOZZLES")
                End If

                'G011 > 2 * G010 and MECHANICAL_PUMPS = 1 and ELECTRONIC_PUMPS = 0 and MULTI_HOSE_MPD = 0
                If NZ(dr_erroecheck("GAS_SELF_NOZZLES"), 0) > 2 * NZ(dr_erroecheck("GAS_SELF_PUMPS"), 0) And _
                   (NZ(dr_erroecheck("MECHANICAL_PUMPS"), 0) = 1 And _
                   NZ(dr_erroecheck("ELECTRONIC_PUMPS"), 0) = 0 And _
                   NZ(dr_erroecheck("MULTI_HOSE_MPD"), 0) = 0) Then
                    ' Example: 3 self pumps and 7 self nozzles exceed 2 × 3 and fire when only
                    ' mechanical pumps are marked. This reports on the same column as the
                    ' attendant version, so both can add a MECHANICAL_PUMPS finding.
                    str_check = "Outlet has mechanical pumps and the number of Gasoline self nozzles is too large"
                    Call Fill_In_List(str_check, "MECHANICAL_PUMPS")
                End If

                'G012  + G013 > G011
                If NZ(dr_erroecheck("GAS_SELF_CANOPY_FP"), 0) + _
                    NZ(dr_erroecheck("GAS_SELF_NO_CANOPY_FP"), 0) > NZ(dr_erroecheck("GAS_SELF_NOZZLES"), 0) Then
                    ' The self-only counterpart of the attendant positions-versus-nozzles check.
                    str_check = "The Sum of self Gasoline fueling positions is > than the self number of nozzles"
                    Call Fill_In_List(str_check, "GAS_SELF_CANOPY_FP ")
                End If

                If NZ(dr_erroecheck("GAS_SELF_CANOPY_FP"), 0) + _
                    NZ(dr_erroecheck("GAS_SELF_NO_CANOPY_FP"), 0) > 2 * NZ(dr_erroecheck("GAS_SELF_PUMPS"), 0) Then
                    ' Example: 1 self pump allows 2 self fueling positions, and 3 fires.
                    str_check = "Outlet has more than 2 gasoline self fueling positions per pump"
                    Call Fill_In_List(str_check, "GAS_SELF_CANOPY_FP")
                End If

                'Gasoline posted prices 
                If NZ(dr_erroecheck("GAS_SELF_GRD1_PRICE"), 0) = 0 And _
                    NZ(dr_erroecheck("GAS_SELF_OCT1_POST"), 0) = 1 Then
                    ' The self posted flags are read from the *_POST columns, while the attendant
                    ' ones use *_POSTED. A flag of exactly 1 with a zero price fires.
                    str_check = "Outlet has Gasoline Self Grade 1 price posted but no price indicated"
                    Call Fill_In_List(str_check, "GAS_SELF_GRD1_PRICE")
                End If

                If NZ(dr_erroecheck("GAS_SELF_GRD2_PRICE"), 0) = 0 And _
                    NZ(dr_erroecheck("GAS_SELF_OCT2_POST"), 0) = 1 Then
                    str_check = "Outlet has Gasoline Self Grade 2 price posted but no price indicated"
                    Call Fill_In_List(str_check, "GAS_SELF_GRD2_PRICE")
                End If

                If NZ(dr_erroecheck("GAS_SELF_GRD3_PRICE"), 0) = 0 And _
                    NZ(dr_erroecheck("GAS_SELF_OCT3_POST"), 0) = 1 Then
                    str_check = "Outlet has Gasoline Self Grade 3 price posted but no price indicated"
                    Call Fill_In_List(str_check, "GAS_SELF_GRD3_PRICE")
                End If

                'Gasoline Grade Price Checks Self
                If NZ(dr_erroecheck("GAS_SELF_GRD1_PRICE"), 0) > 0 And _
                    NZ(dr_erroecheck("GAS_SELF_GRD2_PRICE"), 0) > 0 Then
                    ' Same pairwise ordering rule as for attendant prices. A pair is compared only
                    ' when both prices are positive, and equal prices pass.
                    If NZ(dr_erroecheck("GAS_SELF_GRD1_PRICE"), 0) > NZ(dr_erroecheck("GAS_SELF_GRD2_PRICE"), 0) Then
                        str_check = "Outlet has Gasoline Self Grade 1 price higher than Grade 2"
                        Call Fill_In_List(str_check, "GAS_SELF_GRD1_PRICE")
                    End If
                End If

                If NZ(dr_erroecheck("GAS_SELF_GRD1_PRICE"), 0) > 0 And _
                    NZ(dr_erroecheck("GAS_SELF_GRD3_PRICE"), 0) > 0 Then
                    ' Grade 1 is compared with grade 3 directly, so a row can get two findings on
                    ' the self grade 1 column.
                    If NZ(dr_erroecheck("GAS_SELF_GRD1_PRICE"), 0) > NZ(dr_erroecheck("GAS_SELF_GRD3_PRICE"), 0) Then
                        str_check = "Outlet has Gasoline Self Grade 1 price higher than Grade 3"
                        Call Fill_In_List(str_check, "GAS_SELF_GRD1_PRICE")
                    End If
                End If

                If NZ(dr_erroecheck("GAS_SELF_GRD2_PRICE"), 0) > 0 And _
                    NZ(dr_erroecheck("GAS_SELF_GRD3_PRICE"), 0) > 0 Then
                    ' Last of the three pairwise self ordering checks.
                    If NZ(dr_erroecheck("GAS_SELF_GRD2_PRICE"), 0) > NZ(dr_erroecheck("GAS_SELF_GRD3_PRICE"), 0) Then
                        str_check = "Outlet has Gasoline Self Grade 2 price higher than Grade 3"
                        Call Fill_In_List(str_check, "GAS_SELF_GRD2_PRICE")
                    End If
                End If

                'Gasoline Grade Price Checks attendan vs self
                If NZ(dr_erroecheck("GAS_SELF_GRD1_PRICE"), 0) > 0 And _
                    NZ(dr_erroecheck("GAS_ATTD_GRD1_PRICE"), 0) > 0 Then
                    ' Attendant service must not be cheaper than self service for the same grade.
                    ' Example: attendant 3.40 and self 3.50 fires, while equal prices pass. This
                    ' check sits only in the self subblock, so it runs only when self pumps or
                    ' nozzles are positive, and it reports on the self column.
                    If NZ(dr_erroecheck("GAS_ATTD_GRD1_PRICE"), 0) < NZ(dr_erroecheck("GAS_SELF_GRD1_PRICE"), 0) Then
                        str_check = "Outlet has Gasoline Attendant Grade 1 price lower than Self Grade 1"
                        Call Fill_In_List(str_check, "GAS_SELF_GRD1_PRICE")
                    End If
                End If

                If NZ(dr_erroecheck("GAS_SELF_GRD2_PRICE"), 0) > 0 And _
                    NZ(dr_erroecheck("GAS_ATTD_GRD2_PRICE"), 0) > 0 Then
                    ' Same attendant-versus-self rule for grade 2. It is skipped when either price
                    ' is zero.
                    If NZ(dr_erroecheck("GAS_ATTD_GRD2_PRICE"), 0) < NZ(dr_erroecheck("GAS_SELF_GRD2_PRICE"), 0) Then
                        str_check = "Outlet has Gasoline Attendant Grade 2 price lower than Self Grade 2"
                        Call Fill_In_List(str_check, "GAS_SELF_GRD2_PRICE")
                    End If
                End If

                If NZ(dr_erroecheck("GAS_SELF_GRD3_PRICE"), 0) > 0 And _
                    NZ(dr_erroecheck("GAS_ATTD_GRD3_PRICE"), 0) > 0 Then
                    ' Same attendant-versus-self rule for grade 3. It is skipped when either price
                    ' is zero.
                    If NZ(dr_erroecheck("GAS_ATTD_GRD3_PRICE"), 0) < NZ(dr_erroecheck("GAS_SELF_GRD3_PRICE"), 0) Then
                        str_check = "Outlet has Gasoline Attendant Grade 3 price lower than Self Grade 3"
                        Call Fill_In_List(str_check, "GAS_SELF_GRD3_PRICE")
                    End If
                End If
            End If

            'if missing some self gasoline information
            If (NZ(dr_erroecheck("GAS_SELF_CANOPY_FP"), 0) > 0 Or NZ(dr_erroecheck("GAS_SELF_NO_CANOPY_FP"), 0) > 0 Or _
                NZ(dr_erroecheck("GAS_SELF_GRD1_PRICE"), 0) > 0 Or NZ(dr_erroecheck("GAS_SELF_GRD2_PRICE"), 0) > 0 Or _
                NZ(dr_erroecheck("GAS_SELF_GRD3_PRICE"), 0) > 0) And _
                (NZ(dr_erroecheck("GAS_SELF_PUMPS"), 0) = 0 And _
                NZ(dr_erroecheck("GAS_SELF_NOZZLES"), 0) = 0) Then
                ' Mirrors the attendant missing-equipment check. It fires only when self pumps and
                ' nozzles are both zero, the case the self subblock skipped, but self positions or
                ' prices were given.
                str_check = "Outlet is missing self gasoline pumps and nozzles"
                Call Fill_In_List(str_check, "GAS_SELF_PUMPS")
            End If

        End If 'End of gasoline checks

        ' Runs whatever the gate above decided, but it needs P1_VOL to be zero while the gate
        ' needs it positive, so the two never fire for the same row. A positive P4_VOL also
        ' suppresses it. Any single listed field being positive, or any posted flag equal to 1, is
        ' enough. Example: P1_VOL 0, P4_VOL 0 and GAS_SELF_PUMPS 3 give one finding on P1_VOL.
        If (NZ(dr_erroecheck("P1_VOL"), 0) = 0 And NZ(dr_erroecheck("P4_VOL"), 0) = 0) And _
        (NZ(dr_erroecheck("GAS_ATTD_PUMPS"), 0) > 0 Or
        NZ(dr_erroecheck("GAS_SELF_PUMPS"), 0) > 0 Or
        NZ(dr_erroecheck("GAS_ATTD_NOZZLES"), 0) > 0 Or
        NZ(dr_erroecheck("GAS_SELF_NOZZLES"), 0) > 0 Or
        NZ(dr_erroecheck("GAS_ATTD_CANOPY_FP"), 0) > 0 Or
        NZ(dr_erroecheck("GAS_ATTD_NO_CANOPY_FP"), 0) > 0 Or
        NZ(dr_erroecheck("GAS_SELF_CANOPY_FP"), 0) > 0 Or
        NZ(dr_erroecheck("GAS_SELF_NO_CANOPY_FP"), 0) > 0 Or
        NZ(dr_erroecheck("GAS_ATTD_GRD1_PRICE"), 0) > 0 Or
        NZ(dr_erroecheck("GAS_ATTD_GRD2_PRICE"), 0) > 0 Or
        NZ(dr_erroecheck("GAS_ATTD_GRD3_PRICE"), 0) > 0 Or
        NZ(dr_erroecheck("GAS_SELF_GRD1_PRICE"), 0) > 0 Or
        NZ(dr_erroecheck("GAS_SELF_GRD2_PRICE"), 0) > 0 Or
        NZ(dr_erroecheck("GAS_SELF_GRD3_PRICE"), 0) > 0 Or
        NZ(dr_erroecheck("GAS_ATTD_OCT1_POSTED"), 0) = 1 Or
        NZ(dr_erroecheck("GAS_ATTD_OCT2_POSTED"), 0) = 1 Or
        NZ(dr_erroecheck("GAS_ATTD_OCT3_POSTED"), 0) = 1 Or
        NZ(dr_erroecheck("GAS_SELF_OCT1_POST"), 0) = 1 Or
        NZ(dr_erroecheck("GAS_SELF_OCT2_POST"), 0) = 1 Or
        NZ(dr_erroecheck("GAS_SELF_OCT3_POST"), 0) = 1 Or
        NZ(dr_erroecheck("ACCESSIBILITY_RATING"), 0) > 0 Or
        NZ(dr_erroecheck("GAS_CREDIT_PCT"), 0) > 0 Or
        NZ(dr_erroecheck("GAS_CREDIT_DAYS"), 0) > 0 Or
        NZ(dr_erroecheck("GAS_OCT1_SFP"), 0) > 0 Or
        NZ(dr_erroecheck("GAS_OCT2_SFP"), 0) > 0 Or
        NZ(dr_erroecheck("GAS_OCT3_SFP"), 0) > 0) Then

            str_check = "One or more Gasoline items available but no survey volume indicated"
            Call Fill_In_List(str_check, "P1_VOL")
        End If
    End Sub

End Module
End Namespace
