' Moves the cost and tariff inputs from the settings window's grids into setting entities and
' checks them before they are used. UnitListCheck brings the per-unit cost list in line with
' _unitList. It first deletes stale entries and then adds any that are missing. UpdateCostList and
' UpdateLocalUnitList write edited grid rows back, using each row's Tag as the equipment ID.
' AccountTypeSet and NightSetBackTypeSet change the marker text in a single cell. SettingCheck
' throws an ApplicationException at the first invalid value it finds, so its caller has to catch
' that exception to show the message.
Partial Public Class Setting
    Inherits BaseWindow

    ''' <summary>
    ''' Column fuelType holds one fuel's values. Row 0 is the use flag and rows 1, 3, 5 and 7 hold
    ''' the four costs; the rows in between are not read here.
    ''' </summary>
    Private Sub GetInitialCostList(ByVal fuelCost As Entity.SettingGroup.EnergyTemplateEntity, ByVal fuelType As FuelCostTypes)
        ' Convert.ToBoolean returns False for a Nothing value, so an empty flag cell counts as
        ' unused.
        fuelCost.UseCheck = Convert.ToBoolean(shtInitialCost(0, fuelType).Value)
        If fuelCost.UseCheck Then
            fuelCost.InitialCost = Convert.ToDouble(shtInitialCost(1, fuelType).Value)
            fuelCost.MaintenanceCost = Convert.ToDouble(shtInitialCost(3, fuelType).Value)
            fuelCost.OtherCost = Convert.ToDouble(shtInitialCost(5, fuelType).Value)
            fuelCost.OtherCostYear = Convert.ToDouble(shtInitialCost(7, fuelType).Value)
        Else
            ' When the fuel is unused, the costs are zeroed so that amounts typed in earlier are
            ' not kept.
            fuelCost.InitialCost = 0.0
            fuelCost.MaintenanceCost = 0.0
            fuelCost.OtherCost = 0.0
            fuelCost.OtherCostYear = 0.0
        End If
    End Sub

    Private Sub UnitListCheck()
        'ユニット一覧に存在しない単価設定を一旦削除する
        Dim costList As New List(Of Entity.SettingGroup.UnitCostEntity)
        costList.AddRange(_showSetting.CostSetting.UnitCostSetting.CostSettingList.ToArray)
        For Each cost As Entity.SettingGroup.UnitCostEntity In costList
            ' Local supply unit entries are never looked up in _unitList, so this pass always
            ' keeps them.
            If cost.EquipmentType = UnitCostTypes.LocalSupplyUnit Then
                Continue For
            End If
            Dim unit As Entity.ProjectGroup.AbstractUnit = _unitList.GetUnitData(cost.EquipmentID)
            ' An entry is dropped when its unit has left the project or no longer has SetCost set.
            If unit Is Nothing OrElse Not unit.SetCost Then
                _showSetting.CostSetting.UnitCostSetting.Delete(cost)
            End If
        Next
        ' Hydro units, outdoor units and cylinders get an entry whatever their SetCost value. IOs
        ' and other units share the Other type and, like local supply devices, are added only when
        ' SetCost is True.
        For Each unit As Entity.ProjectGroup.HydroUnitEntity In _unitList.HydroUnits
            UnitListCheck(UnitCostTypes.HydroUnit, unit)
        Next
        For Each unit As Entity.ProjectGroup.OutdoorUnitEntity In _unitList.OutdoorUnits
            UnitListCheck(UnitCostTypes.OutdoorUnit, unit)
        Next
        For Each unit As Entity.ProjectGroup.HotWaterCylinderEntity In _unitList.HotWaterCylinders
            UnitListCheck(UnitCostTypes.HotWaterCylinder, unit)
        Next
        For Each unit As Entity.ProjectGroup.IoEntity In _unitList.IOs
            If unit.SetCost Then
                UnitListCheck(UnitCostTypes.Other, unit)
            End If
        Next
        For Each unit As Entity.ProjectGroup.OtherUnitEntity In _unitList.OtherUnits
            If unit.SetCost Then
                UnitListCheck(UnitCostTypes.Other, unit)
            End If
        Next
        For Each unit As Entity.ProjectGroup.LocalSupplyDevice In _unitList.LocalSupplyDevices
            If unit.SetCost Then
                UnitListCheck(UnitCostTypes.LocalSupplyDevice, unit)
            End If
        Next
    End Sub

    ''' <summary>
    ''' An entry is added only when UnitID is not empty and the (costType, UnitID) pair has none
    ''' yet, so calling this again does not create duplicates.
    ''' </summary>
    Private Sub UnitListCheck(ByVal costType As UnitCostTypes, ByVal unit As Entity.ProjectGroup.AbstractUnit)
        If Not String.IsNullOrEmpty(unit.UnitID) Then
            If _showSetting.CostSetting.UnitCostSetting.GetCostSetting(costType, unit.UnitID) Is Nothing Then
                _showSetting.CostSetting.UnitCostSetting.Add(unit, costType)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each of the five unit sheets is written to _costSetting in the same way.
    ''' </summary>
    Private Sub UpdateCostList()
        UpdateCostList(Me.shtHydroUnit)
        UpdateCostList(Me.shtOutdoorUnit)
        UpdateCostList(Me.shtHotWaterCylinder)
        UpdateCostList(Me.shtOther)
        UpdateCostList(Me.shtLocalSupplyDevice)
    End Sub

    ''' <summary>
    ''' A row counts only when its Tag holds an equipment ID. Columns 1 to 3 are read as equipment,
    ''' material and install cost, and an empty cell becomes 0. Column 0 is not read here.
    ''' </summary>
    Private Sub UpdateCostList(ByVal sheet As VALRIVIA.Framework.UI.Forms.Control.BasicSheet)
        For i As Integer = 0 To sheet.MaxRows - 1
            If sheet.Rows(i).Tag IsNot Nothing Then
                ' A new entity is built that holds only the ID and the three costs, and it is
                ' handed to Update.
                Dim cost As New Entity.SettingGroup.UnitCostEntity
                cost.EquipmentID = sheet.Rows(i).Tag.ToString
                cost.EquipmentCost = Convert.ToDouble(sheet(1, i).Value)
                cost.MaterialCost = Convert.ToDouble(sheet(2, i).Value)
                cost.InstallCost = Convert.ToDouble(sheet(3, i).Value)
                _costSetting.Update(cost)
            End If
        Next
    End Sub

    ''' <summary>
    ''' For rows whose Tag resolves to a local supply unit, the text in column 0 becomes the name of
    ''' every matching entry in _localUnitNameList. The match is ordinal and case-sensitive.
    ''' </summary>
    Private Sub UpdateLocalUnitList(ByVal sheet As VALRIVIA.Framework.UI.Forms.Control.BasicSheet)
        For i As Integer = 0 To sheet.MaxRows - 1
            If sheet.Rows(i).Tag IsNot Nothing Then
                If _costSetting.GetUnitType(sheet.Rows(i).Tag.ToString) = UnitCostTypes.LocalSupplyUnit Then
                    For Each item As Entity.SettingGroup.LocalSupplyUnitEntity In _localUnitNameList.LocalSupplySettingList
                        If item.EquipmentID.Equals(sheet.Rows(i).Tag.ToString, StringComparison.Ordinal) Then
                            item.EquipmentName = sheet.GetText(0, i)
                            _localUnitNameList.Update(item)
                        End If
                    Next
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Cycles the tier marker through the tiers the selected account type allows. With type 3, High
    ''' becomes Middle, Middle becomes Low and Low becomes High. With type 2, High and Low swap.
    ''' With type 1, High stays High. Any other text is written back unchanged.
    ''' </summary>
    Private Sub AccountTypeSet(ByVal Column As Integer, ByVal Row As Integer)
        Dim cellText As String = shtAccountType(Column, Row).Text
        Select Case cellText
            Case AccountHighChar
                If rdoAccountType2.Checked Then
                    cellText = AccountLowChar
                ElseIf rdoAccountType3.Checked Then
                    cellText = AccountMiddleChar
                End If
            Case AccountMiddleChar
                cellText = AccountLowChar
            Case AccountLowChar
                cellText = AccountHighChar
        End Select
        shtAccountType.SetValue(Column, Row, cellText)
    End Sub

    ''' <summary>
    ''' Switches the cell between NightSetBackChar and empty, so any text in the cell counts as set
    ''' and becomes empty.
    ''' </summary>
    Private Sub NightSetBackTypeSet(ByVal Column As Integer, ByVal Row As Integer)
        Dim cellText As String = shtNightSetBack(Column, Row).Text
        If String.IsNullOrEmpty(cellText) Then
            cellText = NightSetBackChar
        Else
            cellText = String.Empty
        End If
        shtNightSetBack.SetValue(Column, Row, cellText)
    End Sub

    Private Sub SettingCheck()
        ' The currency is checked first, so an empty currency is reported before any account
        ' error.
        If String.IsNullOrEmpty(txtCurrency.Text) Then
            Throw New ApplicationException(MessageManager.GetMessage(MessageNoSettings.ErrorMessageCurrencySettings))
        End If
        Select Case True
            'アカウント数増減なしの場合
            Case rdoQuantityAccountTypeNothing.Checked
                ' Type 1 has no thresholds to check. The checks use <, so equal thresholds pass.
                ' For example, type 3 with Low 10 and Middle 5 fails on the first test.
                Select Case True
                    Case rdoAccountType1.Checked
                    Case rdoAccountType2.Checked
                        If nudAccountType2High.Value < nudAccountType2Low.Value Then
                            Throw New ApplicationException(MessageManager.GetMessage(MessageNoSettings.ErrorMessageAccount2LH))
                        End If
                    Case rdoAccountType3.Checked
                        If nudAccountType3Middle.Value < nudAccountType3Low.Value Then
                            Throw New ApplicationException(MessageManager.GetMessage(MessageNoSettings.ErrorMessageAccount1LM))
                        ElseIf nudAccountType3High.Value < nudAccountType3Low.Value Then
                            Throw New ApplicationException(MessageManager.GetMessage(MessageNoSettings.ErrorMessageAccount2LH))
                        ElseIf nudAccountType3High.Value < nudAccountType3Middle.Value Then
                            Throw New ApplicationException(MessageManager.GetMessage(MessageNoSettings.ErrorMessageAccount3MH))
                        End If
                End Select
        End Select
        ' This runs after the first Select. Only the branch that matches the checked option does
        ' any work.
        Select Case True
            Case rdoQuantityAccountTypeNothing.Checked
            'アカウント数増減ありの場合
            Case rdoQuantityAccountTypeBeing.Checked
                For row As Integer = 0 To shtQuantityAccountType.MaxRows - 1
                    ' Column 0 must be strictly below column 1, so 5 and 5 is rejected.
                    Dim decreasingLow As Double = Convert.ToDouble(shtQuantityAccountType(0, row).Value)
                    Dim decreasingHigh As Double = Convert.ToDouble(shtQuantityAccountType(1, row).Value)
                    If decreasingLow >= decreasingHigh Then
                        Throw New ApplicationException(MessageManager.GetMessage(MessageNoSettings.ErrorMessageQuantityCharge))
                    End If
                    'アカウント数が減少する場合
                    Select Case True
                        Case rdoAccountType1.Checked
                        Case rdoAccountType2.Checked
                            ' Each condition is written as Not (a >= b). Type 2 requires column 5
                            ' to be no greater than column 3.
                            If Not (Convert.ToDouble(shtQuantityAccountType(3, row).Value) >= Convert.ToDouble(shtQuantityAccountType(5, row).Value)) Then
                                Throw New ApplicationException(MessageManager.GetMessage(MessageNoSettings.ErrorMessageQuantity2LH))
                            End If
                        Case rdoAccountType3.Checked
                            ' Type 3 requires column 5 ≤ column 4 ≤ column 3, and each failing
                            ' pair raises its own message. For example, columns 3, 4 and 5 holding
                            ' 8, 9 and 7 fail the last test.
                            If Not (Convert.ToDouble(shtQuantityAccountType(4, row).Value) >= Convert.ToDouble(shtQuantityAccountType(5, row).Value)) Then
                                Throw New ApplicationException(MessageManager.GetMessage(MessageNoSettings.ErrorMessageQuantity1LM))
                            ElseIf Not (Convert.ToDouble(shtQuantityAccountType(3, row).Value) >= Convert.ToDouble(shtQuantityAccountType(5, row).Value)) Then
                                Throw New ApplicationException(MessageManager.GetMessage(MessageNoSettings.ErrorMessageQuantity2LH))
                            ElseIf Not (Convert.ToDouble(shtQuantityAccountType(3, row).Value) >= Convert.ToDouble(shtQuantityAccountType(4, row).Value)) Then
                                Throw New ApplicationException(MessageManager.GetMessage(MessageNoSettings.ErrorMessageQuantity3MH))
                            End If
                    End Select
                Next
        End Select
    End Sub

End Class
