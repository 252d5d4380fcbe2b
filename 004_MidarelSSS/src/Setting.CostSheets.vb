' Moves the settings form's data between its grid sheets, radio buttons and numeric boxes and a
' SettingEntity graph. GetShowSettings reads the whole screen into the entity: display options,
' equipment and local-supply costs, electricity tariff type, the weekly tariff and night-setback
' grids, block (quantity) tariffs and per-fuel costs. Its helpers GetOtherSettingList and
' GetRunningCostList turn a pair of radio buttons or a sheet row into an entity value.
' SetCostSheet, InitialChargeSheet, InitialQuantitySheet, SetRunningCostList and
' SetInitialCostList go the other way and fill or format sheets. The sheet fillers share the
' _isInitial flag: BeginUpdate is always called, but EndUpdate only runs when _isInitial is False.
Option Explicit On
Imports BTIS.MTDS.Common
Imports VALRIVIA.Framework.UI.Forms.Control
Imports Midarel.SSS.Common
Imports Midarel.SSS.Entity.SettingGroup
Imports Midarel.SSS.Entity.SettingGroup.SettingEntity
Imports Midarel.SSS.Service.SettingGroup

Partial Public Class Setting
    Inherits BaseWindow

#Region "功能"


#Region "设置从DB上载，并反映到画面"

    ''' <summary>
    ''' Overwrites the collections in settings from the current screen state. The lists are cleared
    ''' and rebuilt, so the entity reflects only what the sheets hold now. Cost entries are merged
    ''' instead: existing entries are updated and missing ones added.
    ''' </summary>
    Private Sub GetShowSettings(ByVal settings As SettingEntity)
        With settings
            ' Runs before any row is read, so whatever SheetAdjust.SheetCheck does to
            ' shtDisplayItem is seen by the loop below.
            SheetAdjust.SheetCheck(Me.shtDisplayItem, True)
            '设置画面
            .DisplayAndUnitSetting.ProjectDisplaySettingList.Clear()
            For i As Integer = 0 To Me.shtDisplayItem.MaxRows - 1
                ' The row index becomes the project display item number. Column 0 holds the check
                ' state; Convert.ToBoolean turns an empty (Nothing) cell into False.
                Dim projectSetting As New ProjectDisplaySettingEntity(i, Convert.ToBoolean(Me.shtDisplayItem.Item(0, i).Value))
                .DisplayAndUnitSetting.ProjectDisplaySettingList.Add(projectSetting)
            Next
            .DisplayAndUnitSetting.CurrencySetting = Me.txtCurrency.Text
            ' The combo text must parse as an integer, otherwise Convert.ToInt32 throws and the
            ' rest of the settings are not read.
            .DisplayAndUnitSetting.DigitSetting = Convert.ToInt32(Me.cboDigit.Text)
            .DisplayAndUnitSetting.OtherDisplaySettingList.Clear()
            ' Each call adds one entry built from a radio-button pair. The list is cleared first,
            ' so it ends with exactly the six entries added here, in this order.
            .DisplayAndUnitSetting.OtherDisplaySettingList.Add(GetOtherSettingList(OtherDisplaySettings.Temperature, Me.rdoTemperature1, Me.rdoTemperature2))
            .DisplayAndUnitSetting.OtherDisplaySettingList.Add(GetOtherSettingList(OtherDisplaySettings.Diameter, Me.rdoDiameter1, Me.rdoDiameter2))
            .DisplayAndUnitSetting.OtherDisplaySettingList.Add(GetOtherSettingList(OtherDisplaySettings.Weight, Me.rdoWeight1, Me.rdoWeight2))
            .DisplayAndUnitSetting.OtherDisplaySettingList.Add(GetOtherSettingList(OtherDisplaySettings.Ability, Me.rdoAbility1, Me.rdoAbility2))
            .DisplayAndUnitSetting.OtherDisplaySettingList.Add(GetOtherSettingList(OtherDisplaySettings.Calorie, Me.rdoCalorie1, Me.rdoCalorie2))

            .DisplayAndUnitSetting.OtherDisplaySettingList.Add(GetOtherSettingList(OtherDisplaySettings.StartWeekDay, Me.rdoStartWeekday1, Me.rdoStartWeekday2))

            '设置费用
            UpdateCostList()
            ' _costSetting is expected to be refreshed by UpdateCostList just above. Entries
            ' without an EquipmentID are skipped. A clone is stored, so later edits to
            ' _costSetting do not reach the saved settings.
            For Each costSetting As UnitCostEntity In _costSetting.CostSettingList
                If costSetting.EquipmentID IsNot Nothing Then
                    ' Update returning False is taken to mean no matching entry exists yet, in
                    ' which case a fresh clone is appended.
                    If Not .CostSetting.UnitCostSetting.Update(costSetting.Clone) Then
                        .CostSetting.UnitCostSetting.Add(costSetting.Clone)
                    End If
                End If
            Next
            ' 排序
            .CostSetting.UnitCostSetting.CostSettingList.Sort()
            ' Same update-or-add merge as for unit costs, driven by _localUnitNameList after
            ' UpdateLocalUnitList has read shtLocalSupplyDevice.
            UpdateLocalUnitList(Me.shtLocalSupplyDevice)
            For Each localCost As LocalSupplyUnitEntity In _localUnitNameList.LocalSupplySettingList
                If localCost.EquipmentID IsNot Nothing Then
                    If Not .CostSetting.LocalSupplySetting.Update(localCost.Clone) Then
                        .CostSetting.LocalSupplySetting.Add(localCost.Clone)
                    End If
                End If
            Next

            ' Select Case True takes the first checked radio button. Tiers that do not belong to
            ' the chosen type are forced to 0.0: for example, HighLow keeps High and Low and
            ' zeroes Uniform and Middle. If no button is checked, the tariff values stay as they
            ' were.
            Select Case True
                Case Me.rdoAccountType1.Checked
                    .ElectricityExpenseSetting.RateChargeTypeSetting.AccountType = AccountTypes.Uniform
                    .ElectricityExpenseSetting.RateChargeTypeSetting.UniformAccount = Convert.ToDouble(Me.nudAccountType1Uniform.Value)
                    .ElectricityExpenseSetting.RateChargeTypeSetting.HighAccount = 0.0
                    .ElectricityExpenseSetting.RateChargeTypeSetting.MiddleAccount = 0.0
                    .ElectricityExpenseSetting.RateChargeTypeSetting.LowAccount = 0.0
                Case Me.rdoAccountType2.Checked
                    .ElectricityExpenseSetting.RateChargeTypeSetting.AccountType = AccountTypes.HighLow
                    .ElectricityExpenseSetting.RateChargeTypeSetting.UniformAccount = 0.0
                    .ElectricityExpenseSetting.RateChargeTypeSetting.HighAccount = Convert.ToDouble(Me.nudAccountType2High.Value)
                    .ElectricityExpenseSetting.RateChargeTypeSetting.MiddleAccount = 0.0
                    .ElectricityExpenseSetting.RateChargeTypeSetting.LowAccount = Convert.ToDouble(Me.nudAccountType2Low.Value)
                Case Me.rdoAccountType3.Checked
                    .ElectricityExpenseSetting.RateChargeTypeSetting.AccountType = AccountTypes.HighMiddleLow
                    .ElectricityExpenseSetting.RateChargeTypeSetting.UniformAccount = 0.0
                    .ElectricityExpenseSetting.RateChargeTypeSetting.HighAccount = Convert.ToDouble(Me.nudAccountType3High.Value)
                    .ElectricityExpenseSetting.RateChargeTypeSetting.MiddleAccount = Convert.ToDouble(Me.nudAccountType3Middle.Value)
                    .ElectricityExpenseSetting.RateChargeTypeSetting.LowAccount = Convert.ToDouble(Me.nudAccountType3Low.Value)
            End Select
            ' The grid is adjusted through CopySundaySetting, using the week display setting of
            ' _showSetting, before any cell is read.
            SheetAdjust.CopySundaySetting(shtAccountType, _showSetting.DisplayAndUnitSetting.GetWeekDisplaySetting)

            .ElectricityExpenseSetting.RateChargeTypeSetting.AccountInformationList.Clear()
            ' The loop stops at MaxRows - 2, so the last row of the grid is never stored. Each row
            ' index is cast to DayOfWeek, so row 0 is Sunday and row 6 is Saturday; each column
            ' index j is stored as-is in the entity.
            For i As Integer = 0 To Me.shtAccountType.MaxRows - 2
                For j As Integer = 0 To Me.shtAccountType.MaxColumns - 1
                    Dim accountInfo As New AccountInformationEntity(CType(i, System.DayOfWeek), j)

                    Dim tmpAccountStep As String = Me.shtAccountType(j, i).Text

                    ' Cells whose text matches none of the three tier characters (such as empty
                    ' cells) leave AccountStep at whatever the AccountInformationEntity
                    ' constructor set.
                    Select Case tmpAccountStep
                        Case AccountLowChar
                            accountInfo.AccountStep = AccountStepTypes.Low
                        Case AccountMiddleChar
                            accountInfo.AccountStep = AccountStepTypes.Middle
                        Case AccountHighChar
                            accountInfo.AccountStep = AccountStepTypes.High
                    End Select

                    .ElectricityExpenseSetting.RateChargeTypeSetting.AccountInformationList.Add(accountInfo)
                Next
            Next


            ' The block list is cleared even when neither radio button is checked. In that case
            ' UseCheck and Period stay unchanged and the list stays empty.
            .ElectricityExpenseSetting.BlockChargeTypeSetting.QuantityConsumedAccountList.Clear()
            If Me.rdoQuantityAccountTypeNothing.Checked Then
                .ElectricityExpenseSetting.BlockChargeTypeSetting.UseCheck = False
                .ElectricityExpenseSetting.BlockChargeTypeSetting.Period = PeriodTypes.NONE
            ElseIf Me.rdoQuantityAccountTypeBeing.Checked Then
                .ElectricityExpenseSetting.BlockChargeTypeSetting.UseCheck = True
                .ElectricityExpenseSetting.BlockChargeTypeSetting.Period = PeriodTypes.NONE
                ' The rows are sorted on column 0 (start) and then column 1 (end) before being
                ' read, so blocks are added in start-quantity order. The sort reorders the visible
                ' sheet as well.
                Dim sortItems(1) As GrapeCity.Win.ElTabelleSheet.SortItem
                sortItems(0) = New GrapeCity.Win.ElTabelleSheet.SortItem(0, False)
                sortItems(1) = New GrapeCity.Win.ElTabelleSheet.SortItem(1, False)
                Me.shtQuantityAccountType.Sort(sortItems)
                Dim quantityConsumedAccount As QuantityConsumedAccountEntity = Nothing
                For rowIndex = 0 To Me.shtQuantityAccountType.MaxRows - 1
                    quantityConsumedAccount = New QuantityConsumedAccountEntity
                    quantityConsumedAccount.QuantityConsumedStart = Convert.ToDouble(Me.shtQuantityAccountType(0, rowIndex).Value)
                    quantityConsumedAccount.QuantityConsumedEnd = Convert.ToDouble(Me.shtQuantityAccountType(1, rowIndex).Value)
                    quantityConsumedAccount.Uniform = Convert.ToDouble(Me.shtQuantityAccountType(2, rowIndex).Value)
                    quantityConsumedAccount.High = Convert.ToDouble(Me.shtQuantityAccountType(3, rowIndex).Value)
                    quantityConsumedAccount.Middle = Convert.ToDouble(Me.shtQuantityAccountType(4, rowIndex).Value)
                    quantityConsumedAccount.Low = Convert.ToDouble(Me.shtQuantityAccountType(5, rowIndex).Value)
                    .ElectricityExpenseSetting.BlockChargeTypeSetting.Add(quantityConsumedAccount)
                Next
            End If

            .NightSetBackSetting.NightSetBackTemperature = Convert.ToDouble(Me.nudNightSetBackTemperature.Value)

            .NightSetBackSetting.NightSetBackList.Clear()
            ' The same adjust-then-read order as for the tariff grid. The last row is again
            ' excluded, and rows map to DayOfWeek starting at Sunday.
            SheetAdjust.CopySundaySetting(shtNightSetBack, _showSetting.DisplayAndUnitSetting.GetWeekDisplaySetting)
            For rowIndex As Integer = 0 To Me.shtNightSetBack.MaxRows - 2
                For colIndex As Integer = 0 To Me.shtNightSetBack.MaxColumns - 1
                    Dim dayInfo As New NightSetBackListEntity(CType(rowIndex, DayOfWeek), colIndex)
                    Dim tmpNightSetBack As String = Me.shtNightSetBack(colIndex, rowIndex).Text
                    ' Only an exact match with NightSetBackChar counts as Need. Any other text,
                    ' including empty, is stored as NoNeed, so every cell yields an entry.
                    If tmpNightSetBack = NightSetBackChar Then
                        dayInfo.NightSetBack = NightSetBackTypes.Need
                    Else
                        dayInfo.NightSetBack = NightSetBackTypes.NoNeed
                    End If
                    .NightSetBackSetting.NightSetBackList.Add(dayInfo)
                Next
            Next

            ' Running costs are read for all six fuel types before the initial costs. Each call
            ' writes into the matching EnergyTemplateEntity that it is given.
            GetRunningCostList(.OtherFuelSetting.Electricity, FuelCostTypes.Electricity)
            GetRunningCostList(.OtherFuelSetting.Gas, FuelCostTypes.Gas)
            GetRunningCostList(.OtherFuelSetting.Oil, FuelCostTypes.Oil)
            GetRunningCostList(.OtherFuelSetting.Wood, FuelCostTypes.Wood)
            GetRunningCostList(.OtherFuelSetting.Coal, FuelCostTypes.Coal)
            GetRunningCostList(.OtherFuelSetting.WoodPellets, FuelCostTypes.WoodPellets)
            GetInitialCostList(.OtherFuelSetting.Electricity, FuelCostTypes.Electricity)
            GetInitialCostList(.OtherFuelSetting.Gas, FuelCostTypes.Gas)
            GetInitialCostList(.OtherFuelSetting.Oil, FuelCostTypes.Oil)
            GetInitialCostList(.OtherFuelSetting.Wood, FuelCostTypes.Wood)
            GetInitialCostList(.OtherFuelSetting.Coal, FuelCostTypes.Coal)
            GetInitialCostList(.OtherFuelSetting.WoodPellets, FuelCostTypes.WoodPellets)

        End With

    End Sub
#End Region

#Region "画面设置其它情报"

    ''' <summary>
    ''' 画面设置其它情报
    ''' </summary>
    ''' <param name="no">设置列表的no</param>
    ''' <param name="radio1">设置列表的单选框1</param>
    ''' <param name="radio2">设置列表的单选框2</param>
    Private Function GetOtherSettingList(ByVal no As OtherDisplaySettings, ByVal radio1 As System.Windows.Forms.RadioButton, ByVal radio2 As System.Windows.Forms.RadioButton) As OtherDisplaySettingEntity
        Dim list As New OtherDisplaySettingEntity

        list.ItemNo = no
        ' If neither button is checked, the else branch still reports option 2 together with
        ' radio2's caption.
        If radio1.Checked Then
            list.SelectItem = 1
            list.SelectItemName = radio1.Text
        Else
            list.SelectItem = 2
            list.SelectItemName = radio2.Text
        End If

        Return list
    End Function

#End Region

#Region "设置费用"

    ''' <summary>
    ''' 设置费用SHEET
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetCostSheet(ByVal sheet As BasicSheet, ByVal costType As UnitCostTypes, Optional ByVal activeRow As Integer = 0)
        Try
            sheet.BeginUpdate()
            With _costSetting
                ' MaxRows is first set to the total entry count as an upper bound and trimmed at
                ' the end. For example, with 5 entries of which 2 match costType, the sheet
                ' shrinks to 2 rows.
                sheet.MaxRows = .CostSettingList.Count
                sheet.Rows.SetAllRowsHeight(rowHeight23)
                sheet.RowHeaders.AllowResize = False

                Dim row As Integer = 0
                ' Matching rows are packed from row 0 with no gaps. The EquipmentID goes into the
                ' row Tag, which keeps the row tied to its entry even though column 0 shows only
                ' the display name.
                For Each cost As UnitCostEntity In .CostSettingList
                    If cost.EquipmentType = costType AndAlso Not String.IsNullOrEmpty(cost.EquipmentID) Then
                        sheet.SetValue(0, row, _unitList.GetUnitName(cost.EquipmentID))   '设备名称  
                        sheet.SetValue(1, row, cost.EquipmentCost)                   '设备费用
                        sheet.SetValue(2, row, cost.MaterialCost)                     '材料费用
                        sheet.SetValue(3, row, cost.InstallCost)                       '安装费用
                        sheet.Rows(row).Tag = cost.EquipmentID
                        row += 1
                    End If
                Next cost

                ' For the local-supply sheet, ElectricValve entries are appended after the
                ' matching rows, and their names come from _localUnitNameList instead of
                ' _unitList. Continuing the example, 2 matching rows plus 1 valve give 3 rows.
                ' Unlike the first loop, this loop does not filter out entries with an empty
                ' EquipmentID.
                If costType = UnitCostTypes.LocalSupplyUnitType Then
                    Dim i As Integer = row
                    For Each cost As UnitCostEntity In .CostSettingList
                        If cost.EquipmentType = UnitCostTypes.ElectricValve Then
                            ' The sheet grows by one row per valve, so row i exists before its Tag
                            ' and values are set.
                            sheet.MaxRows = i + 1
                            sheet.Rows(i).Tag = cost.EquipmentID
                            sheet.SetValue(0, i, _localUnitNameList.GetLocalUnitName(cost.EquipmentID))   '设备名称  
                            sheet.SetValue(1, i, cost.EquipmentCost)                   '设备费用
                            sheet.SetValue(2, i, cost.MaterialCost)                     '材料费用
                            sheet.SetValue(3, i, cost.InstallCost)                       '安装费用
                            ' Column 0 is unlocked only on these appended valve rows, so their
                            ' name cell can be edited.
                            sheet(0, i).Lock = False

                            i += 1
                            row += 1
                        End If
                    Next cost
                    ' The active cell is set on shtLocalSupplyDevice rather than on the sheet
                    ' parameter, at column 0 and the activeRow argument, which defaults to 0.
                    If sheet.MaxRows > 0 Then
                        Me.shtLocalSupplyDevice.ActivePosition = New GrapeCity.Win.ElTabelleSheet.Position(0, activeRow)
                    End If
                End If

                ' row counts every written row, including valve rows. Setting MaxRows to it drops
                ' the unused rows left from the upper-bound sizing.
                sheet.MaxRows = row
            End With
        Finally
            ' While _isInitial is True, EndUpdate is skipped, so after this call the sheet is
            ' still in the state BeginUpdate left it in.
            If Not _isInitial Then
                sheet.EndUpdate()
            End If
        End Try
    End Sub

#End Region

#Region "画面设置电费情报SHEET"

    ''' <summary>
    ''' 画面设置电费情报
    ''' </summary>
    ''' <param name="text"></param>
    ''' <remarks></remarks>
    Private Sub InitialChargeSheet(ByVal text As String)
        Try
            Me.shtAccountType.BeginUpdate()
            ' Every cell of the tariff grid, including the last row that GetShowSettings does not
            ' read, is set to the same text.
            For i As Integer = 0 To Me.shtAccountType.MaxColumns - 1
                For j As Integer = 0 To Me.shtAccountType.MaxRows - 1
                    Me.shtAccountType.SetValue(i, j, text)
                Next
            Next
            Me.shtAccountType.RowHeaders.AllowResize = False
            Me.shtAccountType.ColumnHeaders.AllowResize = False
        Finally
            If Not _isInitial Then
                Me.shtAccountType.EndUpdate()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 画面设置用量穿梭费SHEET
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitialQuantitySheet()
        Try
            Me.shtQuantityAccountType.BeginUpdate()
            ' The header font keeps its family but is set to 8 points.
            Dim oldFont As Font = shtQuantityAccountType.ColumnHeaders.Font
            shtQuantityAccountType.ColumnHeaders.Font = New Font(oldFont.Name, 8)
            Me.shtQuantityAccountType.Rows.SetAllRowsHeight(rowHeight23)

            ' Which price columns are visible follows the tariff type: Uniform shows only Uniform,
            ' HighLow shows High and Low, HighMiddleLow shows High, Middle and Low. If no button
            ' is checked, column visibility is left as it was.
            Select Case True
                Case Me.rdoAccountType1.Checked
                    Me.shtQuantityAccountType.Columns(QuantityColumn.Uniform).Hidden = False
                    Me.shtQuantityAccountType.Columns(QuantityColumn.High).Hidden = True
                    Me.shtQuantityAccountType.Columns(QuantityColumn.Middle).Hidden = True
                    Me.shtQuantityAccountType.Columns(QuantityColumn.Low).Hidden = True
                Case Me.rdoAccountType2.Checked
                    Me.shtQuantityAccountType.Columns(QuantityColumn.Uniform).Hidden = True
                    Me.shtQuantityAccountType.Columns(QuantityColumn.High).Hidden = False
                    Me.shtQuantityAccountType.Columns(QuantityColumn.Middle).Hidden = True
                    Me.shtQuantityAccountType.Columns(QuantityColumn.Low).Hidden = False
                Case Me.rdoAccountType3.Checked
                    Me.shtQuantityAccountType.Columns(QuantityColumn.Uniform).Hidden = True
                    Me.shtQuantityAccountType.Columns(QuantityColumn.High).Hidden = False
                    Me.shtQuantityAccountType.Columns(QuantityColumn.Middle).Hidden = False
                    Me.shtQuantityAccountType.Columns(QuantityColumn.Low).Hidden = False
            End Select

            ' Each hidden column has all its cells set to 0.00. This makes tiers the user cannot
            ' see read back as zero in GetShowSettings.
            For colIndex As Integer = 0 To Me.shtQuantityAccountType.MaxColumns - 1
                If Me.shtQuantityAccountType.Columns(colIndex).Hidden Then
                    For rowIndex = 0 To shtQuantityAccountType.MaxRows - 1
                        Me.shtQuantityAccountType.SetValue(colIndex, rowIndex, 0.00)
                    Next
                End If
            Next

            Me.shtQuantityAccountType.RowHeaders.AllowResize = False
        Finally
            If Not _isInitial Then
                Me.shtQuantityAccountType.EndUpdate()
            End If
        End Try

    End Sub

