' Builds and reads back the equipment checkbox sheets of the selection form, turns the checked
' units into a priced cost sheet, and draws the result graphs. SetEquipmentList fills the local
' supply, input and output sheets from _showUnitList, tags each row with its unit ID and ticks
' rows from the given equipment entity. GetEquipmentList and CheckEquipmentList then work against
' those tagged rows and _currentUnitCost, which UpdateCostList keeps in step with the display
' list. SetCostSheet lists the checked units of _currentUnitCost with their costs plus a total
' row. The SetInformationSheet overloads prepare temperatures and run the calculation, or draw
' graphs for one calculation manager through the SetDrawGraph chain.
Imports VALRIVIA.Framework.Common.Utility
Imports VALRIVIA.Framework.Util
Imports VALRIVIA.Framework.UI.Forms
Imports GrapeCity.Win.ElTabelleSheet
Imports GrapeCity.Win.ElTabelleSheet.Editors
Imports Midarel.SSS.Entity
Imports Midarel.SSS.Calculater
Imports Midarel.SSS.Common
Imports Midarel.SSS.Entity.CalculationGroup
Imports Midarel.SSS.Entity.SettingGroup
Imports Midarel.SSS.Entity.ProjectGroup
Imports Midarel.SSS.Entity.CalculationGroup.CalculateResult
Imports Midarel.SSS.Extensions
Imports Midarel.SSS.UI.Forms.Control.TeeChart
Imports VALRIVIA.Framework.Globalization.Localizer
Imports Midarel.SSS.Manager
Imports VALRIVIA.Framework.Common.SettingFile

Partial Public Class SelectionDevice
    Inherits BaseWindow

