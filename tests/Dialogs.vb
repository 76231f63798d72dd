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

    Private ReadOnly busy As New HashSet(Of Form)

    Private Sub tmr_Tick(sender As Object, e As EventArgs) Handles tmr.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not f.Modal OrElse Not f.Visible OrElse busy.Contains(f) Then Continue For
            ' Answered from the form's own message loop: the timer does not tick again before a
            ' tick returns, so a dialog opened while answering (a form's closing question, a
            ' message after a click in OnForm) would wait for ever.
            busy.Add(f)
            f.BeginInvoke(New Action(Sub() Reply(f)))
        Next
    End Sub

    Private Sub Reply(ByVal f As Form)
        Dim text = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        Try
            If text IsNot Nothing Then
                Shown.Add(CStr(text.GetValue(f)))
            Else
                Shown.Add(f.GetType().Name)
                If OnForm IsNot Nothing Then OnForm(f)
            End If
        Catch ex As Exception
            ' recorded, so that a failing OnForm shows in Shown instead of being lost
            Shown.Add(ex.GetType().Name & ": " & ex.Message)
        Finally
            ' a result that OnForm gave the form (a button it clicked) stays
            If f.Visible AndAlso (text IsNot Nothing OrElse OnForm Is Nothing OrElse f.DialogResult = DialogResult.None) Then f.DialogResult = Answer
            busy.Remove(f)
        End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        tmr.Stop()
        tmr.Dispose()
    End Sub
End Class
