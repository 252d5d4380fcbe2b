' Sets up the Setting window and copies the chosen settings profile into its controls. Initialize
' works on a clone of ApplicationSetting, fills the profile combobox, loads the unit list and
' input limits, and prepares the eleven sheets. It then calls SetShowSettings to write the profile
' held in _showSetting into every tab. Only after that does it attach Settings_ValueChanged to the
' editable controls, so the first fill cannot raise that handler. SetShowSettings keeps _isInitial
' True for the whole fill and suspends sheet drawing, restoring both in its Finally block.
Imports GrapeCity.Win.ElTabelleSheet
Imports VALRIVIA.Framework.Collections
Imports VALRIVIA.Framework.Common
Imports VALRIVIA.Framework.Util
Imports VALRIVIA.Framework.UI.Forms.Control
Imports BT.Win.Controls
Imports Midarel.SSS.Common
Imports Midarel.SSS.Entity.SettingGroup
Imports Midarel.SSS.Manager

Partial Public Class Setting
    Inherits BaseWindow

#Region "Methods"

    ''---------------------------------------------------------------------
    ''' <summary>
    '''  初期化処理
    ''' </summary>
    ''---------------------------------------------------------------------
    Protected Overrides Sub Initialize()
        ' The base initialization runs first, so everything below can rely on what BaseWindow
        ' prepares, such as MessageManager and CultureEntity.
        MyBase.Initialize()

        Try
            ' All edits in this window go to the clone in _newApplicationSetting, not to
            ' ApplicationSetting itself.
            _newApplicationSetting = ApplicationSetting.Clone

            ' _showSetting is taken from the clone. It is the profile that SetShowSettings writes
            ' into the controls.
            _showSetting = _newApplicationSetting.GetShowSetting

            For Each settingEntity As SettingEntity In Me._newApplicationSetting.SettingCollection
                ' Every profile gets a name built from NoDisplayFormat and its SettingNo, and this
                ' name is what the combobox shows.
                settingEntity.SettingName = String.Format(Me.NoDisplayFormat, settingEntity.SettingNo)
            Next

            ' Entry 0 then gets the default name from the message table instead. The collection
            ' therefore needs at least one entry; if it is empty, this index throws and the Catch
            ' block below reports the error.
            Me._newApplicationSetting.SettingCollection(0).SettingName = Me.MessageManager.GetMessage(MessageNoSettings.NormalMessageDefaultName)

            'コンボボックス
            tlscboSetting.ComboBox.DataSource = Me._newApplicationSetting.SettingCollection.ToArray
            ' ValueMember must be set before SelectedValue is used. SelectedValue then selects the
            ' item whose value equals UseSettingNo, which makes the active profile the initial
            ' selection.
            tlscboSetting.ComboBox.ValueMember = Me.ComboValueName
            tlscboSetting.ComboBox.DisplayMember = Me.ComboDisplayName
            tlscboSetting.ComboBox.SelectedValue = Me._newApplicationSetting.UseSettingNo

            'ユニットのデータの取得
            Dim manager As New UnitManager(Me.CultureEntity.Name)
            ' Read must run before UnitList is used, because it loads the units for the current
            ' culture name.
            manager.Read()
            _unitList = manager.UnitList

            '入力制限のデータの取得
            Dim limitManager As New InputLimitManager(AppUtils.GetAppSetting("InputLimit"))
            ' The limit data path comes from the "InputLimit" app setting. If Read returns a type
            ' other than InputLimitCollection, the cast throws and the Catch block handles it.
            Me._inputLimit = CType(limitManager.Read, InputLimitCollection)

            'シートの描画ストップ
            shtDisplayItem.BeginUpdate()
            ' All eleven sheets stop redrawing while they are configured. The matching EndUpdate
            ' calls sit in Finally, so drawing resumes even if a step throws.
            shtHydroUnit.BeginUpdate()
            shtOutdoorUnit.BeginUpdate()
            shtHotWaterCylinder.BeginUpdate()
            shtOther.BeginUpdate()
            shtLocalSupplyDevice.BeginUpdate()
            shtAccountType.BeginUpdate()
            shtQuantityAccountType.BeginUpdate()
            shtNightSetBack.BeginUpdate()
            shtRunningCost.BeginUpdate()
            shtInitialCost.BeginUpdate()

            ' Sorting is turned off for the sheets whose cells are written by fixed position: item
            ' number, or time and weekday. Sorting would move those cells away from the positions
            ' the code writes to. The cost lists and the block-rate sheet can be sorted.
            shtDisplayItem.SortEnabled = False
            shtHydroUnit.SortEnabled = True
            shtOutdoorUnit.SortEnabled = True
            shtHotWaterCylinder.SortEnabled = True
            shtOther.SortEnabled = True
            shtLocalSupplyDevice.SortEnabled = True
            shtAccountType.SortEnabled = False
            shtQuantityAccountType.SortEnabled = True
            shtNightSetBack.SortEnabled = False
            shtRunningCost.SortEnabled = False
            shtInitialCost.SortEnabled = False

            '更新処理は使用されないのでEnabledをfalse
            Me.mnusubUpdate.Enabled = False
            ' The menu item and the toolbar button for update are both disabled, so neither path
            ' can start an update from this window.
            Me.tlsbtnUpdate.Enabled = False

            'デバイスメニューの表示設定
            ChangeDeviceMenu()

            ' The five cost sheets share one KeyDown handler and one EnterEdit handler. The
            ' account-type and night setback grids get their own handlers for column, row and
            ' corner header clicks.
            AddHandler shtHydroUnit.KeyDown, AddressOf CostSheet_KeyDown
            AddHandler shtHydroUnit.EnterEdit, AddressOf CostSheet_EnterEdit
            AddHandler shtOutdoorUnit.KeyDown, AddressOf CostSheet_KeyDown
            AddHandler shtOutdoorUnit.EnterEdit, AddressOf CostSheet_EnterEdit
            AddHandler shtHotWaterCylinder.KeyDown, AddressOf CostSheet_KeyDown
            AddHandler shtHotWaterCylinder.EnterEdit, AddressOf CostSheet_EnterEdit
            AddHandler shtOther.KeyDown, AddressOf CostSheet_KeyDown
            AddHandler shtOther.EnterEdit, AddressOf CostSheet_EnterEdit
            AddHandler shtLocalSupplyDevice.KeyDown, AddressOf CostSheet_KeyDown
            AddHandler shtLocalSupplyDevice.EnterEdit, AddressOf CostSheet_EnterEdit
            AddHandler shtAccountType.ColumnHeaders.HeaderClick, AddressOf shtAccountType_ColumnHeaderClick
            AddHandler shtAccountType.RowHeaders.HeaderClick, AddressOf shtAccountType_RowHeaderClick
            AddHandler shtAccountType.CornerHeaders.HeaderClick, AddressOf shtAccountType_CornerClick
            AddHandler shtNightSetBack.ColumnHeaders.HeaderClick, AddressOf shtNightSetBack_ColumnHeaderClick
            AddHandler shtNightSetBack.RowHeaders.HeaderClick, AddressOf shtNightSetBack_RowHeaderClick
            AddHandler shtNightSetBack.CornerHeaders.HeaderClick, AddressOf shtNightSetBack_CornerClick

            ' Sizing runs after the sort and event setup. For the account-type and night setback
            ' grids it passes MaxRows - 1, which is the row that SetShowSettings fills with a copy
            ' of the Sunday1 row.
            SheetAdjust.AdjustSheetWidth(shtDisplayItem)
            SheetAdjust.AdjustSheetHeight(shtDisplayItem)
            SheetAdjust.AdjustSheetWidth(shtHydroUnit)
            SheetAdjust.AdjustSheetWidth(shtOutdoorUnit)
            SheetAdjust.AdjustSheetWidth(shtHotWaterCylinder)
            SheetAdjust.AdjustSheetWidth(shtOther)
            SheetAdjust.AdjustSheetWidth(shtLocalSupplyDevice)
            SheetAdjust.AdjustSheetWidth(shtAccountType)
            SheetAdjust.AdjustSheetHeight(shtAccountType, shtAccountType.MaxRows - 1)
            SheetAdjust.AdjustSheetWidth(shtQuantityAccountType)
            SheetAdjust.AdjustSheetWidth(shtNightSetBack)
            SheetAdjust.AdjustSheetHeight(shtNightSetBack, shtNightSetBack.MaxRows - 1)
            SheetAdjust.AdjustSheetWidth(shtRunningCost, False)
            SheetAdjust.AdjustSheetHeight(shtRunningCost)
            SheetAdjust.AdjustSheetWidth(shtInitialCost, False)
            SheetAdjust.AdjustSheetHeight(shtInitialCost)

            ' The controls are filled here, before any Settings_ValueChanged handler is attached
            ' below, so this first fill cannot trigger that handler. Later fills, such as when the
            ' combobox selection changes, happen with the handlers attached.
            SetShowSettings()

            'コンボボックスの選択が変わったときデータを再表示する
            AddHandler tlscboSetting.SelectedIndexChanged, AddressOf Settings_ValueChanged

            '表示項目名以外
            'パネルコントロールの値が変わった時
            AddHandler shtDisplayItem.CellNotify, AddressOf Settings_ValueChanged
            ' The currency text and the digit selection both report edits through the same
            ' Settings_ValueChanged handler as every other control.
            AddHandler txtCurrency.TextChanged, AddressOf Settings_ValueChanged
            AddHandler cboDigit.SelectedIndexChanged, AddressOf Settings_ValueChanged
            'タブのラジオボタンの値が変わった時
            AddHandler rdoTemperature1.CheckedChanged, AddressOf Settings_ValueChanged
            AddHandler rdoTemperature2.CheckedChanged, AddressOf Settings_ValueChanged
            AddHandler rdoDiameter1.CheckedChanged, AddressOf Settings_ValueChanged
            AddHandler rdoDiameter2.CheckedChanged, AddressOf Settings_ValueChanged
            AddHandler rdoWeight1.CheckedChanged, AddressOf Settings_ValueChanged
            AddHandler rdoWeight2.CheckedChanged, AddressOf Settings_ValueChanged
            AddHandler rdoAbility1.CheckedChanged, AddressOf Settings_ValueChanged
            AddHandler rdoAbility2.CheckedChanged, AddressOf Settings_ValueChanged
            AddHandler rdoCalorie1.CheckedChanged, AddressOf Settings_ValueChanged
            AddHandler rdoCalorie2.CheckedChanged, AddressOf Settings_ValueChanged
            AddHandler rdoStartWeekday1.CheckedChanged, AddressOf Settings_ValueChanged
            AddHandler rdoStartWeekday2.CheckedChanged, AddressOf Settings_ValueChanged
            'タブのシートの値が変わった時
            AddHandler shtHydroUnit.ValueChanged, AddressOf Settings_ValueChanged
            AddHandler shtOutdoorUnit.ValueChanged, AddressOf Settings_ValueChanged
            AddHandler shtHotWaterCylinder.ValueChanged, AddressOf Settings_ValueChanged
            AddHandler shtOther.ValueChanged, AddressOf Settings_ValueChanged
            AddHandler shtLocalSupplyDevice.ValueChanged, AddressOf Settings_ValueChanged
            'タブの電気代ラジオボタンの値が変わった時
            AddHandler rdoAccountType1.CheckedChanged, AddressOf Settings_ValueChanged
            AddHandler rdoAccountType2.CheckedChanged, AddressOf Settings_ValueChanged
            AddHandler rdoAccountType3.CheckedChanged, AddressOf Settings_ValueChanged
            AddHandler nudAccountType1Uniform.ValueChanged, AddressOf Settings_ValueChanged
            ' Each numeric up-down listens to KeyUp as well as ValueChanged. A NumericUpDown
            ' raises ValueChanged only after typed text is committed, so KeyUp lets typing be
            ' noticed before that.
            AddHandler nudAccountType1Uniform.KeyUp, AddressOf Settings_ValueChanged
            AddHandler nudAccountType2High.ValueChanged, AddressOf Settings_ValueChanged
            AddHandler nudAccountType2High.KeyUp, AddressOf Settings_ValueChanged
            AddHandler nudAccountType2Low.ValueChanged, AddressOf Settings_ValueChanged
            AddHandler nudAccountType2Low.KeyUp, AddressOf Settings_ValueChanged
            AddHandler nudAccountType3High.ValueChanged, AddressOf Settings_ValueChanged
            AddHandler nudAccountType3High.KeyUp, AddressOf Settings_ValueChanged
            AddHandler nudAccountType3Middle.ValueChanged, AddressOf Settings_ValueChanged
            AddHandler nudAccountType3Middle.KeyUp, AddressOf Settings_ValueChanged
            AddHandler nudAccountType3Low.ValueChanged, AddressOf Settings_ValueChanged
            AddHandler nudAccountType3Low.KeyUp, AddressOf Settings_ValueChanged
            'タブの電気代シートの値が変わった時
            AddHandler shtAccountType.ValueChanged, AddressOf Settings_ValueChanged
            ' The pair of radio buttons that switch block-rate charging on or off, and its sheet,
            ' also report through Settings_ValueChanged.
            AddHandler rdoQuantityAccountTypeNothing.CheckedChanged, AddressOf Settings_ValueChanged
            AddHandler rdoQuantityAccountTypeBeing.CheckedChanged, AddressOf Settings_ValueChanged
            AddHandler shtQuantityAccountType.ValueChanged, AddressOf Settings_ValueChanged

            'タブのシートの値が変わった時
            AddHandler nudNightSetBackTemperature.KeyUp, AddressOf Settings_ValueChanged
            ' The night setback temperature also uses both KeyUp and ValueChanged, for the same
            ' reason as the rate up-downs.
            AddHandler nudNightSetBackTemperature.ValueChanged, AddressOf Settings_ValueChanged

            'タブのシートの値が変わった時
            AddHandler shtNightSetBack.ValueChanged, AddressOf Settings_ValueChanged
            ' The night setback grid and the running-cost and initial-cost sheets are the last
            ' controls hooked up.
            AddHandler shtRunningCost.ValueChanged, AddressOf Settings_ValueChanged
            AddHandler shtInitialCost.ValueChanged, AddressOf Settings_ValueChanged

        Catch ex As Exception
            ' A failure at any step is shown to the user and the window stays open. Any handlers
            ' after the failing step are then not attached.
            Me.ShowException(ex)
        Finally
            'シートの描画り開始
            shtDisplayItem.EndUpdate()
            ' Each EndUpdate here matches one BeginUpdate from the start of the Try block.
            shtHydroUnit.EndUpdate()
            shtOutdoorUnit.EndUpdate()
            shtHotWaterCylinder.EndUpdate()
            shtOther.EndUpdate()
            shtLocalSupplyDevice.EndUpdate()
            shtAccountType.EndUpdate()
            shtQuantityAccountType.EndUpdate()
            shtNightSetBack.EndUpdate()
            shtRunningCost.EndUpdate()
            shtInitialCost.EndUpdate()
        End Try
    End Sub

    ''' <summary>
    ''' 表示する設定ファイルの設定内容に書き換える
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetShowSettings()
        Try
            ' _isInitial stays True for the whole fill and is reset in Finally, even if a step
            ' throws.
            Me._isInitial = True

            'シートの描画り停止
            shtDisplayItem.BeginUpdate()
            ' When this runs from Initialize, the sheets are already suspended, so these calls add
            ' a second level. The EndUpdate calls in Finally undo this level.
            shtHydroUnit.BeginUpdate()
            shtOutdoorUnit.BeginUpdate()
            shtHotWaterCylinder.BeginUpdate()
            shtOther.BeginUpdate()
            shtLocalSupplyDevice.BeginUpdate()
            shtAccountType.BeginUpdate()
            shtQuantityAccountType.BeginUpdate()
            shtNightSetBack.BeginUpdate()
            shtRunningCost.BeginUpdate()
            shtInitialCost.BeginUpdate()

            With Me._showSetting
                '表示項目名設定の設定
                For Each item As ProjectDisplaySettingEntity In .DisplayAndUnitSetting.ProjectDisplaySettingList
                    ' The display item names go into row 0, using each item's ItemNo as the
                    ' column. SetValue takes the column first and the row second.
                    shtDisplayItem.SetValue(0, item.ItemNo, item.ItemDisplay)
                Next

                '表示項目名以外の設定
                txtCurrency.Text = .DisplayAndUnitSetting.CurrencySetting
                ' The digit count is written to the combobox as text, for example 2 becomes "2".
                cboDigit.Text = (.DisplayAndUnitSetting.DigitSetting).ToString

                '単位リストのデータをチェックする
                UnitListCheck()

                '費用ラジオボタンとチェックボックスの設定
                _costSetting.CostSettingList.Clear()
                ' The working cost list is cleared and refilled with a copy of each entry, so the
                ' old profile's entries do not stay behind when a different profile is shown.
                For Each item As UnitCostEntity In .CostSetting.UnitCostSetting.CostSettingList
                    _costSetting.Add(item.Clone)
                Next

                '現地調達装置の名称の設定
                _localUnitNameList.LocalSupplySettingList.Clear()
                ' The local supply unit names are rebuilt in the same way: cleared, then filled
                ' with a copy of each entry.
                For Each item As LocalSupplyUnitEntity In .CostSetting.LocalSupplySetting.LocalSupplySettingList
                    _localUnitNameList.Add(item.Clone)
                Next

                '費用シートの設定
                SetCostSheet(shtHydroUnit, UnitCostTypes.HydroUnitType, 0)
                ' Each cost sheet is filled from a different UnitCostTypes category, one call per
                ' sheet.
                SetCostSheet(shtOutdoorUnit, UnitCostTypes.OutdoorUnitType, 0)
                SetCostSheet(shtHotWaterCylinder, UnitCostTypes.HotWaterCylinderUnitType, 0)
                SetCostSheet(shtOther, UnitCostTypes.OthersUnitType, 0)
                SetCostSheet(shtLocalSupplyDevice, UnitCostTypes.LocalSupplyUnitType, 0)

                '電気代設定の設定
                nudAccountType1Uniform.Value = CDec(.ElectricityExpenseSetting.RateChargeTypeSetting.UniformAccount)
                ' The uniform rate is always loaded, but only the active type keeps values in the
                ' up-downs of the other types, and the rest are set to 0. Example: TimeBand2Step
                ' with High 30 and Low 20 gives 30 and 20 in the two-step boxes, 0 in all three
                ' three-step boxes, and rdoAccountType2 checked. Any other AccountType value
                ' matches no Case and leaves these controls as they were. A value outside an
                ' up-down's range makes Value throw.
                Select Case .ElectricityExpenseSetting.RateChargeTypeSetting.AccountType
                Case AccountTypes.Uniform
                    rdoAccountType1.Checked = True

                    nudAccountType2High.Value = 0D
                    nudAccountType2Low.Value = 0D

                    nudAccountType3High.Value = 0D
                    nudAccountType3Middle.Value = 0D
                    nudAccountType3Low.Value = 0D

                    'シートの編集はできないようにする
                    shtAccountType.Enabled = False
                    shtAccountType.ViewMode = ViewMode.Display

                Case AccountTypes.TimeBand2Step
                    nudAccountType2High.Value = CDec(.ElectricityExpenseSetting.RateChargeTypeSetting.HighAccount)
                    nudAccountType2Low.Value = CDec(.ElectricityExpenseSetting.RateChargeTypeSetting.LowAccount)

                    nudAccountType3High.Value = 0D
                    nudAccountType3Middle.Value = 0D
                    nudAccountType3Low.Value = 0D

                    rdoAccountType2.Checked = True

                    'シートの編集はできるようにする
                    shtAccountType.Enabled = True
                Case AccountTypes.TimeBand3Step
                    nudAccountType2High.Value = 0D
                    nudAccountType2Low.Value = 0D

                    nudAccountType3High.Value = CDec(.ElectricityExpenseSetting.RateChargeTypeSetting.HighAccount)
                    nudAccountType3Middle.Value = CDec(.ElectricityExpenseSetting.RateChargeTypeSetting.MiddleAccount)
                    nudAccountType3Low.Value = CDec(.ElectricityExpenseSetting.RateChargeTypeSetting.LowAccount)

                    rdoAccountType3.Checked = True

                    'シートの編集はできるようにする
                    shtAccountType.Enabled = True
                End Select

                '使用電気代シートの設定
                'テキスト設定
                shtAccountType.BeginUpdate()
                ' Each entry puts the Low, Middle or High marker in the cell at column
                ' SpecifiedTime and row SpecifiedDay. Cells that no entry names keep whatever they
                ' held before. After the loop, the Sunday1 row is copied into the last row, and
                ' StartWeekSetting reorders the rows to match the week display setting.
                For Each item As AccountInformationEntity In .ElectricityExpenseSetting.RateChargeTypeSetting.AccountInformationList
                    Select Case item.AccountStep
                    Case AccountStepTypes.Low
                        shtAccountType.SetValue(item.SpecifiedTime, CInt(item.SpecifiedDay), AccountLowChar)
                    Case AccountStepTypes.Middle
                        shtAccountType.SetValue(item.SpecifiedTime, CInt(item.SpecifiedDay), AccountMiddleChar)
                    Case AccountStepTypes.High
                        shtAccountType.SetValue(item.SpecifiedTime, CInt(item.SpecifiedDay), AccountHighChar)
                    End Select
                Next

                '土日と他の曜日は同じものをコピー
                shtAccountType.Rows(WeekSheetRow.Sunday1).Copy(shtAccountType.MaxRows - 1, DataTransferMode.All)

                '表示する窓に合わせて並び替え
                SheetAdjust.StartWeekSetting(shtAccountType, Me._showSetting.DisplayAndUnitSetting.GetWeekDisplaySetting)

                '住宅街電気料金の設定
                shtQuantityAccountType.BeginUpdate()
                ' Setting MaxRows to 0 removes the rows of the previously shown profile before
                ' InitialQuantitySheet and the refill run.
                shtQuantityAccountType.MaxRows = 0

                Dim rowNum As Integer

                '初期化処理
                InitialQuantitySheet()
                ' When block charging is used, the sheet gets one row per entry and entry i goes
                ' into row i. Example: three entries give MaxRows 3, rows 0 to 2 are filled, and
                ' rowNum ends at 3.
                If .ElectricityExpenseSetting.BlockChargeTypeSetting.UseCheck = True Then
                    '住宅街電気料金を使用するとき
                    '住宅街電気料金タイプを選択する
                    rdoQuantityAccountTypeBeing.Checked = True
                    'シートの行数の変更
                    shtQuantityAccountType.MaxRows = .ElectricityExpenseSetting.BlockChargeTypeSetting.QuantityConsumedAccountList.Count
                    '値の設定
                    rowNum = 0
                    For Each item As QuantityConsumedAccountEntity In .ElectricityExpenseSetting.BlockChargeTypeSetting.QuantityConsumedAccountList
                        shtQuantityAccountType.SetValue(QuantityColumn.RentalStart, rowNum, item.QuantityConsumedStart)
                        shtQuantityAccountType.SetValue(QuantityColumn.RentalEnd, rowNum, item.QuantityConsumedEnd)
                        shtQuantityAccountType.SetValue(QuantityColumn.Uniform, rowNum, item.Uniform)
                        shtQuantityAccountType.SetValue(QuantityColumn.High, rowNum, item.High)
                        shtQuantityAccountType.SetValue(QuantityColumn.Middle, rowNum, item.Middle)
                        shtQuantityAccountType.SetValue(QuantityColumn.Low, rowNum, item.Low)
                        rowNum += 1
                    Next
                    ' The delete button is only switched on here. With an empty list, or when
                    ' block charging is not used, its state is left as it was.
                    If rowNum > 0 Then
                        Me.btnDelete.Enabled = True
                    End If
                Else
                    '住宅街電気料金を使用しないとき
                    '住宅街電気料金を使用しないを設定する
                    rdoQuantityAccountTypeNothing.Checked = True
                End If

                '夜間セトバックの設定
                shtNightSetBack.BeginUpdate()
                ' The setback temperature goes through CDec into the up-down, so a value outside
                ' its range throws at this line.
                nudNightSetBackTemperature.Value = CDec(.NightSetBackSetting.NightSetBackTemperature)
                ' The grid is cleared first, as a new profile's list holds only its Yes hours; cells
                ' of the previous profile that the list does not name would keep their values.
                shtNightSetBack.Clear(New Range(0, 0, shtNightSetBack.MaxColumns - 1, shtNightSetBack.MaxRows - 1), DataTransferMode.All)
                ' Unselected hours are written as an empty cell and Selected hours as
                ' NightSetBackChar, at column SpecifiedTime and row SpecifiedDay. After the loop,
                ' the Sunday1 row is copied into the last row and the rows are reordered, as in
                ' the account-type grid.
                For Each item As NightSetBackListEntity In .NightSetBackSetting.NightSetBackList
                    Select Case item.NightSetBack
                    Case NightSetBackTypes.Unselected
                        shtNightSetBack.SetValue(item.SpecifiedTime, CInt(item.SpecifiedDay), String.Empty)
                    Case NightSetBackTypes.Selected
                        shtNightSetBack.SetValue(item.SpecifiedTime, CInt(item.SpecifiedDay), NightSetBackChar)
                    End Select
                Next

                '土日と他の曜日は同じものをコピー
                shtNightSetBack.Rows(WeekSheetRow.Sunday1).Copy(shtNightSetBack.MaxRows - 1, DataTransferMode.All)

                '表示する窓に合わせて並び替え
                SheetAdjust.StartWeekSetting(shtNightSetBack, Me._showSetting.DisplayAndUnitSetting.GetWeekDisplaySetting)

                'ランニングコストシートの設定
                SetRunningCostList(.OtherFuelSetting.Electricity, FuelCostTypes.Electricity)
                ' There is one call per fuel type, six in all, each giving its fuel's setting
                ' together with the matching FuelCostTypes value.
                SetRunningCostList(.OtherFuelSetting.Gas, FuelCostTypes.Gas)
                SetRunningCostList(.OtherFuelSetting.Oil, FuelCostTypes.Oil)
                SetRunningCostList(.OtherFuelSetting.Wood, FuelCostTypes.Wood)
                SetRunningCostList(.OtherFuelSetting.Coal, FuelCostTypes.Coal)
                SetRunningCostList(.OtherFuelSetting.WoodPellets, FuelCostTypes.WoodPellets)

                'イニシャルコストシートの設定
                UpdateElectricityInitialCost()

                ' These six per-fuel initial-cost calls run after UpdateElectricityInitialCost, in
                ' the same fuel order as the running-cost calls.
                SetInitialCostList(.OtherFuelSetting.Electricity, FuelCostTypes.Electricity)
                SetInitialCostList(.OtherFuelSetting.Gas, FuelCostTypes.Gas)
                SetInitialCostList(.OtherFuelSetting.Oil, FuelCostTypes.Oil)
                SetInitialCostList(.OtherFuelSetting.Wood, FuelCostTypes.Wood)
                SetInitialCostList(.OtherFuelSetting.Coal, FuelCostTypes.Coal)
                SetInitialCostList(.OtherFuelSetting.WoodPellets, FuelCostTypes.WoodPellets)

                '入力可能かを判定し、入力可能以外を表示する
                SetDigitSetting()
            End With

        Finally
            ' There is no Catch block here, so an exception is passed to the caller, after
            ' _isInitial is cleared and drawing resumes. When called from Initialize, Initialize's
            ' Catch block shows it.
            Me._isInitial = False

            'シートの描画り開始
            shtDisplayItem.EndUpdate()
            ' Each EndUpdate matches one BeginUpdate from the start of this method.
            shtHydroUnit.EndUpdate()
            shtOutdoorUnit.EndUpdate()
            shtHotWaterCylinder.EndUpdate()
            shtOther.EndUpdate()
            shtLocalSupplyDevice.EndUpdate()
            shtAccountType.EndUpdate()
            shtQuantityAccountType.EndUpdate()
            shtNightSetBack.EndUpdate()
            shtRunningCost.EndUpdate()
            shtInitialCost.EndUpdate()
        End Try
    End Sub

#End Region

End Class
