Imports System.Windows.Forms
Namespace GalneNia
''' <summary>
''' A ComboBox on which Enter moves focus onward like Tab.
''' </summary>
Public Class ComboDORVANEX
    Inherits ComboBox

    ''' <summary>
    ''' This is the backing store for LookUp, which this class only stores and returns.
    ''' </summary>
    Dim Local_Look As String = ""
    '=================GIVE THE LOOK UP FIELD TO SUSTITUTE THE ID
    <System.ComponentModel.Description("Indicate the name of the look up field"), _
    System.ComponentModel.Category("DORVANEX")> _
    Public Property LookUp() As String
        Get
            LookUp = Local_Look
        End Get
        Set(ByVal value As String)
            Local_Look = value
        End Set
    End Property
    ' Called whenever a key is pressed
    Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Try

            If e.KeyChar = ControlChars.Cr Then

                ' SendKeys queues a Tab keystroke. The base handler below still receives the
                ' original Enter.
                System.Windows.Forms.SendKeys.Send("{TAB}")

            End If


        Catch ex As Exception
            MsgBox("Error OnKeyPress")
        End Try
        MyBase.OnKeyPress(e)

    End Sub

End Class
End Namespace
