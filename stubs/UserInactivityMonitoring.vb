' Stand-in for the UserInactivityMonitoring library (MonitorCreator, MonitorType, IInactivityMonitor) used by
' frmMain1.Tree.vb. It watches the program's own keyboard and mouse messages through an IMessageFilter and
' raises Elapsed after Interval ms without input, and Reactivated on the first input after that.
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Timers

Namespace UserInactivityMonitoring

    Public Enum MonitorType
        WinForm_WithoutInputHook
    End Enum

    Public Interface IInactivityMonitor
        Property SynchronizingObject As ISynchronizeInvoke
        Property MonitorKeyboardEvents As Boolean
        Property MonitorMouseEvents As Boolean
        ''' <summary>Milliseconds without input before Elapsed is raised.</summary>
        Property Interval As Double
        Property Enabled As Boolean
        Event Elapsed As ElapsedEventHandler
        Event Reactivated As EventHandler
    End Interface

    Public NotInheritable Class MonitorCreator
        Private Sub New()
        End Sub

        Public Shared Function CreateInstance(ByVal type As MonitorType) As IInactivityMonitor
            Return New WinFormMonitor()
        End Function
    End Class

    ''' <summary>
    ''' Sees the input through Application.AddMessageFilter (messages of the program's own message loop).
    ''' A one-shot System.Timers.Timer is restarted on every input; when it runs out, Elapsed is raised once.
    ''' </summary>
    Friend Class WinFormMonitor
        Implements IInactivityMonitor, IMessageFilter

        Private Const WM_KEYFIRST As Integer = &H100
        Private Const WM_KEYLAST As Integer = &H109
        Private Const WM_MOUSEFIRST As Integer = &H200
        Private Const WM_MOUSEMOVE As Integer = &H200
        Private Const WM_MOUSELAST As Integer = &H20E

        Private ReadOnly _timer As New System.Timers.Timer(60000)
        Private ReadOnly _lock As New Object
        Private _sync As ISynchronizeInvoke
        Private _keyboard As Boolean
        Private _mouse As Boolean
        Private _enabled As Boolean
        Private _filterAdded As Boolean
        Private _idle As Boolean
        Private _lastInput As Long
        Private ReadOnly _clock As Stopwatch = Stopwatch.StartNew()
        Private _lastMouse As Point = Cursor.Position

        Public Event Elapsed As ElapsedEventHandler Implements IInactivityMonitor.Elapsed
        Public Event Reactivated As EventHandler Implements IInactivityMonitor.Reactivated

        Public Sub New()
            _timer.AutoReset = False
            AddHandler _timer.Elapsed, AddressOf TimerElapsed
        End Sub

        Public Property SynchronizingObject As ISynchronizeInvoke Implements IInactivityMonitor.SynchronizingObject
            Get
                Return _sync
            End Get
            Set(value As ISynchronizeInvoke)
                _sync = value
                _timer.SynchronizingObject = value
            End Set
        End Property

        Public Property MonitorKeyboardEvents As Boolean Implements IInactivityMonitor.MonitorKeyboardEvents
            Get
                Return _keyboard
            End Get
            Set(value As Boolean)
                _keyboard = value
            End Set
        End Property

        Public Property MonitorMouseEvents As Boolean Implements IInactivityMonitor.MonitorMouseEvents
            Get
                Return _mouse
            End Get
            Set(value As Boolean)
                _mouse = value
            End Set
        End Property

        Public Property Interval As Double Implements IInactivityMonitor.Interval
            Get
                Return _timer.Interval
            End Get
            Set(value As Double)
                _timer.Interval = value
            End Set
        End Property

        Public Property Enabled As Boolean Implements IInactivityMonitor.Enabled
            Get
                Return _enabled
            End Get
            Set(value As Boolean)
                SyncLock _lock
                    _enabled = value
                    _idle = False
                    _lastInput = _clock.ElapsedMilliseconds
                End SyncLock
                If value Then
                    If Not _filterAdded Then
                        System.Windows.Forms.Application.AddMessageFilter(Me)
                        _filterAdded = True
                    End If
                    _timer.Stop()
                    _timer.Start()
                Else
                    _timer.Stop()
                    If _filterAdded Then
                        System.Windows.Forms.Application.RemoveMessageFilter(Me)
                        _filterAdded = False
                    End If
                End If
            End Set
        End Property

        Public Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
            Dim isInput As Boolean = False
            If _keyboard AndAlso m.Msg >= WM_KEYFIRST AndAlso m.Msg <= WM_KEYLAST Then
                isInput = True
            ElseIf _mouse AndAlso m.Msg >= WM_MOUSEFIRST AndAlso m.Msg <= WM_MOUSELAST Then
                ' A move message counts only when the pointer really moved (move messages are also sent
                ' when a window appears under a still pointer).
                If m.Msg = WM_MOUSEMOVE Then
                    Dim p As Point = Cursor.Position
                    isInput = (p <> _lastMouse)
                    _lastMouse = p
                Else
                    isInput = True
                End If
            End If
            If isInput AndAlso _enabled Then OnInput()
            ' The message always goes on to the program.
            Return False
        End Function

        Private Sub OnInput()
            Dim wasIdle As Boolean
            SyncLock _lock
                wasIdle = _idle
                _idle = False
                _lastInput = _clock.ElapsedMilliseconds
            End SyncLock
            _timer.Stop()
            _timer.Start()
            If wasIdle Then Raise(Sub() RaiseEvent Reactivated(Me, EventArgs.Empty))
        End Sub

        Private Sub TimerElapsed(ByVal sender As Object, ByVal e As ElapsedEventArgs)
            SyncLock _lock
                ' Skips a run-out that was overtaken by input or by Enabled = False.
                If Not _enabled OrElse _idle OrElse _clock.ElapsedMilliseconds - _lastInput < CLng(_timer.Interval) - 20 Then Return
                _idle = True
            End SyncLock
            ' With a SynchronizingObject the timer already calls this on that object's thread.
            Raise(Sub() RaiseEvent Elapsed(Me, e))
        End Sub

        Private Sub Raise(ByVal action As Action)
            Dim sync As ISynchronizeInvoke = _sync
            If sync IsNot Nothing AndAlso sync.InvokeRequired Then
                sync.BeginInvoke(action, Nothing)
            Else
                action()
            End If
        End Sub

    End Class

End Namespace
