' Main project-list window: each row of the project sheet holds one project's summary columns and
' keeps its ProjectEntity in the row's Tag. Startup, open, copy and the project information form
' add rows through SheetAddProject, delete removes them, and SheetUpdateProject refreshes every
' row from its entity. The sheet is the source for HistoryList: GetProjectHistory rebuilds the
' history from the rows in their current order, and closing the form trims and writes it. Menu,
' toolbar and double-click actions all act on the active or clicked row, and SheetDisplayCheck
' disables row-dependent commands whenever the sheet is empty.
Option Explicit On
Option Strict On

Imports GrapeCity.Win.ElTabelleSheet
Imports VALRIVIA.Framework.UI.Forms.Control
Imports VALRIVIA.Framework.Util

''' <summary>
''' メインウィンドウ
''' </summary>
Partial Public Class MainWindow
    Inherits SSS.BaseWindow

#Region "定数"

    ''' <summary>
    ''' Fixed height in pixels that SheetDisplayCheck applies to every row after each add, delete or
    ''' refresh.
    ''' </summary>
    Private Const RowHeight As Integer = 23

#End Region

#Region "開発用変数"

    ''' <summary>
    ''' プロジェクト履歴管理
    ''' </summary>
    Private _HistoryList As SSS.Entity.ProjectGroup.ProjectListEntity

#End Region

