Namespace GalneNia
''' <summary>
''' How an outlet is drawn on the map. Passed as Outlet_Square_Theme's Tactic_Increment, where 0
''' keeps the plain caption box that the other callers get.
''' </summary>
Public Enum enumTipoPosto
    Squares_with_brands_inside_circle = 0
End Enum

''' <summary>
''' An item of the outlet picker: a ComboBoxIconItem, its text and the index of its brand image.
''' </summary>
Public Class ListBoxIconItem
    Inherits ComboBoxIconItem

    Public Sub New(ByVal text As String, ByVal imageIndex As Integer)
        MyBase.New(text, imageIndex)
    End Sub
End Class
End Namespace
