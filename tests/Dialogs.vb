Imports System.Reflection

''' <summary>
''' Answers the message boxes and modal forms that the program shows while a test runs: each one is
''' recorded (a message box by its text, a form by its type) and closed with Answer, or handed to
''' OnForm when that is set.
''' </summary>
Public Class Dialogs
    Implements IDisposable

    Public ReadOnly Shown As New List(Of String)
    Public Answer As DialogResult = DialogResult.OK
    Public OnForm As Action(Of Form)
    Private WithEvents tmr As New Timer With {.Interval = 50}

    Public Sub New(Optional ByVal answer As DialogResult = DialogResult.OK)
        Me.Answer = answer
        tmr.Start()
    End Sub

    Private Sub tmr_Tick(sender As Object, e As EventArgs) Handles tmr.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not f.Modal OrElse Not f.Visible Then Continue For
            Dim text = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            If text IsNot Nothing Then
                Shown.Add(CStr(text.GetValue(f)))
                f.DialogResult = Answer
            Else
                Shown.Add(f.GetType().Name)
                If OnForm IsNot Nothing Then OnForm(f)
                If f.Visible Then f.DialogResult = Answer
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        tmr.Stop()
        tmr.Dispose()
    End Sub
End Class