#Region "開発用プロパティ"

    ''' <summary>
    ''' プロジェクト履歴を操作する
    ''' </summary>
    Public Property HistoryList As SSS.Entity.ProjectGroup.ProjectListEntity
        Get
            Return _HistoryList
        End Get
        Set(value As SSS.Entity.ProjectGroup.ProjectListEntity)
            _HistoryList = value
        End Set
    End Property

#End Region

#Region "イベント処理"

#Region "フォーム"

    ''' <summary>
    ''' When the form first appears, restores it if it opened minimized and brings it to the front.
    ''' </summary>
    Private Sub MainWindow_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Try
            ' 最小化されていた場合、元に戻す
            If Me.WindowState = FormWindowState.Minimized Then
                Me.WindowState = FormWindowState.Normal
            End If

            ' アクティブにする
            Me.Activate()

        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' メインフォームを閉じる
    ''' </summary>
    Private Sub MainWindow_FormCloing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Closing continues only on an explicit Yes, because any other answer sets e.Cancel. After
        ' that the history is rebuilt from the sheet, trimmed and written. If anything in that
        ' step throws, the exception is shown but the close is not cancelled, so the history file
        ' is simply not updated.
        Try
            ' 閉じるか確認する
            Dim result As DialogResult = ShowConfirmMessage(MessageNoMainWindow.MessageApplicationClose, MessageBoxButtons.YesNo)
            If result <> DialogResult.Yes Then
                e.Cancel = True
                Exit Sub
            End If

            ' プロジェクト初期化時の作成数確認
            GetProjectHistory()
            ' The configured history limit is capped at the number of rows actually in the sheet.
            ' For example, a setting of 20 with 5 rows gives 5, and a setting of 3 with 5 rows
            ' stays 3. A non-numeric setting makes Convert.ToInt32 throw into the catch below.
            Dim maxlen As Integer = Convert.ToInt32(AppUtils.GetAppSetting("MaxProjectLog"))
            If maxlen > Me.shtProject.MaxRows Then
                maxlen = Me.shtProject.MaxRows
            End If

            ' preparation
            HistoryList.ProjectHistory.MaxLengthProject(maxlen)

            ' write
            Dim historyManager As Manager.ProjectHistoryManager = New Manager.ProjectHistoryManager(Me.HistoryList)
            ' The manager is given the same HistoryList object that was just rebuilt and trimmed,
            ' so Write persists exactly the sheet's current projects.
            historyManager.Write()

        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

#End Region

#Region "プロジェクト"

    ''' <summary>
    ''' プロジェクトの新規作成を行う
    ''' </summary>
    Private Sub mnusubNew_Click(sender As Object, e As EventArgs) Handles mnusubNew.Click
        Try
            ' Syncs the history with the sheet before the information form is opened. The new,
            ' empty entity is passed with IsNewProject set, and the form reports back through
            ' MainForm, typically via ProjectListUpdate.
            GetProjectHistory()

            ' 新規作成
            Dim project As SSS.Entity.ProjectGroup.ProjectEntity = New SSS.Entity.ProjectGroup.ProjectEntity
            Dim newProjectInformationForm As ProjectInformation = New ProjectInformation() With _
            {
                .ApplicationSetting = ApplicationSetting,
                .ShowProject = project,
                .IsNewProject = True,
                .CountryInformationCollection = CountryInformationCollection,
                .Constants = Constants,
                .CoefficientCorrects = Me.CoefficientCorrects,
                .MainForm = Me
            }
            newProjectInformationForm.Show(Me)

        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' プロジェクトを開く
    ''' </summary>
    Private Sub mnusubOpen_Click(sender As Object, e As EventArgs) Handles mnusubOpen.Click
        Try
            ' An empty result means the user cancelled the dialog, so nothing is added.
            Dim xmlPath As String = GetOpenFileName(String.Empty, "XML File|*.xml")
            If String.IsNullOrEmpty(xmlPath) Then
                Return
            End If

            ' プロジェクト履歴の取得

            GetProjectHistory()
            ' The duplicate check runs against a history that was just rebuilt from the sheet, so
            ' it compares against the rows as currently displayed.
            If HistoryList.ProjectHistory.SameProjectCheck(xmlPath) Then
                ' 既に同名のプロジェクトが存在している
                ShowWarningMessage(MessageNoMainWindow.ErrorMessageSameProject)
                Return
            End If

            ' プロジェクトの追加

            Me.shtProject.BeginUpdate()

            Dim fileManager As Manager.ProjectFileManager = New Manager.ProjectFileManager()
            ' A Nothing result from Read is turned into an ApplicationException carrying the path.
            ' The generic catch below shows it as a project read error.
            Dim projectFile As SSS.Entity.ProjectGroup.ProjectFileEntity = fileManager.Read(xmlPath)
            If projectFile Is Nothing Then
                Throw New ApplicationException(xmlPath)
            End If
            Dim project As SSS.Entity.ProjectGroup.ProjectEntity = New Entity.ProjectGroup.ProjectEntity(xmlPath, projectFile)
            ' The row is added and commands are re-enabled inside SheetAddProject. History is then
            ' rebuilt again so that it includes the new row.
            SheetAddProject(project)

            ' プロジェクト履歴の書き込み

            GetProjectHistory()

        Catch ex As Exception
            ' Every failure here, including the duplicate-free read failure raised above, is
            ' reported with the project read message rather than the generic exception display.
            ShowErrorMessage(MessageNoMainWindow.ErrorMessageProjectRead, ex)
        Finally
            Me.shtProject.EndUpdate()
        End Try
    End Sub

    ''' <summary>
    ''' プロジェクトを詳細表示する
    ''' </summary>
    Private Sub mnusubDisplay_Click(sender As Object, e As EventArgs) Handles mnusubDisplay.Click
        Try
            ' Opens the device selection form for the active row, the same path that
            ' double-clicking a cell takes.
            ExcuteProject(Me.shtProject.ActivePosition.Row)
            Exit Sub
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' プロジェクトの情報を表示する
    ''' </summary>
    Private Sub mnusubDisplayDetails_Click(sender As Object, e As EventArgs) Handles mnusubDisplayDetails.Click
        Try
            ' Reuses the project information form without IsNewProject. ShowProject is the entity
            ' stored in the active row's Tag, so the form works on the row's own entity.
            Dim newProjectInformationForm As ProjectInformation = New ProjectInformation() With _
            {
                .ApplicationSetting = ApplicationSetting,
                .ShowProject = GetSelectProject(),
                .CountryInformationCollection = CountryInformationCollection,
                .Constants = Constants,
                .CoefficientCorrects = Me.CoefficientCorrects,
                .MainForm = Me
            }
            newProjectInformationForm.Show(Me)

        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' プロジェクトをコピーする
    ''' </summary>
    Private Sub mnusubCopy_Click(sender As Object, e As EventArgs) Handles mnusubCopy.Click
        Try

            ' プロジェクトをコピーしますか
            Dim projectName As String = Me.shtProject.GetText(0, Me.shtProject.ActivePosition.Row)
            ' Proceeds only on OK, with the active row's column 0 (project name) shown in the
            ' prompt.
            Dim result As DialogResult = ShowConfirmMessage(MessageNoMainWindow.MessageProjectCopy, projectName)
            If result <> DialogResult.OK Then
                Exit Sub
            End If

            ' 複製元プロジェクトの取得

            Dim original As SSS.Entity.ProjectGroup.ProjectEntity = New Entity.ProjectGroup.ProjectEntity(GetSelectProject.ProjectData)
            Dim savePath As String = GetSaveFileName(String.Empty, "XML File|*.xml")
            If String.IsNullOrEmpty(savePath) Then
                Exit Sub
            End If

            ' プロジェクト履歴の取得

            GetProjectHistory()
            ' A duplicate path is raised as an ApplicationException so that it goes to
            ' ShowApplicationException below instead of the generic handler.
            If HistoryList.ProjectHistory.SameProjectCheck(savePath) Then
                ' 既に同名のプロジェクトが存在している
                Throw New ApplicationException(Me.MessageManager.GetMessage(MessageNoMainWindow.ErrorMessageSameProject))
            End If

            ' プロジェクトの書き込み

            original.FilePath = savePath
            ' The copy is written to disk before it is added to the sheet. If the write fails, no
            ' row is added and history is not rebuilt.
            Dim fileManager As Manager.ProjectFileManager = New Manager.ProjectFileManager()
            fileManager.Write(original)

            ' プロジェクトの追加

            Me.shtProject.BeginUpdate()
            ' BeginUpdate is called only here, but Finally calls EndUpdate on every exit path,
            ' including the cancel returns above.
            SheetAddProject(original)

            ' プロジェクト履歴の書き込み

            GetProjectHistory()

        Catch ex As ApplicationException
            ShowApplicationException(ex)
        Catch ex As Exception
            ShowException(ex)
        Finally
            Me.shtProject.EndUpdate()
        End Try
    End Sub

    ''' <summary>
    ''' プロジェクトを削除する
    ''' </summary>
    Private Sub mnusubDelete_Click(sender As Object, e As EventArgs) Handles mnusubDelete.Click
        Try
            ' The update is begun before the confirmation, so Finally's EndUpdate balances it even
            ' when the user cancels.
            Me.shtProject.BeginUpdate()

            ' プロジェクトを削除しますか
            Dim projectName As String = Me.shtProject.GetText(0, Me.shtProject.ActivePosition.Row)
            Dim result As DialogResult = ShowConfirmMessage(MessageNoMainWindow.MessageProjectDelete, projectName)
            If result <> DialogResult.OK Then
                Exit Sub
            End If

            ' Only the sheet row is removed; nothing here deletes the project file. The history
            ' loses the entry the next time GetProjectHistory runs, at the latest on close.
            Me.shtProject.RemoveRow(Me.shtProject.ActivePosition.Row, False)
            SheetDisplayCheck()

        Catch ex As Exception
            ShowException(ex)
        Finally
            Me.shtProject.EndUpdate()
        End Try
    End Sub

    ''' <summary>
    ''' プロジェクト情報出力
    ''' </summary>
    Private Sub mnusubProjectOutput_Click(sender As Object, e As EventArgs) Handles mnusubProjectOutput.Click
        Try
            ' プロジェクト情報を出力しますか
            Dim projectName As String = Me.shtProject.GetText(0, Me.shtProject.ActivePosition.Row)
            Dim result As DialogResult = ShowConfirmMessage(MessageNoMainWindow.MessageProjectOutput, projectName)
            If result <> DialogResult.OK Then
                Exit Sub
            End If

            ' 保存先の指定

            Dim folderPath As String = String.Empty
            ' Choosing a folder other than OK aborts the output; the Using block disposes the
            ' dialog on that return too.
            Using fbd As FolderBrowserDialog = New FolderBrowserDialog()
                fbd.ShowNewFolderButton = True
                If fbd.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then
                    Return
                End If
                folderPath = fbd.SelectedPath
            End Using

            ' The parameterless GetSelectProject reads the active row, so the row that was
            ' confirmed above is the one that is output.
            Dim projectFile As SSS.Entity.ProjectGroup.ProjectFileEntity = GetSelectProject.ProjectData

            ' 出力中表示

            Using progress As ProgressDialog = New ProgressDialog
                progress.Text = Me.Text
                progress.Message = Me.MessageManager.GetMessage(MessageNoMainWindow.MessageOutputProcessing)
                ' Maps controller process states to numeric values passed in through
                ' StatusMessages. The same dictionary shape is built in PrintReport, with
                ' different entries.
                Dim statusMessages As Dictionary(Of VALRIVIA.Framework.UI.Forms.Control.ProcessState, Integer) = _
                    New Dictionary(Of VALRIVIA.Framework.UI.Forms.Control.ProcessState, Integer)
                statusMessages.Add(ProcessState.Writing, 3)
                statusMessages.Add(ProcessState.CompleteReport, 1)
                statusMessages.Add(ProcessState.ErrorReport, 42)
                Dim reportType As Integer = Convert.ToInt32(AppUtils.GetAppSetting("ReportType"))

                ' Each report run gets its own clone of the control manager's resource rather than
                ' the shared instance.
                Dim reportController As Controller.ReportController = New Controller.ReportController( _
                    Me.CultureEntity.Name, projectFile, Me.Settings, Me.MessageManager, _
                    reportType, Me.CountryInformationCollection, Me.Constants, Me.CoefficientCorrects, _
                    Me.ControlManager.Resource.Clone())
                ' Handlers, SynchronizingObject and MaxPercentage are all set before
                ' BeginOutputReport, so the progress dialog is wired up before the controller can
                ' raise its first event.
                reportController.StatusMessages = statusMessages
                AddHandler reportController.ProcessStateChanged, AddressOf progress.ProcessStateChanged
                AddHandler reportController.ProgressChanged, AddressOf progress.ProgressChanged
                reportController.SynchronizingObject = Me
                progress.MaxPercentage = reportController.MaxOutputProcess
                ' Output is started first and the modal ShowDialog follows, so this method stays
                ' inside the Using block until the progress dialog closes.
                reportController.BeginOutputReport(folderPath)
                progress.ShowDialog()
            End Using

        Catch ex As Exception
            ' Any failure, including a bad ReportType setting, is shown with the project output
            ' error message.
            ShowErrorMessage(MessageNoMainWindow.ErrorMessageProjectOutput, ex)
        End Try
    End Sub

    ''' <summary>
    ''' 印刷プレビュー(&V)
    ''' </summary>
    Private Sub FilePreviewToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FilePreviewToolStripMenuItem.Click
        Try
            ' プロジェクトを印刷しますか
            Dim projectName As String = Me.shtProject.GetText(0, Me.shtProject.ActivePosition.Row)
            Dim result As DialogResult = ShowConfirmMessage(MessageNoMainWindow.MessageProjectPreview, projectName)
            If result <> DialogResult.OK Then
                Exit Sub
            End If

            ' The ReportType setting is read on each print request, so a changed setting applies
            ' without a restart.
            Dim reportType As Integer = Convert.ToInt32(AppUtils.GetAppSetting("ReportType"))
            PrintReport(True, reportType)

        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 印刷(&P)
    ''' </summary>
    Private Sub FilePrintToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FilePrintToolStripMenuItem.Click
        Try
            ' プロジェクトを印刷しますか
            Dim projectName As String = Me.shtProject.GetText(0, Me.shtProject.ActivePosition.Row)
            Dim result As DialogResult = ShowConfirmMessage(MessageNoMainWindow.MessageProjectPrint, projectName)
            If result <> DialogResult.OK Then
                Exit Sub
            End If

            Dim reportType As Integer = Convert.ToInt32(AppUtils.GetAppSetting("ReportType"))
            PrintReport(False, reportType)

        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

