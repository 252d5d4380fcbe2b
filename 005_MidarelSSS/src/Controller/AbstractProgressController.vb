' Base for processes that report state changes and progress to listeners. Subclasses call
' SetProgress or the OnProcessStateChange overloads, which build event args and hand them to the
' stored handler delegates. Handlers run directly on the calling thread, or, when
' SynchronizingObject is set, through BeginInvoke on that object's thread without the caller
' waiting. The custom events keep their handlers in private fields so the On methods can reach the
' delegates for this marshalling.
Imports VALRIVIA.Framework.UI.Forms.Control

Namespace Controller
    Public MustInherit Class AbstractProgressController
        ''' <summary>
        ''' Number of counted progress steps. Only the countUp path of SetProgress raises it, and
        ''' nothing resets it.
        ''' </summary>
        Private _passCount As Integer

        Private _processStateChanged As ProcessStateChangedEventHandler
        Private _progressChanged As ProgressChangedEventHandler

        Public Custom Event ProcessStateChanged As ProcessStateChangedEventHandler
            AddHandler(value As ProcessStateChangedEventHandler)
                _processStateChanged = CType([Delegate].Combine(_processStateChanged, value), ProcessStateChangedEventHandler)
            End AddHandler
            RemoveHandler(value As ProcessStateChangedEventHandler)
                _processStateChanged = CType([Delegate].Remove(_processStateChanged, value), ProcessStateChangedEventHandler)
            End RemoveHandler
            RaiseEvent(sender As Object, e As ProcessStateChangedEventArgs)
                If _processStateChanged IsNot Nothing Then
                    _processStateChanged.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event
        Public Custom Event ProgressChanged As ProgressChangedEventHandler
            AddHandler(value As ProgressChangedEventHandler)
                _progressChanged = CType([Delegate].Combine(_progressChanged, value), ProgressChangedEventHandler)
            End AddHandler
            RemoveHandler(value As ProgressChangedEventHandler)
                _progressChanged = CType([Delegate].Remove(_progressChanged, value), ProgressChangedEventHandler)
            End RemoveHandler
            RaiseEvent(sender As Object, e As ProgressChangedEventArgs)
                If _progressChanged IsNot Nothing Then
                    _progressChanged.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        Public Property Message As MessageManager
        Public Property SynchronizingObject As System.ComponentModel.ISynchronizeInvoke

        ''' <summary>
        ''' Stores the manager through the auto-property's backing field.
        ''' </summary>
        Public Sub New(message As MessageManager)
            _Message = message
        End Sub

        ''' <summary>
        ''' The no-argument form counts one step with an empty message. The message-only form
        ''' reports the current count again without counting.
        ''' </summary>
        Protected Sub SetProgress()
            SetProgress(String.Empty, True)
        End Sub
        Protected Sub SetProgress(message As String)
            SetProgress(message, False)
        End Sub
        Protected Sub SetProgress(message As String, countUp As Boolean)
            If countUp Then _passCount += 1
            ' The running count is passed unchanged as the percentage value.
            OnProgressChange(_passCount, message)
        End Sub

        ''' <summary>
        ''' The overloads differ only in which of message and exception go into
        ''' ProcessStateChangedEventArgs. All of them end in the args overload, which an override
        ''' can replace to change delivery for every form.
        ''' </summary>
        Protected Overridable Sub OnProcessStateChange(state As ProcessState)
            OnProcessStateChange(state, String.Empty)
        End Sub
        Protected Overridable Sub OnProcessStateChange(state As ProcessState, message As String)
            OnProcessStateChange(New ProcessStateChangedEventArgs(state, message))
        End Sub
        Protected Overridable Sub OnProcessStateChange(state As ProcessState, ex As Exception)
            OnProcessStateChange(New ProcessStateChangedEventArgs(state, ex))
        End Sub
        Protected Overridable Sub OnProcessStateChange(state As ProcessState, message As String, ex As Exception)
            OnProcessStateChange(New ProcessStateChangedEventArgs(state, message, ex))
        End Sub

        Protected Overridable Sub OnProcessStateChange(e As ProcessStateChangedEventArgs)
            If _processStateChanged IsNot Nothing Then
                ' BeginInvoke queues the handler with Me as sender and returns at once, so the
                ' args must not be changed after the call. Without a synchronizing object,
                ' handlers run synchronously on the caller's thread.
                If _SynchronizingObject IsNot Nothing Then
                    _SynchronizingObject.BeginInvoke(_processStateChanged, New Object() {Me, e})
                Else
                    _processStateChanged(Me, e)
                End If
            End If
        End Sub
        Protected Overridable Sub OnProgressChange(percentage As Integer)
            OnProgressChange(percentage, String.Empty)
        End Sub
        Protected Overridable Sub OnProgressChange(percentage As Integer, message As String)
            OnProgressChange(New ProgressChangedEventArgs(percentage, message))
        End Sub
        ''' <summary>
        ''' Delivered the same way as state changes; with no handler attached the args are created
        ''' and dropped.
        ''' </summary>
        Protected Overridable Sub OnProgressChange(e As ProgressChangedEventArgs)
            If _progressChanged IsNot Nothing Then
                If _SynchronizingObject IsNot Nothing Then
                    _SynchronizingObject.BeginInvoke(_progressChanged, New Object() {Me, e})
                Else
                    _progressChanged(Me, e)
                End If
            End If
        End Sub
    End Class
End Namespace
