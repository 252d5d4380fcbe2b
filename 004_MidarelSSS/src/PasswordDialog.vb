''' <summary>
''' A modal password prompt: the OK button runs Check, which throws ApplicationException unless the
''' entered text equals a fixed literal, sets DialogResult to OK only when Check passes, shows any
''' failure, and always closes the dialog.
''' </summary>
Public Class PasswordDialog
    Inherits BaseWindow


    Private Sub OkActionButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkActionButton.Click
        Try
            Check()
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As ApplicationException
            ShowApplicationException(ex)
        Catch ex As Exception
            ShowException(ex)
        Finally
            ' Runs on success and failure alike, so a wrong password closes the dialog without the
            ' OK result.
            Me.Close()
        End Try
    End Sub

    Protected Overrides Sub Initialize()

    End Sub

#Region "Operation"
    Private Sub Check()
        If String.IsNullOrEmpty(PasswordTextBox.Text) OrElse _
            Not String.Equals(PasswordTextBox.Text, "YOUR_PASSWORD_HERE", StringComparison.InvariantCulture) Then

            Throw New ApplicationException("The password you entered is not valid.")
        End If
    End Sub
#End Region
End Class