#End Region

#Region "ファイル"

    ''' <summary>
    ''' 終了する
    ''' </summary>
    Private Sub mnusubClose_Click(sender As Object, e As EventArgs) Handles mnusubClose.Click
        Try
            Me.Close()

        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

#End Region

#Region "設定"

    ''' <summary>
    ''' 設定を行う
    ''' </summary>
    Private Sub mnusubSetting_Click(sender As Object, e As EventArgs) Handles mnusubSetting.Click
        Try
            ' The settings dialog is modal. DeviceInformation is cleared, so only the application
            ' settings are edited from this window.
            Using settingForm As SSS.Setting = New SSS.Setting()
                settingForm.DeviceInformation = Nothing
                settingForm.ApplicationSetting = Me.ApplicationSetting
                Dim result As DialogResult = settingForm.ShowDialog(Me)
                ' Only a Yes result copies the edited settings back. SheetDisplaySetting then
                ' re-applies column visibility and widths.
                If result <> DialogResult.Yes Then
                    Exit Sub
                End If

                Me.ApplicationSetting = settingForm.ApplicationSetting
                SheetDisplaySetting()
            End Using
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 気温データ読込(&I)
    ''' </summary>
    Private Sub mnusubOpenTemperatureImport_Click(sender As Object, e As EventArgs) Handles mnusubOpenTemperatureImport.Click
        Try
            ' Temperature import and export are modal dialogs that share this window's country
            ' collection and application settings.
            Using ti As TemperatureImport = New TemperatureImport
                ti.CountryInformationCollection = Me.CountryInformationCollection
                ti.ApplicationSetting = Me.ApplicationSetting
                ti.ShowDialog(Me)
            End Using

        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 気温データ書出(&E)
    ''' </summary>
    Private Sub mnusubOpenTemperatureExport_Click(sender As Object, e As EventArgs) Handles mnusubOpenTemperatureExport.Click
        Try
            Using ti As TemperatureExport = New TemperatureExport
                ti.CountryInformationCollection = Me.CountryInformationCollection
                ti.ApplicationSetting = Me.ApplicationSetting
                ti.ShowDialog(Me)
            End Using

        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

