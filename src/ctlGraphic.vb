' Gives a chart control one entry point to five data sources (volume, volume objective, price,
' model and cost), each created once with the control and kept for its lifetime. SetEDS_ID writes
' one ID onto all five objects, so it should be called first, and every query afterwards runs
' against the ID last set. Each query method stores its product ID on the one object it uses, then
' forwards the date range and any level name, filter or flag unchanged and returns that object's
' DataSet. The product ID stays on the object after the call, so it remains in effect until the
' next call on the same object overwrites it.
Namespace GalneNia
Public Class ctlGraphic
    ''' <summary>
    ''' These five instances are the control's only state, and most are shared by several methods:
    ''' the price object serves seven, the volume object six, the objective object three, the cost
    ''' object two, and the model object one.
    ''' </summary>
    Private clsVol As New clsVOLUME
    Private clsVolObj As New clsVOLUME_OBJ
    Private clsPri As New clsPRICE
    Private clsMod As New clsMODEL
    Private clsCos As New clsCOST

    ''' <summary>
    ''' Assigns the same ID to each of the five objects so that price, model, volume, cost and
    ''' objective queries all refer to one EDS. Any object not reached here would keep its earlier
    ''' value.
    ''' </summary>
    Public Sub SetEDS_ID(ByVal ID As Integer)
        clsPri._EDS_ID = ID
        clsMod._EDS_ID = ID
        clsVol._EDS_ID = ID
        clsCos._EDS_ID = ID
        clsVolObj._EDS_ID = ID
    End Sub
    ''' <summary>
    ''' The only query that sets no product ID, so its result depends on the EDS ID alone.
    ''' </summary>
    Public Function returnModelByEDS() As DataTable
        Return clsMod.returnModelByEDS
    End Function
    ''' <summary>
    ''' Margin is read through the price object, so it shares that object's product ID with the
    ''' price queries below.
    ''' </summary>
    Public Function returnMarginByEDSProduct(ByVal FromDate As Date, ByVal toDate As Date, ByVal product_id As Integer) As DataSet
        clsPri._Product_ID = product_id
        Return clsPri.returnMarginByEDSProduct(FromDate, toDate)
    End Function
    Public Function returnVOLUMEByEDSProduct(ByVal FromDate As Date, ByVal toDate As Date, ByVal product_id As Integer) As DataSet
        clsVol._Product_ID = product_id
        Return clsVol.returnVOLUMEByEDSProduct(FromDate, toDate)
    End Function
    ''' <summary>
    ''' The public name differs from the forwarded one; this reaches the volume object's
    ''' rolling-average method for the EDS and product.
    ''' </summary>
    Public Function returnVOLUMERollinByEDSProduct(ByVal FromDate As Date, ByVal toDate As Date, ByVal product_id As Integer) As DataSet
        clsVol._Product_ID = product_id
        Return clsVol.returnVOLUMERollinAverageVolumenByEDSProduct(FromDate, toDate)
    End Function
    Public Function returnPriceByEDSProduct(ByVal FromDate As Date, ByVal toDate As Date, ByVal product_id As Integer) As DataSet
        clsPri._Product_ID = product_id
        Return clsPri.returnPriceByEDSProduct(FromDate, toDate)
    End Function
    ''' <summary>
    ''' AllPricesFull is passed through as given, and its effect is decided by the price object.
    ''' </summary>
    Public Function returnPriceModelByEDSProduct(ByVal FromDate As Date, ByVal toDate As Date, ByVal product_id As Integer, ByVal AllPricesFull As Boolean) As DataSet
        clsPri._Product_ID = product_id
        Return clsPri.returnPriceModelByEDSProduct(FromDate, toDate, AllPricesFull)
    End Function


    ''' <summary>
    ''' Unlike returnPriceModelByEDSProduct, this zero-axes variant takes no AllPricesFull flag.
    ''' </summary>
    Public Function returnPriceModelByEDSProductZeroAxes(ByVal FromDate As Date, ByVal toDate As Date, ByVal product_id As Integer) As DataSet
        clsPri._Product_ID = product_id
        Return clsPri.returnPriceModelByEDSProductZeroAxes(FromDate, toDate)
    End Function

    Public Function returnCostByEDSProduct(ByVal FromDate As Date, ByVal toDate As Date, ByVal product_id As Integer) As DataSet
        clsCos._Product_ID = product_id
        Return clsCos.returnCostByEDSProduct(FromDate, toDate)
    End Function
    ''' <summary>
    ''' LevelName and Filter are forwarded without any check here or in the other level-based
    ''' methods, so empty strings or Nothing reach the data object as they are.
    ''' </summary>
    Public Function returnVolumebyProductDateModel1(ByVal FromDate As Date, ByVal toDate As Date, ByVal product_id As Integer, ByVal LevelName As String, ByVal Filter As String) As DataSet
        clsVol._Product_ID = product_id
        Return clsVol.returnVolumebyProductDateModel1(FromDate, toDate, LevelName, Filter)
    End Function
    Public Function returnVolumeRollinAvgbyProductDateModel(ByVal FromDate As Date, ByVal toDate As Date, ByVal product_id As Integer, ByVal LevelName As String, ByVal Filter As String) As DataSet
        clsVol._Product_ID = product_id
        Return clsVol.returnVolumeRollinAvgbyProductDateModel(FromDate, toDate, LevelName, Filter)
    End Function

    Public Function returnPriceByProductDateModel(ByVal FromDate As Date, ByVal toDate As Date, ByVal product_id As Integer, ByVal LevelName As String, ByVal Filter As String) As DataSet
        clsPri._Product_ID = product_id
        Return clsPri.returnPriceByProductDateModel(FromDate, toDate, LevelName, Filter)
    End Function
    Public Function returnPriceByProductDateModel2(ByVal FromDate As Date, ByVal toDate As Date, ByVal product_id As Integer, ByVal LevelName As String, ByVal Filter As String, ByVal chbAllPricesFull As Boolean) As DataSet
        clsPri._Product_ID = product_id
        Return clsPri.returnPriceByProductDateModel2(FromDate, toDate, LevelName, Filter, chbAllPricesFull)
    End Function
    ''' <summary>
    ''' Takes the same arguments as returnPriceByProductDateModel2 and differs only in which price
    ''' method it calls.
    ''' </summary>
    Public Function returnPriceByProductDateModel2ZeroAxes(ByVal FromDate As Date, ByVal toDate As Date, ByVal product_id As Integer, ByVal LevelName As String, ByVal Filter As String, ByVal chbAllPricesFull As Boolean) As DataSet
        clsPri._Product_ID = product_id
        Return clsPri.returnPriceByProductDateModel2ZeroAxes(FromDate, toDate, LevelName, Filter, chbAllPricesFull)
    End Function
    Public Function returnCostByProductDateModel(ByVal FromDate As Date, ByVal toDate As Date, ByVal product_id As Integer, ByVal LevelName As String, ByVal Filter As String) As DataSet
        clsCos._Product_ID = product_id
        Return clsCos.returnCostByProductDateModel(FromDate, toDate, LevelName, Filter)
    End Function
    ''' <summary>
    ''' The objective object keeps its own product ID, separate from the volume object's, so setting
    ''' one does not affect the other.
    ''' </summary>
    Public Function returnVolumeOBJbyEDSProductDateModel(ByVal FromDate As Date, ByVal toDate As Date, ByVal product_id As Integer) As DataSet
        clsVolObj._Product_ID = product_id
        Return clsVolObj.returnVolumeOBJbyEDSProductDateModel(FromDate, toDate)
    End Function
    ' Volume
    Public Function returnVolumebyEDSProductDateModel(ByVal FromDate As Date, ByVal toDate As Date, ByVal product_id As Integer) As DataSet
        clsVol._Product_ID = product_id
        Return clsVol.returnVolumebyEDSProductDateModel(FromDate, toDate)
    End Function

    ' Volume Rolling Average
    Public Function returnVolumeRollingAveragebyEDSProductDateModel(ByVal FromDate As Date, ByVal toDate As Date, ByVal product_id As Integer) As DataSet
        clsVol._Product_ID = product_id
        Return clsVol.returnVolumeRollingAveragebyEDSProductDateModel(FromDate, toDate)
    End Function

    ' Volume Obj
    Public Function returnVolumeOBJbyProductDateModel(ByVal FromDate As Date, ByVal toDate As Date, ByVal product_id As Integer, ByVal LevelName As String, ByVal Filter As String) As DataSet
        clsVolObj._Product_ID = product_id
        Return clsVolObj.returnVolumeOBJbyProductDateModel(FromDate, toDate, LevelName, Filter)
    End Function

    ''' <summary>
    ''' Calls the objective object's EDS-product method, unlike the method at the top of this group,
    ''' which calls its date-model method.
    ''' </summary>
    Public Function returnVOLUMEOBJByEDS(ByVal FromDate As Date, ByVal toDate As Date, ByVal product_id As Integer) As DataSet
        clsVolObj._Product_ID = product_id
        Return clsVolObj.returnVOLUMEOBJByEDSProduct(FromDate, toDate)
    End Function

End Class
End Namespace
