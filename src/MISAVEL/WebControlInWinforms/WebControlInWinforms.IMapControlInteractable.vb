Imports System.Runtime.InteropServices

Namespace GalneNia.MISAVEL.WebControlInWinforms
    ''' <summary>
    ''' defines the interactable between the current map plug in and the widgets
    ''' </summary>
    ''' <remarks></remarks>
    <ComVisible(True)>
    Public Interface IMapControlInteractable

        ''' <summary>
        ''' if there a corresponding EDS_ID of a record in the EDS table
        ''' </summary>
        ''' <param name="address"></param>
        ''' <remarks></remarks>
        Sub ActivateControls(ByVal address As String)

        ''' <summary>
        ''' if a corresponding EDS_ID of a record in the EDS table
        ''' </summary>
        ''' <param name="EDS_ID"></param>
        ''' <param name="name"></param>
        ''' <remarks></remarks>
        Sub EDS_Run_Action(ByVal EDS_ID As Integer, ByVal name As String)

    End Interface
End Namespace