#End Region

#Region "ヘルプ"

    Private Sub mnusubHelp_Click(sender As Object, e As EventArgs) Handles mnusubHelp.Click
        Try
            ' The help command shows the splash screen.
            ShowSplash()

        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

#End Region

#Region "ツールストリップ"

    ''' <summary>
    ''' Every toolbar button forwards to its matching menu handler, so both paths share the same
    ''' confirmation, error handling and enablement.
    ''' </summary>
    Private Sub tlsbtnNew_Click(sender As Object, e As EventArgs) Handles tlsbtnNew.Click
        mnusubNew_Click(sender, e)
    End Sub

    Private Sub tlsbtnOpen_Click(sender As Object, e As EventArgs) Handles tlsbtnOpen.Click
        mnusubOpen_Click(sender, e)
    End Sub

    Private Sub tlsbtnCopy_Click(sender As Object, e As EventArgs) Handles tlsbtnCopy.Click
        mnusubCopy_Click(sender, e)
    End Sub

    Private Sub tlsbtnDelete_Click(sender As Object, e As EventArgs) Handles tlsbtnDelete.Click
        mnusubDelete_Click(sender, e)
    End Sub

    Private Sub tlsbtnDisplay_Click(sender As Object, e As EventArgs) Handles tlsbtnDisplay.Click
        mnusubDisplay_Click(sender, e)
    End Sub

    Private Sub tlsbtnDisplayDetails_Click(sender As Object, e As EventArgs) Handles tlsbtnDisplayDetails.Click
        mnusubDisplayDetails_Click(sender, e)
    End Sub

    Private Sub tlsbtnSetting_Click(sender As Object, e As EventArgs) Handles tlsbtnSetting.Click
        mnusubSetting_Click(sender, e)
    End Sub

    Private Sub PreviewToolStripButton_Click(sender As Object, e As EventArgs) Handles PreviewToolStripButton.Click
        FilePreviewToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub PrintToolStripButton_Click(sender As Object, e As EventArgs) Handles PrintToolStripButton.Click
        FilePrintToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub tlsbtnClose_Click(sender As Object, e As EventArgs) Handles tlsbtnClose.Click
        mnusubClose_Click(sender, e)
    End Sub

