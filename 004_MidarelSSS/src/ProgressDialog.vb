' Shows a running process: ProcessStateChanged and ProgressChanged take updates, and Initialize
' starts a timer that animates dots after the message. While _processing is true, user closing is
' cancelled; a Failed or Completed state clears it, stops the timer and closes with Abort or OK.
Imports VALRIVIA.Framework.UI.Forms.Control

Public Class ProgressDialog
    Inherits BaseWindow

    ''' <summary>
    ''' Gates both user closing and the timer's restart.
    ''' </summary>
    Private _processing As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    Public WriteOnly Property Message() As String
        Set(ByVal value As String)
            MessageLabel.Text = value
        End Set
    End Property

    Public WriteOnly Property MaxPercentage() As Integer
        Set(ByVal value As Integer)
            ProcessProgressBar.Maximum = value
        End Set
    End Property

    Private Sub ProgressDialog_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Form.Close called from code also reports UserClosing, so the flag must be cleared before
        ' closing.
        If e.CloseReason = CloseReason.UserClosing Then
            If _processing Then
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub ProgressTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProgressTimer.Tick
        ' A Static local keeps its value between ticks.
        Static count As Integer = 0
        Try
            ProgressTimer.Stop()
            If String.IsNullOrEmpty(MessageLabel.Text) Then
                Return
            End If
            Dim message As String = MessageLabel.Text
            ' Strips the dots added last tick, then appends count dots: "Loading" gives
            ' "Loading.", "Loading..", "Loading...", then "Loading" again as count wraps from 4 to
            ' 0.
            If count <= message.Length AndAlso message.Substring(message.Length - count).Contains(".") Then
                message = message.Substring(0, message.Length - count)
            End If
            count += 1
            If count > 3 Then
                count = 0
            End If
            MessageLabel.Text = message & New String("."c, count)
            Me.Update()
        Catch ex As Exception
            ShowException(ex)
        Finally
            ' Finally also runs after the early Return. The timer is stopped while a tick runs and
            ' restarted only while processing, so no tick follows completion.
            If _processing Then
                ProgressTimer.Start()
            End If
        End Try
    End Sub

    Public Sub ProcessStateChanged(ByVal sender As Object, ByVal e As ProcessStateChangedEventArgs)
        Try
            Select Case e.State
                Case ProcessState.Started
                    MessageLabel.Text = e.Message
                    Me.Update()
                Case ProcessState.Failed
                    If Not e.Exception Is Nothing Then
                        Common.Trace.Write(e.Exception)
                    End If
                    ' Cleared before Close so FormClosing does not cancel it.
                    _processing = False
                    ProgressTimer.Stop()
                    If Not String.IsNullOrEmpty(e.Message) Then
                        ShowMessage(e.Message, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
                    End If
                    Me.DialogResult = Windows.Forms.DialogResult.Abort
                    Me.Close()
                Case ProcessState.Completed
                    _processing = False
                    ProgressTimer.Stop()
                    If Not String.IsNullOrEmpty(e.Message) Then
                        ShowMessage(e.Message, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
                    End If
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                    Me.Close()
            End Select
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    Public Sub ProgressChanged(ByVal sender As Object, ByVal e As ProgressChangedEventArgs)
        Try
            ' Must lie within the bar's range set by MaxPercentage; an out-of-range value throws
            ' and is shown.
            ProcessProgressBar.Value = e.Percentage
            If Not String.IsNullOrEmpty(e.Message) Then
                ProcessLabel.Text = e.Message
            End If
            Me.Update()
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    Protected Overrides Sub Initialize()
        MyBase.Initialize()

        ProgressTimer.Interval = 500
        _processing = True
        ProgressTimer.Start()
    End Sub
End Class
