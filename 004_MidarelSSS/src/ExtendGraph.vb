''' <summary>
''' Keeps the window reusable by hiding instead of closing: a user close is cancelled and turned
''' into Hide, losing activation hides it too, and Initialize only calls the base version.
''' </summary>
Public Class ExtendGraph

    Private Sub ExtendGraph_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        If e.CloseReason = System.Windows.Forms.CloseReason.UserClosing Then
            e.Cancel = True
            Me.Hide()
        End If
    End Sub

    Private Sub ExtendGraph_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        Me.Hide()

    End Sub

    Protected Overrides Sub Initialize()
        MyBase.Initialize()

    End Sub
End Class
