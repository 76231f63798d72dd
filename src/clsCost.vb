Imports MySql.Data.MySqlClient

Namespace GalneNia
''' <summary>
''' Holds the key of one COST row (EDS_ID, Product_ID, Date_) plus its Total_Cost text, and builds
''' SQL that reads and writes the COST table. Callers fill the fields through the
''' underscore-prefixed properties first, and the methods read those fields to build their WHERE
''' clauses. ToReturnCostByEDSDate needs only EDS_ID and Date_, while Exists, Modify, Insert and
''' Delete match on all three key fields. Total_Cost keeps the literal text "NULL" for an empty
''' value, and the write methods turn that into an SQL NULL. All SQL text is handed to BD methods,
''' whose results are returned as they come back.
''' </summary>
Public Class clsCOST
    Private ID As Integer
    Private EDS_ID As Integer
    Private Product_ID As Integer
    Private Date_ As Date
    Private Total_Cost As String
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
    ''' <summary>
    ''' An empty string, and also Nothing (VB string equality treats Nothing as ""), is stored as
    ''' the sentinel "NULL". Any other text is kept unchanged and is not checked here as a number.
    ''' </summary>
    Public Property _Total_Cost() As String
        Get
            Return Total_Cost
        End Get
        Set(ByVal value As String)
            If value = "" Then
                Total_Cost = "NULL"
            Else
                Total_Cost = value
            End If
        End Set
    End Property
    Public Property _Date_() As Date
        Get
            Return Date_
        End Get
        Set(ByVal value As Date)
            Date_ = value
        End Set
    End Property
#End Region
#Region "metodosReadOnly"
    Function ToReturnCostByEDSDate() As DataTable
        ' Returns every product's cost for one station on one day. This is the three-argument
        ' ConsultView form: column list, table and condition.
        ToReturnCostByEDSDate = BD.ConsultView("Product_ID, Total_Cost", "COST", "EDS_ID = " & EDS_ID.ToString & "  and Date =  '" & Utilities.AssembleDate(Date_) & "'")
    End Function
    Function ToReturnCostByEDSMonthly(ByVal date1 As Date) As DataTable

        ' DaysInMonth gives the month's last day, so the BETWEEN range covers the whole calendar
        ' month. For a February in a leap year, days is 29 and the range runs from day 1 to day
        ' 29.
        Dim days As Integer = Date.DaysInMonth(date1.Year, date1.Month)
        ToReturnCostByEDSMonthly = BD.ConsultView("SELECT Date,Total_Cost, Product_ID FROM COST where EDS_ID = " & EDS_ID & " AND ((Date) Between '" & Utilities.AssembleDate(New Date(date1.Year, date1.Month, 1)) & "' And '" & Utilities.AssembleDate(New Date(date1.Year, date1.Month, days)) & "') " & _
             " order by Date")

    End Function
    Function returnCostByEDSProduct(ByVal FromDate As Date, ByVal toDate As Date) As DataSet
        ' Returns one product's costs over an inclusive BETWEEN range, with the date aliased Fecha
        ' and the total aliased Costo.
        returnCostByEDSProduct = BD.ConsultViewDataSet("SELECT date(COST.Date) as Fecha,COST.Total_Cost as Costo, " & _
                                                        " COST.Cost_Before_Taxes as Cost_Before_Taxes  " & _
                                                        "FROM  COST  WHERE ((COST.EDS_ID=" & EDS_ID.ToString & ") AND ((COST.Product_ID)=" & Product_ID.ToString & ") AND (COST.Date " & _
                                                       "BETWEEN '" & Utilities.AssembleDate(FromDate) & "' AND '" & Utilities.AssembleDate(toDate) & "'));")
    End Function

    Function returnCostByProductDateModel(ByVal FromDate As Date, ByVal toDate As Date, ByVal Level_name As String, ByVal Filter_Name As String) As DataSet
        ' Level_name is pasted in as a column name without escaping, so it must name a MODEL
        ' column. Filter_Name is escaped and wrapped in double quotes, and Nothing becomes "".
        ' Only MODEL rows whose EDS_ID equals their KC_ID are joined.
        Return BD.ConsultViewDataSet("SELECT COST.EDS_ID, DATE(COST.Date) as Fecha, " & _
                                     " COST.Cost_Before_Taxes as Cost  " & _
                                     "FROM MODEL INNER JOIN  COST  ON MODEL.EDS_ID = COST.EDS_ID  WHERE ((MODEL.EDS_ID= MODEL.KC_ID) AND (COST.Product_ID=" & Product_ID.ToString & ") AND (COST.Date " & _
                                     "Between '" & Utilities.AssembleDate(FromDate) & "' AND '" & Utilities.AssembleDate(toDate) & "')) " & _
                                     "GROUP BY MODEL." & Level_name & ", MODEL.Brand, COST.Date  " & _
                                     "HAVING (MODEL." & Level_name & "=" & Chr(34) & "" & MySqlHelper.EscapeString(If(Filter_Name, "")) & "" & Chr(34) & ");")
    End Function
    Function Exists() As Integer
        Dim dt As DataTable
        dt = BD.ConsultView("Total_Cost", "COST", "EDS_ID = " & EDS_ID.ToString & " and Date = '" & Utilities.AssembleDate(Date_) & "' and Product_ID=" & Product_ID.ToString)
        ' Returns the first matching row's Total_Cost converted to Integer. It returns -1 when no
        ' row exists for the station, date and product.
        If dt.Rows.Count > 0 Then Return dt.Rows(0).Item(0) Else Return -1
    End Function
#End Region
#Region "Metodos de actualización"
    Function Modify() As Integer
        Try
            ' A Total_Cost of Nothing or "NULL" writes SQL NULL. Otherwise Str formats the number
            ' with a period as the decimal separator. The method returns 1 on success and 0 when
            ' any exception is raised.
            BD.ConsultUpdate("COST", "Total_Cost=" & If(Total_Cost Is Nothing OrElse Total_Cost = "NULL", "NULL", Str(Total_Cost).ToString), "Product_ID=" & Product_ID.ToString & " and Date='" & Utilities.AssembleDate(Date_) & "' and EDS_ID=" & EDS_ID)
            Return 1
        Catch ex As Exception
            Return 0
        End Try
    End Function
    Sub Insert()
        Try
            ' The value order must match the column list given in the second argument. Exceptions
            ' end the call with no message and no return value.
            BD.ConsultInsert(EDS_ID.ToString & "," & Product_ID.ToString & ",'" & Utilities.AssembleDate(Date_) & "'," & If(Total_Cost Is Nothing OrElse Total_Cost = "NULL", "NULL", Str(Total_Cost).ToString), "COST (EDS_ID,Product_ID,Date,Total_Cost)")
        Catch ex As Exception
        End Try
    End Sub
    Function Delete() As Integer
        Try
            ' When ConsultDelete returns 0, a message box is shown, but the method still returns
            ' 1. Only an exception produces 0.
            If BD.ConsultDelete("COST", "EDS_ID=" & EDS_ID & " and Product_ID =" & Product_ID & "  and Date='" & Utilities.AssembleDate(Date_) & "'") = 0 Then
                MsgBox("Can't delete , is in use")
            End If
            Return 1
        Catch ex As Exception
            Return 0
        End Try
    End Function
#End Region

End Class
End Namespace
