' Provides the project-information editing window: it fills its inputs from ShowProject's
' ProjectData, validates them, writes them back and saves the project through ProjectFileManager.
' The caller must set ShowProject and MainForm before Initialize runs, because Initialize hides
' the main window, reads the project and fills the dropdowns from the main window's input history.
' Edits reach the project data only through UpdateProjectInformation, which Update, Display and
' the close prompt all call. ChangeCheck compares the inputs with that data to decide whether
' anything is unsaved. On closing, the window either refreshes and re-shows the main window or
' hands the project on to a SelectionDevice window.
Imports Midarel.SSS.Common
Imports Midarel.SSS.Common.Const.ApplicationConst
Imports Midarel.SSS.Entity.ProjectGroup
Imports Midarel.SSS.Manager
Imports Midarel.SSS.Settings


''' <summary>
''' Menu items forward to the toolbar buttons, so each action's logic lives only in the toolbar
''' handlers.
''' </summary>
Public Class ProjectInformation

#Region "フィールド"
    ''' <summary>
    ''' Cleared only when the project is handed to SelectionDevice, so FormClosed then leaves the
    ''' main window hidden and does not refresh its list.
    ''' </summary>
    Private isShowMainWindow As Boolean = True
    ''' <summary>
    ''' Set after a save or after edits are copied into the project. It tells the main window
    ''' whether its project list needs refreshing.
    ''' </summary>
    Private isProjectUpdate As Boolean = False
    ''' <summary>
    ''' Makes the new-project unit conversion in UpdateProjectInformation run only once per window.
    ''' A second call, such as Display after Update, would otherwise convert values that are already
    ''' converted.
    ''' </summary>
    Private isUnitConverted As Boolean = False
#End Region

#Region "プロパティ"
    Private _ShowProject As ProjectEntity
    ''' <summary>
    ''' Read by Initialize, ChangeCheck and UpdateProject without a null check, so it must be set
    ''' before the form loads.
    ''' </summary>
    Public Property ShowProject() As ProjectEntity
        Get
            Return Me._ShowProject
        End Get
        Set(ByVal value As ProjectEntity)
            Me._ShowProject = value
        End Set
    End Property

    Private _MainForm As MainWindow
    ''' <summary>
    ''' Hidden in Initialize and shown again in FormClosed. It also supplies the input and project
    ''' histories.
    ''' </summary>
    Public Property MainForm() As MainWindow
        Get
            Return Me._MainForm
        End Get
        Set(ByVal value As MainWindow)
            Me._MainForm = value
        End Set
    End Property

    Private _IsNewProject As Boolean = False
    ''' <summary>
    ''' Decides whether UpdateProjectInformation applies the global unit settings and converts the
    ''' default conditions. It is also passed to the main window and to SelectionDevice.
    ''' </summary>
    Public Property IsNewProject() As Boolean
        Get
            Return Me._IsNewProject
        End Get
        Set(ByVal value As Boolean)
            Me._IsNewProject = value
        End Set
    End Property
#End Region

#Region "イベント"
    Private Sub ProjectInformation_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If Me.isShowMainWindow = True Then
                ' Passes the update flag, the new-project flag and the project, so the main list
                ' can add or refresh this entry before the window reappears.
                Me.MainForm.ProjectListUpdate(Me.isProjectUpdate, Me.IsNewProject, Me.ShowProject)
                Me.MainForm.Show()
            End If
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    Private Sub ProjectInformation_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Only a close started by the user is checked for unsaved edits. Any other close
            ' reason ends the window without a prompt.
            If e.CloseReason <> System.Windows.Forms.CloseReason.UserClosing Then
                Exit Sub
            End If
            ' If nothing differs from the project data, the close goes ahead with no question.
            If Me.ChangeCheck = False Then
                Exit Sub
            End If
            Dim confirmResult As System.Windows.Forms.DialogResult = Me.ShowConfirmMessage(MessageNoProjectInformation.MessageCloseCheck, _
                                                                                           MessageBoxButtons.YesNoCancel)
            ' Yes saves and closes only if the save succeeds. If the file dialog is cancelled,
            ' UpdateProject returns False and the window stays open. No closes and discards the
            ' edits. Cancel keeps the window open.
            If confirmResult = System.Windows.Forms.DialogResult.Yes Then
                Me.InputCheck()
                If Me.UpdateProject = True Then
                    Exit Sub
                End If
                e.Cancel = True
            ElseIf confirmResult = System.Windows.Forms.DialogResult.Cancel Then
                e.Cancel = True
            End If
        Catch itex As ApplicationException
            Me.ShowApplicationException(itex)
            e.Cancel = True
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    Private Sub mnusubUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnusubUpdate.Click
        Me.tlsbtnUpdate.PerformClick()
    End Sub

    Private Sub mnusubDisplay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnusubDisplay.Click
        Me.tlsbtnDisplay.PerformClick()
    End Sub

    Private Sub mnusubClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnusubClose.Click
        Me.tlsbtnClose.PerformClick()
    End Sub

    Private Sub mnusubHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnusubHelp.Click
        Try
            'スプラッシュ画面の表示
            Me.ShowSplash()
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    Private Sub tlsbtnUpdate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tlsbtnUpdate.Click
        Try
            Me.InputCheck()
            ' The save happens only after the inputs pass InputCheck and the user confirms with
            ' OK. UpdateProject's return value is ignored here, so cancelling the file dialog
            ' simply does nothing.
            If Me.ShowConfirmMessage(MessageNoProjectInformation.MessageSaveCheck) = System.Windows.Forms.DialogResult.OK Then
                Me.UpdateProject()
            End If
        Catch itex As ApplicationException
            Me.ShowApplicationException(itex)
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    Private Sub tlsbtnDisplay_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tlsbtnDisplay.Click
        Try
            Me.InputCheck()
            ' The edits are copied into the in-memory project without being saved to file.
            ' isProjectUpdate records this so SelectionDevice and the main list know the project
            ' changed.
            If Me.ChangeCheck = True Then
                Me.UpdateProjectInformation()
                Me.isProjectUpdate = True
            End If
            Dim form As New SelectionDevice
            form.ApplicationSetting = Me.ApplicationSetting
            form.ShowProject = Me.ShowProject
            form.IsNewProject = Me.IsNewProject
            form.CountryInformationCollection = Me.CountryInformationCollection
            form.Constants = Me.Constants
            form.CoefficientCorrects = Me.CoefficientCorrects
            form.MainForm = Me.MainForm
            form.IsProjectChange = Me.isProjectUpdate
            ' The main list is refreshed here because isShowMainWindow is cleared below, and
            ' FormClosed will therefore skip its own refresh.
            Me.MainForm.ProjectListUpdate(Me.isProjectUpdate)
            form.Show(Me.MainForm)
            Me.isShowMainWindow = False
            ' Because the inputs were just copied into the project data, ChangeCheck finds no
            ' difference if the closing check runs, so no save prompt appears.
            Me.Close()
        Catch itex As ApplicationException
            Me.ShowApplicationException(itex)
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    Private Sub tlsbtnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tlsbtnClose.Click
        Me.Close()
    End Sub

#End Region

    Protected Overrides Sub Initialize()
        MyBase.Initialize()
        ' Only the inputs compared by ChangeCheck, plus the insert date, are loaded. The update
        ' date always starts at today and is saved whenever UpdateProjectInformation runs.
        Me.MainForm.Hide()

        'プロジェクト情報を検索
        With Me.ShowProject.ProjectData
            Me.dtpInsertDate.Value = .InsertDate
            Me.txtProjectName.Text = .ProjectName
            Me.cboUserName.Text = .UserName
            Me.cboEndUserName.Text = .EndUserName
            Me.txtAddress.Text = .Address
            Me.cboInstalledTraderName.Text = .InstalledTraderName
            Me.dtpInstalledDate.Value = .InstalledDate
            Me.dtpTrialDate.Value = .TrialDate
            Me.cboPersonInChargeName.Text = .PersonInChargeName
            Me.txtNote.Text = .Note
        End With
        Me.dtpUpdateDate.Value = Date.Today

        'プルダウンの項目を追加
        With Me.MainForm.HistoryList.InputHistory
            ' Each dropdown keeps the project's own text and offers earlier entries of the same
            ' kind as suggestions.
            Me.cboUserName.Items.AddRange(.GetHistory(HistoryTypes.UserName))
            Me.cboEndUserName.Items.AddRange(.GetHistory(HistoryTypes.EndUserName))
            Me.cboInstalledTraderName.Items.AddRange(.GetHistory(HistoryTypes.InstalledTraderName))
            Me.cboPersonInChargeName.Items.AddRange(.GetHistory(HistoryTypes.PersonInChargeName))
        End With
    End Sub
    ''' <summary>
    ''' Returns True only when the file was written. It returns False if the user cancels the save
    ''' dialog, and it throws on a duplicate or on a write failure.
    ''' </summary>
    Private Function UpdateProject() As Boolean
        Try
            'ファイルが見つからない場合は、ダイアログから選択
            If String.IsNullOrEmpty(Me.ShowProject.FilePath) Then
                ' A project with no path yet, such as a new one, gets its path from a save dialog
                ' filtered to XML files.
                Me.ShowProject.FilePath = Me.GetSaveFileName(String.Empty, "XML File|*.xml")
                If String.IsNullOrEmpty(Me.ShowProject.FilePath) Then
                    Return False
                Else
                    '同一プロジェクトがリストに存在するかチェック
                    If Me.MainForm.HistoryList.ProjectHistory.SameProjectCheck(Me.ShowProject.FilePath) = True Then
                        ' The path is cleared before throwing, so the next save attempt opens the
                        ' dialog again instead of reusing the duplicate path.
                        Me.ShowProject.FilePath = String.Empty
                        Throw New ApplicationException(Me.MessageManager.GetMessage(MessageNoProjectInformation.ErrorMessageSameProject))
                    End If
                End If
            End If
            If Me.ChangeCheck = True Then
                ' Edits are copied into the project data before writing, so the file holds the
                ' current inputs. Afterwards ChangeCheck reports no change, and closing does not
                ' prompt again.
                Me.UpdateProjectInformation()
            End If

            '上書き
            Dim writer As New ProjectFileManager
            writer.Write(Me.ShowProject)
            Me.isProjectUpdate = True
            Return True '上書きされたので、trueを返す
        Catch itex As ApplicationException
            ' Validation messages are passed through unchanged so callers can tell them apart from
            ' write failures, which are traced and wrapped below.
            Throw
        Catch ex As Exception
            Midarel.SSS.Common.Trace.Write(ex)
            Throw New Exception(Me.MessageManager.GetMessage(MessageNoProjectInformation.ErrorMessageProjectWrite), ex)
        End Try
    End Function
    ''' <summary>
    ''' Returns True when any compared input differs from the project data; for example, editing
    ''' only the note returns True. The insert and update dates are not compared, so they never
    ''' count as a change.
    ''' </summary>
    Private Function ChangeCheck() As Boolean
        With Me.ShowProject.ProjectData
            If Me.txtProjectName.Text = .ProjectName AndAlso _
               Me.cboUserName.Text = .UserName AndAlso _
               Me.cboEndUserName.Text = .EndUserName AndAlso _
               Me.txtAddress.Text = .Address AndAlso _
               Me.cboInstalledTraderName.Text = .InstalledTraderName AndAlso _
               Me.dtpInstalledDate.Value = .InstalledDate AndAlso _
               Me.dtpTrialDate.Value = .TrialDate AndAlso _
               Me.cboPersonInChargeName.Text = .PersonInChargeName AndAlso _
               Me.txtNote.Text = .Note Then
                Return False
            Else
                Return True
            End If
        End With
    End Function

    Private Sub InputCheck()
        If String.IsNullOrEmpty(Me.txtProjectName.Text) Then
            '必須入力チェク
            Throw New ApplicationException(Me.MessageManager.GetMessage(MessageNoProjectInformation.ErrorMessageProjectName))
        End If
        ' The comparison is strict: an installation date equal to the trial date passes.
        ' Installation on the 10th with a trial on the 9th fails.
        If Me.dtpInstalledDate.Value > Me.dtpTrialDate.Value Then
            '据付は試運転日より前の日付でなければならない
            Throw New ApplicationException(Me.MessageManager.GetMessage(MessageNoProjectInformation.ErrorMessageTrialDate))
        End If
    End Sub

    ''' <summary>
    ''' Copies every input, including both dates, into the project data and records the four
    ''' dropdown values in the input history.
    ''' </summary>
    Private Sub UpdateProjectInformation()
        With Me.ShowProject.ProjectData
            .InsertDate = Me.dtpInsertDate.Value
            .UpdateDate = Me.dtpUpdateDate.Value
            .ProjectName = Me.txtProjectName.Text
            .UserName = Me.cboUserName.Text
            .EndUserName = Me.cboEndUserName.Text
            .Address = Me.txtAddress.Text
            .InstalledTraderName = Me.cboInstalledTraderName.Text
            .InstalledDate = Me.dtpInstalledDate.Value
            .TrialDate = Me.dtpTrialDate.Value
            .PersonInChargeName = Me.cboPersonInChargeName.Text
            .Note = Me.txtNote.Text
        End With
        Me.MainForm.HistoryList.InputHistory.Add(HistoryTypes.UserName, Me.cboUserName.Text)
        Me.MainForm.HistoryList.InputHistory.Add(HistoryTypes.EndUserName, Me.cboEndUserName.Text)
        Me.MainForm.HistoryList.InputHistory.Add(HistoryTypes.InstalledTraderName, Me.cboInstalledTraderName.Text)
        Me.MainForm.HistoryList.InputHistory.Add(HistoryTypes.PersonInChargeName, Me.cboPersonInChargeName.Text)
        ' Runs only for a new project and only on the first call, as guarded by isUnitConverted.
        ' It takes the current global unit settings and converts the default selection conditions
        ' to match them.
        If Me.IsNewProject = True AndAlso Me.isUnitConverted = False Then
            Me.isUnitConverted = True
            With Me.ShowProject.ProjectData.UnitSetting
                .TemperatureUnitType = Settings.DisplayAndUnitSetting.GetTemperatureUnitSetting
                .DiameterUnitType = Settings.DisplayAndUnitSetting.GetDiameterUnitSetting
                .WeightUnitType = Settings.DisplayAndUnitSetting.GetWeightUnitSetting
                .AbilityUnitType = Settings.DisplayAndUnitSetting.GetAbilityUnitSetting
                .CalorieUnitType = Settings.DisplayAndUnitSetting.GetCalorieUnitSetting
            End With
            With Me.ShowProject.ProjectData.EquipmentSelectionConditionsEntity
                ' This applies only to new projects. The defaults are in Celsius (named Kelvin here)
                ' and are converted to Fahrenheit when the unit setting is Fahrenheit.
                If Me.ShowProject.ProjectData.UnitSetting.TemperatureUnitType <> TemperatureSetting.Kelvin Then
                    .HeatingThermoOffTemperature = Common.UnitCalculate.TemperatureCalculate(.HeatingThermoOffTemperature, TemperatureSetting.Kelvin, TemperatureSetting.Fahrenheit)
                    .T1AirTemperature = Common.UnitCalculate.TemperatureCalculate(.T1AirTemperature, TemperatureSetting.Kelvin, TemperatureSetting.Fahrenheit)
                    .T1WaterTemperature = Common.UnitCalculate.TemperatureCalculate(.T1WaterTemperature, TemperatureSetting.Kelvin, TemperatureSetting.Fahrenheit)
                    .T3AirTemperature = Common.UnitCalculate.TemperatureCalculate(.T3AirTemperature, TemperatureSetting.Kelvin, TemperatureSetting.Fahrenheit)
                    .T3WaterTemperature = Common.UnitCalculate.TemperatureCalculate(.T3WaterTemperature, TemperatureSetting.Kelvin, TemperatureSetting.Fahrenheit)
                    .WaterTemperatureHigh = Common.UnitCalculate.TemperatureCalculate(.WaterTemperatureHigh, TemperatureSetting.Kelvin, TemperatureSetting.Fahrenheit)
                    .WaterTemperatureMiddle = Common.UnitCalculate.TemperatureCalculate(.WaterTemperatureMiddle, TemperatureSetting.Kelvin, TemperatureSetting.Fahrenheit)
                    .WaterTemperatureLow = Common.UnitCalculate.TemperatureCalculate(.WaterTemperatureLow, TemperatureSetting.Kelvin, TemperatureSetting.Fahrenheit)
                    .HeatingSetTemperature = Common.UnitCalculate.TemperatureCalculate(.HeatingSetTemperature, TemperatureSetting.Kelvin, TemperatureSetting.Fahrenheit)
                    .CoolingSetTemperature = Common.UnitCalculate.TemperatureCalculate(.CoolingSetTemperature, TemperatureSetting.Kelvin, TemperatureSetting.Fahrenheit)
                    .CoolingThermoOffTemperature = Common.UnitCalculate.TemperatureCalculate(.CoolingThermoOffTemperature, TemperatureSetting.Kelvin, TemperatureSetting.Fahrenheit)
                End If
                ' The required capacity is treated as a kcal value. It is converted to kW whenever
                ' the chosen ability unit is not kcal.
                If Me.ShowProject.ProjectData.UnitSetting.AbilityUnitType <> AbilitySetting.Kcal Then
                    .RequiredCapacity = Common.UnitCalculate.AbilityCalculate(.RequiredCapacity, AbilitySetting.Kcal, AbilitySetting.Kw)
                End If
            End With
        End If
    End Sub
End Class
