' Handles closing of the device selection window and the commands of its File menu. Closing runs
' in two steps: FormClosing may ask whether to save changes and can cancel the close, then
' FormClosed disposes the window's helper dialogs and calculation managers, refreshes the project
' list on MainForm and shows MainForm again. Each File menu handler other than Close starts with
' InputCheck. It then asks for confirmation and saves, writes a report file behind a progress
' dialog, opens a Graph dialog, or calls PrintReport. An ApplicationException from any handler is
' shown with ShowApplicationException, and any other exception with a general error message.
Imports GrapeCity.Win.ElTabelleSheet
Imports VALRIVIA.Framework
Imports Midarel.SSS.Extensions

Partial Public Class SelectionDevice
    Inherits BaseWindow

    ''' <summary>
    ''' 親フォームの取得・設定
    ''' </summary>
    Public Property MainForm As MainWindow


#Region " フォームイベント"

    ''' <summary>
    ''' タスクバーから閉じる
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub SelectionDevice_FormClosed(ByVal sender As Object,
                                           ByVal e As System.Windows.Forms.FormClosedEventArgs) _
                                               Handles MyBase.FormClosed
        ' Runs only after FormClosing has let the close go ahead. An exception at any step skips
        ' the steps after it, including showing MainForm.
        Try
            '再計算ダイアログ
            If _debugHeating IsNot Nothing Then
                ' The recalculation dialogs may never have been created, so each is checked for
                ' Nothing before it is disposed. _extendGraph and _graphHelp below are disposed
                ' without a check, so they must exist by the time the window closes.
                _debugHeating.Dispose()
            End If
            If _debugCooling IsNot Nothing Then
                _debugCooling.Dispose()
            End If

            '延長グラフ
            _extendGraph.Dispose()

            'ヘルプメニュー
            _graphHelp.Dispose()

            '計算マネージャー
            _calculationManagers.Iterate(Sub(c) c.Dispose())

            'プロジェクト一覧更新
            MainForm.ProjectListUpdate(_isProjectUpdate, IsNewProject, ShowProject)

            'メニュー画面を表示
            MainForm.Show()


        Catch ex As Exception
            ' The project list is updated before MainForm.Show, so the menu window reappears with
            ' the refreshed list.
            ShowException(ex)

        End Try
    End Sub

    ''' <summary>
    ''' フォームの終了ボタンのクリック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub SelectionDevice_FormClosing(ByVal sender As Object,
                                            ByVal e As System.Windows.Forms.FormClosingEventArgs) _
                                                Handles MyBase.FormClosing
        ' Only a close started by the user, including Me.Close from the Close menu item, is
        ' checked. Other close reasons, such as a system shutdown, close the window without a
        ' prompt.
        Try
            '閉じるボタンのクリック
            If e.CloseReason = CloseReason.UserClosing Then
                ' OrElse skips ChangeCheck when IsProjectChange is already True. Without any
                ' change the window closes with no prompt.
                If IsProjectChange OrElse ChangeCheck() Then
                    ' Yes validates and saves, Cancel keeps the window open, and No falls through
                    ' so the window closes without saving.
                    Dim msgResult As DialogResult = ShowConfirmMessage(MessageNoSelectionDevice.MessageCloseCheck, MessageBoxButtons.YesNoCancel)
                    '確認メッセージ表示で「はい」の場合入力チェック後ファイルを保存する
                    If msgResult = Windows.Forms.DialogResult.Yes Then
                        ' InputCheck can throw ApplicationException before SaveFile runs. That
                        ' exception is handled by the first Catch below, which also cancels the
                        ' close.
                        InputCheck()
                        If Not SaveFile() Then
                            'ファイルの保存処理に失敗した場合、終了を中止
                            e.Cancel = True
                        End If
                    ElseIf msgResult = Windows.Forms.DialogResult.Cancel Then
                        '確認メッセージ表示で「キャンセル」の場合終了を中止
                        e.Cancel = True

                    End If
                End If
            End If
        Catch ex As ApplicationException
            'ファイル保存時工場検索にで値のチェックで発生したエラー
            ShowApplicationException(ex)
            ' The window stays open so the user can correct the input. Other exceptions are
            ' shown, and the window also stays open.
            e.Cancel = True
        Catch ex As Exception
            ' Cancelling here keeps the window open, so unsaved changes are not lost.
            ShowException(ex)
            e.Cancel = True

        End Try
    End Sub

#End Region

#Region " ファイルメニューイベント"

    ''' <summary>
    ''' 上書き保存
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub mnusubUpdate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnusubUpdate.Click
        ' This runs only from the menu, so no close is cancelled here, whether SaveFile succeeds
        ' or fails.
        Try
            ' Input is checked before the confirmation prompt, so invalid input is reported
            ' without asking first.
            InputCheck()
            '上書き保存します。OKですか？
            If ShowConfirmMessage(MessageNoSelectionDevice.MessageSaveCheck) = Windows.Forms.DialogResult.OK Then
                'ファイル保存処理
                SaveFile()
            End If
        Catch ex As ApplicationException
            'ファイル保存時工場検索にで値のチェックで発生したエラー
            ShowApplicationException(ex)
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' ファイル出力
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub mnusubFileOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnusubFileOutput.Click
        ' The order is: validate, confirm, choose a folder, build the output data, then run the
        ' report controller while a modal progress dialog is shown.
        Try
            InputCheck()
            '出力ファイルを作成します。Ok?
            If ShowConfirmMessage(MessageNoSelectionDevice.MessageReportOutput) <> DialogResult.OK Then
                Exit Sub
            End If
            Dim filePath As String = String.Empty
            '出力フォルダ選択ダイアログ
            Using dlg As New FolderBrowserDialog
                ' The user may create a new output folder from the dialog. Cancelling the folder
                ' choice leaves the handler without writing anything.
                dlg.ShowNewFolderButton = True

                If dlg.ShowDialog <> DialogResult.OK Then
                    Exit Sub
                Else
                    filePath = dlg.SelectedPath
                End If
            End Using
            '出力データ設定
            Dim output As Entity.ProjectGroup.ProjectFileEntity = ShowProject.ProjectData.Clone()
            GetEquipmentData(output)
            output.UnitSetting = _displayUnitSetting.Clone()

            '帳票コントローラー
            Using dlg As New ProgressDialog
                dlg.Text = Me.Text
                dlg.Message = MessageManager.GetMessage(MessageNoSelectionDevice.MessageReportProcessing)

                ' Each process state is paired with an integer, and the controller receives these
                ' pairs through StatusMessages.
                Dim messages As New Dictionary(Of VALRIVIA.Framework.UI.Forms.Control.ProcessState, Integer)
                messages.Add(VALRIVIA.Framework.UI.Forms.Control.ProcessState.Writing, 203)
                messages.Add(VALRIVIA.Framework.UI.Forms.Control.ProcessState.CompleteReport, 201)
                messages.Add(VALRIVIA.Framework.UI.Forms.Control.ProcessState.ErrorReport, 247)

                ' The report type is read from the application settings. A value that is not
                ' numeric makes Convert.ToInt32 throw, and that error is reported through the
                ' general Catch at the end.
                Dim reportType As Integer = Convert.ToInt32(Util.AppUtils.GetAppSetting("ReportType"))

                'レポートコントローラー
                Dim controller As Controller.ReportController = New Controller.ReportController(
                    CultureEntity.Name, output, Settings, MessageManager, reportType,
                    CountryInformationCollection, Constants, CoefficientCorrects, ControlManager.Resource.Clone())
                controller.StatusMessages = messages

                ' Both progress events are attached before output begins, so the dialog receives
                ' every state and progress change. SynchronizingObject is set to this form so that
                ' the events can be delivered on the form's UI thread.
                AddHandler controller.ProcessStateChanged, AddressOf dlg.ProcessStateChanged
                AddHandler controller.ProgressChanged, AddressOf dlg.ProgressChanged
                controller.SynchronizingObject = Me

                ' The maximum is set before output starts. The progress dialog is then shown
                ' modally, so this handler returns only after that dialog closes. The Using block
                ' then disposes the dialog.
                dlg.MaxPercentage = controller.MaxOutputProcess

                'レポート出力開始
                controller.BeginOutputReport(filePath)

                'プログレスバーダイアログ
                dlg.ShowDialog(Me)
            End Using
        Catch ex As ApplicationException
            'ファイル保存時工場検索にで値のチェックで発生したエラー
            ShowApplicationException(ex)
        Catch ex As Exception
            ' Any exception other than ApplicationException is reported as a failed report output,
            ' not as a general exception.
            ShowErrorMessage(MessageNoSelectionDevice.ErrorMessageReportOutputNG, ex)
        End Try
    End Sub

    ''' <summary>
    ''' グラフのクリック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub mnusubGraph_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnusubGraph.Click
        Try
            InputCheck()
            Using graph As New Graph
                ' These two calls run before any Graph property is assigned from the form's fields
                ' and settings.
                SetCalculateItems()
                SetCostSetting()
                graph.ApplicationSetting = Me.ApplicationSetting
                graph.CountryInformation = Me._countryInformation
                graph.CityInformation = Me._cityInformation
                graph.RunInformation = Me._getProjectData.EquipmentSelectionConditionsEntity
                graph.Standard = Me._standard
                graph.WaterTemperature = Me._waterTemperature
                graph.WaterTemperatureNightSetBack = Me._waterTemperatureNightSetBack
                graph.UnitCost = Me._getProjectData.EquipmentInformationEntity
                graph.Constants = Me.Constants
                graph.CoefficientCorrects = Me.CoefficientCorrects
                graph.UnitSetting = Me._displayUnitSetting
                ' The graph's display setting comes from the main window's HistoryList, not from
                ' this form.
                graph.DisplaySetting = Me.MainForm.HistoryList
                graph.ShowDialog(Me)
            End Using
        Catch ex As ApplicationException
            'ファイル保存時工場検索にで値のチェックで発生したエラー
            ShowApplicationException(ex)
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 印刷プレビュー
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub mnusubPrintPreview_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnusubPrintPreview.Click
        ' Print preview and print follow the same steps, and they differ only in the first
        ' argument to PrintReport: True for preview here, False for printing.
        Try
            InputCheck()
            'プレビュー印刷をします。OKですか？
            If ShowConfirmMessage(MessageNoSelectionDevice.MessageReportPreview) <> DialogResult.OK Then
                Exit Sub
            End If

            ' ReportType is read again on every command, so a changed setting applies to the next
            ' print or preview.
            Dim reportType As Integer = Convert.ToInt32(Util.AppUtils.GetAppSetting("ReportType"))

            PrintReport(True, reportType)

        Catch ex As ApplicationException
            'ファイル保存時工場検索にで値のチェックで発生したエラー
            ShowApplicationException(ex)
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 印刷
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub mnusubPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnusubPrint.Click
        Try
            InputCheck()
            '印刷を行います。Ok?
            If ShowConfirmMessage(MessageNoSelectionDevice.MessageReportPrint) <> DialogResult.OK Then
                Exit Sub
            End If

            Dim reportType As Integer = Convert.ToInt32(Util.AppUtils.GetAppSetting("ReportType"))

            PrintReport(False, reportType)

        Catch ex As ApplicationException
            'ファイル保存時工場検索にで値のチェックで発生したエラー
            ShowApplicationException(ex)
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 閉じる
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub mnusubClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnusubClose.Click
        ' Me.Close goes through SelectionDevice_FormClosing as a user close, so the save prompt
        ' and cancel rules apply here too.
        Me.Close()
    End Sub

#End Region

End Class
