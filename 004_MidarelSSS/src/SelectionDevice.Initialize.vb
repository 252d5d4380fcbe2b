' Prepares the equipment selection window when it opens. It loads the project's unit setting,
' standards and input limits, fills the unit sheet, the cost list and the combo boxes, and
' restores any saved selection conditions and chosen units into the controls before redrawing the
' graphs. The window's fields carry state between these steps: _displayUnitSetting drives every
' unit conversion, _showUnitList feeds the sheet and the combos, and _currentUnitCost collects the
' chosen units. Order matters: SetUnitComboboxItems must fill _showUnitList before
' CreateSelectUnitSheet reads it, and the sheet must hold its rows before SetEquipmentInformation
' searches them.
Imports VALRIVIA.Framework.Globalization
Imports VALRIVIA.Framework.UI.Forms
Imports VALRIVIA.Framework.Util
Imports Midarel.SSS.Common
Imports Midarel.SSS.Entity.CalculationGroup
Imports Midarel.SSS.Entity.ProjectGroup
Imports Midarel.SSS.Entity.SettingGroup
Imports Midarel.SSS.Manager
Imports Midarel.SSS.UI.Forms.Control.MetaDraw
Imports Midarel.SSS.UI.Forms.Control.Pipe

Partial Public Class SelectionDevice
    Inherits BaseWindow

