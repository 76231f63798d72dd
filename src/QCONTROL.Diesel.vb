' Runs consistency checks on the diesel answers of one outlet record held in a DataRow, and
' reports every rule the row breaks rather than stopping at the first. Each rule reads numeric
' columns by name and compares counts of pumps, nozzles, simultaneous fueling positions (SFP),
' prices and credit terms. On a failure it assigns a message to the shared Error_Message and
' passes it, with a column name, to Fill_In_List. The rules run in a fixed order, so the messages
' for one row arrive in that order. A detailed set runs only for outlets treated as selling
' diesel, and a final rule catches diesel details entered where no volume was recorded.
Namespace GalneNia
Partial Module QCONTROL
#Region "Diesel Error Checks"
    ''' <summary>
    ''' Nothing is returned; the only output is the sequence of Fill_In_List calls, one per failed
    ''' rule. Error_Message is left holding the last message raised, or keeps its earlier value if
    ''' no rule fires.
    ''' </summary>
    Public Sub Diesel_Error_Checks(ByVal dr_erroecheck As DataRow)
        ' Gate for the detailed checks: P2_VOL must be positive and P2_OFFR_ANS exactly 1; VB's
        ' And does not short-circuit, so both sides are always evaluated. A row with volume but
        ' P2_OFFR_ANS other than 1 skips this whole block. It also cannot reach the final rule,
        ' which needs P2_VOL to be 0, so such a row gets no diesel messages at all.
        If (NZ(dr_erroecheck!P2_VOL, 0) > 0 And NZ(dr_erroecheck!P2_OFFR_ANS, 0) = 1) Then
            ' Throughout these rules a zero reading counts as missing, so a required item entered
            ' as 0 is reported the same as one left out.
            If NZ(dr_erroecheck!DSL_Access_Rate, 0) = 0 Then
                Error_Message = "Outlet sells diesel but no accessibility rating indicated"
                Fill_In_List(Error_Message, "DSL_ACCESS_RATE")
            End If
            ' Pumps and nozzles are required only in aggregate: the message fires when both the
            ' attendant and the self counts are zero, so one service type alone satisfies it. The
            ' per-type blocks further down check each side's own completeness.
            If (NZ(dr_erroecheck!DSL_ATTD_PUMPS, 0) = 0 And NZ(dr_erroecheck!DSL_SELF_PUMPS, 0) = 0) Then
                Error_Message = "Outlet sells diesel but no pumps indicated"
                Fill_In_List(Error_Message, "DSL_ATTD_PUMPS")
            End If
            If (NZ(dr_erroecheck!DSL_ATTD_NOZ, 0) = 0 And NZ(dr_erroecheck!DSL_SELF_NOZ, 0) = 0) Then
                Error_Message = "Outlet sells diesel but no nozzles indicated"
                Fill_In_List(Error_Message, "DSL_ATTD_NOZ")
            End If
            ' Any one of the four prices (self or attendant, grade 1 or 2) satisfies this rule.
            ' The message is tied to DSL_ATTD_GRD1_PRICE even for an outlet with only self
            ' service.
            If (NZ(dr_erroecheck!DSL_SELF_GRD1_PRICE, 0) = 0 And NZ(dr_erroecheck!DSL_SELF_GRD2_PRICE, 0) = 0 And
                NZ(dr_erroecheck!DSL_ATTD_GRD1_PRICE, 0) = 0 And NZ(dr_erroecheck!DSL_ATTD_GRD2_PRICE, 0) = 0) Then
                Error_Message = "Outlet sells diesel but no prices indicated"
                Fill_In_List(Error_Message, "DSL_ATTD_GRD1_PRICE")
            End If
            ' Same pattern for the four service-type SFP counts: attendant and self, each with and
            ' without canopy.
            If (NZ(dr_erroecheck!DSL_ATTD_CANOPY_SFP, 0) = 0 And NZ(dr_erroecheck!DSL_ATTD_NO_CANOPY_SFP, 0) = 0 And
                NZ(dr_erroecheck!DSL_SELF_CANOPY_SFP, 0) = 0 And NZ(dr_erroecheck!DSL_SELF_NO_CANOPY_SFP, 0) = 0) Then
                Error_Message = "Outlet sells diesel but no SFP indicated"
                Fill_In_List(Error_Message, "DSL_ATTD_CANOPY_SFP")
            End If
            ' Grade-level SFP counts are a second breakdown of the same positions. This rule fires
            ' when neither grade has positions, and the two rules that follow can also fire on the
            ' same row when a grade has a price, so one gap may yield two messages.
            If (NZ(dr_erroecheck!DSL_GRD1_SFP, 0) = 0 And NZ(dr_erroecheck!DSL_GRD2_SFP, 0) = 0) Then
                Error_Message = "Outlet has diesel but no SFP by Grade indicated"
                Fill_In_List(Error_Message, "DSL_GRD1_SFP")
            End If
            ' Grade 1 positions are missing while either an attendant or a self grade 1 price is
            ' present; e.g. DSL_GRD1_SFP 0 with a positive DSL_SELF_GRD1_PRICE raises this
            ' message.
            If (NZ(dr_erroecheck!DSL_GRD1_SFP, 0) = 0 And (NZ(dr_erroecheck!DSL_ATTD_GRD1_PRICE, 0) > 0 Or NZ(dr_erroecheck!DSL_SELF_GRD1_PRICE, 0) > 0)) Then
                Error_Message = "Outlet has Diesel Grade 1 prices but no fueling positions indicated"
                Fill_In_List(Error_Message, "DSL_GRD1_SFP")
            End If
            If (NZ(dr_erroecheck!DSL_GRD2_SFP, 0) = 0 And (NZ(dr_erroecheck!DSL_ATTD_GRD2_PRICE, 0) > 0 Or NZ(dr_erroecheck!DSL_SELF_GRD2_PRICE, 0) > 0)) Then
                Error_Message = "Outlet has Diesel Grade 2 prices but no fueling positions indicated"
                Fill_In_List(Error_Message, "DSL_GRD2_SFP")
            End If
            ' Converse of the two checks above: a grade has positions, but neither service type
            ' has a price for that grade.
            If (NZ(dr_erroecheck!DSL_GRD1_SFP, 0) > 0 And (NZ(dr_erroecheck!DSL_ATTD_GRD1_PRICE, 0) = 0 And NZ(dr_erroecheck!DSL_SELF_GRD1_PRICE, 0) = 0)) Then
                Error_Message = "Outlet has Diesel Grade 1 fueling positions but no prices indicated"
                Fill_In_List(Error_Message, "DSL_ATTD_GRD1_PRICE")
            End If
            If (NZ(dr_erroecheck!DSL_GRD2_SFP, 0) > 0 And (NZ(dr_erroecheck!DSL_ATTD_GRD2_PRICE, 0) = 0 And NZ(dr_erroecheck!DSL_SELF_GRD2_PRICE, 0) = 0)) Then
                Error_Message = "Outlet has Diesel Grade 2 fueling positions but no prices indicated"
                Fill_In_List(Error_Message, "DSL_ATTD_GRD2_PRICE")
            End If
            ' Grade positions may not exceed total nozzles. Example: grade 1 has 3 positions and
            ' grade 2 has 2, giving 5. Attendant and self nozzles are 2 each, giving 4. Since 5 >
            ' 4, the row is flagged.
            If (NZ(dr_erroecheck!DSL_GRD1_SFP, 0) + NZ(dr_erroecheck!DSL_GRD2_SFP, 0) > (NZ(dr_erroecheck!DSL_ATTD_NOZ, 0) + NZ(dr_erroecheck!DSL_SELF_NOZ, 0))) Then
                Error_Message = "The Sum of all Diesel fueling positions by grade is > than the total number of nozzles"
                Fill_In_List(Error_Message, "DSL_GRD1_SFP")
            End If
            ' Together with the previous rule, this bounds the grade total from below by the
            ' service-type SFP total. E.g. 2+1 = 3 grade positions against 2+0+2+0 = 4
            ' service-type positions raises this message; equal totals pass.
            If (NZ(dr_erroecheck!DSL_GRD1_SFP, 0) + NZ(dr_erroecheck!DSL_GRD2_SFP, 0) < (NZ(dr_erroecheck!DSL_ATTD_CANOPY_SFP, 0) + NZ(dr_erroecheck!DSL_ATTD_NO_CANOPY_SFP, 0) +
                NZ(dr_erroecheck!DSL_SELF_CANOPY_SFP, 0) + NZ(dr_erroecheck!DSL_SELF_NO_CANOPY_SFP, 0))) Then
                Error_Message = "The Sum of all Diesel fueling positions by grade is < than the total number of SFPs. Please correct."
                Fill_In_List(Error_Message, "DSL_GRD1_SFP")
            End If
            ' The service-type SFP total is also capped by the nozzle total, mirroring the
            ' grade-based cap above; e.g. 5 positions against 4 nozzles fails.
            If ((NZ(dr_erroecheck!DSL_ATTD_CANOPY_SFP, 0) + NZ(dr_erroecheck!DSL_ATTD_NO_CANOPY_SFP, 0) + NZ(dr_erroecheck!DSL_SELF_CANOPY_SFP, 0) + NZ(dr_erroecheck!DSL_SELF_NO_CANOPY_SFP, 0)) >
                (NZ(dr_erroecheck!DSL_ATTD_NOZ, 0) + NZ(dr_erroecheck!DSL_SELF_NOZ, 0))) Then
                Error_Message = "The Sum of all Diesel fueling positions is > than the total number of nozzles"
                Fill_In_List(Error_Message, "DSL_ATTD_CANOPY_SFP")
            End If
            ' A single grade may not have more positions than the service-type SFP total; e.g. a
            ' total of 4 with DSL_GRD1_SFP of 5 fails, since 4 < 5.
            If ((NZ(dr_erroecheck!DSL_ATTD_CANOPY_SFP, 0) + NZ(dr_erroecheck!DSL_ATTD_NO_CANOPY_SFP, 0) +
                NZ(dr_erroecheck!DSL_SELF_CANOPY_SFP, 0) +
                NZ(dr_erroecheck!DSL_SELF_NO_CANOPY_SFP, 0)) < dr_erroecheck!DSL_GRD1_SFP) Then
                Error_Message = "Grade 1 Simultaneous fueling positions is > than all Diesel fueling positions"
                Fill_In_List(Error_Message, "DSL_GRD1_SFP")
            End If
            ' Same bound applied to grade 2.
            If ((NZ(dr_erroecheck!DSL_ATTD_CANOPY_SFP, 0) + NZ(dr_erroecheck!DSL_ATTD_NO_CANOPY_SFP, 0) +
                NZ(dr_erroecheck!DSL_SELF_CANOPY_SFP, 0) +
                NZ(dr_erroecheck!DSL_SELF_NO_CANOPY_SFP, 0)) < dr_erroecheck!DSL_GRD2_SFP) Then
                Error_Message = "Grade 2 Simultaneous fueling positions is > than all Diesel fueling positions"
                Fill_In_List(Error_Message, "DSL_GRD2_SFP")
            End If
            ' Credit percentage and credit days must be given together. This rule and the next are
            ' mirrored and flag whichever half is zero while the other is positive; a row with
            ' both zero passes.
            If (NZ(dr_erroecheck!DSL_BSNS_CREDIT_PCT, 0) > 0 And NZ(dr_erroecheck!DSL_BSNS_CREDIT_DAYS, 0) = 0) Then
                Error_Message = "Outlet has diesel credit percentage but no days"
                Fill_In_List(Error_Message, "DSL_BSNS_CREDIT_DAYS")
            End If
            If (NZ(dr_erroecheck!DSL_BSNS_CREDIT_DAYS, 0) > 0 And NZ(dr_erroecheck!DSL_BSNS_CREDIT_PCT, 0) = 0) Then
                Error_Message = "Outlet has diesel credit days but no percentage"
                Fill_In_List(Error_Message, "DSL_BSNS_CREDIT_PCT")
            End If
            ' Attendant block, entered when either attendant pumps or attendant nozzles is
            ' positive. Because entry needs at least one of them, the two "no ... indicated" rules
            ' just inside can fire only when exactly one is zero. Rows with both zero are handled
            ' by the separate rule after this block.
            If (NZ(dr_erroecheck!DSL_ATTD_PUMPS, 0) > 0 Or NZ(dr_erroecheck!DSL_ATTD_NOZ, 0) > 0) Then
                If (NZ(dr_erroecheck!DSL_ATTD_NOZ, 0) = 0) Then
                    Error_Message = "Outlet has no diesel nozzles indicated"
                    Fill_In_List(Error_Message, "DSL_ATTD_NOZ")
                End If
                If (NZ(dr_erroecheck!DSL_ATTD_PUMPS, 0) = 0) Then
                    Error_Message = "Outlet has no diesel pumps indicated"
                    Fill_In_List(Error_Message, "DSL_ATTD_PUMPS")
                End If
                ' Each pump needs at least one nozzle: 3 pumps with 2 nozzles fails, while 2 pumps
                ' with 3 nozzles passes.
                If (NZ(dr_erroecheck!DSL_ATTD_PUMPS, 0) > NZ(dr_erroecheck!DSL_ATTD_NOZ, 0)) Then
                    Error_Message = "Outlet has more diesel attendant pumps than nozzles"
                    Fill_In_List(Error_Message, "DSL_ATTD_PUMPS")
                End If
                ' Attendant service needs at least one attendant price, of either grade.
                If (NZ(dr_erroecheck!DSL_ATTD_GRD1_PRICE, 0) = 0 And
                NZ(dr_erroecheck!DSL_ATTD_GRD2_PRICE, 0) = 0) Then
                    Error_Message = "Outlet sells attendant diesel but no prices indicated"
                    Fill_In_List(Error_Message, "DSL_ATTD_GRD1_PRICE")
                End If
                If (NZ(dr_erroecheck!DSL_ATTD_CANOPY_SFP, 0) = 0 And NZ(dr_erroecheck!DSL_ATTD_NO_CANOPY_SFP, 0) = 0) Then
                    Error_Message = "Outlet sells attendant diesel but no simultaneous fueling positions are indicated"
                    Fill_In_List(Error_Message, "DSL_ATTD_CANOPY_SFP")
                End If
                ' Without multi-hose MPD, at most 4 nozzles per attendant pump are allowed.
                ' Example: 2 pumps allow 8 nozzles, so 9 fails and 8 passes.
                If (NZ(dr_erroecheck!DSL_ATTD_NOZ, 0) > (4 * NZ(dr_erroecheck!DSL_ATTD_PUMPS, 0)) And dr_erroecheck!MULTI_HOSE_MPD = 0) Then
                    Error_Message = "Outlet does not have Multi Hose MPD and number of Diesel nozzles is too large"
                    Fill_In_List(Error_Message, "DSL_ATTD_PUMPS")
                End If
                ' A stricter limit of 2 nozzles per pump applies only when mechanical pumps is 1,
                ' electronic pumps is 0 and there is no multi-hose MPD. Example: 2 pumps with 5
                ' nozzles gives 5 > 4 and fails. With ELECTRONIC_PUMPS set, only the 4-per-pump
                ' rule above applies. The message is tied to MECHANICAL_PUMPS.
                If ((NZ(dr_erroecheck!DSL_ATTD_NOZ, 0) > 2 * NZ(dr_erroecheck!DSL_ATTD_PUMPS, 0)) And (NZ(dr_erroecheck!MECHANICAL_PUMPS, 0) = 1 And NZ(dr_erroecheck!ELECTRONIC_PUMPS, 0) = 0 And
                        NZ(dr_erroecheck!MULTI_HOSE_MPD, 0) = 0)) Then
                    Error_Message = "Outlet has mechanical pumps and the number of Diesel attendant nozzles is too large"
                    Fill_In_List(Error_Message, "MECHANICAL_PUMPS")
                End If
                ' Attendant positions, with canopy plus without canopy, may not exceed attendant
                ' nozzles.
                If ((NZ(dr_erroecheck!DSL_ATTD_CANOPY_SFP, 0) + NZ(dr_erroecheck!DSL_ATTD_NO_CANOPY_SFP, 0)) > NZ(dr_erroecheck!DSL_ATTD_NOZ, 0)) Then
                    Error_Message = "The Sum of attendant Diesel fueling positions is > than the attendant number of nozzles"
                    Fill_In_List(Error_Message, "DSL_ATTD_CANOPY_SFP ")
                End If
                ' At most two attendant positions per pump are allowed: 3 pumps allow 6, so 7
                ' fails.
                If (((NZ(dr_erroecheck!DSL_ATTD_CANOPY_SFP, 0) + NZ(dr_erroecheck!DSL_ATTD_NO_CANOPY_SFP, 0)) > 2 * NZ(dr_erroecheck!DSL_ATTD_PUMPS, 0))) Then
                    Error_Message = "Outlet has more than 2 diesel attendant fueling positions per pump"
                    Fill_In_List(Error_Message, "DSL_ATTD_CANOPY_SFP")
                End If
                ' A posted-price flag equal to 1 requires a nonzero price for that grade; this
                ' rule and the next apply it to grades 1 and 2.
                If (NZ(dr_erroecheck!DSL_ATTD_GRD1_PRICE, 0) = 0 And
                    dr_erroecheck!DSL_ATTD_GRD1_PRICE_POST = 1) Then
                    Error_Message = "Outlet has diesel attendant Grade 1 price posted but no price indicated"
                    Fill_In_List(Error_Message, "DSL_ATTD_GRD1_PRICE")
                End If
                If (NZ(dr_erroecheck!DSL_ATTD_GRD2_PRICE, 0) = 0 And
                    dr_erroecheck!DSL_ATTD_GRD2_PRICE_POST = 1) Then
                    Error_Message = "Outlet has diesel attendant Grade 2 price posted but no price indicated"
                    Fill_In_List(Error_Message, "DSL_ATTD_GRD2_PRICE")
                End If
                ' Grade order is checked only when both attendant prices are positive, so a single
                ' missing price never triggers it. Equal prices pass.
                If (NZ(dr_erroecheck!DSL_ATTD_GRD1_PRICE, 0) > 0 And NZ(dr_erroecheck!DSL_ATTD_GRD2_PRICE, 0) > 0) Then
                    If (NZ(dr_erroecheck!DSL_ATTD_GRD1_PRICE, 0) > NZ(dr_erroecheck!DSL_ATTD_GRD2_PRICE, 0)) Then
                        Error_Message = "Outlet has Diesel Attendant Grade 1 price higher than Grade 2"
                        Fill_In_List(Error_Message, "DSL_ATTD_GRD1_PRICE")
                    End If
                End If

            End If
            ' Sits outside the attendant block to cover exactly the case that block skips:
            ' attendant positions or prices are present while both attendant pumps and nozzles are
            ' zero.
            If ((NZ(dr_erroecheck!DSL_ATTD_CANOPY_SFP, 0) > 0 Or NZ(dr_erroecheck!DSL_ATTD_NO_CANOPY_SFP, 0) > 0 Or NZ(dr_erroecheck!DSL_ATTD_GRD1_PRICE, 0) > 0 Or NZ(dr_erroecheck!DSL_ATTD_GRD2_PRICE, 0) > 0) And
            (NZ(dr_erroecheck!DSL_ATTD_PUMPS, 0) = 0 And NZ(dr_erroecheck!DSL_ATTD_NOZ, 0) = 0)) Then
                Error_Message = "Outlet is missing Diesel attendant pumps and nozzles"
                Fill_In_List(Error_Message, "DSL_ATTD_PUMPS")
            End If

            ' Self-service block, with the same structure as the attendant block. Entry requires a
            ' positive self pump or nozzle count. The 4-per-pump cap, the 2-per-pump mechanical
            ' cap and the 2-positions-per-pump cap are repeated here for the self fields.
            If (NZ(dr_erroecheck!DSL_SELF_PUMPS, 0) > 0 Or NZ(dr_erroecheck!DSL_SELF_NOZ, 0) > 0) Then
                If (NZ(dr_erroecheck!DSL_SELF_NOZ, 0) = 0) Then
                    Error_Message = "Outlet has no diesel self nozzles indicated"
                    Fill_In_List(Error_Message, "DSL_SELF_NOZ")
                End If
                If (NZ(dr_erroecheck!DSL_SELF_PUMPS, 0) = 0) Then
                    Error_Message = "Outlet has no diesel self pumps indicated"
                    Fill_In_List(Error_Message, "DSL_SELF_PUMPS")
                End If
                If (NZ(dr_erroecheck!DSL_SELF_PUMPS, 0) > NZ(dr_erroecheck!DSL_SELF_NOZ, 0)) Then
                    Error_Message = "Outlet has more diesel self pumps than nozzles"
                    Fill_In_List(Error_Message, "DSL_SELF_PUMPS")
                End If
                If (NZ(dr_erroecheck!DSL_SELF_GRD1_PRICE, 0) = 0 And
                    NZ(dr_erroecheck!DSL_SELF_GRD2_PRICE, 0) = 0) Then
                    Error_Message = "Outlet sells self diesel but no prices indicated"
                    Fill_In_List(Error_Message, "DSL_SELF_GRD1_PRICE")
                End If
                If (NZ(dr_erroecheck!DSL_SELF_CANOPY_SFP, 0) = 0 And
                    NZ(dr_erroecheck!DSL_SELF_NO_CANOPY_SFP, 0) = 0) Then
                    Error_Message = "Outlet has self diesel but no simultaneous fueling positions indicated"
                    Fill_In_List(Error_Message, "DSL_SELF_CANOPY_SFP")
                End If
                ' Example: 3 self pumps allow 12 nozzles without multi-hose MPD, so 13 fails.
                If (NZ(dr_erroecheck!DSL_SELF_NOZ, 0) > (4 * NZ(dr_erroecheck!DSL_SELF_PUMPS, 0)) And dr_erroecheck!MULTI_HOSE_MPD = 0) Then
                    Error_Message = "Outlet does not have Multi Hose MPD and number of nozzles is too large"
                    Fill_In_List(Error_Message, "DSL_SELF_PUMPS")
                End If
                If ((NZ(dr_erroecheck!DSL_SELF_NOZ, 0) > 2 * NZ(dr_erroecheck!DSL_SELF_PUMPS, 0)) And (NZ(dr_erroecheck!MECHANICAL_PUMPS, 0) = 1 And NZ(dr_erroecheck!ELECTRONIC_PUMPS, 0) = 0 And
                        NZ(dr_erroecheck!MULTI_HOSE_MPD, 0) = 0)) Then
                    Error_Message = "Outlet has mechanical pumps and the number of Diesel self nozzles is too large"
                    Fill_In_List(Error_Message, "MECHANICAL_PUMPS")
                End If
                If (NZ(dr_erroecheck!DSL_SELF_CANOPY_SFP, 0) + NZ(dr_erroecheck!DSL_SELF_NO_CANOPY_SFP, 0) > NZ(dr_erroecheck!DSL_SELF_NOZ, 0)) Then
                    Error_Message = "The Sum of self Diesel fueling positions is > than the self number of nozzles"
                    Fill_In_List(Error_Message, "DSL_SELF_CANOPY_SFP ")
                End If
                ' E.g. 2 self pumps allow 4 positions, so 5 fails.
                If ((NZ(dr_erroecheck!DSL_SELF_CANOPY_SFP, 0) + NZ(dr_erroecheck!DSL_SELF_NO_CANOPY_SFP, 0)) > (2 * NZ(dr_erroecheck!DSL_SELF_PUMPS, 0))) Then
                    Error_Message = "Outlet has more than 2 diesel self fueling positions per pump"
                    Fill_In_List(Error_Message, "DSL_SELF_CANOPY_SFP")
                End If
                If (NZ(dr_erroecheck!DSL_SELF_GRD1_PRICE, 0) = 0 And
                    dr_erroecheck!DSL_SELF_GRD1_PRICE_POST = 1) Then
                    Error_Message = "Outlet has diesel Self Grade 1 price posted but no price indicated"
                    Fill_In_List(Error_Message, "DSL_SELF_GRD1_PRICE")
                End If
                If (NZ(dr_erroecheck!DSL_SELF_GRD2_PRICE, 0) = 0 And
                    dr_erroecheck!DSL_SELF_GRD2_PRICE_POST = 1) Then
                    Error_Message = "Outlet has diesel Self Grade 2 price posted but no price indicated"
                    Fill_In_List(Error_Message, "DSL_SELF_GRD2_PRICE")
                End If
                If (NZ(dr_erroecheck!DSL_SELF_GRD1_PRICE, 0) > 0 And NZ(dr_erroecheck!DSL_SELF_GRD2_PRICE, 0) > 0) Then
                    If (NZ(dr_erroecheck!DSL_SELF_GRD1_PRICE, 0) > NZ(dr_erroecheck!DSL_SELF_GRD2_PRICE, 0)) Then
                        Error_Message = "Outlet has Diesel Self Grade 1 price higher than Grade 2"
                        Fill_In_List(Error_Message, "DSL_SELF_GRD1_PRICE")
                    End If
                End If
                ' Attendant and self prices are compared only inside the self block. When both
                ' grade 1 prices are positive, an attendant price below the self price is flagged,
                ' e.g. attendant 3.10 against self 3.20. An outlet with no self pumps or nozzles
                ' never reaches this comparison.
                If (NZ(dr_erroecheck!DSL_SELF_GRD1_PRICE, 0) > 0 And NZ(dr_erroecheck!DSL_ATTD_GRD1_PRICE, 0) > 0) Then
                    If (NZ(dr_erroecheck!DSL_ATTD_GRD1_PRICE, 0) < NZ(dr_erroecheck!DSL_SELF_GRD1_PRICE, 0)) Then
                        Error_Message = "Outlet has Diesel Attendant Grade 1 price lower than Self Grade 1"
                        Fill_In_List(Error_Message, "DSL_SELF_GRD1_PRICE")
                    End If
                End If
                ' Same attendant-versus-self comparison for grade 2.
                If (NZ(dr_erroecheck!DSL_SELF_GRD2_PRICE, 0) > 0 And NZ(dr_erroecheck!DSL_ATTD_GRD2_PRICE, 0) > 0) Then
                    If (NZ(dr_erroecheck!DSL_ATTD_GRD2_PRICE, 0) < NZ(dr_erroecheck!DSL_SELF_GRD2_PRICE, 0)) Then
                        Error_Message = "Outlet has Diesel Attendant Grade 2 price lower than Self Grade 2"
                        Fill_In_List(Error_Message, "DSL_SELF_GRD2_PRICE")
                    End If
                End If
            End If
            ' Counterpart of the attendant rule above: self positions or prices are present while
            ' self pumps and nozzles are both zero.
            If ((NZ(dr_erroecheck!DSL_SELF_CANOPY_SFP, 0) > 0 Or NZ(dr_erroecheck!DSL_SELF_NO_CANOPY_SFP, 0) > 0 Or NZ(dr_erroecheck!DSL_SELF_GRD1_PRICE, 0) > 0 Or NZ(dr_erroecheck!DSL_SELF_GRD2_PRICE, 0) > 0) And
                (NZ(dr_erroecheck!DSL_SELF_PUMPS, 0) = 0 And NZ(dr_erroecheck!DSL_SELF_NOZ, 0) = 0)) Then
                Error_Message = "Outlet is missing Diesel self pumps and nozzles"
                Fill_In_List(Error_Message, "DSL_SELF_PUMPS")
            End If
        End If
        ' Runs on every call, outside the gate above. It fires when P2_VOL and P4_VOL are both
        ' zero yet any diesel field is filled in. That covers a positive count, price, rating,
        ' credit term, grade SFP or DSL_VOL_CONF, and any posted-price flag equal to 1. A nonzero
        ' P4_VOL alone suppresses it. Only one message is raised, however many fields are filled.
        If (NZ(dr_erroecheck!P2_VOL, 0) = 0 And NZ(dr_erroecheck!P4_VOL, 0) = 0 And
        (NZ(dr_erroecheck!DSL_VOL_CONF, 0) > 0 Or
             NZ(dr_erroecheck!DSL_ATTD_PUMPS, 0) > 0 Or NZ(dr_erroecheck!DSL_SELF_PUMPS, 0) > 0 Or NZ(dr_erroecheck!DSL_ATTD_NOZ, 0) > 0 Or
            NZ(dr_erroecheck!DSL_SELF_NOZ, 0) > 0 Or NZ(dr_erroecheck!DSL_ATTD_CANOPY_SFP, 0) > 0 Or NZ(dr_erroecheck!DSL_ATTD_NO_CANOPY_SFP, 0) > 0 Or NZ(dr_erroecheck!DSL_SELF_CANOPY_SFP, 0) > 0 Or
             NZ(dr_erroecheck!DSL_SELF_NO_CANOPY_SFP, 0) > 0 Or NZ(dr_erroecheck!DSL_ATTD_GRD1_PRICE, 0) > 0 Or NZ(dr_erroecheck!DSL_ATTD_GRD2_PRICE, 0) > 0 Or NZ(dr_erroecheck!DSL_SELF_GRD1_PRICE, 0) > 0 Or NZ(dr_erroecheck!DSL_SELF_GRD2_PRICE, 0) > 0 Or
             NZ(dr_erroecheck!DSL_ATTD_GRD1_PRICE_POST, 0) = 1 Or NZ(dr_erroecheck!DSL_ATTD_GRD2_PRICE_POST, 0) = 1 Or NZ(dr_erroecheck!DSL_SELF_GRD1_PRICE_POST, 0) = 1 Or
            NZ(dr_erroecheck!DSL_SELF_GRD2_PRICE_POST, 0) = 1 Or NZ(dr_erroecheck!DSL_Access_Rate, 0) > 0 Or NZ(dr_erroecheck!DSL_BSNS_CREDIT_PCT, 0) > 0 Or NZ(dr_erroecheck!DSL_BSNS_CREDIT_DAYS, 0) > 0 Or
            NZ(dr_erroecheck!DSL_GRD1_SFP, 0) > 0 Or NZ(dr_erroecheck!DSL_GRD2_SFP, 0) > 0)) Then
            Error_Message = "One or more Diesel items available but no survey volume indicated"
            Fill_In_List(Error_Message, "P2_VOL")
        End If
    End Sub

#End Region '*************************************************** Diesel_Error_Checks
End Module
End Namespace
