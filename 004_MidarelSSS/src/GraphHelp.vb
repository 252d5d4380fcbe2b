Public Class GraphHelp

    Private Sub GraphHelp_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' Cancel a user close so the instance survives and can be reshown.
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Me.Hide()
        End If
    End Sub

    Private Sub GraphHelp_Deactivate(sender As Object, e As EventArgs) Handles Me.Deactivate

        Me.Hide()
    End Sub

End Class
