Namespace GalneNia
''' <summary>
''' Typed DataSet for the "my info" grids of frmMain1: one MyInfo row per product of the station.
''' The column order is fixed; callers read and label columns by index.
''' </summary>
Public Class dtsMyInfo
    Inherits DataSet

    ''' <summary>
    ''' The one table instance is created in the constructor and the MyInfo property always returns
    ''' it, so rows added through that property belong to this DataSet.
    ''' </summary>
    Private tableMyInfo As MyInfoDataTable

    Public Sub New()
        MyBase.New("dtsMyInfo")
        tableMyInfo = New MyInfoDataTable
        ' Adding the table to Tables makes DataSet-wide operations such as Clear or Copy include
        ' it.
        Tables.Add(tableMyInfo)
    End Sub

    Public ReadOnly Property MyInfo() As MyInfoDataTable
        Get
            Return tableMyInfo
        End Get
    End Property

    Public Class MyInfoDataTable
        Inherits DataTable

        Public Sub New()
            MyBase.New("MyInfo")
            ' The Add order fixes each column's index: ProductID 0, ProductName 1, Price to Costo
            ' 2 to 11, Metodo 12, the three MarginCtsGalon columns 13 to 15, Email 16 and Approved
            ' 17, for 18 columns in all.
            Columns.Add("ProductID", GetType(String))
            Columns.Add("ProductName", GetType(String))
            ' Each column is added in array order, so reordering or inserting a name here shifts
            ' every later index that callers depend on.
            For Each name As String In New String() {"Price", "PriceRecom", "PriceDelta", "Volume", "VolumeRecom", "VolumeDelta", "Marge", "MargeRecom", "MargeDelta", "Costo"}
                Columns.Add(name, GetType(Single))
            Next
            Columns.Add("Metodo", GetType(String))
            For Each name As String In New String() {"MarginCtsGalon", "MarginCtsGalonRecom", "MarginCtsGalonDelta"}
                Columns.Add(name, GetType(Single))
            Next
            Columns.Add("Email", GetType(String))
            ' Approved is the only column with a default, so a row from NewMyInfoRow reads
            ' Approved as False, while every other column starts as DBNull until it is set.
            Columns.Add("Approved", GetType(Boolean)).DefaultValue = False
        End Sub

        ''' <summary>
        ''' The index is a position in Rows, and an index out of range fails in Rows. The cast works
        ''' because NewRowFromBuilder makes every row of this table a MyInfoRow.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As MyInfoRow
            Get
                Return CType(Rows(index), MyInfoRow)
            End Get
        End Property

        ''' <summary>
        ''' The returned row has this table's columns but is detached. It is not part of Rows until
        ''' it is passed to AddMyInfoRow.
        ''' </summary>
        Public Function NewMyInfoRow() As MyInfoRow
            Return CType(NewRow(), MyInfoRow)
        End Function

        ''' <summary>
        ''' A DataRow can belong to only one table, so adding a row that is already in a table fails
        ''' in Rows.Add.
        ''' </summary>
        Public Sub AddMyInfoRow(ByVal row As MyInfoRow)
            Rows.Add(row)
        End Sub

        ''' <summary>
        ''' DataTable calls this whenever it builds a row, including from NewRow. This is what lets
        ''' the casts in Item and NewMyInfoRow succeed.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New MyInfoRow(builder)
        End Function

        ''' <summary>
        ''' This reports MyInfoRow as the row type, so the table's typed rows agree with
        ''' NewRowFromBuilder.
        ''' </summary>
        Protected Overrides Function GetRowType() As Type
            Return GetType(MyInfoRow)
        End Function

        ''' <summary>
        ''' Clone and Copy call this, so a copied table is again a MyInfoDataTable whose rows are
        ''' MyInfoRow.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New MyInfoDataTable
        End Function
    End Class

    ''' <summary>
    ''' Reading a property whose column is DBNull throws StrongTypingException.
    ''' </summary>
    Public Class MyInfoRow
        Inherits DataRow

        ''' <summary>
        ''' Only code in this assembly can call this, so outside callers get rows through
        ''' NewMyInfoRow.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub

        ''' <summary>
        ''' Each typed getter goes through here: the DBNull check runs before any conversion. For
        ''' example, Price on a fresh row throws, but after Price = 3.5 it returns 3.5.
        ''' </summary>
        Private Function Typed(ByVal column As String) As Object
            If IsNull(column) Then
                Throw New StrongTypingException("The value for column '" & column & "' in table 'MyInfo' is DBNull.", Nothing)
            End If
            ' The value comes back as Object, and each getter converts it with CStr, CSng or CBool
            ' for its own column type.
            Return Me(column)
        End Function

        Public Property ProductID() As String
            Get
                Return CStr(Typed("ProductID"))
            End Get
            Set(ByVal value As String)
                Me("ProductID") = value
            End Set
        End Property

        Public Property ProductName() As String
            Get
                Return CStr(Typed("ProductName"))
            End Get
            Set(ByVal value As String)
                Me("ProductName") = value
            End Set
        End Property

        Public Property Price() As Single
            Get
                ' The column's type is Single, so the stored value is already a Single and CSng
                ' only unboxes it.
                Return CSng(Typed("Price"))
            End Get
            Set(ByVal value As Single)
                Me("Price") = value
            End Set
        End Property

        Public Property PriceRecom() As Single
            Get
                Return CSng(Typed("PriceRecom"))
            End Get
            Set(ByVal value As Single)
                Me("PriceRecom") = value
            End Set
        End Property

        Public Property PriceDelta() As Single
            Get
                Return CSng(Typed("PriceDelta"))
            End Get
            Set(ByVal value As Single)
                Me("PriceDelta") = value
            End Set
        End Property

        Public Property Volume() As Single
            Get
                Return CSng(Typed("Volume"))
            End Get
            Set(ByVal value As Single)
                Me("Volume") = value
            End Set
        End Property

        Public Property VolumeRecom() As Single
            Get
                Return CSng(Typed("VolumeRecom"))
            End Get
            Set(ByVal value As Single)
                Me("VolumeRecom") = value
            End Set
        End Property

        Public Property VolumeDelta() As Single
            Get
                Return CSng(Typed("VolumeDelta"))
            End Get
            Set(ByVal value As Single)
                Me("VolumeDelta") = value
            End Set
        End Property

        Public Property Marge() As Single
            Get
                Return CSng(Typed("Marge"))
            End Get
            Set(ByVal value As Single)
                Me("Marge") = value
            End Set
        End Property

        Public Property MargeRecom() As Single
            Get
                Return CSng(Typed("MargeRecom"))
            End Get
            Set(ByVal value As Single)
                Me("MargeRecom") = value
            End Set
        End Property

        Public Property MargeDelta() As Single
            Get
                Return CSng(Typed("MargeDelta"))
            End Get
            Set(ByVal value As Single)
                Me("MargeDelta") = value
            End Set
        End Property

        Public Property Costo() As Single
            Get
                Return CSng(Typed("Costo"))
            End Get
            Set(ByVal value As Single)
                Me("Costo") = value
            End Set
        End Property

        Public Property Metodo() As String
            Get
                Return CStr(Typed("Metodo"))
            End Get
            Set(ByVal value As String)
                Me("Metodo") = value
            End Set
        End Property

        Public Property MarginCtsGalon() As Single
            Get
                Return CSng(Typed("MarginCtsGalon"))
            End Get
            Set(ByVal value As Single)
                Me("MarginCtsGalon") = value
            End Set
        End Property

        Public Property MarginCtsGalonRecom() As Single
            Get
                Return CSng(Typed("MarginCtsGalonRecom"))
            End Get
            Set(ByVal value As Single)
                Me("MarginCtsGalonRecom") = value
            End Set
        End Property

        Public Property MarginCtsGalonDelta() As Single
            Get
                Return CSng(Typed("MarginCtsGalonDelta"))
            End Get
            Set(ByVal value As Single)
                Me("MarginCtsGalonDelta") = value
            End Set
        End Property

        Public Property Email() As String
            Get
                Return CStr(Typed("Email"))
            End Get
            Set(ByVal value As String)
                Me("Email") = value
            End Set
        End Property

        Public Property Approved() As Boolean
            Get
                ' Because of the column's default of False, this getter does not throw on a new
                ' row, unlike the other getters.
                Return CBool(Typed("Approved"))
            End Get
            Set(ByVal value As Boolean)
                ' The setters write straight into the column with no checks, so any value of the
                ' property's type is accepted.
                Me("Approved") = value
            End Set
        End Property
    End Class

End Class
End Namespace
