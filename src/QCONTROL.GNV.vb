' Runs consistency checks on the GNV columns of one DataRow and records each failed rule by
' setting the shared Error_Message and passing it to Fill_In_List together with the column it
' concerns. Which checks run depends on P4_VOL and P4_OFFR_ANS. A positive volume checks the
' offered flag and then, when the flag is 1, the brand, pumps, nozzles, fueling positions and
' prices. A zero volume instead looks for GNV equipment or prices reported without volume. No
' check stops the others, so one row can add several entries, some with the same column.
Imports GalneNia.Utilities

Namespace GalneNia
Partial Module QCONTROL

    ''' <summary>
    ''' Every column named below must exist in the row's table, since the DataRow indexer throws
    ''' ArgumentException for an unknown column name.
    ''' </summary>
    Public Sub GNV_Product_Error_Checks(ByVal dr_erroecheck As DataRow)
        'GNV Checks
        If NZ(dr_erroecheck("P4_VOL"), 0) > 0 And NZ(dr_erroecheck("P4_OFFR_ANS"), 0) = 0 Then
            Error_Message = "Warning: GNV vol>0 but GNV offered flag is not indicated"
            Fill_In_List(Error_Message, "P4_OFFR_ANS")
        End If

        'G1,and Brand  are provided, otherwise do not run
        If NZ(dr_erroecheck("P4_VOL"), 0) > 0 And NZ(dr_erroecheck("P4_OFFR_ANS"), 0) = 1 Then
            If NZ(dr_erroecheck("P4_BR_NAME"), "") = "" Then
                Error_Message = "No Brand name indicated"
                Fill_In_List(Error_Message, "P4_BR_NAME")
            End If
            If NZ(dr_erroecheck("CNG_PUMPS"), 0) = 0 Then
                Error_Message = "Outlet Sells GNV but no GNV Pumps indicated"
                Fill_In_List(Error_Message, "CNG_PUMPS")
            End If
            If NZ(dr_erroecheck("GNV_Accesibilidad"), 0) = 0 Then
                Error_Message = "Outlet sells GNV but no GNV accessibility  indicated"
                Fill_In_List(Error_Message, "GNV_Accesibilidad")
            End If
            If NZ(dr_erroecheck("Disposicion_Islas_GNV"), 0) = 0 Then
                Error_Message = "Outlet sells GNV but no Disposicion_Islas_GNV  indicated"
                Fill_In_List(Error_Message, "Disposicion_Islas_GNV")
            End If
            If NZ(dr_erroecheck("CNG_NOZ"), 0) = 0 Then
                Error_Message = "Outlet sells GNV but no nozzles indicated"
                Fill_In_List(Error_Message, "CNG_NOZ")
            End If
            If NZ(dr_erroecheck("CNG_PRICE"), 0) = 0 Then
                Error_Message = "Outlet sells GNV but no prices indicated"
                Fill_In_List(Error_Message, "CNG_PRICE")
            End If
            ' Only both fueling-position counts being zero counts as missing. Either count alone
            ' satisfies this check.
            If NZ(dr_erroecheck("CNG_CANOPY_SFP"), 0) = 0 And NZ(dr_erroecheck("CNG_NO_CANOPY_SFP"), 0) = 0 Then
                Error_Message = "Outlet sells GNV but no SFPs indicated"
                Fill_In_List(Error_Message, "CNG_CANOPY_SFP")
            End If
            If NZ(dr_erroecheck("CNG_PRICE"), 0) = 0 Then
                Error_Message = "Outlet has GNV fueling positions but no prices indicated"
                Fill_In_List(Error_Message, "CNG_PRICE")
            End If
            ' Canopy plus non-canopy positions are compared with nozzles. For example, 3 + 2 = 5
            ' against 4 nozzles is flagged, and 2 + 2 = 4 is not. The leading plus sign does not
            ' change the value.
            If NZ(dr_erroecheck("CNG_CANOPY_SFP"), 0) + NZ(dr_erroecheck("CNG_NO_CANOPY_SFP"), 0) > +NZ(dr_erroecheck("CNG_NOZ"), 0) Then
                Error_Message = "The Sum of all GNV fueling positions is > than the total number of nozzles"
                Fill_In_List(Error_Message, "CNG_CANOPY_SFP")
            End If

            ' Entered when either pumps or nozzles is nonzero, so the two checks just below catch
            ' the case where only one of them was filled in.
            If NZ(dr_erroecheck("CNG_PUMPS"), 0) > 0 Or NZ(dr_erroecheck("CNG_NOZ"), 0) > 0 Then
                If NZ(dr_erroecheck("CNG_NOZ"), 0) = 0 Then
                    Error_Message = "Outlet has GNV attendant pumps but no nozzles indicated"
                    Fill_In_List(Error_Message, "CNG_NOZ")
                End If
                If NZ(dr_erroecheck("CNG_PUMPS"), 0) = 0 Then
                    Error_Message = "Outlet has GNV nozzles but no pumps indicated"
                    Fill_In_List(Error_Message, "CNG_PUMPS")
                End If

                If NZ(dr_erroecheck("CNG_PUMPS"), 0) > NZ(dr_erroecheck("CNG_NOZ"), 0) Then
                    Error_Message = "Outlet has more GNV attendant pumps than nozzles"
                    Fill_In_List(Error_Message, "CNG_PUMPS")
                End If
                If NZ(dr_erroecheck("CNG_CANOPY_SFP"), 0) = 0 And NZ(dr_erroecheck("CNG_NO_CANOPY_SFP"), 0) = 0 Then
                    Error_Message = "Outlet sells GNV but no simultaneous fueling positions are indicated"
                    Fill_In_List(Error_Message, "CNG_CANOPY_SFP")
                End If
                If NZ(dr_erroecheck("CNG_PRICE"), 0) = 0 Then
                    Error_Message = "Outlet sells attendant GNV but no prices indicated"
                    Fill_In_List(Error_Message, "CNG_PRICE")
                End If
                ' Allows up to four nozzles per pump unless MULTI_HOSE_MPD is set. For example, 2
                ' pumps with 9 nozzles exceeds 8 and is flagged, and 8 nozzles passes.
                If NZ(dr_erroecheck("CNG_NOZ"), 0) > 4 * NZ(dr_erroecheck("CNG_PUMPS"), 0) And NZ(dr_erroecheck("MULTI_HOSE_MPD"), 0) = 0 Then
                    Error_Message = "Outlet does not have Multi Hose MPD and number of GNV attendant nozzles is too large"
                    Fill_In_List(Error_Message, "CNG_PUMPS")
                End If

                ' Uses a stricter two-per-pump limit only when the site is mechanical-only and not
                ' multi-hose. For example, 2 pumps with 5 nozzles is flagged when MECHANICAL_PUMPS
                ' is 1 and both other flags are 0.
                If NZ(dr_erroecheck("CNG_NOZ"), 0) > 2 * NZ(dr_erroecheck("CNG_PUMPS"), 0) And
                   NZ(dr_erroecheck("MECHANICAL_PUMPS"), 0) = 1 And
                   NZ(dr_erroecheck("ELECTRONIC_PUMPS"), 0) = 0 And
                   NZ(dr_erroecheck("MULTI_HOSE_MPD"), 0) = 0 Then
                    Error_Message = "Outlet has mechanical pumps and the number of GNV attendant nozzles is too large"
                    Fill_In_List(Error_Message, "MECHANICAL_PUMPS")
                End If
                If NZ(dr_erroecheck("CNG_CANOPY_SFP"), 0) + NZ(dr_erroecheck("CNG_NO_CANOPY_SFP"), 0) > NZ(dr_erroecheck("CNG_NOZ"), 0) Then
                    Error_Message = "The Sum of attendant GNV fueling positions is > than the number of attendant nozzles"
                    Fill_In_List(Error_Message, "CNG_CANOPY_SFP ")
                End If
                ' Limits positions to two per pump. For example, 2 pumps with 3 canopy and 2
                ' non-canopy positions gives 5 > 4 and is flagged.
                If NZ(dr_erroecheck("CNG_CANOPY_SFP"), 0) + NZ(dr_erroecheck("CNG_NO_CANOPY_SFP"), 0) > 2 * NZ(dr_erroecheck("CNG_PUMPS"), 0) Then
                    Error_Message = "Outlet has more than two GNV attendant fueling positions per pump"
                    Fill_In_List(Error_Message, "CNG_CANOPY_SFP")
                End If
                'If CNG_PRICE_POST = 1 then at least one price
                If NZ(dr_erroecheck("CNG_PRICE"), 0) = 0 And NZ(dr_erroecheck("CNG_PRICE_POST"), 0) = 1 Then
                    Error_Message = "Outlet has GNV attendant Grade 1 price posted but no price indicated"
                    Fill_In_List(Error_Message, "CNG_PRICE")
                End If
            End If
            ' Sits outside the pump/nozzle block, so it runs for every offered outlet. It fires
            ' when positions or a price exist but both pumps and nozzles are zero.
            If (NZ(dr_erroecheck("CNG_CANOPY_SFP"), 0) > 0 Or NZ(dr_erroecheck("CNG_NO_CANOPY_SFP"), 0) > 0 Or NZ(dr_erroecheck("CNG_PRICE"), 0) > 0) And
               (NZ(dr_erroecheck("CNG_PUMPS"), 0) = 0 And NZ(dr_erroecheck("CNG_NOZ"), 0) = 0) Then
                Error_Message = "Outlet is missing GNV attendant pumps and nozzles"
                Fill_In_List(Error_Message, "CNG_PUMPS")
            End If
        End If
        ' The zero-volume path is skipped entirely when IS_THIS_A_TACTIC is True. Otherwise any
        ' nonzero equipment count, a price, or a posted-price flag of 1 raises the missing-volume
        ' message.
        If NZ(dr_erroecheck("P4_VOL"), 0) = 0 And IS_THIS_A_TACTIC = False Then
            If _
            NZ(dr_erroecheck("CNG_PUMPS"), 0) > 0 Or NZ(dr_erroecheck("CNG_NOZ"), 0) > 0 Or
            NZ(dr_erroecheck("CNG_CANOPY_SFP"), 0) > 0 Or NZ(dr_erroecheck("CNG_NO_CANOPY_SFP"), 0) > 0 Or
            NZ(dr_erroecheck("CNG_PRICE"), 0) > 0 Or NZ(dr_erroecheck("CNG_PRICE_POST"), 0) = 1 Then
                Error_Message = "One or more GNV items available but no survey volume indicated"
                Fill_In_List(Error_Message, "P4_VOL")
            End If
        End If
    End Sub

End Module
End Namespace
