' Builds daily volume goals per station and product in VOLUME_OBJ, and a seven-day rolling average
' in VOLUME, as one step of a sequential import. The step 5 button checks the saved import step
' and asks for one station, or 0 for all. It then carries the latest goals forward across the
' chosen date range, sets upper and lower goal bounds from MODEL multipliers, and refreshes the
' rolling averages. UpdateVolumenObjetivo and CreateVolumenObjetivo write one goal per enabled
' product per day, either reusing the latest stored goal or falling back to a historical daily
' average; the first hands off to the second when its lookups throw. oneDaymore drives their day
' loops, and calcWinterAverage averages the volumes of rows on the same weekday as a given date.
Namespace GalneNia
Partial Public Class frmImportPricesPanama
    Inherits Syncfusion.Windows.Forms.MetroForm

    Private Sub butStep5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butStep5.Click
        ' Proceeds only when the saved step is 3, 4 or 5, so the step can be rerun after it has
        ' finished; any other value, such as 2, stops with a message and changes nothing.
        If My.Settings.SettingImportStep <> 3 And My.Settings.SettingImportStep <> 4 And My.Settings.SettingImportStep <> 5 Then
            MsgBox("You cannot do this step until step 4 is completed", MsgBoxStyle.OkOnly)
            Exit Sub
        End If
        ' The step is recorded and saved before the station prompt, so cancelling the prompt below
        ' still leaves the step at 5.
        My.Settings.SettingImportStep = 5 ' step finished
        My.Settings.Save()
        Dim EDS_ID As String = InputBox("Ponga 0 para todas las estaciones, o el eds_id:")
        ' InputBox returns an empty string on Cancel, so cancelling ends the step with no database
        ' change.
        If EDS_ID = "" Then Exit Sub
        Dim edsNumber As Integer
        ' Non-numeric input also stops here, so only text that parses as an integer reaches the
        ' SQL built below.
        If Not Integer.TryParse(EDS_ID, edsNumber) Then Exit Sub
        ' Only the exact text "0" chooses the all-stations branch; any other integer is used as a
        ' single station id.
        If EDS_ID = "0" Then
            ' Carries each station/product's most recent goal forward. The @i counter is reset to
            ' -1 and bumped once per VOLUME_OBJ row to produce consecutive days from dtpFrom5,
            ' capped by the day count to dtpTo5, so there can be no more days than VOLUME_OBJ has
            ' rows. Each generated day later than the latest goal date gets a copy of that goal.
            ' INSERT IGNORE skips rows that would break a key instead of aborting the statement.
            BD.ConsultUpdate(" set @i = -1;  insert ignore into VOLUME_OBJ(EDS_ID, Product_ID, Date, VolumeGoal) Select  EDS_ID,Product_ID,Date1,VolumeGoal from( SELECT DATE(ADDDATE('" & Assembledate(dtpFrom5.Value) & "', INTERVAL @i:=@i+1 DAY)) AS date1 from VOLUME_OBJ HAVING @i < DATEDIFF('" & Assembledate(dtpTo5.Value) & "', '" & Assembledate(dtpFrom5.Value) & "')) as tab2 inner Join  (SELECT  EDS_ID,PRODUCT_ID,date,VolumeGoal  FROM ( select EDS_ID,PRODUCT_ID,max(date) as date From VOLUME_OBJ Group By EDS_ID, PRODUCT_ID ) A INNER JOIN VOLUME_OBJ B USING (EDS_ID,PRODUCT_ID,date)) as tab1 on tab2.date1> tab1.date")

            ' Recomputes the band around every goal from the station's MODEL multipliers; for
            ' example, a goal of 1000 with Upper_Bound 1.1 and Lower_Bound 0.9 gives 1100 and 900.
            ' The inner join leaves the goals of stations without a MODEL row untouched.
            BD.ConsultUpdate("update VOLUME_OBJ inner join MODEL On MODEL.KC_ID=VOLUME_OBJ.EDS_ID Set VolumeGoalUpper=VolumeGoal*Upper_Bound, VolumeGoalLower = VolumeGoal * Lower_Bound ")
            Dim EDSList As DataTable
            ' Station ids come from VOLUME, not VOLUME_OBJ, so rolling averages are refreshed for
            ' every station with sales, one statement per station.
            EDSList = BD.ConsultView("select distinct EDS_ID from VOLUME ")
            For i = 0 To EDSList.Rows.Count - 1
                ' For each VOLUME row of this station inside the date range, averages Volume of
                ' the same station and product over that day and the six days before it (datediff
                ' from -6 to 0); a row on day 10 averages days 4 through 10. Days without rows are
                ' simply absent from the average. Days before dtpFrom5 still feed the window,
                ' although only rows in the range are updated.
                BD.ConsultUpdate("update VOLUME inner join (" & _
        "SELECT EDS_ID,Product_ID,date, " & _
        " ( " & _
        " select avg(Volume) from VOLUME t2 where t2.EDS_ID = t.EDS_ID And t2.product_id = t.product_id " & _
        " And datediff(t2.Date, t.date)>=-6 And datediff(t2.Date, t.Date)<=0 " & _
        "       ) As mvgAvg " & _
                " FROM VOLUME t" & _
                    " WHERE date >= '" & Assembledate(dtpFrom5.Value) & "' and date <= '" & Assembledate(dtpTo5.Value) & "' and t.EDS_ID=" & EDSList.Rows(i)(0) & " ) as tab1 on VOLUME.eds_id=tab1.eds_id and VOLUME.Product_ID=tab1.Product_ID and VOLUME.date=tab1.date " & _
                " set Rolling_Avg_Volume=mvgAvg ")

                ' Shows progress in the title bar; i starts at 0, so the last station shown is one
                ' less than the count.
                Me.Text = "Rolling avg" & i & " of " & EDSList.Rows.Count
            Next

        Else
            ' Same carry-forward as the all-stations branch, with the join restricted to the
            ' chosen station.
            BD.ConsultUpdate(" set @i = -1;  insert ignore into VOLUME_OBJ(EDS_ID, Product_ID, Date, VolumeGoal) Select  EDS_ID,Product_ID,Date1,VolumeGoal from( SELECT DATE(ADDDATE('" & Assembledate(dtpFrom5.Value) & "', INTERVAL @i:=@i+1 DAY)) AS date1 from VOLUME_OBJ HAVING @i < DATEDIFF('" & Assembledate(dtpTo5.Value) & "', '" & Assembledate(dtpFrom5.Value) & "')) as tab2 inner Join  (SELECT  EDS_ID,PRODUCT_ID,date,VolumeGoal  FROM ( select EDS_ID,PRODUCT_ID,max(date) as date From VOLUME_OBJ Group By EDS_ID, PRODUCT_ID ) A INNER JOIN VOLUME_OBJ B USING (EDS_ID,PRODUCT_ID,date)) as tab1 on tab2.date1> tab1.date and EDS_ID=" & EDS_ID)
            ' The band and the rolling average are then recomputed for this station only.
            BD.ConsultUpdate("update VOLUME_OBJ inner join MODEL On MODEL.KC_ID=VOLUME_OBJ.EDS_ID Set VolumeGoalUpper=VolumeGoal*Upper_Bound, VolumeGoalLower = VolumeGoal * Lower_Bound WHERE VOLUME_OBJ.EDS_ID=" & EDS_ID)
            BD.ConsultUpdate("update VOLUME inner join (" & _
        "SELECT EDS_ID,Product_ID,date, " & _
        " ( " & _
        " select avg(Volume) from VOLUME t2 where t2.EDS_ID = t.EDS_ID And t2.product_id = t.product_id " & _
        " And datediff(t2.Date, t.date)>=-6 And datediff(t2.Date, t.Date)<=0 " & _
        "       ) As mvgAvg " & _
                " FROM VOLUME t" & _
                    " WHERE date >= '" & Assembledate(dtpFrom5.Value) & "' and date <= '" & Assembledate(dtpTo5.Value) & "' and t.EDS_ID=" & EDS_ID & " ) as tab1 on VOLUME.eds_id=tab1.eds_id and VOLUME.Product_ID=tab1.Product_ID and VOLUME.date=tab1.date " & _
                " set Rolling_Avg_Volume=mvgAvg ")

        End If
        ' Restores the title that the progress text replaced.
        Me.Text = "Data Import"

        MsgBox("done", MsgBoxStyle.OkOnly)
    End Sub

    ''' <summary>
    ''' Writes a goal for each enabled product line of station eds on every day from fromDTP to
    ''' ToDTP. Each goal is the station's most recent stored goal for that product. When none is
    ''' found or it is 0, the goal becomes the average daily total volume over the same range. A
    ''' line whose two sources both give 0 is left out entirely.
    ''' </summary>
    Sub UpdateVolumenObjetivo(ByVal eds As Integer, ByVal fromDTP As Date, ByVal ToDTP As Date)
        Dim rstAux As DataTable
        ' chequeo si la estacion activo negocios complementarios (E_EC1,2,3,4)
        rstAux = BD.ConsultView("SELECT  M.E_EC1, M.E_EC2, M.E_EC3, M.E_EC4, M.E_EC5, E_EC6 FROM MODEL M WHERE M.EDS_ID=" & eds.ToString)
        Dim rowAux As DataRow

        ' Slots 1 to 6 mirror columns E_EC1 to E_EC6; slot 0 is unused.
        Dim EC(6) As Boolean
        ' A station with no MODEL row gets no goals.
        If rstAux.Rows.Count = 0 Then
            Exit Sub
        End If
        'cargo el array EC con la actividad de negocios complementarios
        For i = 1 To 6
            rowAux = rstAux.Rows(0)
            ' A flag column counts as active whenever it is not NULL, whatever value it holds, so
            ' a stored 0 still enables the line.
            If Not IsDBNull(rowAux("E_EC" & i)) Then
                EC(i) = True
            Else
                EC(i) = False
            End If
        Next
        Dim VGas As Integer

        Dim VLub As Integer
        Dim VSinLub As Integer
        Dim VLPG As Double
        Dim VGasNoble As Integer
        Dim Ctr As Date
        VLPG = 0
        Try
            'chequeo si la estacion tiene objetivos para GAS
            If EC(1) Or EC(2) Then
                ' The outer SELECT wraps the scalar subquery so exactly one row comes back,
                ' holding NULL when the station has no goal for products 1 or 2; NZ turns that
                ' NULL into 0. Products 1 and 2 share one goal, taken from whichever of them has
                ' the latest date.
                VGas = NZ(BD.ConsultView("select (select VolumeGoal from(VOLUME_OBJ) " & _
                                        " where EDS_ID=" & eds & " AND (Product_ID=1 or Product_ID=2) order by date desc limit 1) ").Rows(0)(0), 0)
                If VGas = 0 Then
                    ' Crear objetivo de volumen segun promedio del historico
                    VGas = NZ(BD.ConsultView("select round(avg(tab1.sumVol),0) as AvgVol " & _
                            " from (select sum(Volume) As sumVol from(VOLUME) " & _
                             " where EDS_ID=" & eds & " AND Date BETWEEN '" & Assembledate(fromDTP) & "' AND '" & Assembledate(ToDTP) & "'" & _
                                " AND (Product_ID=1 or Product_ID=2) " & _
                                " group by VOLUME.Date) as tab1;").Rows(0)(0), 0)
                    If VGas = 0 Then
                        EC(1) = False ' si falta volumen historico, no creo objetivos
                        EC(2) = False
                    End If
                End If
            End If

            'chequeo si la estacion tiene objetivos para lube
            If EC(3) Then
                ' Lube (product 3) and products 4, 5 and 6 below follow the same
                ' latest-goal-then-history fallback as gas.
                VLub = NZ(BD.ConsultView("select (select VolumeGoal from(VOLUME_OBJ) " & _
                    " where EDS_ID=" & eds & " AND (Product_ID=3) order by date desc limit 1) ").Rows(0)(0), 0)
                If VLub = 0 Then
                    ' Crear objetivo de volumen segun promedio del historico
                    VLub = NZ(BD.ConsultView("select round(avg(tab1.sumVol),0) as AvgVol " & _
                                   " from (select sum(Volume) As sumVol from(VOLUME) " & _
                                    " where EDS_ID=" & eds & " AND Date BETWEEN '" & Assembledate(fromDTP) & "' AND '" & Assembledate(ToDTP) & "'" & _
                                       " AND (Product_ID=3) " & _
                                       " group by VOLUME.Date) as tab1;").Rows(0)(0), 0)
                    If VLub = 0 Then
                        EC(3) = False
                    End If
                End If
            End If
            If EC(4) Then
                VSinLub = NZ(BD.ConsultView("select (select VolumeGoal from(VOLUME_OBJ) " & _
                      " where EDS_ID=" & eds & " AND (Product_ID=4) order by date desc limit 1) ").Rows(0)(0), 0)
                If VSinLub = 0 Then
                    ' Crear objetivo de volumen segun promedio del historico
                    VSinLub = NZ(BD.ConsultView("select round(avg(tab1.sumVol),0) as AvgVol " & _
                                   " from (select sum(Volume) As sumVol from(VOLUME) " & _
                                    " where EDS_ID=" & eds & " AND Date BETWEEN '" & Assembledate(fromDTP) & "' AND '" & Assembledate(ToDTP) & "'" & _
                                       " AND (Product_ID=4 ) " & _
                                       " group by VOLUME.Date) as tab1;").Rows(0)(0), 0)
                    If VSinLub = 0 Then
                        EC(4) = False ' si falta volumen historico, no creo objetivos
                    End If
                End If
            End If
            'chequeo si la estacion tiene objetivos para diesel truck
            If EC(5) Then
                VLPG = NZ(BD.ConsultView("select (select VolumeGoal from(VOLUME_OBJ) " & _
                                       " where EDS_ID=" & eds & " AND (Product_ID=5) order by date desc limit 1) ").Rows(0)(0), 0)
                If VLPG = 0 Then
                    'crear objetivo de ventas en base al promedio
                    VLPG = NZ(BD.ConsultView("select round(avg(tab1.sumVol),0) as AvgVol " & _
                                   " from (select sum(Volume) As sumVol from(VOLUME) " & _
                                    " where EDS_ID=" & eds & " AND Date BETWEEN '" & Assembledate(fromDTP) & "' AND '" & Assembledate(ToDTP) & "'" & _
                                       " AND ( Product_ID=5) " & _
                                       " group by VOLUME.Date) as tab1;").Rows(0)(0), 0)
                    If VLPG = 0 Then
                        EC(5) = False
                    End If
                End If
            End If
            If EC(6) Then
                VGasNoble = NZ(BD.ConsultView("select (select VolumeGoal from(VOLUME_OBJ) " & _
                                       " where EDS_ID=" & eds & " AND (Product_ID=6) order by date desc limit 1) ").Rows(0)(0), 0)
                If VGasNoble = 0 Then
                    VGasNoble = NZ(BD.ConsultView("select round(avg(tab1.sumVol),0) as AvgVol " & _
                                  " from (select sum(Volume) As sumVol from(VOLUME) " & _
                                   " where EDS_ID=" & eds & " AND Date BETWEEN '" & Assembledate(fromDTP) & "'" & _
                                                                            " AND '" & Assembledate(ToDTP) & "'" & _
                                      " AND (Product_ID=6) " & _
                                      " group by VOLUME.Date) as tab1;").Rows(0)(0), 0)
                    If VGasNoble = 0 Then
                        EC(6) = False
                    End If
                End If

            End If
        Catch ex As Exception
            ' Any exception during the lookups switches to recomputing all goals from history
            ' alone; because of the Exit Sub, the day loop below does not run after a failure.
            CreateVolumenObjetivo(eds, fromDTP, ToDTP)
            Exit Sub

        End Try

        Ctr = fromDTP
        ' The loop includes ToDTP and compares full Date values, so a time of day on either bound
        ' can decide whether the last day is written; if fromDTP is after ToDTP, nothing is
        ' written.
        Do Until Ctr > ToDTP
            'si la estacion tiene clave de gas
            If EC(1) Or EC(2) Then
                'chequeo si hay objetivo para esa fecha
                If ConsultView("select count(*) from VOLUME_OBJ where EDS_ID=" & eds & " and  Product_ID=1  and Date = '" & Assembledate(Ctr) & "'").Rows(0)(0) > 0 Then

                    ' Each day is an upsert: an existing goal row for that date is overwritten,
                    ' otherwise a new row is inserted. The shared gas goal is always stored under
                    ' product 1.
                    ConsultUpdate("VOLUME_OBJ", " VolumeGoal=" & VGas, "EDS_ID=" & eds & " and Product_ID=1 and Date='" & Assembledate(Ctr) & "'")

                Else
                    ' Values go in the column order named in the second argument: goal, station,
                    ' product, date.
                    ConsultInsert(VGas & "," & eds & ",1,'" & Assembledate(Ctr) & "'", "VOLUME_OBJ(VolumeGoal,EDS_ID,Product_ID,Date)")
                End If
            End If
            'si la estacion tiene clave de lubricantes
            If EC(3) Then
                'chequeo si hay objetivo para esa fecha
                If ConsultView("select count(*) from VOLUME_OBJ where EDS_ID=" & eds & " and  Product_ID=3 and Date =  '" & Assembledate(Ctr) & "'").Rows(0)(0) > 0 Then

                    ConsultUpdate("VOLUME_OBJ", " VolumeGoal=" & VLub, "EDS_ID=" & eds & " and Product_ID=3 and Date='" & Assembledate(Ctr) & "'")
                Else
                    ConsultInsert(VLub & "," & eds & ",3,'" & Assembledate(Ctr) & "'", "VOLUME_OBJ(VolumeGoal,EDS_ID,Product_ID,Date)")

                End If

            End If

            If EC(4) Then
                'chequeo si hay objetivo para esa fecha
                If ConsultView("select count(*) from VOLUME_OBJ where EDS_ID=" & eds & " and  Product_ID=4 and Date = '" & Assembledate(Ctr) & "'").Rows(0)(0) > 0 Then

                    ConsultUpdate("VOLUME_OBJ", " VolumeGoal=" & VSinLub, "EDS_ID=" & eds & " and Product_ID=4 and Date='" & Assembledate(Ctr) & "'")
                Else
                    ConsultInsert(VSinLub & "," & eds & ",4,'" & Assembledate(Ctr) & "'", "VOLUME_OBJ(VolumeGoal,EDS_ID,Product_ID,Date)")

                End If

            End If
            If EC(5) Then
                'chequeo si hay objetivo para esa fecha
                If ConsultView("select count(*) from VOLUME_OBJ where EDS_ID=" & eds & " and  Product_ID=5 and Date =  '" & Assembledate(Ctr) & "'").Rows(0)(0) > 0 Then

                    ConsultUpdate("VOLUME_OBJ", " VolumeGoal=" & VLPG, "EDS_ID=" & eds & " and Product_ID=5 and Date='" & Assembledate(Ctr) & "'")
                Else
                    ConsultInsert(VLPG & "," & eds & ",5,'" & Assembledate(Ctr) & "'", "VOLUME_OBJ(VolumeGoal,EDS_ID,Product_ID,Date)")

                End If
            End If
            If EC(6) Then
                'chequeo si hay objetivo para esa fecha
                If ConsultView("select count(*) from VOLUME_OBJ where EDS_ID=" & eds & " and  Product_ID=6 and Date =  '" & Assembledate(Ctr) & "'").Rows(0)(0) > 0 Then

                    ConsultUpdate("VOLUME_OBJ", " VolumeGoal=" & VGasNoble, "EDS_ID=" & eds & " and Product_ID=6 and Date='" & Assembledate(Ctr) & "'")
                Else
                    ConsultInsert(VGasNoble & "," & eds & ",6,'" & Assembledate(Ctr) & "'", "VOLUME_OBJ(VolumeGoal,EDS_ID,Product_ID,Date)")

                End If
            End If

            ' Steps one calendar day; this is the only thing that moves the loop toward its end.
            Ctr = oneDaymore(Ctr)

        Loop
    End Sub

    ''' <summary>
    ''' Recomputes goals for station eds purely from the history between fromDTP and ToDTP, ignoring
    ''' stored goals. It then writes them for every day in that range with the same per-day upsert
    ''' as UpdateVolumenObjetivo.
    ''' </summary>
    Sub CreateVolumenObjetivo(ByVal eds As Integer, ByVal fromDTP As Date, ByVal ToDTP As Date)
        Dim rstAux As DataTable
        ' chequeo si la estacion activo negocios complementarios (E_EC1,2,3,4)
        rstAux = BD.ConsultView("SELECT  M.E_EC1, M.E_EC2, M.E_EC3, M.E_EC4, M.E_EC5, 1 AS E_EC6 FROM MODEL M WHERE M.EDS_ID=" & eds.ToString)
        Dim rowAux As DataRow

        Dim EC(6) As Boolean
        If rstAux.Rows.Count = 0 Then
            Exit Sub
        End If
        'cargo el array EC con la actividad de negocios complementarios
        For i = 1 To 6
            rowAux = rstAux.Rows(0)
            If Not IsDBNull(rowAux("E_EC" & i)) Then
                EC(i) = True
            Else
                EC(i) = False
            End If
        Next
        Dim VGas As Integer
        Dim VLub As Integer
        Dim VSinLub As Integer
        Dim VLPG As Double
        Dim VGasNoble As Integer
        Dim Ctr As Date
        ' Only lube and product 6 are switched off by a 0 average here; gas and products 4 and 5
        ' are written even when their average is 0.
        If EC(1) Or EC(2) Then
            VGas = NZ(BD.ConsultView("select round(avg(tab1.sumVol),0) as AvgVol " & _
                    " from (select sum(Volume) As sumVol from(VOLUME) " & _
                     " where EDS_ID=" & eds & " AND Date BETWEEN '" & Assembledate(fromDTP) & "' AND '" & Assembledate(ToDTP) & "'" & _
                        " AND (Product_ID=1 or Product_ID=2) " & _
                        " group by VOLUME.Date) as tab1;").Rows(0)(0), 0)

        End If

        If EC(3) Then
            VLub = NZ(BD.ConsultView("select round(avg(tab1.sumVol),0) as AvgVol " & _
                           " from (select sum(Volume) As sumVol from(VOLUME) " & _
                            " where EDS_ID=" & eds & " AND Date BETWEEN '" & Assembledate(fromDTP) & "' AND '" & Assembledate(ToDTP) & "'" & _
                               " AND (Product_ID=3) " & _
                               " group by VOLUME.Date) as tab1;").Rows(0)(0), 0)
            If VLub = 0 Then
                EC(3) = False
            End If


        End If

        If EC(4) Then
            VSinLub = NZ(BD.ConsultView("select round(avg(tab1.sumVol),0) as AvgVol " & _
                           " from (select sum(Volume) As sumVol from(VOLUME) " & _
                            " where EDS_ID=" & eds & " AND Date BETWEEN '" & Assembledate(fromDTP) & "' AND '" & Assembledate(ToDTP) & "'" & _
                               " AND (Product_ID=4 ) " & _
                               " group by VOLUME.Date) as tab1;").Rows(0)(0), 0)
        End If


        VLPG = 0 'quito la goal diesel
        If EC(5) Then
            VLPG = NZ(BD.ConsultView("select round(avg(tab1.sumVol),0) as AvgVol " & _
                           " from (select sum(Volume) As sumVol from(VOLUME) " & _
                            " where EDS_ID=" & eds & " AND Date BETWEEN '" & Assembledate(fromDTP) & "' AND '" & Assembledate(ToDTP) & "'" & _
                               " AND ( Product_ID=5) " & _
                               " group by VOLUME.Date) as tab1;").Rows(0)(0), 0)

        End If

        If EC(6) Then
            VGasNoble = NZ(BD.ConsultView("select round(avg(tab1.sumVol),0) as AvgVol " & _
                           " from (select sum(Volume) As sumVol from(VOLUME) " & _
                            " where EDS_ID=" & eds & " AND Date BETWEEN '" & Assembledate(fromDTP) & "' AND '" & Assembledate(ToDTP) & "'" & _
                               " AND (Product_ID=6) " & _
                               " group by VOLUME.Date) as tab1;").Rows(0)(0), 0)
            If VGasNoble = 0 Then
                EC(6) = False

            End If


        End If


        Ctr = fromDTP

        ' The day loop and its per-product upserts mirror those in UpdateVolumenObjetivo,
        ' including the inclusive ToDTP bound.
        Do Until Ctr > ToDTP
            'si la estacion tiene clave de gas
            If EC(1) Or EC(2) Then
                'chequeo si hay objetivo para esa fecha
                If ConsultView("select count(*) from VOLUME_OBJ where EDS_ID=" & eds & " and  (Product_ID=1 or Product_ID=2)  and Date = '" & Assembledate(Ctr) & "'").Rows(0)(0) > 0 Then

                    ConsultUpdate("VOLUME_OBJ", " VolumeGoal=" & VGas, "EDS_ID=" & eds & " and Product_ID=1 and Date='" & Assembledate(Ctr) & "'")

                Else
                    ConsultInsert(VGas & "," & eds & ",1,'" & Assembledate(Ctr) & "'", "VOLUME_OBJ(VolumeGoal,EDS_ID,Product_ID,Date)")
                End If
            End If
            'si la estacion tiene clave de lubricantes
            If EC(3) Then
                'chequeo si hay objetivo para esa fecha
                If ConsultView("select count(*) from VOLUME_OBJ where EDS_ID=" & eds & " and  Product_ID=3 and Date =  '" & Assembledate(Ctr) & "'").Rows(0)(0) > 0 Then

                    ConsultUpdate("VOLUME_OBJ", " VolumeGoal=" & VLub, "EDS_ID=" & eds & " and Product_ID=3 and Date='" & Assembledate(Ctr) & "'")
                Else
                    ConsultInsert(VLub & "," & eds & ",3,'" & Assembledate(Ctr) & "'", "VOLUME_OBJ(VolumeGoal,EDS_ID,Product_ID,Date)")

                End If
            End If

            If EC(4) Then
                'chequeo si hay objetivo para esa fecha
                If ConsultView("select count(*) from VOLUME_OBJ where EDS_ID=" & eds & " and  Product_ID=4 and Date =  '" & Assembledate(Ctr) & "'").Rows(0)(0) > 0 Then

                    ConsultUpdate("VOLUME_OBJ", " VolumeGoal=" & VSinLub, "EDS_ID=" & eds & " and Product_ID=4 and Date='" & Assembledate(Ctr) & "'")
                Else
                    ConsultInsert(VSinLub & "," & eds & ",4,'" & Assembledate(Ctr) & "'", "VOLUME_OBJ(VolumeGoal,EDS_ID,Product_ID,Date)")

                End If
            End If
            If EC(5) Then
                'chequeo si hay objetivo para esa fecha
                If ConsultView("select count(*) from VOLUME_OBJ where EDS_ID=" & eds & " and  Product_ID=5 and Date =  '" & Assembledate(Ctr) & "'").Rows(0)(0) > 0 Then

                    ConsultUpdate("VOLUME_OBJ", " VolumeGoal=" & VLPG, "EDS_ID=" & eds & " and Product_ID=5 and Date='" & Assembledate(Ctr) & "'")
                Else
                    ConsultInsert(VLPG & "," & eds & ",5,'" & Assembledate(Ctr) & "'", "VOLUME_OBJ(VolumeGoal,EDS_ID,Product_ID,Date)")

                End If
            End If
            If EC(6) Then
                'chequeo si hay objetivo para esa fecha
                If ConsultView("select count(*) from VOLUME_OBJ where EDS_ID=" & eds & " and  Product_ID=6 and Date =  '" & Assembledate(Ctr) & "'").Rows(0)(0) > 0 Then

                    ConsultUpdate("VOLUME_OBJ", " VolumeGoal=" & VGasNoble, "EDS_ID=" & eds & " and Product_ID=6 and Date='" & Assembledate(Ctr) & "'")
                Else
                    ConsultInsert(VGasNoble & "," & eds & ",6,'" & Assembledate(Ctr) & "'", "VOLUME_OBJ(VolumeGoal,EDS_ID,Product_ID,Date)")

                End If
            End If

            Ctr = oneDaymore(Ctr)

        Loop
    End Sub

    ''' <summary>
    ''' Adds one calendar day with DateAdd("d"), keeping the time of day; both goal-writing loops
    ''' use it to advance.
    ''' </summary>
    Function oneDaymore(ByVal Date1 As Date) As Date
        Return DateAdd("d", 1, Date1)
    End Function
    ''' <summary>
    ''' Averages the Volume of rows in tb that fall on the same weekday as date1, skipping rows
    ''' whose Volume is NULL. tb must have Date and Volume columns. Returns 0 when no row matches.
    ''' </summary>
    Function calcWinterAverage(ByVal tb As DataTable, ByVal date1 As Date) As Integer
        Dim Vol As Integer
        Dim cant As Integer
        Dim date2 As Date
        For i = 0 To tb.Rows.Count - 1
            date2 = tb.Rows(i)("Date")
            'tengo que ver si la fecha retornada es el mismo dia de semana que la fecha recibida y
            'si tambien tiene volumen

            If date1.DayOfWeek = date2.DayOfWeek And Utilities.NZ(tb.Rows(i)("Volume"), -1) <> -1 Then
                Vol += tb.Rows(i)("Volume")
                cant += 1
            End If

        Next
        If cant = 0 Then
            Return 0
        Else
            ' Vol / cant is floating-point division, converted back to Integer on return using VB
            ' rounding: Mondays of 100 and 105 give 102.5, which is returned as 102 because halves
            ' round to even.
            Return Vol / cant
        End If
    End Function

End Class
End Namespace