#End Region

#Region "シート"

    ''' <summary>
    ''' シート ダブルクリックイベント
    ''' </summary>
    Private Sub shtProject_CellDoubleClick(sender As Object, e As ClickEventArgs) Handles shtProject.CellDoubleClick
        Try
            ' Uses the double-clicked row from the event rather than the active position.
            ExcuteProject(e.Row)
            Exit Sub
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

#End Region

#End Region

#Region "初期処理"

    ''' <summary>
    ''' この機能を処理するためのリソースを初期化します. 
    ''' </summary>
    Protected Overrides Sub Initialize()
        ' The base class initializes first. HistoryList must already be assigned, because its
        ' entries are read below.
        MyBase.Initialize()

        Try
            Me.shtProject.BeginUpdate()

            ' シートの設定

            Me.shtProject.CrossCursor = Cursors.Arrow
            Me.shtProject.SortEnabled = True
            ' Starts from zero rows; SheetAddProject grows MaxRows by one for each project it
            ' adds.
            Me.shtProject.MaxRows = 0

            ' プロジェクト管理情報

            Dim fileManager As Manager.ProjectFileManager = New Manager.ProjectFileManager()
            ' Loads each project listed in the history in history order. An entry whose file reads
            ' back as Nothing is skipped without a message.
            For Each item As Entity.ProjectGroup.ProjectHistoryEntity In Me.HistoryList.ProjectHistory.ProjectItem
                Dim projectFile As SSS.Entity.ProjectGroup.ProjectFileEntity = fileManager.Read(item.FilePath)
                If projectFile IsNot Nothing Then
                    Dim project As SSS.Entity.ProjectGroup.ProjectEntity = New Entity.ProjectGroup.ProjectEntity(item.FilePath, projectFile)
                    SheetAddProject(project)
                End If
            Next item

            ' 表示設定
            SheetDisplaySetting()

            ' 状態の確認
            SheetDisplayCheck()

            ' プロジェクト履歴の取得
            GetProjectHistory()

        Catch ex As Exception
            ' By the time control reaches here, GetProjectHistory above has already rebuilt the
            ' history from the loaded rows, so entries that could not be read drop out of it.
            ShowException(ex)
        Finally
            Me.shtProject.EndUpdate()
        End Try
    End Sub