#Region "Initialize"
#Region "SelectionDevice"
    ''' <summary>
    ''' Runs the whole setup inside one Try so that any failure is shown through ShowException,
    ''' while the Finally block still resumes sheet drawing and hides MainForm.
    ''' </summary>
    Protected Overrides Sub Initialize()
        MyBase.Initialize()

        Try
            '显示debug窗口
            DisplayDebugWindow()

            ' Graph helper objects are created first because the later graph and curve steps in
            ' this method work through them.
            _extendGraph = New ExtendGraph()
            _graphHelp = New GraphHelp()

            'シート更新停止
            shtHeatingRunTime.BeginUpdate()
            ' Each BeginUpdate here is matched by an EndUpdate in the Finally block, so the sheets
            ' start redrawing again even if a step in between throws.
            shtCoolingRunTime.BeginUpdate()
            shtSelectUnit.BeginUpdate()
            shtLocalSupplyDevice.BeginUpdate()
            shtInputFunction.BeginUpdate()
            shtOutputFunction.BeginUpdate()
            shtCost.BeginUpdate()

            'AddHandler事件
            AddHandler nudRequiredCapacity.ValueChanged, AddressOf ChangeInformation_ValueChanged
            ' Every selection-condition input shares one change handler. Because the handlers are
            ' attached before SetEquipmentSelectionConditions loads saved values, those
            ' programmatic assignments can raise ChangeInformation_ValueChanged too.
            AddHandler nudThermoOffTemperature.ValueChanged, AddressOf ChangeInformation_ValueChanged
            AddHandler dtpHeatPeriodStart.ValueChanged, AddressOf ChangeInformation_ValueChanged
            AddHandler dtpHeatPeriodEnd.ValueChanged, AddressOf ChangeInformation_ValueChanged
            AddHandler dtpHeatPeriodStart2.ValueChanged, AddressOf ChangeInformation_ValueChanged
            AddHandler dtpHeatPeriodEnd2.ValueChanged, AddressOf ChangeInformation_ValueChanged
            AddHandler nudHeatingSetTemp.ValueChanged, AddressOf ChangeInformation_ValueChanged
            AddHandler dtpCoolPeriodStart.ValueChanged, AddressOf ChangeInformation_ValueChanged
            AddHandler dtpCoolPeriodEnd.ValueChanged, AddressOf ChangeInformation_ValueChanged
            AddHandler nudCoolingSetTemp.ValueChanged, AddressOf ChangeInformation_ValueChanged
            AddHandler CoolingThermoOffNumericUpDown.ValueChanged, AddressOf ChangeInformation_ValueChanged
            AddHandler chkNightSetBack.CheckedChanged, AddressOf ChangeInformation_ValueChanged
            ' Header clicks on the two run-time sheets get their own handlers for column, row and
            ' corner headers. The hand cursor set below matches these clickable sheets.
            AddHandler shtHeatingRunTime.ColumnHeaders.HeaderClick, AddressOf shtHeatingRunTime_ColumnHeaderClick
            AddHandler shtHeatingRunTime.RowHeaders.HeaderClick, AddressOf shtHeatingRunTime_RowHeaderClick
            AddHandler shtHeatingRunTime.CornerHeaders.HeaderClick, AddressOf shtHeatingRunTime_CornerClick
            AddHandler shtCoolingRunTime.ColumnHeaders.HeaderClick, AddressOf shtCoolingRunTime_ColumnHeaderClick
            AddHandler shtCoolingRunTime.RowHeaders.HeaderClick, AddressOf shtCoolingRunTime_RowHeaderClick
            AddHandler shtCoolingRunTime.CornerHeaders.HeaderClick, AddressOf shtCoolingRunTime_CornerClick

            '初期プロジェクト情報のロード
            _displayUnitSetting = ShowProject.ProjectData.UnitSetting.Clone() '每个工程单独存储

            '国家一覧設定
            cboCountry.Items.AddRange(CountryInformationCollection.GetCountryNames.ToArray)

            '标准
            Dim stdManager As New StandardManager(AppUtils.GetAppSetting("Standard"))
            ' Standards are read from the location named by the "Standard" app setting and kept
            ' for later use by this window.
            _standardCollection = stdManager.Read

            '入力上下限
            Dim limitManager As New InputLimitManager(AppUtils.GetAppSetting("InputLimit"))
            ' Input limits are looked up by control name. Only NumericUpDown controls with a
            ' matching InputLimitEntity get new bounds; every other control keeps its designer
            ' range.
            _inputLimit = limitManager.Read
            For Each mapping As VALRIVIA.Framework.UI.Forms.Control.ControlMapping In ControlManager.Controls
                Dim ctrl As System.Windows.Forms.Control = mapping.Control
                If (ctrl IsNot Nothing) AndAlso (TypeOf (ctrl) Is NumericUpDown) Then
                    Dim currentInputLimit As InputLimitEntity = _inputLimit.GetInputLimitEntity(ctrl.Name)

                    If currentInputLimit IsNot Nothing Then
                        Dim currentNud As NumericUpDown = CType(ctrl, NumericUpDown)
                        ' Both limits are first rounded by the current digit setting and then
                        ' turned into Decimal, the type NumericUpDown bounds require.
                        Dim rawValueMax As Decimal = Convert.ToDecimal(currentInputLimit.SetDigitMax(Settings.DisplayAndUnitSetting.DigitSetting))
                        Dim rawValueMin As Decimal = Convert.ToDecimal(currentInputLimit.SetDigitMin(Settings.DisplayAndUnitSetting.DigitSetting))
                        ' Temperature and capacity limits are stored in the base units and are
                        ' converted into the project's display unit. Any other input type uses the
                        ' raw rounded values. Maximum is set before Minimum each time.
                        Select Case currentInputLimit.InputType
                            Case InputLimitTypes.TemperaturePerUnit
                                currentNud.Maximum = UnitCalculate.TemperatureCalculate(rawValueMax, TemperatureSetting.TemperatureSetting, _displayUnitSetting.TemperatureUnitType)
                                currentNud.Minimum = UnitCalculate.TemperatureCalculate(rawValueMin, TemperatureSetting.TemperatureSetting, _displayUnitSetting.TemperatureUnitType)
                            Case InputLimitTypes.AbilityPerUnit
                                currentNud.Maximum = UnitCalculate.AbilityCalculate(rawValueMax, AbilitySetting.CoolingSmaller, _displayUnitSetting.AbilityUnitType)
                                currentNud.Minimum = UnitCalculate.AbilityCalculate(rawValueMin, AbilitySetting.CoolingSmaller, _displayUnitSetting.AbilityUnitType)
                            Case Else
                                currentNud.Maximum = rawValueMax
                                currentNud.Minimum = rawValueMin
                        End Select
                    End If
                End If
            Next
            ' The same helper is called once for each of the seven auto-curve water and air
            ' temperature inputs.
            GetAutoCurveLimit(iptWaterTemperatureLow)
            GetAutoCurveLimit(iptT1WaterTemperature)
            GetAutoCurveLimit(iptWaterTemperatureMiddle)
            GetAutoCurveLimit(iptT3WaterTemperature)
            GetAutoCurveLimit(iptWaterTemperatureHigh)
            GetAutoCurveLimit(iptT1AirTemperature)
            GetAutoCurveLimit(iptT3AirTemperature)

            ' Loads the unit list into _showUnitList and binds the hot-water cylinder and
            ' second-remote combos. It must run before CreateSelectUnitSheet, which builds its
            ' rows from that list.
            SetUnitComboboxItems()

            ' The clickable run-time sheets show a hand cursor and the other sheets an arrow.
            shtHeatingRunTime.CrossCursor = Cursors.Hand
            shtCoolingRunTime.CrossCursor = Cursors.Hand
            shtSelectUnit.CrossCursor = Cursors.Arrow
            shtLocalSupplyDevice.CrossCursor = Cursors.Arrow
            shtInputFunction.CrossCursor = Cursors.Arrow
            shtOutputFunction.CrossCursor = Cursors.Arrow
            shtCost.CrossCursor = Cursors.Arrow

            ' Sorting is turned off on every sheet except the cost sheet, so rows keep their built
            ' order. Row positions matter here: the select-unit sheet is matched row by row
            ' against saved unit IDs.
            shtHeatingRunTime.SortEnabled = False
            shtCoolingRunTime.SortEnabled = False
            shtSelectUnit.SortEnabled = False
            shtLocalSupplyDevice.SortEnabled = False
            shtInputFunction.SortEnabled = False
            shtOutputFunction.SortEnabled = False
            shtCost.SortEnabled = True

            '#選択可能なユニットリスト
            CreateSelectUnitSheet()   '修正用
            UpdateCostList()    '费用表

            ' The drawing helper is given the current cost entity and the system meta-draw
            ' control.
            _drawImage = New DrawImage(_currentUnitCost, metSystem)

            ' Saved conditions are restored only when the project has a conditions entity;
            ' otherwise the controls keep their designer defaults. The outdoor unit goes into
            ' _currentUnitCost only when an equipment information entity also exists.
            If ShowProject.ProjectData.EquipmentSelectionConditionsEntity IsNot Nothing Then
                If ShowProject.ProjectData.EquipmentInformationEntity IsNot Nothing Then
                    _currentUnitCost.OutdoorUnit = ShowProject.ProjectData.EquipmentInformationEntity.OutdoorUnit
                End If

                ' UIの不要な更新を減らすため、パラメータ設定タイミングを変更
                ' 必要かわからないが、_basicData.SystemStartTemperatureの算出のため必要と思うので「単位換算の前に」移動
                ChangeLimitCoolingTemperature()

                '制限最大最小温度
                ChangeLimitAutoCurveTemperature()
                ' Loads country, city, capacities, periods, set temperatures and run-time lists
                ' into the controls. It relies on the non-null check just above.
                SetEquipmentSelectionConditions()

                '自動生成グラフ
                InitialDrawAutoCurve()
            End If

            ' Restores the chosen outdoor and hydro row in the select-unit sheet and the two combo
            ' selections.
            If ShowProject.ProjectData.EquipmentInformationEntity IsNot Nothing Then
                SetEquipmentInformation()
            End If

            ' If no saved value selected anything, the first entry is chosen. That entry is the
            ' placeholder built in SetUnitComboboxItems when the designer list supplied one.
            If String.IsNullOrEmpty(cboHotWaterCylinder.Text) AndAlso cboHotWaterCylinder.Items.Count > 0 Then
                cboHotWaterCylinder.SelectedIndex = 0
            End If

            If String.IsNullOrEmpty(SecondRemoteComboBox.Text) AndAlso SecondRemoteComboBox.Items.Count > 0 Then
                SecondRemoteComboBox.SelectedIndex = 0
            End If
            '設定単位をセット&グラフ変換
            SetUnitSetting()

            ' Unit settings are applied before the cost settings and before the sheets are
            ' resized, so the column widths are measured on their converted contents.
            SetCostSetting()

            ' The run-time sheets are sized to MaxRows - 1 rows, while the supply, input and
            ' output sheets are sized to their full MaxRows.
            SheetAdjust.AdjustSheetWidth(shtHeatingRunTime)
            SheetAdjust.AdjustSheetHeight(shtHeatingRunTime, shtHeatingRunTime.MaxRows - 1)
            SheetAdjust.AdjustSheetWidth(shtCoolingRunTime)
            SheetAdjust.AdjustSheetHeight(shtCoolingRunTime, shtCoolingRunTime.MaxRows - 1)

            SheetAdjust.AdjustSheetWidth(shtSelectUnit, False)
            SheetAdjust.AdjustSheetHeight(shtLocalSupplyDevice, shtLocalSupplyDevice.MaxRows)
            SheetAdjust.AdjustSheetHeight(shtInputFunction, shtInputFunction.MaxRows)
            SheetAdjust.AdjustSheetHeight(shtOutputFunction, shtOutputFunction.MaxRows)
            SheetAdjust.AdjustSheetWidth(shtCost)
            '选择配置宽度调整
            shtSelectUnit.Columns(SelectUnitColumn.SpareCapacity).Width += shtSelectUnit.Columns(SelectUnitColumn.Radio).Width - Convert.ToInt32(shtSelectUnit.Columns(SelectUnitColumn.Radio).Tag)
            shtSelectUnit.Columns(SelectUnitColumn.Radio).Width = Convert.ToInt32(shtSelectUnit.Columns(SelectUnitColumn.Radio).Tag)

            ' Row heights are refitted after the column widths change, since narrower or wider
            ' columns change text wrapping.
            shtSelectUnit.AutofitRowHeight()

            'チャート再描画
            UpdateTemperatureGraph()

            ' The information graph is redrawn with Nothing as its argument, after the temperature
            ' graph.
            UpdateInformationGraph(Nothing)

        Catch ex As Exception
            ' Errors are reported rather than rethrown, so the window can still open with whatever
            ' setup finished.
            ShowException(ex)
        Finally
            '強制終了ボタン処理

            _isCalculateStop = False
            ' These flags are set whatever the outcome. Calculation starts as not stopped, and a
            ' recalculation is marked as needed; after the sheets resume, MainForm is hidden.
            _isReCalculate = True

            'シート更新再開
            shtHeatingRunTime.EndUpdate()
            shtCoolingRunTime.EndUpdate()
            shtSelectUnit.EndUpdate()
            shtLocalSupplyDevice.EndUpdate()
            shtInputFunction.EndUpdate()
            shtOutputFunction.EndUpdate()
            shtCost.EndUpdate()

            '（ボタン2回クリックされる）
            MainForm.Hide()
        End Try
    End Sub

    '选择配置Sheet创建
    Private Sub CreateSelectUnitSheet()
        '选择配置Sheetリストクリア
        shtSelectUnit.MaxRows = 0

        ' Rebuilds the select-unit sheet from _showUnitList. MaxRows is reset to 0 first, then one
        ' row is appended for each unit pattern. Columns 1 and 2 keep the outdoor and hydro
        ' UnitIDs in their Tag, which SetEquipmentInformation later compares against the saved
        ' selection.
        For Each iUnit As UnitPatternEntity In _showUnitList.GetAllUnitPatterns()
            Dim iRowIndex As Integer
            shtSelectUnit.MaxRows += 1
            ' After the increment the new row is the last one. For the first pattern MaxRows
            ' becomes 1, so the index is 0.
            iRowIndex = shtSelectUnit.MaxRows - 1
            '室外机、室内机ID
            shtSelectUnit(1, iRowIndex).Tag = iUnit.Outdoor.UnitID
            shtSelectUnit(2, iRowIndex).Tag = iUnit.Hydro.UnitID

            shtSelectUnit.SetValue(SelectUnitColumn.Outdoor, iRowIndex, iUnit.Outdoor.UnitName)
            shtSelectUnit.SetValue(SelectUnitColumn.Hydro, iRowIndex, iUnit.Hydro.UnitName)

            ' Result columns start blank and are filled only when results are computed.
            shtSelectUnit.SetValue(SelectUnitColumn.CapacityRequirement, iRowIndex, BlankString)
            shtSelectUnit.SetValue(SelectUnitColumn.PowerConsumption, iRowIndex, BlankString)
            shtSelectUnit.SetValue(SelectUnitColumn.SeasonalCOP, iRowIndex, BlankString)
            shtSelectUnit.SetValue(SelectUnitColumn.SpareCapacity, iRowIndex, BlankString)
            shtSelectUnit.SetValue(SelectUnitColumn.CapacityCoveredByHP, iRowIndex, BlankString)
            shtSelectUnit.SetValue(SelectUnitColumn.EnergyCost, iRowIndex, BlankString)

            shtSelectUnit.Rows(iRowIndex).BackColor = System.Drawing.SystemColors.Window
        Next
    End Sub

    'コンボボックス初期化
    Private Sub SetUnitComboboxItems()
        '室内機リスト設定変更
        Dim unitMng As New UnitManager(CultureEntity.Name)
        ' Read must run before UnitList is taken, since the manager fills the list when reading.
        ' The list is chosen by the current culture name.
        unitMng.Read()
        _showUnitList = unitMng.UnitList

        '貯湯槽コンボボックスにデータセット
        Dim hotWaterCylinderList As New List(Of HotWaterCylinderEntity)
        ' While the combo still holds its designer-set localized list, the entry whose value is 0
        ' becomes a placeholder cylinder with an empty UnitID and no cost. Only the first such
        ' entry is copied. Once DataSource is replaced below, a later call finds no ResourceItem
        ' list and adds no placeholder.
        If cboHotWaterCylinder.DataSource IsNot Nothing AndAlso TypeOf cboHotWaterCylinder.DataSource Is List(Of Localizer.ResourceItem) Then
            For Each c As Localizer.ResourceItem In CType(cboHotWaterCylinder.DataSource, List(Of Localizer.ResourceItem))
                If Convert.ToInt32(c.Value) = 0 Then
                    Dim hotWaterCylinderItem = New HotWaterCylinderEntity()
                    hotWaterCylinderItem.UnitName = c.Content.ToString
                    hotWaterCylinderItem.UnitID = String.Empty
                    hotWaterCylinderItem.SetCost = False
                    hotWaterCylinderItem.UseCheck = False
                    hotWaterCylinderList.Add(hotWaterCylinderItem)
                    Exit For
                End If
            Next
        End If

        ' Only cylinders with a real UnitID are added, so the placeholder is the one entry with an
        ' empty ID. A saved empty UnitID therefore selects the placeholder.
        For Each hcw In _showUnitList.HotWaterCylinders
            If Not String.IsNullOrEmpty(hcw.UnitID) Then
                hotWaterCylinderList.Add(hcw)
            End If
        Next
        ' DataSource is bound before ValueMember and DisplayMember. Cylinders display DisplayName,
        ' while second remotes display UnitName.
        cboHotWaterCylinder.DataSource = hotWaterCylinderList
        cboHotWaterCylinder.ValueMember = "UnitID"
        cboHotWaterCylinder.DisplayMember = "DisplayName"

        '再水上機コンボボックスにデータセット
        Dim secondRemoteList As New List(Of OtherUnitEntity)
        ' The same placeholder logic applies to the second-remote combo. Here the marker SetCost =
        ' False tells the placeholder apart from units that were read in.
        If SecondRemoteComboBox.DataSource IsNot Nothing AndAlso TypeOf SecondRemoteComboBox.DataSource Is List(Of Localizer.ResourceItem) Then
            For Each re As Localizer.ResourceItem In CType(SecondRemoteComboBox.DataSource, List(Of Localizer.ResourceItem))
                If Convert.ToInt32(re.Value) = 0 Then
                    Dim secondRemoteEntity = New OtherUnitEntity()
                    secondRemoteEntity.UnitName = re.Content.ToString
                    secondRemoteEntity.UnitID = String.Empty
                    secondRemoteEntity.SetCost = False  '标识不是DB，Excel取得的
                    secondRemoteEntity.UseCheck = False
                    secondRemoteList.Add(secondRemoteEntity)
                    Exit For
                End If
            Next
        End If

        ' Second remotes are filtered by OtherUnitType only. Unlike the cylinders, entries are not
        ' checked for an empty UnitID.
        For Each sc In _showUnitList.OtherUnits
            If sc.OtherUnitType = OtherUnitTypes.SecondRemote Then
                secondRemoteList.Add(sc)
            End If
        Next
        SecondRemoteComboBox.DataSource = secondRemoteList
        SecondRemoteComboBox.ValueMember = "UnitID"
        SecondRemoteComboBox.DisplayMember = "UnitName"
    End Sub

    ''' <summary>
    ''' 必須項目の設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetEquipmentSelectionConditions()
        ' Requires the project's conditions entity to be non-null; Initialize checks this before
        ' calling.
        Dim entity = ShowProject.ProjectData.EquipmentSelectionConditionsEntity

        ' An empty saved country or city falls back to the last value in the input history.
        If String.IsNullOrEmpty(entity.Country) Then
            cboCountry.Text = MainForm.HistoryList.InputHistory.LastCountry
        Else
            cboCountry.Text = entity.Country
        End If

        If String.IsNullOrEmpty(entity.City) Then
            cboCity.Text = MainForm.HistoryList.InputHistory.LastCity
        Else
            cboCity.Text = entity.City
        End If

        '#Capacities
        SetNumericUpDownValue(nudRequiredCapacity, entity.RequiredCapacity) '"Capacities"

        '#サーモオフ
        SetNumericUpDownValue(nudThermoOffTemperature, entity.HeatingThermoOffTemperature)

        ' Only a Nothing country or city takes the SetTemperature branch. An empty string goes to
        ' the Else branch, even though the text boxes above used the history value.
        If entity.Country Is Nothing OrElse entity.City Is Nothing Then
            SetTemperature(True)
        Else
            ' Both spinners get the same range, taken from the saved outdoor maximum and minimum,
            ' and are set to its two ends. Example: saved 35 and -10 give a range of -10..35, with
            ' Max showing 35 and Min showing -10.
            nudOutdoorTemperatureMax.Maximum = Convert.ToDecimal(entity.OutdoorTemperatureMax)
            nudOutdoorTemperatureMax.Minimum = Convert.ToDecimal(entity.OutdoorTemperatureMin)

            nudOutdoorTemperatureMin.Maximum = nudOutdoorTemperatureMax.Maximum
            nudOutdoorTemperatureMin.Minimum = nudOutdoorTemperatureMax.Minimum

            nudOutdoorTemperatureMax.Value = nudOutdoorTemperatureMax.Maximum
            nudOutdoorTemperatureMin.Value = nudOutdoorTemperatureMax.Minimum
        End If

        '暖房運転
        chkUseAutoCurve.Checked = entity.UseAutoCurveCheck
        ' The auto-curve tab is usable only when the saved auto-curve flag is on.
        tctAutoCurve.Enabled = entity.UseAutoCurveCheck

        '#運転期間
        dtpHeatPeriodStart.Value = entity.HeatingRunTimeStart
        ' Heating has two period ranges, start/end and start2/end2, restored separately from the
        ' all-year flag.
        dtpHeatPeriodEnd.Value = entity.HeatingRunTimeEnd
        dtpHeatPeriodStart2.Value = entity.HeatingRunTimeStart2
        dtpHeatPeriodEnd2.Value = entity.HeatingRunTimeEnd2
        chkYear.Checked = entity.UseAllYearCheck

        '#夜間設定温度を使用するチェック
        chkNightSetBack.Checked = entity.NightSetBackCheck

        '#設定温度（暖房）
        SetNumericUpDownValue(nudHeatingSetTemp, entity.HeatingSetTemperature)

        '時間データ更新（設定温度・サーモオフを変更してボタンを押したとき）
        SetRunTimeList(entity.HeatingRunTimeList, True)

        '#冷房運転使用チェック（負荷計算結果より求めた室外機の容量が所定の能力を超える場合に表示する項目です。）
        chkUseCooling.Checked = entity.UseCoolingCheck
        ' With cooling on, the saved cooling values are restored. Otherwise a fresh entity
        ' supplies the default period and temperatures, converted straight into the display
        ' temperature unit.
        If entity.UseCoolingCheck Then
            '冷房期間
            dtpCoolPeriodStart.Value = entity.CoolingRunTimeStart
            dtpCoolPeriodEnd.Value = entity.CoolingRunTimeEnd

            '設定温度（冷房、除湿）
            SetNumericUpDownValue(nudCoolingSetTemp, entity.CoolingSetTemperature)

            'サーモオフ（冷房、除湿）
            SetNumericUpDownValue(CoolingThermoOffNumericUpDown, entity.CoolingThermoOffTemperature)

            '時間データ更新（設定温度・サーモオフを変更してボタンを押したとき）
            SetRunTimeList(entity.CoolingRunTimeList, False)
        Else
            Dim defaultEntity = New EquipmentSelectionConditionsEntity()

            '冷房期間
            dtpCoolPeriodStart.Value = defaultEntity.CoolingRunTimeStart
            dtpCoolPeriodEnd.Value = defaultEntity.CoolingRunTimeEnd

            '設定温度（冷房、除湿）
            nudCoolingSetTemp.Value = Convert.ToDecimal(UnitCalculate.TemperatureCalculate(defaultEntity.CoolingSetTemperature,
                                                                                           TemperatureSetting.TemperatureSetting,
                                                                                           _displayUnitSetting.TemperatureUnitType))

            'サーモオフ（冷房、除湿）
            CoolingThermoOffNumericUpDown.Value = Convert.ToDecimal(UnitCalculate.TemperatureCalculate(defaultEntity.CoolingThermoOffTemperature,
                                                                                                       TemperatureSetting.TemperatureSetting,
                                                                                                       _displayUnitSetting.TemperatureUnitType))
        End If

        entity = Nothing
    End Sub


    Private Sub SetEquipmentInformation()
        Dim equipmentInformation = ShowProject.ProjectData.EquipmentInformationEntity

        '#必須項目の設定
        '室内機-室外機が未選定の場合、選択状態を初期化する
        If equipmentInformation.OutdoorUnit.UnitID Is Nothing OrElse
            equipmentInformation.HydroUnit.UnitID Is Nothing OrElse
            String.IsNullOrEmpty(equipmentInformation.OutdoorUnit.UnitID) OrElse
            String.IsNullOrEmpty(equipmentInformation.HydroUnit.UnitID) Then
            '計算中に画面を表示した場合、選択状態の表示を初期化する
            shtSelectUnit.ActivePosition = New GrapeCity.Win.ElTabelleSheet.Position(0, 0)
            ' No unit is saved, so the first cell is activated and the BlockSelected handler is
            ' called directly, running the same selection logic as a user click.
            shtSelectUnit_BlockSelected(shtSelectUnit, New GrapeCity.Win.ElTabelleSheet.BlockSelectedEventArgs(shtSelectUnit.ActivePosition.ToRange))
        Else
            ' Every row is checked; there is no early exit. A row whose Tag IDs match both saved
            ' units is activated, scrolled to the top and passed to the selection handler. Every
            ' other row has its column 0 value cleared.
            For row As Integer = 0 To shtSelectUnit.MaxRows - 1
                If shtSelectUnit(1, row).Tag.Equals(equipmentInformation.OutdoorUnit.UnitID) AndAlso shtSelectUnit(2, row).Tag.Equals(equipmentInformation.HydroUnit.UnitID) Then
                    shtSelectUnit.ActivePosition = New GrapeCity.Win.ElTabelleSheet.Position(0, row)
                    shtSelectUnit.TopLeft = shtSelectUnit.ActivePosition
                    shtSelectUnit_BlockSelected(shtSelectUnit, New GrapeCity.Win.ElTabelleSheet.BlockSelectedEventArgs(shtSelectUnit.ActivePosition.ToRange))
                Else
                    shtSelectUnit(0, row).Value = Nothing
                End If
            Next
        End If

        ' Selecting by UnitID works because ValueMember is UnitID. The saved entities are copied
        ' into _currentUnitCost as well, so cost calculations see the same units that the combos
        ' show.
        cboHotWaterCylinder.SelectedValue = equipmentInformation.HotWaterCylinder.UnitID
        _currentUnitCost.HotWaterCylinder = equipmentInformation.HotWaterCylinder

        SecondRemoteComboBox.SelectedValue = equipmentInformation.SecondRemote.UnitID
        _currentUnitCost.SecondRemote = equipmentInformation.SecondRemote

        equipmentInformation = Nothing
        ' The equipment list is filled from the project's entity itself; clearing the local
        ' variable above does not affect it.
        SetEquipmentList(ShowProject.ProjectData.EquipmentInformationEntity)
    End Sub


#End Region


#End Region


End Class
