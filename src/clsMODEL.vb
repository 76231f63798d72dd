Imports MySql.Data.MySqlClient

Namespace GalneNia
''' <summary>
''' Reads rows of the MODEL table for the station set in EDS_ID, plus a few queries that ignore the
''' fields. The queries split MODEL rows into those whose KC_ID equals EDS_ID and those where the
''' two differ. Per-product KC_P flag columns are selected by building the column name from
''' Product_ID. Results are returned straight from BD methods, except for the two methods that pull
''' a single value out of the first row.
''' </summary>
Public Class clsMODEL
    Private ID As Integer
    Private EDS_ID As Integer
    Private KC_ID As Integer
    Private Product_ID As Integer
    Private Product As String

#Region "propiedades"

    Public Property _ID() As Integer
        Get
            Return ID
        End Get
        Set(ByVal value As Integer)
            ID = value
        End Set
    End Property

    Public Property _EDS_ID() As Integer
        Get
            Return EDS_ID
        End Get
        Set(ByVal value As Integer)
            EDS_ID = value
        End Set
    End Property

    Public Property _Product_ID() As Integer
        Get
            Return Product_ID
        End Get
        Set(ByVal value As Integer)
            Product_ID = value
        End Set
    End Property
    Public Property _Product() As String
        Get
            Return Product
        End Get
        Set(ByVal value As String)
            Product = value
        End Set
    End Property
    ''' <summary>
    ''' KEY ACCOUNT ID
    ''' </summary>
    Public Property _KC_ID() As Integer
        Get
            Return KC_ID
        End Get
        Set(ByVal value As Integer)
            KC_ID = value
        End Set
    End Property

#End Region

#Region "metodosReadOnly"


    Function returnEECbyEDS() As DataSet
        ' Lists every MODEL row for the station, including inactive ones, ordered by SORT_ORDER.
        ' ACTIVE is mapped to a boolean, and the six E_EC and six KC_P columns are returned as
        ' they are.
        Return BD.ConsultViewDataSet("SELECT ID as ID, Name as Nombre, Brand as Marca, MODEL.KC_ID, SORT_ORDER as Orden, MODEL.E_EC1, MODEL.E_EC2, MODEL.E_EC3, MODEL.E_EC4, MODEL.E_EC5," & _
                                     "MODEL.E_EC6, IF(ACTIVE = 1,True,False) as Active, KC_P1, KC_P2, KC_P3,KC_P4,KC_P5,KC_P6  FROM(MODEL) " & _
                                     " WHERE(((MODEL.EDS_ID) = " & EDS_ID.ToString & ")) ORDER BY MODEL.SORT_ORDER;")
    End Function
    Function returnTree() As DataTable
        ' Uses no field. It returns only rows whose EDS_ID equals their KC_ID, sorted from country
        ' down to name so callers can build a hierarchy in order.
        Return BD.ConsultView("SELECT country, region, market, submarket, Brand, name,eds_id FROM MODEL where EDS_ID = KC_ID order by  country, region, market, submarket,name")
    End Function

    ''' <summary>
    ''' Writes to the ByRef arguments instead of returning a value. The first result column is
    ''' Lower_Bound, so item 0 goes to lower and item 1 to upper. When the station has no row with
    ''' EDS_ID equal to KC_ID, both are set to 0.
    ''' </summary>
    Sub returnModelVolumeOBJUpperLower(ByRef upper As Single, ByRef lower As Single)
        Dim dt As DataTable
        dt = BD.ConsultView("SELECT Lower_Bound, Upper_Bound FROM MODEL where EDS_ID = KC_ID and EDS_ID=" & EDS_ID)
        If dt.Rows.Count > 0 Then
            lower = dt.Rows(0).Item(0)
            upper = dt.Rows(0).Item(1)
        Else
            upper = 0
            lower = 0
        End If
    End Sub


    ''' <summary>
    ''' brand_name is compared with Brand and Name joined by one space, for example Brand "X" and
    ''' Name "Y" match "X Y". When brarito is True, only models whose KC_P flag for Product_ID is 1
    ''' count; a Product_ID of 2 tests KC_P2.
    ''' </summary>
    Function returnKCbyEDSNameByProduct_ID(ByVal brarito As Boolean, ByVal brand_name As String) As Integer
        Dim dt As DataTable
        If brarito Then
            dt = BD.ConsultView("SELECT distinct KC_ID FROM (select KC_ID, Concat(brand, ' ', name) as brand_name from MODEL where KC_P" & Product_ID.ToString & "=1) as Mod1 where brand_name = '" & MySqlHelper.EscapeString(If(brand_name, "")) & "' ")
        Else
            dt = BD.ConsultView("SELECT distinct KC_ID FROM (select KC_ID, Concat(brand, ' ', name) as brand_name from MODEL) as Mod1 where brand_name = '" & MySqlHelper.EscapeString(If(brand_name, "")) & "' ")
        End If
        If dt.Rows.Count > 0 Then
            ' Returns the first distinct KC_ID. NZ maps a database null to 0, and no match also
            ' gives 0.
            Return Utilities.NZ(dt.Rows(0).Item(0), 0)
        Else : Return 0
        End If
    End Function

    Function returnModelByEDS() As DataTable
        ' Returns only active rows of the station whose KC_ID differs from EDS_ID, in SORT_ORDER.
        Return BD.ConsultView("SELECT MODEL.EDS_ID, MODEL.KC_ID FROM MODEL  " & _
                              " WHERE (MODEL.EDS_ID=" & EDS_ID.ToString & ") " & _
                              " AND ((MODEL.KC_ID)<>" & EDS_ID.ToString & ") And MODEL.Active<>0" & _
                              " ORDER BY SORT_ORDER;")
    End Function
#End Region


End Class
End Namespace
