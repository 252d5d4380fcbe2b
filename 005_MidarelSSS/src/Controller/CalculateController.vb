' Runs CalculationManager jobs in parallel, with a cap on how many run at once.
' SequentialCalculate queues the jobs under increasing keys and starts a background loop. The loop
' moves jobs from the wait queue into the running buffer, each on its own task, while fewer than
' MaxMultipleCount are running. A finished or failed job removes itself from the buffer, which
' frees a slot, and raises CalculateFinish, marshalled through SynchronizingObject when set.
Imports Midarel.SSS.Manager
Imports System.ComponentModel
Imports System.Collections.Concurrent
Imports Midarel.SSS.Extensions
Imports System.Threading.Tasks
Imports System.Threading
Imports VALRIVIA.Framework.Util

Namespace Controller
    Public Class CalculateController
        Private _calculateFinish As CalculateFinishEventHandler
        Public Custom Event CalculateFinish As CalculateFinishEventHandler
            AddHandler(value As CalculateFinishEventHandler)
                _calculateFinish = CType([Delegate].Combine(_calculateFinish, value), CalculateFinishEventHandler)
            End AddHandler
            RemoveHandler(value As CalculateFinishEventHandler)
                _calculateFinish = CType([Delegate].Remove(_calculateFinish, value), CalculateFinishEventHandler)
            End RemoveHandler
            RaiseEvent(sender As Object, e As CalculateFinishEventArgs)
                If _calculateFinish IsNot Nothing Then
                    _calculateFinish.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Keys are numbered across all calls, and the buffer holds only the jobs running
        ''' now, keyed the same way.
        ''' </summary>
        Private _nextKey As Integer = 0
        Private _waitQueue As New ConcurrentQueue(Of KeyValuePair(Of Integer, CalculationManager))
        Private _calculateBuffer As New ConcurrentDictionary(Of Integer, CalculationManager)
        Public Property SynchronizingObject As ISynchronizeInvoke
        ''' <summary>
        ''' Defaults to 20. The constructor replaces it with the MaxMultiCalculate app setting when
        ''' that setting parses as an integer.
        ''' </summary>
        Private Property MaxMultipleCount As Integer = 20

        Public Sub New()
            Dim buf As Integer = 0
            If Integer.TryParse(AppUtils.GetAppSetting("MaxMultiCalculate"), buf) Then
                MaxMultipleCount = buf
            End If
        End Sub
        Public Sub SequentialCalculate(calculations As IEnumerable(Of CalculationManager), Optional mainSw As Stopwatch = Nothing)
            ' Interlocked.Increment returns the new value, so the first key is 1 and keys stay
            ' unique even if several callers enqueue at once.
            calculations.Iterate(Sub(x, i) _waitQueue.Enqueue(New KeyValuePair(Of Integer, CalculationManager)(Interlocked.Increment(_nextKey), x)))
            Task.Run(
                Sub()
                    ' Polls every 20 ms, plus 100 ms more while the buffer is full. The loop ends
                    ' as soon as the queue is empty, which can be before the dispatched jobs
                    ' finish, and each call starts its own loop.
                    While Not _waitQueue.IsEmpty
                        Thread.Sleep(20)
                        If _calculateBuffer.Count >= MaxMultipleCount Then
                            Thread.Sleep(100)
                        Else
                            Dim calculate = New KeyValuePair(Of Integer, CalculationManager)
                            If _waitQueue.TryDequeue(calculate) Then
                                ' The job enters the buffer before its task starts, so the count
                                ' check on the next pass already includes it.
                                _calculateBuffer.TryAdd(calculate.Key, calculate.Value)
                                Task.Run(Sub() EquipmentCalculate(calculate.Value, mainSw, calculate.Key))
                            End If
                        End If
                    End While
                End Sub)
        End Sub
        ''' <summary>
        ''' The event args carry only the outcome and the exception, not the job key, so a listener
        ''' cannot tell which job finished. Removing the key in Finally frees the slot whether
        ''' Calculate succeeds or throws.
        ''' </summary>
        Private Sub EquipmentCalculate(calculator As CalculationManager, mainSw As Stopwatch, no As Integer)
            Try
                calculator.Calculate()
                OnStatusChanged(EventTypes.CalculateFinish, Nothing)
            Catch ex As Exception
                OnStatusChanged(EventTypes.CalculateError, ex)
            Finally
                _calculateBuffer.TryRemove(no, Nothing)
            End Try
        End Sub
        Private Sub OnStatusChanged(eventType As EventTypes, exception As Exception)
            If _calculateFinish IsNot Nothing Then
                If _SynchronizingObject IsNot Nothing Then
                    _SynchronizingObject.BeginInvoke(_calculateFinish, New Object() {Me, New CalculateFinishEventArgs(eventType, exception)})
                Else
                    _calculateFinish(Me, New CalculateFinishEventArgs(eventType, exception))
                End If
            End If
        End Sub
    End Class

End Namespace
