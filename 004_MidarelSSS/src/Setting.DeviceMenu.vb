''' <summary>
''' 設定
''' </summary>
Partial Public Class Setting
    Inherits BaseWindow

    ''' <summary>
    ''' 現地調達機器メニューの表示状態を切り替えます。
    ''' </summary>
    Private Sub ChangeDeviceMenu()
        ' Menu and toolbar items for local supply devices are turned on only when the Cost main
        ' tab and its local supply device sub-tab are both selected; any other tab combination
        ' disables or hides all of them.
        If tabMain.SelectedIndex = SettingsMainTabIndex.Cost AndAlso tabCost.SelectedIndex = SettingsCostTabIndex.LocalSupplyDevice Then
            mnuDevice.Enabled = True
            mnusubAddDevice.Enabled = True
            tlssepDevice.Available = True
            tlsbtnAddDevice.Available = True
            tlsbtnDeleteDevice.Available = True
            ' The delete items are made visible here, but whether they are enabled is decided from
            ' the active sheet row, so protected rows cannot be deleted.
            ChangeDeviceDeleteButton()
            Return
        End If
        mnuDevice.Enabled = False
        mnusubAddDevice.Enabled = False
        ' The delete menu item is switched off explicitly here because the other branch leaves its
        ' state to ChangeDeviceDeleteButton.
        mnusubDeleteDevice.Enabled = False
        tlssepDevice.Available = False
        tlsbtnAddDevice.Available = False
        tlsbtnDeleteDevice.Available = False
    End Sub

    ''' <summary>
    ''' 現地調達機器の削除ボタンの有効状態を切り替えます。
    ''' </summary>
    Private Sub ChangeDeviceDeleteButton()
        ' With no active cell the row is negative, and both delete items keep whatever enabled
        ' state they already had.
        Dim row As Integer = shtLocalSupplyDevice.ActivePosition.Row
        If row >= 0 Then
            ' A row whose Tag text starts with "LP-" cannot be deleted. A row with no Tag, or with
            ' any other Tag, enables deletion.
            If shtLocalSupplyDevice.Rows(row).Tag IsNot Nothing AndAlso shtLocalSupplyDevice.Rows(row).Tag.ToString().StartsWith("LP-", StringComparison.InvariantCulture) Then
                mnusubDeleteDevice.Enabled = False
                tlsbtnDeleteDevice.Enabled = False
                Return
            End If
            mnusubDeleteDevice.Enabled = True
            tlsbtnDeleteDevice.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' 電気の初期費用を更新します。
    ''' </summary>
    Private Sub UpdateElectricityInitialCost()
        ' With no device information the electricity initial cost is reset to zero, so an earlier
        ' total is not left behind.
        If _deviceInformation Is Nothing Then
            _showSetting.OtherFuelSetting.Electricity.InitialCost = 0
            Return
        End If
        _showSetting.OtherFuelSetting.Electricity.InitialCost = Common.CostCalculate.GetTotalCost(_deviceInformation, _costSetting, _unitList)
    End Sub

End Class
