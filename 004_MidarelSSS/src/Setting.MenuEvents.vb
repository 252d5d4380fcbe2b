' Handles the menu, toolbar, tab, combo-box and sheet events of the settings form. The form edits
' the settings in _newApplicationSetting, and _showSetting is the one on screen. Changing the
' selection first stores the screen into the outgoing setting with GetShowSettings, then loads the
' new one with GetShowSettings' counterpart SetShowSettings. Adding or deleting an equipment cost
' row updates _costSetting, _localUnitNameList and, on delete, _showSetting's cost settings
' together. While _isInitial is True, most handlers skip their work so that loading values into
' controls does not count as a user edit.
Imports VALRIVIA.Framework.Common
Imports VALRIVIA.Framework.UI.Forms.Control
Imports GrapeCity.Win.ElTabelleSheet
Imports Midarel.SSS.Entity.SettingGroup
Imports Midarel.SSS.Common

Partial Public Class Setting
    Inherits BaseWindow

#Region "定数"
#End Region

#Region "メンバー変数"
#End Region

#Region "#Windows フォーム デザイナ制御のコード "

#End Region

    ''' <summary>
    ''' The caller that showed the form gets DialogResult Yes when _isUpdate is True and No
    ''' otherwise. This is set in FormClosed rather than FormClosing, so it only applies to a close
    ''' that was not cancelled.
    ''' </summary>
    Private Sub ProjectInformation_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            If _isUpdate = True Then
                Me.DialogResult = Windows.Forms.DialogResult.Yes
            Else
                Me.DialogResult = Windows.Forms.DialogResult.No
            End If

        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Only a close started by the user is checked. If ChangeCheck returns False, the form closes
    ''' with no prompt. Yes validates and saves before closing, No closes without saving, and Cancel
    ''' keeps the form open.
    ''' </summary>
    Private Sub Setting_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If e.CloseReason = CloseReason.UserClosing Then
                If Not ChangeCheck() Then
                    Return
                End If
                Dim result As DialogResult = ShowConfirmMessage(MessageNoSettings.MessageCloseCheck, MessageBoxButtons.YesNoCancel)
                If result = Windows.Forms.DialogResult.Yes Then
                    '͒l`FbN
                    SettingCheck()
                    '[^̍X
                    SaveApplicationSetting()
                ElseIf result = Windows.Forms.DialogResult.Cancel Then
                    e.Cancel = True
                End If
            End If
        Catch ex As ApplicationException
            ' An ApplicationException raised while checking or saving is shown, and the close is
            ' cancelled so the user can correct the input. Any other exception is reported as a
            ' save error and the close is not cancelled.
            ShowApplicationException(ex)
            e.Cancel = True
        Catch ex As Exception
            ShowErrorMessage(MessageNoSettings.ErrorMessageSaveSettings, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Validation runs before the confirmation, so invalid input stops the update before the user
    ''' is asked. Only an OK answer reaches SaveApplicationSetting.
    ''' </summary>
    Private Sub mnusubUpdate_Click(sender As Object, e As EventArgs) Handles mnusubUpdate.Click
        Try
            '[^̍X
            SettingCheck()

            If ShowConfirmMessage(MessageNoSettings.MessageSaveCheck) <> Windows.Forms.DialogResult.OK Then
                Return
            End If

            '[^̍X
            SaveApplicationSetting()
        Catch ex As ApplicationException
            ShowApplicationException(ex)
        Catch ex As Exception
            ShowErrorMessage(MessageNoSettings.ErrorMessageSaveSettings, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Creates a setting under the first number GetFreeSettingNo reports as free, adds it to the
    ''' collection and shows it.
    ''' </summary>
    Private Sub mnusubNewSetting_Click(sender As Object, e As EventArgs) Handles mnusubNewSetting.Click
        Try
            '\VK쐬
            Dim newNo As Integer = _newApplicationSetting.GetFreeSettingNo()
            Dim newSetting As New SettingEntity(newNo, True)
            ' The display name is built from the number through NoDisplayFormat, so the name
            ' starts out tied to its number.
            newSetting.SettingName = String.Format(NoDisplayFormat, newNo)
            _newApplicationSetting.SettingCollection.Add(newSetting)
            ' The combo box is bound to a fresh array copy of the collection, so it has to be
            ' rebound after every Add or Remove for the list to show the change.
            tlscboSetting.ComboBox.DataSource = _newApplicationSetting.SettingCollection.ToArray

            '޲ݒl\l
            tlscboSetting.ComboBox.SelectedValue = newNo
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    Private Sub SettingCopyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SettingCopyToolStripMenuItem.Click
        Try
            '\쐬
            Dim CloneSetting As SettingEntity = _showSetting.Clone()
            CloneSetting.SettingNo = _newApplicationSetting.GetFreeSettingNo()
            CloneSetting.SettingName = String.Format(NoDisplayFormat, CloneSetting.SettingNo)
            _newApplicationSetting.SettingCollection.Add(CloneSetting)
            tlscboSetting.ComboBox.DataSource = _newApplicationSetting.SettingCollection.ToArray

            '޲ݒl\l
            tlscboSetting.ComboBox.SelectedValue = CloneSetting.SettingNo
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    Private Sub mnusubDeleteSetting_Click(sender As Object, e As EventArgs) Handles mnusubDeleteSetting.Click
        Try
            '\폜
            '^ID0̂͏폜ł
            If tlscboSetting.ComboBox.SelectedIndex = 0 Then
                Return
            End If

            Dim result As DialogResult = ShowConfirmMessage(MessageNoSettings.MessageSettingDeleteCheck, tlscboSetting.Text)
            If result <> Windows.Forms.DialogResult.OK Then
                Return
            End If

            ' The deleted setting is removed without GetShowSettings, because its screen values
            ' are discarded. After rebinding, whatever entry the combo selects is loaded into
            ' _showSetting and onto the screen.
            _newApplicationSetting.SettingCollection.Remove(_showSetting)
            tlscboSetting.ComboBox.DataSource = _newApplicationSetting.SettingCollection.ToArray

            '\l
            _showSetting = _newApplicationSetting.GetShowSetting(Convert.ToInt32(tlscboSetting.ComboBox.SelectedValue))
            SetShowSettings()
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    Private Sub mnusubAddDevice_Click(sender As Object, e As EventArgs) Handles mnusubAddDevice.Click
        Try
            '݂̃VgĂP[gp[ۑ
            UpdateCostList(shtLocalSupplyDevice)

            'ݒł[̓ID擾(ݒł1-999)
            Dim equipmentid As String = _localUnitNameList.GetLocalNewID()
            '1000ȏ̏ꍇޯ޳
            If String.IsNullOrEmpty(equipmentid) Then
                ShowWarningMessage(MessageNoSettings.WarningMessageLocalIdMax)
                Return
            End If

            '[P[ݒɒl
            Dim setting As New UnitCostEntity
            setting.EquipmentType = UnitCostTypes.Device
            setting.EquipmentID = equipmentid
            setting.EquipmentCost = 0
            setting.MaterialCost = 0
            setting.InstallCost = 0
            _costSetting.CostSettingList.Add(setting)
            '[ݒɒl
            Dim localList As New LocalSupplyUnitEntity
            localList.EquipmentID = equipmentid
            localList.EquipmentName = String.Empty
            _localUnitNameList.Add(localList)

            'P[gpɃfύX
            UpdateLocalUnitList(shtLocalSupplyDevice)

            '[ؑ֗̕p[̐ݒVgŕ\
            SetCostSheet(shtLocalSupplyDevice, UnitCostTypes.Local, shtLocalSupplyDevice.MaxRows)

            ChangeDeviceDeleteButton()

        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    Private Sub mnusubDeleteDevice_Click(sender As Object, e As EventArgs) Handles mnusubDeleteDevice.Click
        Try
            '݂̃VgĂP[gp[ۑ
            UpdateCostList(shtLocalSupplyDevice)

            'Nườ޸ςȂ΂1-9990̓f[^폜޲ݒ肳Ȃ
            Dim activeRow As Integer = shtLocalSupplyDevice.ActivePosition.Row
            ' An ActivePosition.Row of -1 means no row is active, so there is nothing to delete.
            If activeRow = -1 Then
                Exit Sub
            End If

            'P[擾_CA[W
            'Nườ޸ėp
            Dim set_result As Boolean = False
            'L[ΏۍsHolder
            Dim Holder As Integer = 0

            ' Holder counts sheet rows in CostSettingList order. Local and Device entries each
            ' take one row, and entries of other types take none. Only Device rows can match
            ' activeRow, because Local entries only advance the count. For example, with [Local,
            ' Local, Device A, Device B] and activeRow 3, the two Local entries bring Holder to 2.
            ' A does not match and brings it to 3, and B then matches and is deleted.
            For Each setting As UnitCostEntity In _costSetting.CostSettingList
                Select Case setting.EquipmentType
                    Case UnitCostTypes.Local
                        Holder = Holder + 1
                    Case UnitCostTypes.Device
                        If activeRow = Holder Then
                            ' The confirmation shows the form's Name. Any answer other than OK
                            ' leaves the lists unchanged.
                            Dim result As DialogResult = ShowConfirmMessage(MessageNoSettings.MessageChargeDeleteCheck, Me.Name)
                            If result <> Windows.Forms.DialogResult.OK Then
                                Exit Sub
                            End If
                            'ڂƂ̖̃AZbg폜p
                            Dim remove_local As New LocalSupplyUnitEntity

                            'P[폜
                            remove_local.EquipmentID = setting.EquipmentID
                            ' The row is removed from both _costSetting and _showSetting's
                            ' UnitCostSetting. Its name entry is removed through a new
                            ' LocalSupplyUnitEntity that carries only the same EquipmentID.
                            _costSetting.Delete(setting)
                            _showSetting.CostSetting.UnitCostSetting.Delete(setting)

                            'nݒ[폜
                            _localUnitNameList.Delete(remove_local)
                            _showSetting.CostSetting.LocalSupplySetting.Delete(remove_local)

                            'nύX
                            set_result = True

                            'Ԃ̃[ʂo^玟̃[ݒLON
                            Exit For
                        Else
                            Holder = Holder + 1
                        End If
                End Select
            Next

            If set_result Then
                '[̐ݒVgŕ\
                SetCostSheet(shtLocalSupplyDevice, UnitCostTypes.Local, activeRow - 1)

                ChangeDeviceDeleteButton()
            End If

        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    Private Sub mnusubClose_Click(sender As Object, e As EventArgs) Handles mnusubClose.Click
        Me.Close()
    End Sub

    Private Sub mnusubHelp_Click(sender As Object, e As EventArgs) Handles mnusubHelp.Click
        Try
            ShowSplash()
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    Private Sub tlsbtnUpdate_Click(sender As Object, e As EventArgs) Handles tlsbtnUpdate.Click
        ' The toolbar buttons call the matching menu handlers, so both entry points share the same
        ' checks, prompts and exception handling.
        mnusubUpdate_Click(sender, e)
    End Sub

    Private Sub tlsbtnNewSetting_Click(sender As Object, e As EventArgs) Handles tlsbtnNewSetting.Click
        mnusubNewSetting_Click(sender, e)
    End Sub

    Private Sub SettingCopyToolStripButton_Click(sender As Object, e As EventArgs) Handles SettingCopyToolStripButton.Click
        SettingCopyToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub tlsbtnDeleteSetting_Click(sender As Object, e As EventArgs) Handles tlsbtnDeleteSetting.Click
        mnusubDeleteSetting_Click(sender, e)
    End Sub

    Private Sub tlsbtnAddDevice_Click(sender As Object, e As EventArgs) Handles tlsbtnAddDevice.Click
        mnusubAddDevice_Click(sender, e)
    End Sub

    Private Sub tlsbtnDeleteDevice_Click(sender As Object, e As EventArgs) Handles tlsbtnDeleteDevice.Click
        mnusubDeleteDevice_Click(sender, e)
    End Sub

    Private Sub tlsbtnClose_Click(sender As Object, e As EventArgs) Handles tlsbtnClose.Click
        mnusubClose_Click(sender, e)
    End Sub

    ''' <summary>
    ''' The delete commands are enabled or disabled even during initial loading. Only the switch of
    ''' the displayed setting is skipped while _isInitial is True.
    ''' </summary>
    Private Sub tlscboSetting_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tlscboSetting.SelectedIndexChanged
        Try
            '^ID0ԂȂ烁j[폜ۂDisable
            If tlscboSetting.ComboBox.SelectedIndex = 0 Then
                tlsbtnDeleteSetting.Enabled = False
                mnusubDeleteSetting.Enabled = False
            Else
                tlsbtnDeleteSetting.Enabled = True
                mnusubDeleteSetting.Enabled = True
            End If
            '֐
            If _isInitial Then
                Return
            End If

            'O̐ݒl擾
            GetShowSettings(_showSetting)

            '\l
            _showSetting = _newApplicationSetting.GetShowSetting(Convert.ToInt32(tlscboSetting.ComboBox.SelectedValue))
            SetShowSettings()
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Every tab change refreshes the device menu. Moving to the OtherFuel tab also takes the cost
    ''' sheets into the cost list and refreshes the initial cost of electricity before the sheet
    ''' shows it.
    ''' </summary>
    Private Sub tabMain_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tabMain.SelectedIndexChanged
        Try
            '[ؑւ[jw
            ChangeDeviceMenu()

            'Ec͋@̃^ւƂ͈ˑpCķύX^ł
            Select Case tabMain.SelectedIndex
                Case SettingsMainTabIndex.OtherFuel
                    '݂̃VgĂP[gp[ۑ
                    UpdateCostList()

                    'UV[g
                    UpdateElectricityInitialCost()
                    '\ײقĂ
                    shtInitialCost.SetValue(InitialCostColumn.IniCost, 0, DirectCast(_showSetting.OtherFuelSetting.Electricity, EnergyTemplateEntity).InitialCost)

                Case Else
            End Select
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>Sheet(\ڐݒ)sN</summary>
    Private Sub shtDisplayItem_CellNotify(sender As Object, e As CellNotifyEventArgs) Handles shtDisplayItem.CellNotify
        Try
            'I𔻒f{I΁AݎcĂsΏ
            If e.Name = CellNotifyEvents.OnUserButtonClicked Then
                If Convert.ToInt16(shtDisplayItem.ActiveCell.Value) = DisplayType.Hide Then
                    '\ŏ1̂Ƃ蒼
                    For i As Integer = 0 To shtDisplayItem.MaxRows - 1
                        If Convert.ToInt16(shtDisplayItem(0, i).Value) = DisplayType.show Then
                            If e.Position.Row <> i Then
                                'Shown\
                                Exit Sub
                            End If
                        End If
                    Next

                    '\
                    shtDisplayItem.ActiveCell.Value = CInt(DisplayType.show)
                    ShowWarningMessage(MessageNoSettings.WarningMessageDisplayItem)
                End If

            End If
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The currency text box and the calorie and weight radio buttons share one handler. The digit
    ''' settings are rebuilt only after initial loading, because radio buttons also raise
    ''' CheckedChanged while values are being set.
    ''' </summary>
    Private Sub UnitSetting_Changed(sender As Object, e As EventArgs) Handles txtCurrency.TextChanged, rdoCalorie1.CheckedChanged, rdoCalorie2.CheckedChanged, rdoWeight2.CheckedChanged, rdoWeight1.CheckedChanged
        Try
            If Not _isInitial Then
                '\ΐݒύX
                SetDigitSetting()
            End If
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same rule as UnitSetting_Changed: a change to the digit combo rebuilds the digit settings
    ''' except during initial loading.
    ''' </summary>
    Private Sub cboDigit_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboDigit.SelectedIndexChanged
        Try
            If Not _isInitial Then
                '\ΐݒύX
                SetDigitSetting()
            End If
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    Private Sub StartWeek_CheckedChanged(sender As Object, e As EventArgs) Handles rdoStartWeekday2.CheckedChanged, rdoStartWeekday1.CheckedChanged
        Try
            If Not _isInitial Then
                '̊ϓx̊𑊌݂ɈڍsꍇA̕\ړsK
                Dim weekDisplay As WeekDisplaySetting

                ' rdoStartWeekday1 means Monday and any other state means Sunday. Both
                ' rdoStartWeekday1 and rdoStartWeekday2 are handled here, so switching the radio
                ' pair runs this twice.
                If rdoStartWeekday1.Checked Then
                    weekDisplay = WeekDisplaySetting.Monday
                Else
                    weekDisplay = WeekDisplaySetting.Sunday
                End If

                '^v/dxʉVg̓̕\ύXΉ
                SheetAdjust.MoveSundaySetting(shtAccountType, weekDisplay)
                SheetAdjust.MoveSundaySetting(shtNightSetBack, weekDisplay)
            End If
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The device menu is refreshed both when the cost tab changes and when the cost tab control
    ''' loses focus.
    ''' </summary>
    Private Sub mnuDisable_TabIndexChanged(sender As Object, e As EventArgs) Handles tabCost.LostFocus, tabCost.SelectedIndexChanged
        Try
            'Ec͋@̃^ւƂ͈ˑpCķύX^ł
            ChangeDeviceMenu()
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    Private Sub shtLocalSupplyDevice_CellClick(sender As Object, e As ClickEventArgs) Handles shtLocalSupplyDevice.CellClick
        Try
            ' The enabled state of the delete-device command follows each click, so it matches the
            ' cell just clicked.
            ChangeDeviceDeleteButton()
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' This handler has no Handles clause, so it runs only for cost sheets attached to it with
    ''' AddHandler. While a cell is being edited, Up and Down move the active cell one row, and
    ''' nothing happens at the first or last row.
    ''' </summary>
    Private Sub CostSheet_KeyDown(sender As Object, e As KeyEventArgs)
        Try
            Dim sheet As BasicSheet = DirectCast(sender, BasicSheet)
            If sheet.EditState Then
                Select Case e.KeyCode
                    Case Keys.Down
                        If sheet.ActivePosition.Row = sheet.MaxRows - 1 Then
                            Return
                        End If
                        sheet.ActivePosition = New Position(sheet.ActivePosition.Column, sheet.ActivePosition.Row + 1)
                    Case Keys.Up
                        If sheet.ActivePosition.Row = 0 Then
                            Return
                        End If
                        sheet.ActivePosition = New Position(sheet.ActivePosition.Column, sheet.ActivePosition.Row - 1)
                    Case Else
                End Select
            Else
                Select Case e.KeyCode
                    ' Outside edit mode, a digit key on the main row or the number pad marks the
                    ' next edit as a fresh entry, which CostSheet_EnterEdit then acts on.
                    Case Keys.D0 To Keys.D9, Keys.NumPad0 To Keys.NumPad9
                        _isCostClear = True
                    Case Else
                End Select
            End If

        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub


    Private Sub CostSheet_EnterEdit(sender As Object, e As EnterEditEventArgs)
        Try
            ' Runs only when a digit key set _isCostClear. The cell text is then replaced with
            ' "0", so typing on a cell holding 1200 starts from 0 rather than appending to 1200.
            If Not _isCostClear Then
                Return
            End If
            Dim sheet As BasicSheet = DirectCast(sender, BasicSheet)
            sheet.ActiveCell.Text = 0.ToString()
        Catch ex As Exception
            ShowException(ex)
        Finally
            ' The flag is cleared in Finally, so only the edit right after the digit key is
            ' affected, even if the reset fails.
            _isCostClear = False
        End Try
    End Sub

    ''' <summary>^Cv1I𒆂̎N̓ibZ[\Ł\ύX˗</summary>
    Private Sub rdoAccountType1_CheckedChanged(sender As Object, e As EventArgs) Handles rdoAccountType1.CheckedChanged
        Try
            ' Runs only when this radio becomes checked and the type actually changes. This also
            ' stops the handler from repeating its work when a cancelled change sets this radio
            ' back.
            If rdoAccountType1.Checked Then
                If _oldAccountType <> AccountTypes.Uniform Then
                    If Not _isInitial Then
                        '\ύX˗
                        Dim ans As DialogResult = ShowConfirmMessage(MessageNoSettings.MessageTypeChangeCheck)
                        ' Only Cancel undoes the change; any other answer continues. Checking the
                        ' previous radio raises that radio's handler, but its type equals
                        ' _oldAccountType, so it does nothing more.
                        If ans = Windows.Forms.DialogResult.Cancel Then
                            '[W߂
                            Select Case _oldAccountType
                                Case AccountTypes.Uniform
                                    rdoAccountType1.Checked = True
                                Case AccountTypes.weekday
                                    rdoAccountType2.Checked = True
                                Case AccountTypes.Day
                                    rdoAccountType3.Checked = True
                            End Select
                            Exit Sub
                        End If
                    End If

                    '\ݒύX
                    If rdoQuantityAccountTypeBeing.Checked Then
                        nudAccountType1Uniform.Enabled = False
                    Else
                        nudAccountType1Uniform.Enabled = True
                    End If
                    nudAccountType2High.Enabled = False
                    nudAccountType2Low.Enabled = False
                    nudAccountType3High.Enabled = False
                    nudAccountType3Middle.Enabled = False
                    nudAccountType3Low.Enabled = False
                    shtAccountType.Enabled = False
                    shtAccountType.ViewMode = ViewMode.Display
                    InitialChargeSheet(AccountLowChar)
                    InitialQuantitySheet()

                    'sύXp
                    _oldAccountType = AccountTypes.Uniform
                End If
            End If
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>^Cv2I𒆂̎N̓ibZ[\Ł\ύX˗</summary>
    Private Sub rdoAccountType2_CheckedChanged(sender As Object, e As EventArgs) Handles rdoAccountType2.CheckedChanged
        Try
            If rdoAccountType2.Checked Then
                If _oldAccountType <> AccountTypes.Weekday Then
                    If Not _isInitial Then
                        '\ύX˗
                        Dim ans As DialogResult = ShowConfirmMessage(MessageNoSettings.MessageTypeChangeCheck)
                        ' Same cancel-and-restore rule as type 1: the previous radio is checked
                        ' again and its handler exits at once.
                        If ans = Windows.Forms.DialogResult.Cancel Then
                            '[W߂
                            Select Case _oldAccountType
                                Case AccountTypes.Uniform
                                    rdoAccountType1.Checked = True
                                Case AccountTypes.weekday
                                    rdoAccountType2.Checked = True
                                Case AccountTypes.Day
                                    rdoAccountType3.Checked = True
                            End Select
                            Exit Sub
                        End If
                    End If

                    '\ݒύX
                    nudAccountType1Uniform.Enabled = False
                    If rdoQuantityAccountTypeBeing.Checked Then
                        nudAccountType2High.Enabled = False
                        nudAccountType2Low.Enabled = False
                    Else
                        nudAccountType2High.Enabled = True
                        nudAccountType2Low.Enabled = True
                    End If
                    nudAccountType3High.Enabled = False
                    nudAccountType3Middle.Enabled = False
                    nudAccountType3Low.Enabled = False
                    shtAccountType.Enabled = True
                    shtAccountType.ViewMode = ViewMode.Normal
                    InitialChargeSheet(AccountLowChar)
                    InitialQuantitySheet()


                    'sύXp
                    _oldAccountType = AccountTypes.Weekday
                End If
            End If
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>^Cv3I𒆂̎N̓ibZ[\Ł\ύX˗</summary>
    Private Sub rdoAccountType3_CheckedChanged(sender As Object, e As EventArgs) Handles rdoAccountType3.CheckedChanged
        Try
            If rdoAccountType3.Checked Then
                If _oldAccountType <> AccountTypes.Day Then
                    If Not _isInitial Then
                        '\ύX˗
                        Dim ans As DialogResult = ShowConfirmMessage(MessageNoSettings.MessageTypeChangeCheck)
                        ' Same cancel-and-restore rule as types 1 and 2.
                        If ans = Windows.Forms.DialogResult.Cancel Then
                            '[W߂
                            Select Case _oldAccountType
                                Case AccountTypes.Uniform
                                    rdoAccountType1.Checked = True
                                Case AccountTypes.weekday
                                    rdoAccountType2.Checked = True
                                Case AccountTypes.Day
                                    rdoAccountType3.Checked = True
                            End Select
                            Exit Sub
                        End If
                    End If

                    '\ݒύX
                    nudAccountType1Uniform.Enabled = False
                    nudAccountType2High.Enabled = False
                    nudAccountType2Low.Enabled = False
                    If rdoQuantityAccountTypeBeing.Checked Then
                        nudAccountType3High.Enabled = False
                        nudAccountType3Middle.Enabled = False
                        nudAccountType3Low.Enabled = False
                    Else
                        nudAccountType3High.Enabled = True
                        nudAccountType3Middle.Enabled = True
                        nudAccountType3Low.Enabled = True
                    End If
                    shtAccountType.Enabled = True
                    shtAccountType.ViewMode = ViewMode.Normal
                    InitialChargeSheet(AccountLowChar)
                    InitialQuantitySheet()


                    'sύXp
                    _oldAccountType = AccountTypes.Day
                End If
            End If
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    Private Sub shtAccountType_CellClick(sender As Object, e As ClickEventArgs) Handles shtAccountType.CellClick
        Try
            '̃ZbgA\
            AccountTypeSet(e.Column, e.Row)

            '[wbZ[u폜ƂŐ\
            _sheetHeaderLogA = New GrapeCity.Win.ElTabelleSheet.ClickEventArgs(-1, -1)
            shtAccountType.Tag = False
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    Private Sub shtAccountType_BlockSelected(sender As Object, e As BlockSelectedEventArgs) Handles shtAccountType.BlockSelected
        Try
            '\̍XJn
            shtAccountType.BeginUpdate()

            '͈͂̃ZbgA\
            For i As Integer = e.Range.TopRow To e.Range.BottomRow
                For k As Integer = e.Range.LeftColumn To e.Range.RightColumn
                    AccountTypeSet(k, i)
                Next
            Next

            ' A header click sets _isHeaderClickA so that the block selection it leads to keeps
            ' the header log. Any other block selection resets the log.
            If _isHeaderClickA = False Then
                '[wbZ[u폜ƂŐ\
                _sheetHeaderLogA = New GrapeCity.Win.ElTabelleSheet.ClickEventArgs(-1, -1)
                shtAccountType.Tag = False
            Else
                _isHeaderClickA = False
            End If

        Catch ex As Exception
            ShowException(ex)

        Finally
            '\̍XI
            shtAccountType.EndUpdate()
        End Try
    End Sub

    ''' <summary>
    ''' This handler has no Handles clause. Clicking the same column header twice in a row applies
    ''' AccountTypeSet to every row of that column through shtAccountType_BlockSelected.
    ''' </summary>
    Private Sub shtAccountType_ColumnHeaderClick(sender As Object, e As GrapeCity.Win.ElTabelleSheet.ClickEventArgs)
        Try
            '_wbZ[ƈꏏȂ͋[VɑIbԳɂ
            If _sheetHeaderLogA.Column = e.Column And _sheetHeaderLogA.Row = -1 Then
                Dim selection As New GrapeCity.Win.ElTabelleSheet.Range(e.Column, 0, e.Column, shtAccountType.MaxRows - 1)
                shtAccountType_BlockSelected(sender, New BlockSelectedEventArgs(selection))
            Else
                _isHeaderClickA = True
            End If
            ' The log is written after the block call, which reset it to (-1, -1). So a third
            ' click on the same header matches again.
            _sheetHeaderLogA = New GrapeCity.Win.ElTabelleSheet.ClickEventArgs(e.Column, -1)
            shtAccountType.Tag = False
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    Private Sub shtAccountType_RowHeaderClick(sender As Object, e As GrapeCity.Win.ElTabelleSheet.ClickEventArgs)
        Try
            '_wbZ[ƈꏏȂ͋[VɑIbԳɂ
            If _sheetHeaderLogA.Row = e.Row And _sheetHeaderLogA.Column = -1 Then
                Dim selection As New GrapeCity.Win.ElTabelleSheet.Range(0, e.Row, shtAccountType.MaxColumns - 1, e.Row)
                shtAccountType_BlockSelected(sender, New BlockSelectedEventArgs(selection))
            Else
                _isHeaderClickA = True
            End If
            _sheetHeaderLogA = New GrapeCity.Win.ElTabelleSheet.ClickEventArgs(-1, e.Row)
            shtAccountType.Tag = False
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

End Class
