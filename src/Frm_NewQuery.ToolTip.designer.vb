Namespace GalneNia
Partial Class Frm_NewQuery
    Inherits Syncfusion.Windows.Forms.MetroForm

    Private WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
End Namespace