#Region "1	設定用ユニットリストの実装"

    ''' <summary>
    ''' 機器を設定する
    ''' </summary>
    Private Sub SetEquipmentList(ByVal equipment As EquipmentInformationEntity)
        ' One editor object is assigned to every row of all three sheets, with only its Text reset
        ' before each assignment.
        Dim checkbox As CheckBoxEditor = New CheckBoxEditor()
        checkbox.CheckAlign = ContentAlignment.MiddleLeft
        '新しいリストとして再表示
        shtLocalSupplyDevice.MaxRows = 0

        'C.お湯用動力部設定
        For Each ldevice As LocalSupplyDevice In _showUnitList.LocalSupplyDevices
            ' Only visible devices get a row, so a row index does not match the device's position
            ' in LocalSupplyDevices; the unit ID in the cell Tag is what links a row back to its
            ' device.
            If ldevice.Visibled Then
                shtLocalSupplyDevice.MaxRows += 1
                Dim currentRow As Integer = shtLocalSupplyDevice.MaxRows - 1
                checkbox.Text = " " & ldevice.DisplayName()
                shtLocalSupplyDevice(0, currentRow).Editor = checkbox
                ' CheckEquipmentList and ChangeSynchronizeCell read this Tag with ToString to look
                ' the unit up again, so every row must carry it.
                shtLocalSupplyDevice(0, currentRow).Tag = ldevice.UnitID
                Dim targetData As LocalSupplyDevice = equipment.GetLocalSupplyDevice(ldevice.UnitID)
                ' When the equipment entity has no entry for this unit, the cell keeps its default
                ' value.
                If targetData IsNot Nothing Then
                    shtLocalSupplyDevice.SetValue(0, currentRow, targetData.UseCheck)
                End If
            End If
        Next

        '表示ユニットの入力機能・出力機能
        shtInputFunction.MaxRows = 0
        shtOutputFunction.MaxRows = 0
        ' Each IO goes to the sheet that matches its IoType; IOs of any other type get no row in
        ' either sheet.
        For Each IO As IoEntity In _showUnitList.IOs
            Select Case IO.IoType
                Case IoFunctionTypes.Input
                    With shtInputFunction
                        .MaxRows += 1
                        Dim currentRow As Integer = .MaxRows - 1
                        checkbox.Text = " " & IO.DisplayName()
                        .Item(0, currentRow).Editor = checkbox
                        .Item(0, currentRow).Tag = IO.UnitID
                        Dim targetData As IoEntity = equipment.GetIo(IO.UnitID)
                        If targetData IsNot Nothing Then
                            shtInputFunction.SetValue(0, currentRow, targetData.UseCheck)
                        End If
                    End With
                Case IoFunctionTypes.Output
                    With shtOutputFunction
                        .MaxRows += 1
                        Dim currentRow As Integer = .MaxRows - 1
                        checkbox.Text = " " & IO.DisplayName()
                        .Item(0, currentRow).Editor = checkbox
                        .Item(0, currentRow).Tag = IO.UnitID
                        Dim targetData As IoEntity = equipment.GetIo(IO.UnitID)
                        If targetData IsNot Nothing Then
                            shtOutputFunction.SetValue(0, currentRow, targetData.UseCheck)
                        End If
                    End With
            End Select
        Next

        shtInputFunction.RowHeaders.AllowResize = False
        shtOutputFunction.RowHeaders.AllowResize = False

        '同期機器のセルの変更
        For currentRow As Integer = 0 To shtLocalSupplyDevice.MaxRows - 1
            If shtLocalSupplyDevice(0, currentRow).Tag IsNot Nothing Then
                Dim targetUnitID As String = shtLocalSupplyDevice(0, currentRow).Tag.ToString()
                Dim targetLDevice As LocalSupplyDevice = equipment.GetLocalSupplyDevice(targetUnitID)
                ' The equipment entity's device is used first, so its saved UseCheck decides the
                ' state; the display list's device is the fallback when the entity has no such
                ' unit.
                If targetLDevice Is Nothing Then
                    targetLDevice = _showUnitList.GetLocalSupplyDevice(targetUnitID)
                End If
                ChangeSynchronizeCell(targetLDevice)
            End If
        Next

    End Sub

    ''' <summary>
    ''' 機器リストを取得する
    ''' </summary>
    Private Sub GetEquipmentList(ByVal equipment As EquipmentInformationEntity)
        'C.お湯用動力部設定
        SheetAdjust.SheetCheck(shtLocalSupplyDevice, True)
        ' The entity's lists are cleared and refilled from _currentUnitCost rather than from the
        ' cells, so afterwards they hold exactly the items of _currentUnitCost, in the order their
        ' Sort comparison gives.
        equipment.LocalSupplyDevices.Clear()
        equipment.LocalSupplyDevices.AddRange(_currentUnitCost.LocalSupplyDevices.ToArray())
        equipment.LocalSupplyDevices.Sort()

        '入力機能・出力機能
        SheetAdjust.SheetCheck(shtInputFunction, True)
        SheetAdjust.SheetCheck(shtOutputFunction, True)
        equipment.IoList.Clear()
        equipment.IoList.AddRange(_currentUnitCost.IoList.ToArray())
        equipment.IoList.Sort()
    End Sub

    ''' <summary>
    ''' Returns True at the first row, in any of the three sheets, whose unit is missing from the
    ''' equipment entity or whose checkbox differs from that unit's UseCheck; it returns False only
    ''' when every row matches, which includes the case where all three sheets are empty.
    ''' </summary>
    Private Function CheckEquipmentList(ByVal equipment As EquipmentInformationEntity) As Boolean
        Dim targetSheets As VALRIVIA.Framework.UI.Forms.Control.BasicSheet() = New VALRIVIA.Framework.UI.Forms.Control.BasicSheet() {Me.shtLocalSupplyDevice, Me.shtInputFunction, Me.shtOutputFunction}
        For Each sheet As VALRIVIA.Framework.UI.Forms.Control.BasicSheet In targetSheets
            SheetAdjust.SheetCheck(sheet, True)

            '入力データの変更の有無をチェックする
            For currentRow As Integer = 0 To sheet.MaxRows - 1
                ' Convert.ToBoolean gives False for Nothing, so a cell that was never set counts
                ' as unchecked.
                Dim useCheck As Boolean = Convert.ToBoolean(sheet.GetValue(0, currentRow))
                Dim unitID As String = sheet(0, currentRow).Tag.ToString()
                Dim targetUnit As AbstractUnit = equipment.GetUnitData(unitID)
                If targetUnit Is Nothing OrElse targetUnit.UseCheck <> useCheck Then
                    Return True
                End If
            Next
        Next
        Return False
    End Function

    ''' <summary>
    ''' For each row whose tag is in device.SynchronizeDevices, the cell is enabled only while the
    ''' device is checked, and its value becomes device.UseCheck And its current value. For example,
    ''' device unchecked gives False And True, which is False, so the row is cleared and disabled.
    ''' Device checked gives True And x, which is x, so the row keeps its own state.
    ''' </summary>
    Private Sub ChangeSynchronizeCell(ByVal device As LocalSupplyDevice)
        ' A device with no synchronize entries leaves every sheet unchanged.
        If device.SynchronizeDevices.Count < 1 Then
            Exit Sub
        End If
        Dim targetSheets As VALRIVIA.Framework.UI.Forms.Control.BasicSheet() = New VALRIVIA.Framework.UI.Forms.Control.BasicSheet() {Me.shtLocalSupplyDevice, Me.shtInputFunction, Me.shtOutputFunction}
        For Each sheet As VALRIVIA.Framework.UI.Forms.Control.BasicSheet In targetSheets
            For currentIndex As Integer = 0 To sheet.MaxRows - 1
                If device.SynchronizeDevices.Contains(sheet(0, currentIndex).Tag.ToString()) Then
                    sheet(0, currentIndex).Enabled = device.UseCheck
                    sheet.SetValue(0, currentIndex, device.UseCheck And Convert.ToBoolean(sheet.GetValue(0, currentIndex)))
                End If
            Next
        Next
    End Sub

#End Region


#Region "2	選定結果の表示"
    ''' <summary>
    ''' コストシートを設定する
    ''' </summary>
    Private Sub SetCostSheet()
        ' The Finally block makes EndUpdate run even when building the rows throws, so the sheet
        ' is not left in update mode.
        Try
            shtCost.BeginUpdate()
            shtCost.MaxRows = 0
            ' The order of the Add calls below is the row order of the cost sheet: hydro, outdoor,
            ' cylinder, second remote, local supply devices each followed by their combined
            ' devices, link functions, IOs, then other units.
            Dim costSheetList As New List(Of AbstractUnit)
            '機器追加
            If _currentUnitCost.HydroUnit.UseCheck Then
                ' The type column takes the header text of the matching shtSelectUnit column, so
                ' the label follows whatever the UI shows.
                _currentUnitCost.HydroUnit.UnitTypeName = shtSelectUnit.ColumnHeaders(SelectUnitColumn.Hydro, 0).Value.ToString()
                _currentUnitCost.HydroUnit.UnitQuantity = 1
                costSheetList.Add(_currentUnitCost.HydroUnit)
            End If
            If _currentUnitCost.OutdoorUnit.UseCheck Then
                _currentUnitCost.OutdoorUnit.UnitTypeName = shtSelectUnit.ColumnHeaders(SelectUnitColumn.Outdoor, 0).Value.ToString()
                _currentUnitCost.OutdoorUnit.UnitQuantity = 1
                costSheetList.Add(_currentUnitCost.OutdoorUnit)
            End If
            If _currentUnitCost.HotWaterCylinder.UseCheck Then
                _currentUnitCost.HotWaterCylinder.UnitTypeName = lblHotWaterCylinder.Text
                _currentUnitCost.HotWaterCylinder.UnitQuantity = 1
                costSheetList.Add(_currentUnitCost.HotWaterCylinder)
            End If

            '2台目リモコン
            If _currentUnitCost.SecondRemote.UseCheck Then
                _currentUnitCost.SecondRemote.UnitTypeName = SecondRemoteLabel.Text
                _currentUnitCost.SecondRemote.UnitQuantity = 1
                costSheetList.Add(_currentUnitCost.SecondRemote)
            End If

            'お湯用設定
            For Each dev As LocalSupplyDevice In _currentUnitCost.LocalSupplyDevices
                ' A device is priced only when it is both checked and marked SetCost. Its
                ' CombineDevices entries are added straight after it with the same type label and
                ' quantity 1, and IDs that _currentUnitCost cannot resolve are skipped.
                If dev.UseCheck AndAlso dev.SetCost Then
                    dev.UnitTypeName = shtLocalSupplyDevice.ColumnHeaders(0).Value.ToString()
                    dev.UnitQuantity = 1
                    costSheetList.Add(dev)

                    '同期機器の処理
                    For Each synchronize As String In dev.CombineDevices
                        Dim synchronizeUnit As AbstractUnit = _currentUnitCost.GetUnitData(synchronize)
                        If synchronizeUnit IsNot Nothing Then
                            synchronizeUnit.UnitTypeName = shtLocalSupplyDevice.ColumnHeaders(0).Value.ToString()
                            synchronizeUnit.UnitQuantity = 1
                            costSheetList.Add(synchronizeUnit)
                        End If
                    Next
                End If
            Next

            '連系用機能
            For Each ldevice As LocalSupplyUnitEntity In Settings.CostSetting.LocalSupplySetting.LocalSupplySettingList
                ' Every link function that has a LinkFunction cost setting gets a new row priced
                ' from that setting, whatever the user has ticked.
                Dim unitCost As UnitCostEntity = Settings.CostSetting.UnitCostSetting.GetCostSetting(UnitCostTypes.LinkFunction, ldevice.EquipmentID)
                If unitCost IsNot Nothing Then
                    Dim targetUnit As New LocalSupplyDevice(ldevice.EquipmentID)
                    targetUnit.UnitTypeName = shtLocalSupplyDevice.ColumnHeaders(0).Value.ToString()
                    targetUnit.UnitName = ldevice.EquipmentName
                    targetUnit.UnitQuantity = 1
                    targetUnit.EquipmentCost = unitCost.EquipmentCost
                    targetUnit.MaterialCost = unitCost.MaterialCost
                    targetUnit.InstallCost = unitCost.InstallCost
                    costSheetList.Add(targetUnit)
                End If
            Next

            '入力機能・出力機能
            For Each IO As IoEntity In _currentUnitCost.IoList
                If IO.UseCheck AndAlso IO.SetCost Then
                    IO.UnitTypeName = lblOtherUnit.Text
                    IO.UnitQuantity = 1
                    costSheetList.Add(IO)
                End If
            Next

            For Each UnitInformation As OtherUnitEntity In _showUnitList.OtherUnits
                ' A count of zero means the unit is not needed and gets no row.
                Dim targetCount As Integer = _currentUnitCost.GetCombineCount(UnitInformation)
                If targetCount = 0 Then
                    Continue For
                End If

                ' The division is floating point in VB, so 3 / 2 gives 1.5 before
                ' NumberUtils.RoundHarf rounds it to zero digits, while a count of 4 gives 2
                ' units.
                Dim targetNumber As Integer = Convert.ToInt32(NumberUtils.RoundHarf(targetCount / 2, 0))
                Dim targetTypeName As String

                ' Output and input units take the header text of their own sheet as type label;
                ' every other kind uses lblOtherUnit.
                Select Case UnitInformation.OtherUnitType
                    Case OtherUnitTypes.OutputUnit
                        targetTypeName = shtOutputFunction.ColumnHeaders(0).Value.ToString()
                    Case OtherUnitTypes.InputUnit
                        targetTypeName = shtInputFunction.ColumnHeaders(0).Value.ToString()
                    Case Else
                        targetTypeName = lblOtherUnit.Text
                End Select


                ' Without an OtherUnit cost setting the unit is left out of the sheet even though
                ' its count is nonzero, and its stored type, quantity and costs are not updated.
                Dim unitCost As UnitCostEntity = Settings.CostSetting.UnitCostSetting.GetCostSetting(UnitCostTypes.OtherUnit, UnitInformation.UnitID)
                If unitCost IsNot Nothing Then
                    UnitInformation.UnitTypeName = targetTypeName
                    UnitInformation.UnitQuantity = targetNumber
                    UnitInformation.EquipmentCost = unitCost.EquipmentCost
                    UnitInformation.MaterialCost = unitCost.MaterialCost
                    UnitInformation.InstallCost = unitCost.InstallCost
                    costSheetList.Add(UnitInformation)
                End If
            Next

            Dim equipmentCost As Double = 0
            Dim materialCost As Double = 0
            Dim installCost As Double = 0
            ' Each row shows unit cost times quantity in the three cost columns, and the same
            ' products are summed into the totals. For example, EquipmentCost 1000 with quantity 2
            ' shows 2000 and adds 2000 to equipmentCost. The per-row TotalCost cell is disabled
            ' and left empty.
            For Each Unit As AbstractUnit In costSheetList
                shtCost.MaxRows += 1
                Dim rowIndex As Integer = shtCost.MaxRows - 1

                shtCost.SetValue(TotalCostColumn.UnitType, rowIndex, Unit.UnitTypeName)
                shtCost.SetValue(TotalCostColumn.UnitName, rowIndex, Unit.UnitName)
                shtCost.SetValue(TotalCostColumn.UnitQuantity, rowIndex, Unit.UnitQuantity)
                shtCost.SetValue(TotalCostColumn.EquipmentCost, rowIndex, Unit.EquipmentCost * Unit.UnitQuantity)
                shtCost.SetValue(TotalCostColumn.MaterialCost, rowIndex, Unit.MaterialCost * Unit.UnitQuantity)
                shtCost.SetValue(TotalCostColumn.InstallCost, rowIndex, Unit.InstallCost * Unit.UnitQuantity)
                shtCost.Item(TotalCostColumn.TotalCost, rowIndex).Enabled = False
                equipmentCost += Unit.EquipmentCost * Unit.UnitQuantity
                materialCost += Unit.MaterialCost * Unit.UnitQuantity
                installCost += Unit.InstallCost * Unit.UnitQuantity
            Next

            ' The summary row uses the TotalCost header text as its name and quantity 0, holds the
            ' three column sums and puts their sum in TotalCost; its type cell is disabled.
            shtCost.MaxRows += 1
            Dim cRowsIndex As Integer = shtCost.MaxRows - 1
            shtCost.Item(TotalCostColumn.UnitType, cRowsIndex).Enabled = False
            shtCost.SetValue(TotalCostColumn.UnitName, cRowsIndex, shtCost.ColumnHeaders(TotalCostColumn.TotalCost, 0).Value.ToString())
            shtCost.SetValue(TotalCostColumn.UnitQuantity, cRowsIndex, 0)
            shtCost.SetValue(TotalCostColumn.EquipmentCost, cRowsIndex, equipmentCost)
            shtCost.SetValue(TotalCostColumn.MaterialCost, cRowsIndex, materialCost)
            shtCost.SetValue(TotalCostColumn.InstallCost, cRowsIndex, installCost)
            shtCost.SetValue(TotalCostColumn.TotalCost, cRowsIndex, equipmentCost + materialCost + installCost)
            '電気の金額を再設定する。
            Settings.OtherFuelSetting.Electricity.InitialCost = equipmentCost + materialCost + installCost

            '基準
            shtCost.Rows.SetAllRowsHeight(25)
            shtCost.RowHeaders.AllowResize = False

            shtCost.ColumnHeaders.AllowResize = True
            ' All seven columns are locked, so the cost sheet can only be viewed, while column
            ' widths stay resizable.
            shtCost.Columns(TotalCostColumn.UnitType).Lock = True
            shtCost.Columns(TotalCostColumn.UnitName).Lock = True
            shtCost.Columns(TotalCostColumn.UnitQuantity).Lock = True
            shtCost.Columns(TotalCostColumn.EquipmentCost).Lock = True
            shtCost.Columns(TotalCostColumn.MaterialCost).Lock = True
            shtCost.Columns(TotalCostColumn.InstallCost).Lock = True
            shtCost.Columns(TotalCostColumn.TotalCost).Lock = True
            shtCost.ViewMode = ViewMode.Normal
        Finally
            shtCost.EndUpdate()
        End Try
    End Sub

