' Holds one station's volume goal, with upper and lower bounds, for a product and date, and reads
' or writes it in two tables: VOLUME_OBJ, with rows per station, product and date, and
' MODEL_VOLUME_OBJ, with one dateless row per station and product. Set _EDS_ID and _Product_ID
' before calling the methods, since the queries filter on them. The reads treat products 1 and 2
' as one group and 4 and 5 as another, combining their goals per date, while any other product is
' read alone. cargarVolumeObjetivoDiario and Exists_MODEL_VOLUME_OBJ read the dateless row, and
' the update and insert methods write the goal fields back.
Namespace GalneNia
Public Class clsVOLUME_OBJ
    Private ID, EDS_ID, Product_ID As Int32
    Private Date_ As Date
    ''' <summary>
    ''' The three goals are stored as Single while their properties expose String or Int32, so each
    ''' access converts the value.
    ''' </summary>
    Private VolumeGoal As Single
    Private VolumeGoalUpper As Single
    ''' <summary>
    ''' VolumeGoalLower is a public field as well as the _VolumeGoalLower property; both reach the
    ''' same Single.
    ''' </summary>
    Public VolumeGoalLower As Single
    Public Sub New()

    End Sub

    Public Property _ID() As Int32
        Get
            Return ID
        End Get
        Set(ByVal Value As Int32)
            ID = Value
        End Set
    End Property

    Public Property _EDS_ID() As Int32
        Get
            Return EDS_ID
        End Get
        Set(ByVal Value As Int32)
            EDS_ID = Value
        End Set
    End Property

    Public Property _Product_ID() As Int32
        Get
            Return Product_ID
        End Get
        Set(ByVal Value As Int32)
            Product_ID = Value
        End Set
    End Property

    Public Property _Date_() As Date
        Get
            Return Date_
        End Get
        Set(ByVal Value As Date)
            Date_ = Value
        End Set
    End Property

    ''' <summary>
    ''' Exposed as String: the getter formats the Single with the current culture and the setter
    ''' parses text into it, so non-numeric text throws InvalidCastException.
    ''' </summary>
    Public Property _VolumeGoal() As String
        Get
            Return VolumeGoal
        End Get
        Set(ByVal Value As String)
            VolumeGoal = Value
        End Set
    End Property
    ''' <summary>
    ''' The getter rounds the Single to Int32 with banker's rounding, so 12.5 reads as 12 and 13.5
    ''' as 14; fractions are lost on a read-modify-write through this property.
    ''' </summary>
    Public Property _VolumeGoalUpper() As Int32
        Get
            Return VolumeGoalUpper
        End Get
        Set(ByVal Value As Int32)
            VolumeGoalUpper = Value
        End Set
    End Property
    ''' <summary>
    ''' Rounds like _VolumeGoalUpper; the setter writes the same public VolumeGoalLower field.
    ''' </summary>
    Public Property _VolumeGoalLower() As Int32
        Get
            Return VolumeGoalLower
        End Get
        Set(ByVal Value As Int32)
            VolumeGoalLower = Value
        End Set
    End Property

    ''' <summary>
    ''' Escapes text for a double-quoted SQL literal: backslashes are doubled first, then each
    ''' double quote, so a"b becomes a""b.
    ''' </summary>
    Private Function SqlQuoted(ByVal value As String) As String
        If value Is Nothing Then
            Return value
        End If
        Return value.Replace("\", "\\").Replace("""", """""")
    End Function

    ''' <summary>
    ''' Turns a column name into a backticked identifier, doubling inner backticks: Region becomes
    ''' `Region` and a`b becomes `a``b`.
    ''' </summary>
    Private Function SqlIdentifier(ByVal value As String) As String
        If value Is Nothing Then
            Return value
        End If
        Return "`" & value.Replace("`", "``") & "`"
    End Function

    ''' <summary>
    ''' Returns all products of this station between the two dates, with BETWEEN including both
    ''' ends, one row per stored goal.
    ''' </summary>
    Public Function returnVOLUMEOBJByEDS(ByVal FromDate As Date, ByVal toDate As Date) As DataSet
        Return BD.ConsultViewDataSet("SELECT V.`EDS_ID`, DATE(IFNULL(V.`Date`,0)) As Fecha, V.`VolumeGoal` as VolumeGoal, V.`VolumeGoalUpper` as Upper, V.`VolumeGoalLower`as Lower FROM VOLUME_OBJ V WHERE V.`EDS_ID`=" & Me.EDS_ID.ToString & " AND (V.`Date` BETWEEN '" & AssembleDate(FromDate) & "' AND '" & AssembleDate(toDate) & "');")
    End Function

    ''' <summary>
    ''' Averages goals per value of the MODEL column named by Level_name, per Brand and per date,
    ''' keeping only the group whose column equals Filter_Name. With Level_name Region and
    ''' Filter_Name X, the tail reads GROUP BY MODEL.`Region`, MODEL.Brand, V.date HAVING
    ''' (MODEL.`Region`="X"). Only stations whose EDS_ID equals KC_ID are joined, and this
    ''' instance's EDS_ID is not used.
    ''' </summary>
    Public Function returnVolumeOBJbyProductDateModel(ByVal FromDate As Date, ByVal toDate As Date, ByVal Level_name As String, ByVal Filter_Name As String) As DataSet
        Level_name = SqlIdentifier(Level_name)
        ' Products 1 and 2 are queried as a pair, as are 4 and 5, so a Product_ID of 2 still
        ' returns rows of product 1.
        If Product_ID = 1 Or Product_ID = 2 Then
            ' Each Debug.Print in this class prints the text of the query on the next line; edit
            ' both together.
            Debug.Print("SELECT V.`EDS_ID`, DATE(IFNULL(V.`Date`,0)) As Fecha, avg(V.`VolumeGoal`) as VolumeGoal, avg(V.`VolumeGoalUpper`) as Upper, avg(V.`VolumeGoalLower`) as Lower FROM MODEL INNER JOIN VOLUME_OBJ V ON MODEL.EDS_ID = V.EDS_ID  WHERE ((MODEL.EDS_ID=MODEL.KC_ID) AND (V.Product_ID=1 or V.Product_ID=2 ) AND (V.`Date` Between '" & AssembleDate(FromDate) & "' AND '" & AssembleDate(toDate) & "')) GROUP BY " & " MODEL." & Level_name & ", MODEL.Brand, V.date" & " HAVING (MODEL." & Level_name & "=""" & SqlQuoted(Filter_Name) & """);")
            Return BD.ConsultViewDataSet("SELECT V.`EDS_ID`, DATE(IFNULL(V.`Date`,0)) As Fecha, avg(V.`VolumeGoal`) as VolumeGoal, avg(V.`VolumeGoalUpper`) as Upper, avg(V.`VolumeGoalLower`) as Lower FROM MODEL INNER JOIN VOLUME_OBJ V ON MODEL.EDS_ID = V.EDS_ID  WHERE ((MODEL.EDS_ID=MODEL.KC_ID) AND (V.Product_ID=1 or V.Product_ID=2 ) AND (V.`Date` Between '" & AssembleDate(FromDate) & "' AND '" & AssembleDate(toDate) & "')) GROUP BY " & " MODEL." & Level_name & ", MODEL.Brand, V.date" & " HAVING (MODEL." & Level_name & "=""" & SqlQuoted(Filter_Name) & """);")
        ElseIf Product_ID = 4 Or Product_ID = 5 Then
            Debug.Print("SELECT V.`EDS_ID`, DATE(IFNULL(V.`Date`,0)) As Fecha, avg(V.`VolumeGoal`) as VolumeGoal, avg(V.`VolumeGoalUpper`) as Upper, avg(V.`VolumeGoalLower`) as Lower FROM MODEL INNER JOIN VOLUME_OBJ V ON MODEL.EDS_ID = V.EDS_ID  WHERE ((MODEL.EDS_ID=MODEL.KC_ID) AND (V.Product_ID=4 or V.Product_ID=5 ) AND (V.`Date` Between '" & AssembleDate(FromDate) & "' AND '" & AssembleDate(toDate) & "')) GROUP BY " & " MODEL." & Level_name & ", MODEL.Brand, V.date" & " HAVING (MODEL." & Level_name & "=""" & SqlQuoted(Filter_Name) & """);")
            Return BD.ConsultViewDataSet("SELECT V.`EDS_ID`, DATE(IFNULL(V.`Date`,0)) As Fecha, avg(V.`VolumeGoal`) as VolumeGoal, avg(V.`VolumeGoalUpper`) as Upper, avg(V.`VolumeGoalLower`) as Lower FROM MODEL INNER JOIN VOLUME_OBJ V ON MODEL.EDS_ID = V.EDS_ID  WHERE ((MODEL.EDS_ID=MODEL.KC_ID) AND (V.Product_ID=4 or V.Product_ID=5 ) AND (V.`Date` Between '" & AssembleDate(FromDate) & "' AND '" & AssembleDate(toDate) & "')) GROUP BY " & " MODEL." & Level_name & ", MODEL.Brand, V.date" & " HAVING (MODEL." & Level_name & "=""" & SqlQuoted(Filter_Name) & """);")
        Else
            Debug.Print("SELECT V.`EDS_ID`, DATE(IFNULL(V.`Date`,0)) As Fecha, avg(V.`VolumeGoal`) as VolumeGoal, avg(V.`VolumeGoalUpper`) as Upper, avg(V.`VolumeGoalLower`) as Lower FROM MODEL INNER JOIN VOLUME_OBJ V ON MODEL.EDS_ID = V.EDS_ID  WHERE ((MODEL.EDS_ID=MODEL.KC_ID) AND (V.Product_ID=" & Product_ID.ToString & ") AND (V.`Date` Between '" & AssembleDate(FromDate) & "' AND '" & AssembleDate(toDate) & "')) GROUP BY " & " MODEL." & Level_name & ", MODEL.Brand, V.date" & " HAVING (MODEL." & Level_name & "=""" & SqlQuoted(Filter_Name) & """);")
            Return BD.ConsultViewDataSet("SELECT V.`EDS_ID`, DATE(IFNULL(V.`Date`,0)) As Fecha, avg(V.`VolumeGoal`) as VolumeGoal, avg(V.`VolumeGoalUpper`) as Upper, avg(V.`VolumeGoalLower`) as Lower FROM MODEL INNER JOIN VOLUME_OBJ V ON MODEL.EDS_ID = V.EDS_ID  WHERE ((MODEL.EDS_ID=MODEL.KC_ID) AND (V.Product_ID=" & Product_ID.ToString & ") AND (V.`Date` Between '" & AssembleDate(FromDate) & "' AND '" & AssembleDate(toDate) & "')) GROUP BY " & " MODEL." & Level_name & ", MODEL.Brand, V.date" & " HAVING (MODEL." & Level_name & "=""" & SqlQuoted(Filter_Name) & """);")
        End If
    End Function

    ''' <summary>
    ''' Sums goals per date for this station, again only where MODEL.EDS_ID equals KC_ID. For
    ''' products 1 and 2, goals of 100 and 50 on one date give a single row of 150, with a null
    ''' VolumeGoal counted as 0; other products return one row per stored goal, ungrouped.
    ''' </summary>
    Public Function returnVolumeOBJbyEDSProductDateModel(ByVal FromDate As Date, ByVal toDate As Date) As DataSet
        If Product_ID = 1 Or Product_ID = 2 Then
            ' EDS_ID is compared here with a double-quoted literal, unlike the unquoted number in
            ' the other methods.
            Debug.Print("SELECT V.`EDS_ID`, DATE(IFNULL(V.`Date`,0)) As Fecha,sum(  IFNULL(V.`VolumeGoal`,0)) as VolumeGoal, sum( V.`VolumeGoalUpper`) as Upper,sum(  V.`VolumeGoalLower`) as Lower FROM MODEL INNER JOIN VOLUME_OBJ V ON MODEL.EDS_ID = V.EDS_ID  WHERE ((MODEL.EDS_ID=MODEL.KC_ID) AND (V.Product_ID=1 or V.Product_ID=2 ) " & " AND (V.`Date` Between '" & AssembleDate(FromDate) & "' AND '" & AssembleDate(toDate) & "') AND (V.EDS_ID=""" & Me.EDS_ID.ToString & """))" & " group by " & " V.`EDS_ID`, V.`Date`;")
            Return BD.ConsultViewDataSet("SELECT V.`EDS_ID`, DATE(IFNULL(V.`Date`,0)) As Fecha,sum(  IFNULL(V.`VolumeGoal`,0)) as VolumeGoal, sum( V.`VolumeGoalUpper`) as Upper,sum(  V.`VolumeGoalLower`) as Lower FROM MODEL INNER JOIN VOLUME_OBJ V ON MODEL.EDS_ID = V.EDS_ID  WHERE ((MODEL.EDS_ID=MODEL.KC_ID) AND (V.Product_ID=1 or V.Product_ID=2 ) " & " AND (V.`Date` Between '" & AssembleDate(FromDate) & "' AND '" & AssembleDate(toDate) & "') AND (V.EDS_ID=""" & Me.EDS_ID.ToString & """))" & " group by " & " V.`EDS_ID`, V.`Date`;")

        ElseIf Product_ID = 4 Or Product_ID = 5 Then
            Debug.Print("SELECT V.`EDS_ID`, DATE(IFNULL(V.`Date`,0)) As Fecha,sum( IFNULL(V.`VolumeGoal`,0)) as VolumeGoal, sum(V.`VolumeGoalUpper`) as Upper, sum(V.`VolumeGoalLower`) as Lower FROM MODEL INNER JOIN VOLUME_OBJ V ON MODEL.EDS_ID = V.EDS_ID  WHERE ((MODEL.EDS_ID=MODEL.KC_ID) AND (V.Product_ID=4 or V.Product_ID=5 ) " & " AND (V.`Date` Between '" & AssembleDate(FromDate) & "' AND '" & AssembleDate(toDate) & "') AND (V.EDS_ID=""" & Me.EDS_ID.ToString & """)) group by " & " V.`EDS_ID`, V.`Date`;")
            Return BD.ConsultViewDataSet("SELECT V.`EDS_ID`, DATE(IFNULL(V.`Date`,0)) As Fecha,sum( IFNULL(V.`VolumeGoal`,0)) as VolumeGoal, sum(V.`VolumeGoalUpper`) as Upper, sum(V.`VolumeGoalLower`) as Lower FROM MODEL INNER JOIN VOLUME_OBJ V ON MODEL.EDS_ID = V.EDS_ID  WHERE ((MODEL.EDS_ID=MODEL.KC_ID) AND (V.Product_ID=4 or V.Product_ID=5 ) " & " AND (V.`Date` Between '" & AssembleDate(FromDate) & "' AND '" & AssembleDate(toDate) & "') AND (V.EDS_ID=""" & Me.EDS_ID.ToString & """)) group by " & " V.`EDS_ID`, V.`Date`;")

        Else
            Debug.Print("SELECT V.`EDS_ID`, DATE(IFNULL(V.`Date`,0)) As Fecha, IFNULL(V.`VolumeGoal`,0) as VolumeGoal, V.`VolumeGoalUpper` as Upper, V.`VolumeGoalLower`as Lower FROM MODEL INNER JOIN VOLUME_OBJ V ON MODEL.EDS_ID = V.EDS_ID  WHERE ((MODEL.EDS_ID=MODEL.KC_ID) AND (V.Product_ID=" & Product_ID.ToString & ") " & " AND (V.`Date` Between '" & AssembleDate(FromDate) & "' AND '" & AssembleDate(toDate) & "') AND (V.EDS_ID=""" & Me.EDS_ID.ToString & """));")
            Return BD.ConsultViewDataSet("SELECT V.`EDS_ID`, DATE(IFNULL(V.`Date`,0)) As Fecha, IFNULL(V.`VolumeGoal`,0) as VolumeGoal, V.`VolumeGoalUpper` as Upper, V.`VolumeGoalLower`as Lower FROM MODEL INNER JOIN VOLUME_OBJ V ON MODEL.EDS_ID = V.EDS_ID  WHERE ((MODEL.EDS_ID=MODEL.KC_ID) AND (V.Product_ID=" & Product_ID.ToString & ") " & " AND (V.`Date` Between '" & AssembleDate(FromDate) & "' AND '" & AssembleDate(toDate) & "') AND (V.EDS_ID=""" & Me.EDS_ID.ToString & """));")
        End If


    End Function
    ''' <summary>
    ''' Same grouping as returnVolumeOBJbyEDSProductDateModel but read straight from VOLUME_OBJ, so
    ''' stations are not limited by the MODEL join, and null goals are left to SUM, which skips
    ''' them.
    ''' </summary>
    Public Function returnVOLUMEOBJByEDSProduct(ByVal FromDate As Date, ByVal toDate As Date) As DataSet
        If Product_ID = 1 Or Product_ID = 2 Then
            Debug.Print("SELECT V.`EDS_ID`, DATE(IFNULL(V.`Date`,0)) As Fecha, sum(V.`VolumeGoal`) as VolumeGoal, sum(V.`VolumeGoalUpper`) as Upper, sum(V.`VolumeGoalLower`) as Lower FROM VOLUME_OBJ V WHERE V.`EDS_ID`=" & Me.EDS_ID.ToString & " AND (V.`Date` BETWEEN '" & AssembleDate(FromDate) & "' AND '" & AssembleDate(toDate) & "') and (Product_ID=1 or Product_ID=2) group by EDS_ID, Fecha;")
            Return BD.ConsultViewDataSet("SELECT V.`EDS_ID`, DATE(IFNULL(V.`Date`,0)) As Fecha, sum(V.`VolumeGoal`) as VolumeGoal, sum(V.`VolumeGoalUpper`) as Upper, sum(V.`VolumeGoalLower`) as Lower FROM VOLUME_OBJ V WHERE V.`EDS_ID`=" & Me.EDS_ID.ToString & " AND (V.`Date` BETWEEN '" & AssembleDate(FromDate) & "' AND '" & AssembleDate(toDate) & "') and (Product_ID=1 or Product_ID=2) group by EDS_ID, Fecha;")
        ElseIf Product_ID = 4 Or Product_ID = 5 Then
            Debug.Print("SELECT V.`EDS_ID`, DATE(IFNULL(V.`Date`,0)) As Fecha, sum(V.`VolumeGoal`) as VolumeGoal, sum(V.`VolumeGoalUpper`) as Upper, sum(V.`VolumeGoalLower`) as Lower FROM VOLUME_OBJ V WHERE V.`EDS_ID`=" & Me.EDS_ID.ToString & " AND (V.`Date` BETWEEN '" & AssembleDate(FromDate) & "' AND '" & AssembleDate(toDate) & "') and (Product_ID=4 or Product_ID=5) group by EDS_ID, Fecha;")
            Return BD.ConsultViewDataSet("SELECT V.`EDS_ID`, DATE(IFNULL(V.`Date`,0)) As Fecha, sum(V.`VolumeGoal`) as VolumeGoal, sum(V.`VolumeGoalUpper`) as Upper, sum(V.`VolumeGoalLower`) as Lower FROM VOLUME_OBJ V WHERE V.`EDS_ID`=" & Me.EDS_ID.ToString & " AND (V.`Date` BETWEEN '" & AssembleDate(FromDate) & "' AND '" & AssembleDate(toDate) & "') and (Product_ID=4 or Product_ID=5) group by EDS_ID, Fecha;")
        Else
            Debug.Print("SELECT V.`EDS_ID`, DATE(IFNULL(V.`Date`,0)) As Fecha, V.`VolumeGoal` as VolumeGoal, (V.`VolumeGoalUpper`) as Upper, (V.`VolumeGoalLower`) as Lower FROM VOLUME_OBJ V WHERE V.`EDS_ID`=" & Me.EDS_ID.ToString & " AND (V.`Date` BETWEEN '" & AssembleDate(FromDate) & "' AND '" & AssembleDate(toDate) & "') and Product_ID=" & Product_ID.ToString & ";")
            Return BD.ConsultViewDataSet("SELECT V.`EDS_ID`, DATE(IFNULL(V.`Date`,0)) As Fecha, V.`VolumeGoal` as VolumeGoal, (V.`VolumeGoalUpper`) as Upper, (V.`VolumeGoalLower`) as Lower FROM VOLUME_OBJ V WHERE V.`EDS_ID`=" & Me.EDS_ID.ToString & " AND (V.`Date` BETWEEN '" & AssembleDate(FromDate) & "' AND '" & AssembleDate(toDate) & "') and Product_ID=" & Product_ID.ToString & ";")
        End If
    End Function

    ''' <summary>
    ''' Loads the dateless goal of this station and product into the three fields from the first row
    ''' returned; with no row all three become 0. A DBNull in a column fails the conversion and,
    ''' with no Catch here, reaches the caller.
    ''' </summary>
    Public Sub cargarVolumeObjetivoDiario()
        Dim dt As DataTable = BD.ConsultView("SELECT  V.`VolumeGoal`, V.`VolumeGoalUpper`, V.`VolumeGoalLower`  FROM MODEL_VOLUME_OBJ V WHERE V.`EDS_ID`=" & Me.EDS_ID.ToString & " AND Product_ID=" & Me.Product_ID.ToString)
        If dt.Rows.Count > 0 Then
            Me.VolumeGoal = dt.Rows(0)(0)
            Me.VolumeGoalUpper = dt.Rows(0)(1)
            Me.VolumeGoalLower = dt.Rows(0)(2)
        Else
            Me.VolumeGoal = 0.0
            Me.VolumeGoalUpper = 0.0
            Me.VolumeGoalLower = 0.0
        End If
    End Sub
    Public Sub InsertVolumeObj()
        Try
            ' Values are listed in the column order named in the second argument, with EDS_ID and
            ' Product_ID as numbers and the date quoted. Any exception is swallowed, so the caller
            ' cannot tell that an insert failed.
            BD.ConsultInsert(Me.EDS_ID.ToString & "," & Me.Product_ID.ToString & ",'" & AssembleDate(Me.Date_) & "'," & Str(CStr(Me.VolumeGoal.ToString)) & "," & Str(CStr(Me.VolumeGoalUpper.ToString)) & "," & Str(CStr(Me.VolumeGoalLower.ToString)), "VOLUME_OBJ (EDS_ID,Product_ID,Date,VolumeGoal,VolumeGoalUpper,VolumeGoalLower)")
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Returns the stored VolumeGoal rounded to Integer (12.5 gives 12), or -1 with no row, so a
    ''' goal of 0 still means the row exists while a stored -1 looks like a missing one.
    ''' </summary>
    Public Function Exists_MODEL_VOLUME_OBJ() As Integer
        Dim filter As String
        Dim dt As DataTable

        filter = "EDS_ID = " + Me.EDS_ID.ToString & " and Product_ID=" & Me.Product_ID.ToString
        dt = BD.ConsultView("VolumeGoal", "MODEL_VOLUME_OBJ", filter)
        If dt.Rows.Count > 0 Then
            Return dt.Rows(0)(0)
        Else
            Return -1
        End If
    End Function

    Public Function update_MODEL_VOLUME_OBJ() As Integer
        Try
            ' Str formats the Single bounds with a leading space for non-negative values, for
            ' example 12.5 as " 12.5". The result is 1 whenever no exception occurs, even if no
            ' row matched.
            BD.ConsultUpdate("MODEL_VOLUME_OBJ", "VolumeGoal=" & Str(CStr(Me.VolumeGoal.ToString)) & ",VolumeGoalLower=" & Str(Me.VolumeGoalLower) & ",VolumeGoalUpper=" & Str(Me.VolumeGoalUpper), "Product_ID=" & Me.Product_ID.ToString & " and EDS_ID=" & Me.EDS_ID)
            Return 1
        Catch ex As Exception

            Return 0
        End Try
    End Function

    Public Function update_VOLUME_OBJ(ByVal ini As Date, ByVal end1 As Date) As Integer
        Try

            ' Overwrites the goals of each VOLUME_OBJ row of this station and product whose Date
            ' falls from ini through end1, both ends included, with the current field values;
            ' returns 1 on no exception and 0 otherwise.
            BD.ConsultUpdate("VOLUME_OBJ", "VolumeGoal=" & Str(CStr(Me.VolumeGoal.ToString)) & ",VolumeGoalLower=" & Str(Me.VolumeGoalLower) & ",VolumeGoalUpper=" & Str(Me.VolumeGoalUpper), "Product_ID=" & Me.Product_ID.ToString & " and EDS_ID=" & Me.EDS_ID & " and Date >='" & AssembleDate(ini) & "' and  Date <='" & AssembleDate(end1) & "' ")

            Return 1
        Catch ex As Exception

            Return 0
        End Try
    End Function

    Public Sub Insert_MODEL_VOLUME_OBJ()
        Try
            ' Adds the dateless row that cargarVolumeObjetivoDiario and Exists_MODEL_VOLUME_OBJ
            ' read. Nothing here checks for an existing row; Exists_MODEL_VOLUME_OBJ returning -1
            ' is the test for its absence. Exceptions are swallowed.
            BD.ConsultInsert(Me.EDS_ID.ToString & "," & Me.Product_ID.ToString & "," & Str(CStr(Me.VolumeGoal.ToString)) & "," & Str(CStr(Me.VolumeGoalUpper.ToString)) & "," & Str(CStr(Me.VolumeGoalLower.ToString)), "MODEL_VOLUME_OBJ (EDS_ID,Product_ID,VolumeGoal,VolumeGoalUpper,VolumeGoalLower)")
        Catch ex As Exception

        End Try
    End Sub

End Class
End Namespace