#End Region

#Region "设置其它燃料的运行费用"

    ''' <summary>
    ''' 初期化运行费
    ''' </summary>
    ''' <param name="fuelCosts"></param>
    ''' <param name="fuelType"></param>
    ''' <remarks></remarks>
    Private Sub SetRunningCostList(ByVal fuelCosts As EnergyTemplateEntity, ByVal fuelType As FuelCostTypes)
        ' Electricity is always treated as in use, and this also sets UseCheck on the passed
        ' entity itself.
        If fuelType = FuelCostTypes.Electricity Then
            fuelCosts.UseCheck = True
        End If
        ' Column Fuel, row fuelType holds the use flag. A fuel that is not in use shows zeros
        ' instead of its stored values.
        Me.shtRunningCost.SetValue(RunningCostColumn.Fuel, fuelType, fuelCosts.UseCheck)
        If fuelCosts.UseCheck Then
            Me.shtRunningCost.SetValue(RunningCostColumn.Co2Emission, fuelType, fuelCosts.Co2Emission)
            Me.shtRunningCost.SetValue(RunningCostColumn.Price, fuelType, fuelCosts.Price)
            Me.shtRunningCost.SetValue(RunningCostColumn.OutputEnergy, fuelType, fuelCosts.OutputEnergy)
            Me.shtRunningCost.SetValue(RunningCostColumn.Efficiency, fuelType, fuelCosts.Efficiency)
        Else
            Me.shtRunningCost.SetValue(RunningCostColumn.Co2Emission, fuelType, 0)
            Me.shtRunningCost.SetValue(RunningCostColumn.Price, fuelType, 0)
            Me.shtRunningCost.SetValue(RunningCostColumn.OutputEnergy, fuelType, 0)
            Me.shtRunningCost.SetValue(RunningCostColumn.Efficiency, fuelType, 0)
        End If


        ' Electricity cells keep their current Enabled state. Gas enables or disables columns 1 to
        ' 4 and 7 to 8, leaving columns 5 and 6 untouched. Every other fuel toggles columns 1 to 8
        ' together.
        Select Case fuelType
            Case FuelCostTypes.Electricity

            Case FuelCostTypes.Gas
                Me.shtRunningCost(1, fuelType).Enabled = fuelCosts.UseCheck
                Me.shtRunningCost(2, fuelType).Enabled = fuelCosts.UseCheck
                Me.shtRunningCost(3, fuelType).Enabled = fuelCosts.UseCheck
                Me.shtRunningCost(4, fuelType).Enabled = fuelCosts.UseCheck
                Me.shtRunningCost(7, fuelType).Enabled = fuelCosts.UseCheck
                Me.shtRunningCost(8, fuelType).Enabled = fuelCosts.UseCheck
            Case Else
                Me.shtRunningCost(1, fuelType).Enabled = fuelCosts.UseCheck
                Me.shtRunningCost(2, fuelType).Enabled = fuelCosts.UseCheck
                Me.shtRunningCost(3, fuelType).Enabled = fuelCosts.UseCheck
                Me.shtRunningCost(4, fuelType).Enabled = fuelCosts.UseCheck
                Me.shtRunningCost(5, fuelType).Enabled = fuelCosts.UseCheck
                Me.shtRunningCost(6, fuelType).Enabled = fuelCosts.UseCheck
                Me.shtRunningCost(7, fuelType).Enabled = fuelCosts.UseCheck
                Me.shtRunningCost(8, fuelType).Enabled = fuelCosts.UseCheck
        End Select
    End Sub

    ''' <summary>
    ''' 初期化初期费用
    ''' </summary>
    ''' <param name="fuelCost"></param>
    ''' <param name="fuelType"></param>
    ''' <remarks></remarks>
    Private Sub SetInitialCostList(ByVal fuelCost As EnergyTemplateEntity, ByVal fuelType As FuelCostTypes)
        ' Same pattern as the running-cost sheet, but without the Electricity override. Every
        ' fuel, electricity included, has columns 1 to 8 enabled or disabled by its own UseCheck.
        Me.shtInitialCost.SetValue(InitialCostColumn.Fuel, fuelType, fuelCost.UseCheck)
        If fuelCost.UseCheck Then
            Me.shtInitialCost.SetValue(InitialCostColumn.IniCost, fuelType, fuelCost.InitialCost)
            Me.shtInitialCost.SetValue(InitialCostColumn.Maintenance, fuelType, fuelCost.MaintenanceCost)
            Me.shtInitialCost.SetValue(InitialCostColumn.Other, fuelType, fuelCost.OtherCost)
            Me.shtInitialCost.SetValue(InitialCostColumn.OtherYear, fuelType, fuelCost.OtherCostYear)
        Else
            Me.shtInitialCost.SetValue(InitialCostColumn.IniCost, fuelType, 0)
            Me.shtInitialCost.SetValue(InitialCostColumn.Maintenance, fuelType, 0)
            Me.shtInitialCost.SetValue(InitialCostColumn.Other, fuelType, 0)
            Me.shtInitialCost.SetValue(InitialCostColumn.OtherYear, fuelType, 0)
        End If

        Me.shtInitialCost(1, fuelType).Enabled = fuelCost.UseCheck
        Me.shtInitialCost(2, fuelType).Enabled = fuelCost.UseCheck
        Me.shtInitialCost(3, fuelType).Enabled = fuelCost.UseCheck
        Me.shtInitialCost(4, fuelType).Enabled = fuelCost.UseCheck
        Me.shtInitialCost(5, fuelType).Enabled = fuelCost.UseCheck
        Me.shtInitialCost(6, fuelType).Enabled = fuelCost.UseCheck
        Me.shtInitialCost(7, fuelType).Enabled = fuelCost.UseCheck
        Me.shtInitialCost(8, fuelType).Enabled = fuelCost.UseCheck
    End Sub

    ''' <summary>
    ''' 获取燃料费用设置的运行费
    ''' </summary>
    ''' <param name="fuelCost"></param>
    ''' <param name="fuelType"></param>
    ''' <remarks></remarks>
    Private Sub GetRunningCostList(ByVal fuelCost As EnergyTemplateEntity, ByVal fuelType As FuelCostTypes)

        ' Reads the row for fuelType by column number: 0 is the use flag, and 1, 3, 5 and 7 hold
        ' CO2 emission, price, output energy and efficiency. A fuel that is not in use gets all
        ' four set to 0.0.
        fuelCost.UseCheck = Convert.ToBoolean(Me.shtRunningCost(0, fuelType).Value)
        If fuelCost.UseCheck Then
            fuelCost.Co2Emission = Convert.ToDouble(Me.shtRunningCost(1, fuelType).Value)
            fuelCost.Price = Convert.ToDouble(Me.shtRunningCost(3, fuelType).Value)
            fuelCost.OutputEnergy = Convert.ToDouble(Me.shtRunningCost(5, fuelType).Value)
            fuelCost.Efficiency = Convert.ToDouble(Me.shtRunningCost(7, fuelType).Value)
        Else
            fuelCost.Co2Emission = 0.0
            fuelCost.Price = 0.0
            fuelCost.OutputEnergy = 0.0
            fuelCost.Efficiency = 0.0
        End If

        ' A zero price, which includes every fuel that is not in use, is replaced by the MinValue
        ' of the price cell's editor. For example, an unchecked gas row ends with Price equal to
        ' that minimum rather than 0.
        If fuelCost.Price = 0 Then
            ' The cell editor of column 3 is assumed to be a NumberEditor; any other editor type
            ' fails this conversion.
            Dim editor As GrapeCity.Win.ElTabelleSheet.Editors.NumberEditor = shtRunningCost(3, fuelType).Editor
            fuelCost.Price = Convert.ToDouble(editor.MinValue)
        End If
    End Sub

#End Region

#End Region


End Class