#End Region

#Region "シート"

    ''' <summary>
    ''' 更新処理
    ''' </summary>
    Private Sub SheetUpdateProject()
        Try
            Me.shtProject.BeginUpdate()

            ' Rewrites all eleven columns of every row from the entity in its Tag. This relies on
            ' each row's Tag having been set by SheetAddProject.
            For row As Integer = 0 To Me.shtProject.MaxRows - 1

                Dim projectFile As SSS.Entity.ProjectGroup.ProjectFileEntity = CType(CType(Me.shtProject.Rows(row).Tag, SSS.Entity.ProjectGroup.ProjectEntity).ProjectData, SSS.Entity.ProjectGroup.ProjectFileEntity)

                Me.shtProject.SetValue(0, row, projectFile.ProjectName)
                Me.shtProject.SetValue(1, row, projectFile.UserName)
                Me.shtProject.SetValue(2, row, projectFile.InsertDate)
                Me.shtProject.SetValue(3, row, projectFile.UpdateDate)
                Me.shtProject.SetValue(4, row, projectFile.Note)
                Me.shtProject.SetValue(5, row, projectFile.Address)
                Me.shtProject.SetValue(6, row, projectFile.EndUserName)
                Me.shtProject.SetValue(7, row, projectFile.InstalledTraderName)
                Me.shtProject.SetValue(8, row, projectFile.InstalledDate)
                Me.shtProject.SetValue(9, row, projectFile.TrialDate)
                Me.shtProject.SetValue(10, row, projectFile.PersonInChargeName)
                projectFile = Nothing
            Next row

            ' Re-applies row height, column widths and command enablement after the refresh.
            SheetDisplayCheck()

        Catch ex As Exception
            ShowException(ex)
        Finally
            Me.shtProject.EndUpdate()
        End Try
    End Sub

    ''' <summary>
    ''' 表示設定
    ''' </summary>
    Private Sub SheetDisplaySetting()
        Try
            Me.shtProject.BeginUpdate()

            ' プロジェクト基本情報の表示設定
            For position As Integer = 0 To Me.shtProject.MaxColumns - 1
                ' Column visibility comes from the display settings list by the same index. The
                ' list therefore needs at least MaxColumns entries, or the indexer throws.
                Me.shtProject.Columns(position).Hidden = Not Me.Settings.DisplayAndUnitSetting.ProjectDisplaySettingList(position).ItemDisplay
            Next position

            ' 列幅調整
            Me.shtProject.AutofitColumnWidth(2)
            ' Columns 2, 3, 8 and 9 receive InsertDate, UpdateDate, InstalledDate and TrialDate in
            ' SheetAddProject and SheetUpdateProject, so these are the columns auto-fitted.
            Me.shtProject.AutofitColumnWidth(3)
            Me.shtProject.AutofitColumnWidth(8)
            Me.shtProject.AutofitColumnWidth(9)

        Finally
            Me.shtProject.EndUpdate()
        End Try
    End Sub

    ''' <summary>
    ''' 状態確認
    ''' </summary>
    Private Sub SheetDisplayCheck()
        ' 行の高さを設定する
        Me.shtProject.Rows.SetAllRowsHeight(RowHeight)

        ' 列幅調整
        Me.shtProject.AutofitColumnWidth(2)
        ' Widths are refitted here as well because this runs after rows are added, removed or
        ' refreshed, when those date values change.
        Me.shtProject.AutofitColumnWidth(3)
        Me.shtProject.AutofitColumnWidth(8)
        Me.shtProject.AutofitColumnWidth(9)

        ' メニュー有効・無効設定
        Dim sheetIsNothing As Boolean = (Me.shtProject.MaxRows > 0)
        ' sheetIsNothing is True when the sheet has at least one row. For example, after deleting
        ' the last row it becomes False and disables copy, delete, display, output, print and
        ' preview.
        Me.tlsbtnCopy.Enabled = sheetIsNothing
        Me.mnusubCopy.Enabled = sheetIsNothing
        Me.tlsbtnDelete.Enabled = sheetIsNothing
        Me.mnusubDelete.Enabled = sheetIsNothing
        Me.tlsbtnDisplay.Enabled = sheetIsNothing
        Me.mnusubDisplay.Enabled = sheetIsNothing
        Me.tlsbtnDisplayDetails.Enabled = sheetIsNothing
        Me.mnusubDisplayDetails.Enabled = sheetIsNothing
        Me.mnusubProjectOutput.Enabled = sheetIsNothing

        Me.FilePrintToolStripMenuItem.Enabled = sheetIsNothing
        Me.PrintToolStripButton.Enabled = sheetIsNothing
        Me.FilePreviewToolStripMenuItem.Enabled = sheetIsNothing
        Me.PreviewToolStripButton.Enabled = sheetIsNothing

    End Sub

    ''' <summary>
    ''' プロジェクトの追加
    ''' </summary>
    Private Sub SheetAddProject(ByVal project As SSS.Entity.ProjectGroup.ProjectEntity)
        ' プロジェクト情報の追加
        Me.shtProject.MaxRows += 1
        ' The new row is always appended at the bottom, one past the previous last index.
        Dim row As Integer = Me.shtProject.MaxRows - 1
        Dim projectFile As SSS.Entity.ProjectGroup.ProjectFileEntity = project.ProjectData
        Me.shtProject.SetValue(0, row, projectFile.ProjectName)
        Me.shtProject.SetValue(1, row, projectFile.UserName)
        Me.shtProject.SetValue(2, row, projectFile.InsertDate)
        Me.shtProject.SetValue(3, row, projectFile.UpdateDate)
        Me.shtProject.SetValue(4, row, projectFile.Note)
        Me.shtProject.SetValue(5, row, projectFile.Address)
        Me.shtProject.SetValue(6, row, projectFile.EndUserName)
        Me.shtProject.SetValue(7, row, projectFile.InstalledTraderName)
        Me.shtProject.SetValue(8, row, projectFile.InstalledDate)
        Me.shtProject.SetValue(9, row, projectFile.TrialDate)
        Me.shtProject.SetValue(10, row, projectFile.PersonInChargeName)
        projectFile = Nothing

        ' The entity is stored in the row's Tag. GetSelectProject, SheetUpdateProject and
        ' GetProjectHistory all read it back from there.
        Me.shtProject.Rows(row).Tag = project
        ' Runs after every add, so row height, widths and enablement follow the new row count.
        SheetDisplayCheck()
    End Sub

    ''' <summary>
    ''' プロジェクトを実行する
    ''' </summary>
    Private Sub ExcuteProject(ByVal row As Integer)
        ' The current cursor is saved so that Finally restores it, even if building the form
        ' throws.
        Dim oldCursor As Cursor = Cursor.Current
        Try
            Cursor.Current = Cursors.WaitCursor

            Dim selectionDeviceForm As SelectionDevice = New SelectionDevice() With _
            {
                .ApplicationSetting = Me.ApplicationSetting,
                .ShowProject = GetSelectProject(row),
                .CountryInformationCollection = Me.CountryInformationCollection,
                .Constants = Me.Constants,
                .CoefficientCorrects = Me.CoefficientCorrects,
                .MainForm = Me
            }
            ' The device selection form is shown modeless with this window as owner, so the wait
            ' cursor is reset as soon as it opens.
            selectionDeviceForm.Show(Me)
        Finally
            Cursor.Current = oldCursor
        End Try
    End Sub

    ''' <summary>
    ''' 選択プロジェクト情報取得
    ''' </summary>
    ''' <returns>選択プロジェクト情報</returns>
    Private Function GetSelectProject() As SSS.Entity.ProjectGroup.ProjectEntity
        ' Resolves the project from the sheet's active row.
        Return GetSelectProject(Me.shtProject.ActivePosition.Row)
    End Function

    ''' <summary>
    ''' 選択プロジェクト情報取得
    ''' </summary>
    ''' <returns>選択プロジェクト情報</returns>
    Private Function GetSelectProject(ByVal row As Integer) As SSS.Entity.ProjectGroup.ProjectEntity
        ' Returns the entity stored in that row's Tag; the row must have been added through
        ' SheetAddProject.
        Return CType(Me.shtProject.Rows(row).Tag, SSS.Entity.ProjectGroup.ProjectEntity)
    End Function

    ''' <summary>
    ''' 履歴にプロジェクト情報を登録
    ''' </summary>
    Private Sub GetProjectHistory()
        ' Clears the history and refills it from the sheet, so the history always mirrors the
        ' current rows. With sorting enabled, that means the sheet's displayed order.
        Me.HistoryList.ProjectHistory.Clear()

        For row As Integer = 0 To Me.shtProject.MaxRows - 1
            Dim project As SSS.Entity.ProjectGroup.ProjectEntity = _
                CType(Me.shtProject.Rows(row).Tag, Entity.ProjectGroup.ProjectEntity)

            ' Each row's entity supplies its own history entry.
            Dim history As SSS.Entity.ProjectGroup.ProjectHistoryEntity = project.GetHistory()

            Me.HistoryList.ProjectHistory.Add(history)
        Next row
    End Sub

