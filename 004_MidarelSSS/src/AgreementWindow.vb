''' <summary>
''' 利用規約の確認画面
''' </summary>
Public Class AgreementWindow
    Inherits BaseWindow

    ''' <summary>
    ''' プロジェクト履歴管理の取得・設定
    ''' </summary>
    Public Property ProjectHistory As Manager.ProjectHistoryManager

    ''' <summary>
    ''' 同意する：次回から表示しないよう履歴に記録する
    ''' </summary>
    Private Sub btnAgree_Click(sender As Object, e As EventArgs) Handles btnAgree.Click
        Try
            ' ProjectHistory must be assigned by the caller before the click.
            Me.ProjectHistory.HistoryList.AgreeNoDisp = True
            ' The flag is saved before DialogResult is set, so a failing Write leaves the dialog
            ' open and shows the error.
            Me.ProjectHistory.Write()
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

End Class
