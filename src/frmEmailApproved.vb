Namespace GalneNia
Public Class frmEmailApproved
    Inherits Syncfusion.Windows.Forms.MetroForm
    Public _fecha As Date
End Class
End Namespace