#End Region

#Region "公開処理"

    ''' <summary>
    ''' プロジェクトの情報を更新する
    ''' </summary>
    Public Sub ProjectListUpdate(ByVal update As Boolean)
        ' The one-argument overload passes newProject False, so only the refresh branch can run.
        ' It depends on the FilePath of an entity built from this form's Name.
        ProjectListUpdate(update, False, New SSS.Entity.ProjectGroup.ProjectEntity(Me.Name.ToString))
    End Sub
    ''' <summary>
    ''' プロジェクトの情報を更新する
    ''' </summary>
    Public Sub ProjectListUpdate(ByVal update As Boolean, ByVal newProject As Boolean, ByVal project As SSS.Entity.ProjectGroup.ProjectEntity)
        ' 新規作成
        If newProject Then
            ' A new project is added only when it has a file path. A project with an empty path
            ' adds no row.
            If Not String.IsNullOrEmpty(project.FilePath) Then
                SheetAddProject(project)
            End If
        End If

        ' 更新
        If update Then
            ' A refresh rewrites every row, not just this project's. When both flags are set, the
            ' new row is added first and then refreshed with the others.
            If Not String.IsNullOrEmpty(project.FilePath) Then
                SheetUpdateProject()
            End If
        End If
    End Sub

    ''' <summary>
    ''' レポートの印刷
    ''' </summary>
    ''' <param name="preview">プレビュー表示するか</param>
    ''' <param name="reportType">帳票タイプ</param>
    Private Sub PrintReport(ByVal preview As Boolean, ByVal reportType As Integer)
        ' Prints the active row's project; both the print and preview commands call this after
        ' their own confirmation.
        Dim projectFile As SSS.Entity.ProjectGroup.ProjectFileEntity = GetSelectProject.ProjectData

        ' 印刷中表示

        Using progress As ProgressDialog = New ProgressDialog
            progress.Text = Me.Text
            If preview Then
                progress.Message = Me.MessageManager.GetMessage(MessageNoMainWindow.MessageOutputPreviewReady)
            Else
                progress.Message = Me.MessageManager.GetMessage(MessageNoMainWindow.MessageOutputPrintReady)
            End If
            Dim statusMessages As Dictionary(Of VALRIVIA.Framework.UI.Forms.Control.ProcessState, Integer) = _
                New Dictionary(Of VALRIVIA.Framework.UI.Forms.Control.ProcessState, Integer)
            ' The Writing value differs between preview and print, while the ErrorReport entry is
            ' the same for both.
            statusMessages.Add(ProcessState.ErrorReport, 42)
            If preview Then
                statusMessages.Add(ProcessState.Writing, 7)
            Else
                statusMessages.Add(ProcessState.Writing, 5)
            End If

            ' As in output, the controller receives a clone of the control manager's resource.
            Dim reportController As Controller.ReportController = New Controller.ReportController( _
                Me.CultureEntity.Name, projectFile, Me.Settings, Me.MessageManager, _
                reportType, Me.CountryInformationCollection, Me.Constants, Me.CoefficientCorrects, _
                Me.ControlManager.Resource.Clone())

            reportController.StatusMessages = statusMessages
            AddHandler reportController.ProcessStateChanged, AddressOf progress.ProcessStateChanged
            AddHandler reportController.ProgressChanged, AddressOf progress.ProgressChanged
            reportController.SynchronizingObject = Me
            ' The progress range comes from MaxPrintProcess here, instead of the MaxOutputProcess
            ' used for file output.
            progress.MaxPercentage = reportController.MaxPrintProcess
            ' The preview flag goes to the controller. The modal progress dialog then holds this
            ' method until printing or preview preparation finishes and the dialog closes.
            reportController.BeginPrintReport(preview)
            progress.ShowDialog()
        End Using

    End Sub

#End Region

End Class
