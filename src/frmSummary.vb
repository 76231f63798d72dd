Namespace GalneNia
Public Class frmSummary
    Inherits Syncfusion.Windows.Forms.MetroForm
    Public _from, _To As Date
End Class
End Namespace
