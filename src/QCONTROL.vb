' Checks one outlet DataRow for missing or inconsistent survey values. It records each problem as
' a message paired with the column it concerns, in the module-level array Errorlist.
' LogicChecks_Click resets that shared state and then runs the general checks in a fixed order.
' Only for rows whose TYPE_OF_OPERATION is 1 to 4 does it go on to the gasoline, diesel, GNV,
' C-store and traffic procedures. Fill_In_List is the single writer: it appends at Error_Index, so
' the entries follow the order in which the checks run. Any runtime error shows a message box and
' ends the pass, keeping the entries recorded so far.
Imports System.Data.SqlClient
Imports Syncfusion.Windows.Forms.Chart
Imports GMap.NET
Imports GMap.NET.MapProviders
Imports System.Math
Imports Syncfusion.Windows.Forms
Imports System.Data.OleDb
Imports System.Data.DataTable
Imports Syncfusion.Grouping
Imports Syncfusion.Windows.Forms.Grid

Namespace GalneNia
Partial Module QCONTROL
    Public ListOfErrors As String
    ''' <summary>
    ''' Rows are filled from 0 upward. Only columns 1 (message) and 2 (column name) of the second
    ''' dimension are written, so column 0 stays unused.
    ''' </summary>
    Public Errorlist(50, 2) As String
    ''' <summary>
    ''' This is both the number of entries recorded for the current row and the next free row of
    ''' Errorlist.
    ''' </summary>
    Public Error_Index As Integer = 0
    Public Error_Message As String
    ''' <summary>
    ''' It starts False, so the volume-versus-offered checks further down run unless something sets
    ''' it to True.
    ''' </summary>
    Dim IS_THIS_A_TACTIC As Boolean = False

    ''' <summary>
    ''' Appends one entry at the current Error_Index and advances the index. For example, the first
    ''' call of a pass writes row 0 and leaves Error_Index at 1, and a second call writes row 1.
    ''' </summary>
    Public Sub Fill_In_List(ByVal Error_Stng As String, ByVal Variable As String)


        Errorlist(Error_Index, 1) = Error_Stng
        Errorlist(Error_Index, 2) = Variable
        Error_Index = Error_Index + 1

    End Sub
    Public Sub LogicChecks_Click(ByVal dr_erroecheck As System.Data.DataRow)



        ' Any runtime error raised by a check jumps to ErrorHandler, so the checks after the
        ' failing one do not run.
        On Error GoTo ErrorHandler

        ' The shared state is reset so each row starts with an empty list. Older entries above the
        ' new Error_Index stay in the array but fall outside the count.
        ListOfErrors = ""
        Error_Message = ""
        Error_Index = 0
        'Outlet information 

        If NZ(dr_erroecheck.Item("EDS_ID"), 0) = 0 Then
            ' NZ supplies the second argument when the column is null, so a missing value and a
            ' stored 0 give the same error.
            Error_Message = "Outlet number missing"
            Fill_In_List(Error_Message, "EDS_ID")
        End If


        If NZ(dr_erroecheck.Item("Calle_Principal"), "") = "" Then
            Error_Message = "No Primary street indicated"
            Fill_In_List(Error_Message, "Calle_Principal")
        End If
        If NZ(dr_erroecheck.Item("SUBURB"), "") = "" Then
            Error_Message = "No Neighborhood indicated"
            Fill_In_List(Error_Message, "SUBURB")
        End If
        If NZ(dr_erroecheck.Item("TYPE_LOCATION"), 0) = 0 Then
            Error_Message = "No type location indicated "
            Fill_In_List(Error_Message, "TYPE_LOCATION")
        End If

        ' Type location 5 is the hypermarket case and must carry a hypermarket type. The next
        ' check is the converse: for example, TYPE_LOCATION 3 with HYPERMARKET_TYPE 2 records the
        ' not-a-Hypermarket message.
        If NZ(dr_erroecheck.Item("TYPE_LOCATION"), 0) = 5 And NZ(dr_erroecheck.Item("HYPERMARKET_TYPE"), 0) = 0 Then
            Error_Message = "Outlet is a Hypermarket but no hypermarket type selected"
            Fill_In_List(Error_Message, "HYPERMARKET_TYPE")

        End If
        If NZ(dr_erroecheck.Item("TYPE_LOCATION"), 0) <> 5 And NZ(dr_erroecheck.Item("HYPERMARKET_TYPE"), 0) > 0 Then
            Error_Message = "Outlet is not a Hypermarket but hypermarket type selected"
            Fill_In_List(Error_Message, "HYPERMARKET_TYPE")

        End If

        If NZ(dr_erroecheck.Item("SITE_LOCATION"), 0) = 0 Then
            Error_Message = "No Site location indicated "
            Fill_In_List(Error_Message, "SITE_LOCATION")
        End If
        If NZ(dr_erroecheck.Item("ADDRESS1_THRU_LANES"), 0) = 0 Then
            Error_Message = "No number of thru lanes indicated for primary street"
            Fill_In_List(Error_Message, "ADDRESS1_THRU_LANES")
        End If
        If NZ(dr_erroecheck.Item("TYPE_OF_OPERATION"), 0) = 0 Then
            Error_Message = "No type operation selected"
            Fill_In_List(Error_Message, "TYPE_OF_OPERATION")
        End If
        If NZ(dr_erroecheck.Item("SITE_LOCATION_DIRECTION"), "") = "" Then
            Error_Message = "No Site location direction indicated"
            Fill_In_List(Error_Message, "SITE_LOCATION_DIRECTION")
        End If
        ' Site locations 2 and 4 involve a second street. Each check below is independent, so one
        ' row can add several entries here.
        If NZ(dr_erroecheck.Item("SITE_LOCATION"), 0) = 2 Or NZ(dr_erroecheck.Item("SITE_LOCATION"), 0) = 4 Then

            If NZ(dr_erroecheck.Item("Calle_Secundaria"), "") = "" Then
                Error_Message = "No secondary street indicated and site location requires secondary"
                Fill_In_List(Error_Message, "Calle_Secundaria")
            End If
            If NZ(dr_erroecheck.Item("ADDRESS2_THRU_LANES"), 0) = 0 Then
                Error_Message = "No number of thru lanes indicated for secondary street"
                Fill_In_List(Error_Message, "ADDRESS2_THRU_LANES")
            End If
            ' A null direction counts as empty. Empty and
            ' the listed one-letter codes are rejected.
            If NZ(dr_erroecheck.Item("SITE_LOCATION_DIRECTION"), "") = "" Or NZ(dr_erroecheck.Item("SITE_LOCATION_DIRECTION"), "") = "N" Or NZ(dr_erroecheck.Item("SITE_LOCATION_DIRECTION"), "") = "S" Or NZ(dr_erroecheck.Item("SITE_LOCATION_DIRECTION"), "") = "E" Or NZ(dr_erroecheck.Item("SITE_LOCATION_DIRECTION"), "") = "W" Then
                Error_Message = "Site location requires a two-Direction"
                Fill_In_List(Error_Message, "SITE_LOCATION_DIRECTION")
            End If
            ' A traffic control near the primary street requires the near/far corner to be chosen.
            If dr_erroecheck.Item("ADDRESS1_NEAR_TRAFFIC_CONTROL") = 1 And NZ(dr_erroecheck.Item("NEAR_FAR_CORNER"), 0) = 0 Then
                Error_Message = "No Near/Far corner indicated on primary street"
                Fill_In_List(Error_Message, "NEAR_FAR_CORNER")
            End If
        End If
        ' Location 1 is treated as an inside location. None of the secondary-street, corner or
        ' extra-access fields may be set. Some of these comparisons also read the columns without NZ.
        If dr_erroecheck.Item("SITE_LOCATION") = 1 Then

            If NZ(dr_erroecheck.Item("Calle_Secundaria"), "") <> "" Then
                Error_Message = "Secondary street indicated and site location does not require secondary"
                Fill_In_List(Error_Message, "Calle_Secundaria")
            End If
            If NZ(dr_erroecheck.Item("ADDRESS2_THRU_LANES"), 0) > 0 Then
                Error_Message = "No number of thru lanes required for secondary street"
                Fill_In_List(Error_Message, "ADDRESS2_THRU_LANES")
            End If
            If Len(dr_erroecheck.Item("SITE_LOCATION_DIRECTION")) > 1 Then
                Error_Message = "Site location requires a One-Direction"
                Fill_In_List(Error_Message, "SITE_LOCATION_DIRECTION")
            End If
            If NZ(dr_erroecheck.Item("ADDRESS2_NEAR_TRAFFIC_CONTROL"), 0) = 1 Then
                Error_Message = "Inside location should not have a traffic control on secondary"
                Fill_In_List(Error_Message, "ADDRESS2_NEAR_TRAFFIC_CONTROL")
            End If
            If NZ(dr_erroecheck.Item("NEAR_FAR_CORNER"), 0) > 0 Then
                Error_Message = "Inside location does not need Near/Far corner"
                Fill_In_List(Error_Message, "NEAR_FAR_CORNER")
            End If
            If NZ(dr_erroecheck.Item("ADDRESS2_BARRIER"), 0) > 0 Then
                Error_Message = "Inside location should not have a barrier on secondary"
                Fill_In_List(Error_Message, "ADDRESS2_BARRIER")
            End If
            If NZ(dr_erroecheck.Item("ACCESS_TO_3RD_STREET"), 0) = 1 Then
                Error_Message = "Inside location should not have access to a third street"
                Fill_In_List(Error_Message, "ADR2_ACCESS_THIRD_STREET")
            End If
            If NZ(dr_erroecheck.Item("ACCESS_2_PRIMARY_ST"), 0) = 1 Then
                Error_Message = "Inside location should not have access to two primary streets"
                Fill_In_List(Error_Message, "ACCESS_2_PRIMARY_ST")
            End If
        End If

        'Payments at the Pump
        If NZ(dr_erroecheck.Item("PMT_CRED_CARD_ACCEPTOR"), 0) = 1 And NZ(dr_erroecheck.Item("CREDIT_CARD_BANK"), 0) = 0 And Not (NZ(dr_erroecheck.Item("TYPE_OF_OPERATION"), 0) > 0 And NZ(dr_erroecheck.Item("TYPE_OF_OPERATION"), 0) < 5) Then
            ' This applies only when the operation type is not 1 to 4, which covers 0, null and 5
            ' or higher. Open outlets get a similar message from the open-outlet block instead.
            ' For example, TYPE_OF_OPERATION 2 skips this entry and is caught there.
            Error_Message = "Pay at the pump location is selected but Credit card option is not"
            Fill_In_List(Error_Message, "ACPT_BANK_CARDS")
        End If
        If dr_erroecheck.Item("TYPE_OF_OPERATION") >= 5 Then 'Closed or under construction
            ' A positive value in any of these seven columns yields a single entry, always filed
            ' under P1_VOL whichever column triggered it.
            If NZ(dr_erroecheck.Item("P1_VOL"), 0) > 0 Or
            NZ(dr_erroecheck.Item("P2_VOL"), 0) > 0 Or
            NZ(dr_erroecheck.Item("P3_VOL"), 0) > 0 Or
            NZ(dr_erroecheck.Item("P4_VOL"), 0) > 0 Or
            NZ(dr_erroecheck.Item("QSR_SALES"), 0) > 0 Or
            NZ(dr_erroecheck.Item("WSH_VOL"), 0) > 0 Or
            NZ(dr_erroecheck.Item("OIL_CHANGE_VOL"), 0) > 0 Then
                Error_Message = "Outlet is closed or under construction but volume indicated"
                Fill_In_List(Error_Message, "P1_VOL")
            End If


        End If
        ' Operation types 1 to 4 are the open outlets. Only this branch runs the detailed and
        ' product-specific checks.
        If dr_erroecheck.Item("TYPE_OF_OPERATION") > 0 And dr_erroecheck.Item("TYPE_OF_OPERATION") < 5 Then
            If NZ(dr_erroecheck.Item("LOTDEPTH"), 0) = 0 Then

                Error_Message = "Outlet is open but no lot size depth indicated"
                Fill_In_List(Error_Message, "LOTDEPTH")
            End If
            If NZ(dr_erroecheck.Item("LOTFRONT"), 0) = 0 Then

                Error_Message = "Outlet is open but no lot size front indicated"
                Fill_In_List(Error_Message, "LOTFRONT")
            End If
            If NZ(dr_erroecheck.Item("VISIBILITY_RATING"), 0) = 0 Then


                Error_Message = "Outlet is open but no visibility rating indicated"
                Fill_In_List(Error_Message, "VISIBILITY_RATING")
            End If
            If NZ(dr_erroecheck.Item("APPEARANCE_RATING"), 0) = 0 Then


                Error_Message = "Outlet is open but no appearance rating indicated"
                Fill_In_List(Error_Message, "APPEARANCE_RATING")
            End If
            ' The pump check fails only when all three pump kinds are zero or null.
            If NZ(dr_erroecheck.Item("ELECTRONIC_PUMPS"), 0) = 0 And NZ(dr_erroecheck.Item("MECHANICAL_PUMPS"), 0) = 0 And NZ(dr_erroecheck.Item("MULTI_HOSE_MPD"), 0) = 0 Then

                Error_Message = "Outlet is open but no type of pumps indicated"
                Fill_In_List(Error_Message, "ELECTRONIC_PUMPS")
            End If


            ' A positive fuel volume requires a fuel forecourt layout. The next check applies the
            ' same rule to GNV volume and its island layout.
            If NZ(dr_erroecheck.Item("P1_VOL"), 0) > 0 And NZ(dr_erroecheck.Item("FORECOURT_LAYOUT"), 0) = 0 Then

                Error_Message = "Outlet does not have a FUEL forecourt layout indicated"
                Fill_In_List(Error_Message, "FORECOURT_LAYOUT")


            End If


            If NZ(dr_erroecheck.Item("P4_VOL"), 0) > 0 And NZ(dr_erroecheck.Item("Disposicion_Islas_GNV"), 0) = 0 Then

                Error_Message = "Outlet does not have a GNV forecourt layout indicated"
                Fill_In_List(Error_Message, "Disposicion_Islas_GNV")
            End If

            'Mon To Fri Hours missing
            If NZ(dr_erroecheck.Item("HOURS_OPEN_MON_FRI"), 0) = 0 Then

                Error_Message = "Outlet is open but no Mon-Fri hours indicated"
                Fill_In_List(Error_Message, "HOURS_OPEN_MON_FRI")

            End If
            'Payments at the Pump
            If NZ(dr_erroecheck.Item("PMT_CRED_CARD_ACCEPTOR"), 0) = 1 And NZ(dr_erroecheck.Item("CREDIT_CARD_BANK"), 0) = 0 Then
                Error_Message = "Outlet has pay at the pump option but no credit cards accepted "
                Fill_In_List(Error_Message, "ACPT_BANK_CARDS")

            End If
            ' Per the message, layouts 3 and 4 are starting-gate layouts, for which bypass lanes
            ' are flagged as unnecessary.
            If NZ(dr_erroecheck.Item("BYPASS_LANES"), 0) > 0 And (NZ(dr_erroecheck.Item("FORECOURT_LAYOUT"), 0) = 3 Or NZ(dr_erroecheck.Item("FORECOURT_LAYOUT"), 0) = 4) Then
                Error_Message = "Outlet has a starting gate layout. No bypass lanes are necessary."
                Fill_In_List(Error_Message, "BYPASS_LANES")


            End If


            If Not IS_THIS_A_TACTIC Then

                ' Each product answered as offered (value 1) must have a volume. For example,
                ' P2_OFFR_ANS 1 with P2_VOL null records the DSL message.
                If NZ(dr_erroecheck.Item("P1_VOL"), 0) = 0 And NZ(dr_erroecheck.Item("P1_OFFR_ANS"), 0) = 1 Then

                    Error_Message = "Outlet is open but no Gasoline volume indicated"
                    Fill_In_List(Error_Message, "P1_VOL")

                End If

                If NZ(dr_erroecheck.Item("P2_VOL"), 0) = 0 And NZ(dr_erroecheck.Item("P2_OFFR_ANS"), 0) = 1 Then

                    Error_Message = "Outlet is open but no DSL volume indicated"
                    Fill_In_List(Error_Message, "P2_VOL")

                End If
                If NZ(dr_erroecheck.Item("P3_VOL"), 0) = 0 And NZ(dr_erroecheck.Item("P3_OFFR_ANS"), 0) = 1 Then

                    Error_Message = "Outlet is open but no C-STORE volume indicated"
                    Fill_In_List(Error_Message, "P3_VOL")

                End If
                If NZ(dr_erroecheck.Item("P4_VOL"), 0) = 0 And NZ(dr_erroecheck.Item("P4_OFFR_ANS"), 0) = 1 Then

                    Error_Message = "Outlet is open but no GNV volume indicated"
                    Fill_In_List(Error_Message, "P4_VOL")

                End If
            End If
            ' If the five pump counts add up to more than zero and attendant service is marked as
            ' not offered for 24 hours, attendant fuel has no hours. For example, 2 attended
            ' gasoline pumps with HOURS_ATTD_NOT_OFRD 24 records this entry.
            If (NZ(dr_erroecheck.Item("GAS_ATTD_PUMPS"), 0) + NZ(dr_erroecheck.Item("GAS_SELF_PUMPS"), 0) + NZ(dr_erroecheck.Item("DSL_ATTD_PUMPS"), 0) + NZ(dr_erroecheck.Item("DSL_SELF_PUMPS"), 0) + NZ(dr_erroecheck.Item("CNG_PUMPS"), 0)) > 0 And NZ(dr_erroecheck.Item("HOURS_ATTD_NOT_OFRD"), 0) = 24 Then


                Error_Message = "Outlet offers attendant fuel but has no attendant hours open"
                Fill_In_List(Error_Message, "HOURS_ATTD_NOT_OFRD")
            End If

            ' The product and traffic procedures receive the same row and run in this order, after
            ' all the general checks above.
            Gasoline_Error_Checks(dr_erroecheck)
            Diesel_Error_Checks(dr_erroecheck)
            GNV_Product_Error_Checks(dr_erroecheck)
            CStore_Error_Checks(dr_erroecheck)
            Traffic_Error_Checks(dr_erroecheck)


        End If
' Normal completion falls through to here. The handler also resumes here after showing the error.
ExitHandler:
        Exit Sub
ErrorHandler:
        ' Only Err.Description is shown. The row and the failing check are not identified, and the
        ' entries recorded before the failure remain in Errorlist.
        MsgBox(Err.Description)
        Resume ExitHandler
    End Sub

End Module
End Namespace
