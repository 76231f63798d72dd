Namespace GalneNia
''' <summary>
''' How an outlet is drawn on the map. Passed as Outlet_Square_Theme's Tactic_Increment, where 0
''' keeps the plain caption box that the other callers get.
''' </summary>
Public Enum enumTipoPosto
    Squares_with_brands_inside_circle = 0
End Enum

''' <summary>
''' An item of the outlet picker: its text and the index of its brand image (-1 = none).
''' </summary>
Public Class ListBoxIconItem
    Public Property Text As String
    Public Property ImageIndex As Integer = -1

    Public Sub New(ByVal text As String, ByVal imageIndex As Integer)
        Me.Text = text
        Me.ImageIndex = imageIndex
    End Sub

    Public Overrides Function ToString() As String
        Return Text
    End Function
End Class
End Namespace
