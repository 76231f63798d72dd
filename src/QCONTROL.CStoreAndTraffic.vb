' Checks one survey DataRow for consistency between convenience-store fields and traffic fields.
' Each failed rule sets Error_Message and passes it to Fill_In_List, together with the column the
' user should look at. Every rule is tested, so one row can add several entries. All fields are
' read through Utilities.NZ with a default of 0 or "", so a null column counts the same as zero or
' blank. CStore_Error_Checks has no error handler. Traffic_Error_Checks catches runtime errors
' itself.
Namespace GalneNia
Partial Module QCONTROL

    ''' <summary>
    ''' The rules split on P3_VOL. When it is positive and P3_OFFR_ANS is 1, the c-store detail
    ''' fields are required. When it is zero, any c-store detail that is present is flagged. A
    ''' positive volume with P3_OFFR_ANS other than 1 runs no rules at all, and neither does a
    ''' negative volume.
    ''' </summary>
    Public Sub CStore_Error_Checks(ByVal dr_erroecheck As System.Data.DataRow)

        ' VB's And does not short-circuit, so both columns are always read. For example, P3_VOL
        ' 500 with P3_OFFR_ANS 2 skips this block. It also skips the zero-volume block below, so
        ' nothing is reported.
        If (Utilities.NZ(dr_erroecheck.Item("P3_VOL"), 0) > 0 And Utilities.NZ(dr_erroecheck.Item("P3_OFFR_ANS"), 0) = 1) Then
            ' A DBNull brand becomes "" through NZ, so it is treated as missing.
            If Utilities.NZ(dr_erroecheck.Item("P3_BR_NAME"), "") = "" Then
                Error_Message = "C-Store volume surveyed but no brand name indicated"
                Fill_In_List(Error_Message, "P3_BR_NAME")
            End If
            ' CONSISTENCY CHECK Cstore volume but no CSTORE store type
            If Utilities.NZ(dr_erroecheck.Item("CST_STORE_TYPE"), 0) = 0 Then
                Error_Message = "C-Store volume surveyed but no store type indicated"
                Fill_In_List(Error_Message, "CST_STORE_TYPE")
            End If
            ' CONSISTENCY CHECK Cstore volume but no selling space
            If Utilities.NZ(dr_erroecheck.Item("CST_SELLING_AREA"), 0) = 0 Then
                Error_Message = "C-Store volume surveyed but no selling space indicated"
                Fill_In_List(Error_Message, "CST_SELLING_AREA")
            End If
            ' CONSISTENCY CHECK Cstore volume but no inside appearance rating
            If Utilities.NZ(dr_erroecheck.Item("CST_INSIDE_APPEARANCE"), 0) = 0 Then
                Error_Message = "C-Store volume surveyed but no inside appearance rating indicated"
                Fill_In_List(Error_Message, "CST_INSIDE_APPEARANCE")
            End If
            ' CONSISTENCY CHECK Cstore volume but no cstorepedestrian rating
            If Utilities.NZ(dr_erroecheck.Item("CST_PED_RATE"), 0) = 0 Then
                Error_Message = "C-Store volume surveyed but no pedestrian rating indicated"
                Fill_In_List(Error_Message, "CST_PED_RATE")
            End If
            ' CONSISTENCY CHECK Cstore has gondolas but no gondolas size indicated
            If Utilities.NZ(dr_erroecheck.Item("CST_GONDOLAS"), 0) > 0 And Utilities.NZ(dr_erroecheck.Item("CST_GONDOLAS_SIZE"), 0) = 0 Then
                ' This rule and the next one mirror each other, so at most one of them can fire.
                ' Each reports against the field that the other value implies is missing.
                Error_Message = "C-Store has gondolas but no gondolas size indicated"
                Fill_In_List(Error_Message, "CST_GONDOLAS_SIZE")
            End If
            ' CONSISTENCY CHECK Cstore has gondolas sioze but no gondolas indicated
            If Utilities.NZ(dr_erroecheck.Item("CST_GONDOLAS"), 0) = 0 And Utilities.NZ(dr_erroecheck.Item("CST_GONDOLAS_SIZE"), 0) > 0 Then
                Error_Message = "C-Store has gondolas size but no gondolas indicated"
                Fill_In_List(Error_Message, "CST_GONDOLAS")
            End If
            'CONSISTENCY CHECK Standalone Cstore Type but gasoline fields have values
            If Utilities.NZ(dr_erroecheck.Item("CST_STORE_TYPE"), 0) = 3 And
                (Utilities.NZ(dr_erroecheck.Item("P1_VOL"), 0) > 0 Or
                Utilities.NZ(dr_erroecheck.Item("GAS_VOL_CONF"), 0) > 0 Or
                Utilities.NZ(dr_erroecheck.Item("GAS_ATTD_PUMPS"), 0) > 0 Or
                Utilities.NZ(dr_erroecheck.Item("GAS_SELF_PUMPS"), 0) > 0 Or
                Utilities.NZ(dr_erroecheck.Item("GAS_ATTD_NOZZLES"), 0) > 0 Or
               Utilities.NZ(dr_erroecheck.Item("GAS_SELF_NOZZLES"), 0) > 0 Or
                Utilities.NZ(dr_erroecheck.Item("GAS_ATTD_CANOPY_FP"), 0) > 0 Or
               Utilities.NZ(dr_erroecheck.Item("GAS_ATTD_NO_CANOPY_FP"), 0) > 0 Or
               Utilities.NZ(dr_erroecheck.Item("GAS_SELF_CANOPY_FP"), 0) > 0 Or
               Utilities.NZ(dr_erroecheck.Item("GAS_SELF_NO_CANOPY_FP"), 0) > 0 Or
               Utilities.NZ(dr_erroecheck.Item("GAS_ATTD_GRD1_PRICE"), 0) > 0 Or
               Utilities.NZ(dr_erroecheck.Item("GAS_ATTD_GRD2_PRICE"), 0) > 0 Or
               Utilities.NZ(dr_erroecheck.Item("GAS_ATTD_GRD3_PRICE"), 0) > 0 Or
               Utilities.NZ(dr_erroecheck.Item("GAS_SELF_GRD1_PRICE"), 0) > 0 Or
               Utilities.NZ(dr_erroecheck.Item("GAS_SELF_GRD2_PRICE"), 0) > 0 Or
               Utilities.NZ(dr_erroecheck.Item("GAS_SELF_GRD3_PRICE"), 0) > 0 Or
               Utilities.NZ(dr_erroecheck.Item("GAS_ATTD_OCT1_POSTED"), 0) = 1 Or
               Utilities.NZ(dr_erroecheck.Item("GAS_ATTD_OCT2_POSTED"), 0) = 1 Or
               Utilities.NZ(dr_erroecheck.Item("GAS_ATTD_OCT3_POSTED"), 0) = 1 Or
               Utilities.NZ(dr_erroecheck.Item("GAS_SELF_OCT1_POST"), 0) = 1 Or
               Utilities.NZ(dr_erroecheck.Item("GAS_SELF_OCT2_POST"), 0) = 1 Or
               Utilities.NZ(dr_erroecheck.Item("GAS_SELF_OCT3_POST"), 0) = 1 Or
               Utilities.NZ(dr_erroecheck.Item("ACCESSIBILITY_RATING"), 0) > 0 Or
               Utilities.NZ(dr_erroecheck.Item("GAS_CREDIT_PCT"), 0) > 0 Or
               Utilities.NZ(dr_erroecheck.Item("GAS_CREDIT_DAYS"), 0) > 0 Or
               Utilities.NZ(dr_erroecheck.Item("GAS_OCT1_SFP"), 0) > 0 Or
               Utilities.NZ(dr_erroecheck.Item("GAS_OCT2_SFP"), 0) > 0 Or
               Utilities.NZ(dr_erroecheck.Item("GAS_OCT3_SFP"), 0) > 0) Then
                ' This fires only for store type 3 combined with any gasoline value. The OCT
                ' posted flags count only when they equal 1, while every other field counts when
                ' it is above 0. Or does not short-circuit, so every listed column must exist in
                ' the row.
                Error_Message = "C-Store is a Standalone but certain gasoline items are indicated"
                Fill_In_List(Error_Message, "CST_STORE_TYPE")
            End If
        End If
        ' This is a separate If, not an ElseIf. The block above needs volume above 0, so the two
        ' blocks never both run. A null P3_VOL counts as 0 and enters here.
        If Utilities.NZ(dr_erroecheck.Item("P3_VOL"), 0) = 0 Then
            ' CONSISTENCY CHECK no C-store but hours C-store closed is indicated
            If Utilities.NZ(dr_erroecheck.Item("P3_BR_NAME"), "") = "" And
                Utilities.NZ(dr_erroecheck.Item("CST_STORE_TYPE"), 0) = 0 And
                Utilities.NZ(dr_erroecheck.Item("HOURS_CST_NOT_OFRD"), 0) > 0 Then
                ' This applies only when both the brand and the store type are empty. If either is
                ' filled, the next rule reports the row against P3_VOL instead.
                Error_Message = "Hours C-store closed should be 0 since no C-store offered"
                Fill_In_List(Error_Message, "HOURS_CST_NOT_OFRD")
            End If
            'CONSISTENCY CHECK If survey volume is 0 but Cstore items are available
            If Utilities.NZ(dr_erroecheck.Item("P3_BR_NAME"), "") <> "" Or
                Utilities.NZ(dr_erroecheck.Item("CST_STORE_TYPE"), 0) > 0 Or
                Utilities.NZ(dr_erroecheck.Item("CST_SELLING_AREA"), 0) > 0 Or
                Utilities.NZ(dr_erroecheck.Item("CST_GONDOLAS_SIZE"), 0) > 0 Or
                Utilities.NZ(dr_erroecheck.Item("CST_GONDOLAS"), 0) > 0 Or
                Utilities.NZ(dr_erroecheck.Item("CST_COOLER_DOORS"), 0) > 0 Or
                Utilities.NZ(dr_erroecheck.Item("CST_HOT_DRINKS"), 0) = 1 Or
                Utilities.NZ(dr_erroecheck.Item("CST_WINE_LIQUOR"), 0) = 1 Or
                Utilities.NZ(dr_erroecheck.Item("CST_FF_MODULE"), 0) = 1 Or
                Utilities.NZ(dr_erroecheck.Item("CST_INSIDE_APPEARANCE"), 0) > 0 Or
                Utilities.NZ(dr_erroecheck.Item("CST_PRICE_2"), 0) > 0 Or
                Utilities.NZ(dr_erroecheck.Item("CST_SEATS"), 0) > 0 Or
                Utilities.NZ(dr_erroecheck.Item("CST_PED_RATE"), 0) > 0 Or
                Utilities.NZ(dr_erroecheck.Item("CST_PRICE_1"), 0) > 0 Or
                Utilities.NZ(dr_erroecheck.Item("CST_PRICE_3"), 0) > 0 Then
                Error_Message = "One or more C-Store items available but no survey volume indicated"
                ' The entry goes against P3_VOL, not against the detail field, because filled
                ' details imply that volume is what is missing. For example, CST_SEATS 12 with
                ' P3_VOL 0 gives one entry here.
                Fill_In_List(Error_Message, "P3_VOL")
            End If
            'CONSISTENCY CHECK If there is no C-store or QSR (combo) but dedicated parking spaces/registers are indicated
            If (Utilities.NZ(dr_erroecheck.Item("CST_STORE_TYPE"), 0) = 0 And
                    (Utilities.NZ(dr_erroecheck.Item("QSR_CHAIN1"), "") = "" And Utilities.NZ(dr_erroecheck.Item("QSR_SALES"), 0) = 0)) And
                    (Utilities.NZ(dr_erroecheck.Item("NO_OF_REGISTERS"), 0) > 0 Or Utilities.NZ(dr_erroecheck.Item("CST_DED_PARK_SPACES"), 0) > 0) Then
                ' The outlet needs no store type, a blank QSR_CHAIN1 and zero QSR_SALES, plus
                ' registers or parking above 0. For example, type 0, blank chain, sales 0 and
                ' NO_OF_REGISTERS 2 produce this entry. It is filed against CST_DED_PARK_SPACES
                ' even when only registers were entered.
                Error_Message = "Outlet does not have a C-Store or QSR surveyed but there are parking spaces/registers indicated. Please check."
                Fill_In_List(Error_Message, "CST_DED_PARK_SPACES")
            End If
        End If
    End Sub

    ''' <summary>
    ''' First checks primary traffic for gasoline, diesel and CNG. Then SITE_LOCATION decides the
    ''' secondary traffic rule. Values 2 or 4 require secondary traffic, values 1 or 5 forbid it,
    ''' and any other value, including null (read as 0), skips the secondary rules.
    ''' </summary>
    Public Sub Traffic_Error_Checks(ByVal dr_erroecheck As System.Data.DataRow)

        ' A runtime error, such as a column missing from the row, jumps to ErrHandler. The
        ' remaining rules are skipped. Entries already added by Fill_In_List stay in place.
        On Error GoTo ErrHandler

        ' HARD STOP Ensure that Primary Traffic is entered
        If Utilities.NZ(dr_erroecheck.Item("ADDRESS1_TRAFFIC"), 0) = 0 Then
            ' Null or 0 counts as missing, so any row without a value adds an entry.
            Error_Message = "No primary gasoline Traffic indicated "
            Fill_In_List(Error_Message, "ADDRESS1_TRAFFIC")
        End If
        If Utilities.NZ(dr_erroecheck.Item("DSL_ADR1_AADT_TRAFF"), 0) = 0 Then
            Error_Message = "No primary diesel traffic indicated "
            Fill_In_List(Error_Message, "DSL_ADR1_AADT_TRAFF")
        End If
        If Utilities.NZ(dr_erroecheck.Item("CNG_ADDR1_TRAFF"), 0) = 0 Then
            Error_Message = "No primary GNV traffic indicated "
            Fill_In_List(Error_Message, "CNG_ADDR1_TRAFF")
        End If

        'CONSISTENCY CHECKS
        'first address has primary traffic; check site location to see if one should be required address count is tested above
        If Utilities.NZ(dr_erroecheck.Item("SITE_LOCATION"), 0) = 2 _
        Or Utilities.NZ(dr_erroecheck.Item("SITE_LOCATION"), 0) = 4 Then
            ' With SITE_LOCATION 2 or 4, each fuel's secondary traffic is checked on its own. A
            ' row with all three at 0 gets three entries.
            If Utilities.NZ(dr_erroecheck.Item("ADDRESS2_TRAFFIC"), 0) = 0 Then
                Error_Message = "Site Location requires secondary gasoline Traffic (Warning for T-Int)"
                Fill_In_List(Error_Message, "ADDRESS2_TRAFFIC")
            End If
            If Utilities.NZ(dr_erroecheck.Item("CNG_ADDR2_TRAFF"), 0) = 0 Then
                Error_Message = "Site Location requires secondary gasoline Traffic (Warning for T-Int)"
                Fill_In_List(Error_Message, "CNG_ADDR2_TRAFF")
            End If
            If Utilities.NZ(dr_erroecheck.Item("DSL_ADR2_AADT_TRAFF"), 0) = 0 Then
                Error_Message = "Site Location requires secondary diesel Traffic (Warning for T-Int)"
                Fill_In_List(Error_Message, "DSL_ADR2_AADT_TRAFF")
            End If
        End If
        ' error check on secondary traffic if 1st corner or >3 lanes (no secondary traffic)
        If Utilities.NZ(dr_erroecheck.Item("SITE_LOCATION"), 0) = 1 _
            Or Utilities.NZ(dr_erroecheck.Item("SITE_LOCATION"), 0) = 5 Then
            ' With SITE_LOCATION 1 or 5, any positive secondary value is flagged. For example,
            ' SITE_LOCATION 1 with ADDRESS2_TRAFFIC 12000 adds an entry against ADDRESS2_TRAFFIC.
            If Utilities.NZ(dr_erroecheck.Item("ADDRESS2_TRAFFIC"), 0) > 0 Then
                Error_Message = "Site Location does not require secondary gasoline Traffic"
                Fill_In_List(Error_Message, "ADDRESS2_TRAFFIC")
            End If
            If Utilities.NZ(dr_erroecheck.Item("DSL_ADR2_AADT_TRAFF"), 0) > 0 Then
                Error_Message = "Site Location does not require secondary diesel Traffic"
                Fill_In_List(Error_Message, "DSL_ADR2_AADT_TRAFF")
            End If
            If Utilities.NZ(dr_erroecheck.Item("CNG_ADDR2_TRAFF"), 0) > 0 Then
                Error_Message = "Site Location does not require secondary diesel Traffic"
                Fill_In_List(Error_Message, "CNG_ADDR2_TRAFF")
            End If
        End If

' The normal path falls through to this label. It is also where the handler resumes, so Exit Sub
' keeps execution from running into ErrHandler.
ExitSub:
        Exit Sub

ErrHandler:
        ' The user sees only the error text, and no entry is added to the list. Resume ExitSub
        ' clears the error state before the sub leaves. The caller therefore cannot tell that the
        ' checks stopped early.
        MsgBox(Err.Description)
        Resume ExitSub
    End Sub

End Module
End Namespace