#End Region

    '機器リスト管理
    'CBがONにされたら、内部記録している機器リストに自動追跡する
    Private Sub UpdateCostList()
        ' Display units missing from _currentUnitCost are added as clones, and entries that are
        ' present but unchecked are replaced by fresh clones. Checked entries keep their state, so
        ' the user's choices survive a refresh of the display list.
        Dim isChanged As Boolean = False
        'お湯用動力部設定
        For Each ldevice As LocalSupplyDevice In _showUnitList.LocalSupplyDevices
            Dim targetLDevice As LocalSupplyDevice = _currentUnitCost.GetLocalSupplyDevice(ldevice.UnitID)
            If targetLDevice Is Nothing Then
                _currentUnitCost.LocalSupplyDevices.Add(ldevice.Clone())
                isChanged = True
            ElseIf targetLDevice.UseCheck = False Then
                ' The replacement goes to the same index, so the order is kept; only additions set
                ' isChanged and call for a re-sort.
                _currentUnitCost.LocalSupplyDevices(_currentUnitCost.LocalSupplyDevices.IndexOf(targetLDevice)) = ldevice.Clone()
            End If
        Next

        '入力機能・出力機能
        For Each IO As IoEntity In _showUnitList.IOs
            Dim targetIo As IoEntity = _currentUnitCost.GetIo(IO.UnitID)
            If targetIo Is Nothing Then
                _currentUnitCost.IoList.Add(IO.Clone())
                isChanged = True
            ElseIf targetIo.UseCheck = False Then
                _currentUnitCost.IoList(_currentUnitCost.IoList.IndexOf(targetIo)) = IO.Clone()
            End If
        Next

        '増加の機器がある場合、リソートする。
        If isChanged Then
            _currentUnitCost.LocalSupplyDevices.Sort()
            _currentUnitCost.IoList.Sort()
        End If
    End Sub

    ''' <summary>
    ''' 選択された国、都市の情報を取得する
    ''' </summary>
    Private Sub SetCityInformation()
        ' The country-specific standard is looked up only when the country text equals
        ' StandardChinaName, ignoring case; every other country uses the base standard.
        If cboCountry.Text.Equals(StandardChinaName, StringComparison.InvariantCultureIgnoreCase) Then
            _standard = _standardCollection.GetStandard(cboCountry.Text)
        Else
            _standard = _standardCollection.GetBaseStandard()
        End If
        _countryInformation = CountryInformationCollection.GetCountryInformation(cboCountry.Text)
        ' When the country is not found, _cityInformation is not touched and keeps the value of an
        ' earlier selection.
        If _countryInformation IsNot Nothing Then
            _cityInformation = _countryInformation.GetCityInformation(cboCity.Text)
        End If
    End Sub

    ''' <summary>
    ''' 結果計算に必要なデータを設定する。
    ''' </summary>
    Private Sub SetCalculateItems()
        'データを取得する。
        GetEquipmentData(_getProjectData)

        '温度設定
        _waterTemperature = New WaterTemperatureCollection()
        ' Both collections are recreated on every call and stay empty unless the auto curve option
        ' is checked, so graphs built afterwards never see stale temperatures.
        _waterTemperatureNightSetBack = New WaterTemperatureCollection()
        If _getProjectData.EquipmentSelectionConditionsEntity.UseAutoCurveCheck Then
            Dim waterCalculater As New TemperatureCalculater(_getProjectData, Me.Settings)
            waterCalculater.WaterTemperatureCalculate(_waterTemperature, _waterTemperatureNightSetBack, Me.Settings.DisplayAndUnitSetting.GetTemperatureUnitSetting())
        End If
    End Sub

    Private Sub SetInformationSheet()
        ' Nothing is calculated while _isCalculateStop is set or while the country or city is
        ' unresolved. SetCalculateItems must run before EquipCalculate, because it loads the
        ' project data and the water temperatures.
        If _isCalculateStop OrElse _countryInformation Is Nothing OrElse _cityInformation Is Nothing Then
            Return
        End If

        SetCalculateItems()
        '計算する
        EquipCalculate()
    End Sub

    ''' <summary>
    ''' 計算結果から結果グラフに描画する。
    ''' </summary>
    Private Sub SetInformationSheet(ByVal target As Integer)
        ' target indexes _calculationManagers; an empty collection or a stopped calculation skips
        ' drawing.
        If _isCalculateStop OrElse _calculationManagers.IsEmpty() Then
            Return
        End If
        Dim targetCalculation As CalculationManager = _calculationManagers(target)
        ' The debug windows are refreshed only when both of them exist.
        If _debugCooling IsNot Nothing AndAlso _debugHeating IsNot Nothing Then
            _debugHeating.ShowCalculate(targetCalculation)
            _debugCooling.ShowCalculate(targetCalculation)
        End If
        '結果グラフ
        Call UpdateInformationGraph(targetCalculation)
    End Sub

#Region "SetDrawGraph"

    ''' <summary>
    ''' Draws with the legend on the right, then defers to the overload that looks up the display
    ''' resource.
    ''' </summary>
    Private Sub SetDrawGraph(ByVal graphType As GraphTypes, ByVal graphArea As Steema.TeeChart.TChart, ByVal targetCalculate As CalculationManager)
        SetDrawGraph(graphType, graphArea, Steema.TeeChart.LegendAlignments.Right, targetCalculate)
    End Sub


    Private Sub SetDrawGraph(ByVal graphType As GraphTypes, ByVal graphArea As Steema.TeeChart.TChart, ByVal legendAlignment As Steema.TeeChart.LegendAlignments, ByVal targetCalculate As CalculationManager)
        ' Convert.ToInt16 turns the enum into its numeric value, so the resource key is
        ' GraphItemName followed by that number.
        Dim targetResource As ResourceEntity = ControlManager.Resource.GetResourceEntity( _
            New ResourceEntity(GraphItemName, GraphItemName & Convert.ToInt16(graphType)))
        SetDrawGraph(graphType, graphArea, legendAlignment, targetCalculate, targetResource)
    End Sub

    Private Sub SetDrawGraph(ByVal graphType As GraphTypes, ByVal graphArea As Steema.TeeChart.TChart, ByVal legendAlignment As Steema.TeeChart.LegendAlignments, ByVal targetCalculate As CalculationManager, ByVal displayItems As ResourceEntity)
        ' GraphFactory picks the graph class for graphType and passes in the location, standard,
        ' conditions, temperatures, equipment and calculation state held by the form.
        Dim targetDraw As AbstractGraph = (New GraphFactory()).GetGraphClass(graphType, _
                                                                             graphArea, _
                                                                             String.Empty, _
                                                                             Settings, _
                                                                             _countryInformation, _
                                                                             _cityInformation, _
                                                                             _standard, _
                                                                             _getProjectData.EquipmentSelectionConditionsEntity, _
                                                                             _waterTemperature, _
                                                                             _getProjectData.EquipmentInformationEntity, _
                                                                             targetCalculate, _
                                                                             _displayUnitSetting, _
                                                                             displayItems)
        ' When the factory gives Nothing for the graph type, nothing is drawn.
        If targetDraw Is Nothing Then
            Return
        End If
        targetDraw.DrawGraphArea(legendAlignment)
    End Sub

    ''' <summary>
    ''' グラフの描画を行う
    ''' </summary>
    Private Sub UpdateTemperatureGraph()

        ' The temperature graphs get Nothing as calculation manager, and they and the extended
        ' graph button need resolved city information.
        GetEquipmentData(_getProjectData)
        If _cityInformation IsNot Nothing Then
            SetDrawGraph(GraphTypes.TemperatureTrend, _extendGraph.tctTrend, Nothing)
            SetDrawGraph(GraphTypes.OutdoorTemperature, _extendGraph.tctTemperature, Nothing)
        End If
        btnExtendedGraph.Enabled = (_cityInformation IsNot Nothing)
    End Sub

    '結果グラフ
    Private Sub UpdateInformationGraph(ByVal targetCulculation As CalculationManager)
        ' The resource is cloned, and Items(2) and Items(3) are then set on the clone to the two
        ' system label texts before it is passed as the comparison graph's display items.
        Dim targetTitle As ResourceEntity = ControlManager.Resource.GetResourceEntity(
                New ResourceEntity(GraphItemName, GraphItemName & Convert.ToInt16(GraphTypes.Comparison))).Clone()
        targetTitle.Items(2).Content = lblSystemLine1.Text
        targetTitle.Items(3).Content = lblSystemLine2.Text
        SetDrawGraph(GraphTypes.Comparison, Me.tctSystem, Steema.TeeChart.LegendAlignments.Top, targetCulculation, targetTitle)
        ' The monthly graph uses the overload with the default right-hand legend and the standard
        ' resource.
        SetDrawGraph(GraphTypes.MonthEnergyConsumption, Me.tctMonthy, targetCulculation)
    End Sub

#End Region

End Class
