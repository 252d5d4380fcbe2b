' Loads the display and unit settings into the equipment selection form and moves data between its
' controls and the project entities. SetUnitSetting converts the temperatures and capacity already
' on screen whenever the chosen unit differs from _displayUnitSetting. It then rebuilds the sheet
' number editors and resets NumericUpDown limits in the new units. SaveFile calls
' GetEquipmentData, which copies control values into the project in the current display units
' before the project is written. SetRunTimeList, GetRunTimeList and CheckRunTimeList paint, read
' back and compare weekly run-time grids. In these grids each cell's back colour is the run flag,
' and the last row mirrors the Sunday1 row.
Imports BTIS.MetaDraw2
Imports Steema.TeeChart
Imports Midarel.SSS.Common
Imports Midarel.SSS.Common.UnitCalculate
Imports Midarel.SSS.Entity.ProjectGroup
Imports Midarel.SSS.Entity.SettingGroup
Imports Midarel.SSS.Manager
Imports VALRIVIA.Framework.UI.Forms.Control
Imports GrapeCity.Win.ElTabelleSheet.Editors

Partial Public Class SelectionDevice
    Inherits BaseWindow

#Region " Functions "

    ''' <summary>
    ''' 設定の読込とフォームへの反映を行います.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetUnitSetting()
        '表示桁数
        Dim digit As Integer = Settings.DisplayAndUnitSetting.DigitSetting
        '区切り文字
        Dim separator As Char = Convert.ToChar(System.Globalization.NumberFormatInfo.CurrentInfo.NumberGroupSeparator)
        ' Both separators come from the current culture and are passed to
        ' SheetAdjust.SetNumberEditSeparator for each editor built below; pieriod is also spliced
        ' into the zero display texts. Convert.ToChar throws if the culture's separator string is
        ' not exactly one character.
        Dim pieriod As Char = Convert.ToChar(System.Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator)

        ' downcastDigit (1) is both the decimal place count for capacity and outdoor temperature
        ' and the digit argument for conversions and limits; celsiusDownCastDigit (0) is used for
        ' set temperatures and auto-curve points.
        Const downcastDigit As Integer = 1             'ダウンキャスト桁数固定
        Const celsiusDownCastDigit As Integer = 0      '℃ダウンキャスト桁数固定

        ' These steps are applied below whatever unit is active: capacity moves by 0.1, and the
        ' four set/thermo-off temperatures move by whole degrees.
        Const requiredCapacityIncrement As Decimal = 0.1   '必要能力インクリメント値変化幅
        Const fahrenheitIncrement As Decimal = 1      '℉インクリメント変化値

        ' Divided by 10 once per display digit, so a DigitSetting of 2 leaves 0.01.
        Dim percentDigit As Decimal = 1

        '通貨単位
        Dim currency As String = Settings.DisplayAndUnitSetting.CurrencySetting
        ' The loop below appends one character per digit to each fragment. With digit = 2 it
        ' yields ".00", pieriod & "00" and pieriod & "99"; with digit = 0 all three are emptied,
        ' so the currency format has no decimal part.
        Dim digitFormatRight As String = "."
        Dim digitFormatCurrency As String = pieriod
        Dim digitFormatPercent As String = pieriod

        '小数点以下表示
        If digit = 0 Then
            '非表示
            digitFormatRight = String.Empty
            digitFormatCurrency = String.Empty
            digitFormatPercent = String.Empty
        Else
            ' A negative DigitSetting skips the loop, so each fragment keeps only its separator.
            For i As Integer = 1 To digit
                percentDigit /= 10
                digitFormatRight &= "0"
                digitFormatCurrency &= "0"
                digitFormatPercent &= "9"
            Next
        End If

        ' Header row 2 of the selection sheet carries unit text; the energy cost column shows the
        ' currency setting.
        shtSelectUnit.ColumnHeaders(SelectUnitColumn.EnergyCost, 2).Value = currency

        ' Each entry is dispatched on ItemNo; entries with other numbers are ignored.
        For Each item As OtherDisplaySettingEntity In Settings.DisplayAndUnitSetting.OtherDisplaySettingList
            Select Case item.ItemNo
                ' Unit labels are refreshed on every call. Values are converted only when the
                ' selected unit differs from _displayUnitSetting.TemperatureUnitType, which
                ' records the unit the controls currently hold.
                Case OtherDisplaySettings.温度単位
                    Me.lblThermoOffTemperatureUnit.Text = item.SelectItemName
                    Me.lblOutdoorTemperatureMinUnit.Text = item.SelectItemName
                    Me.lblOutdoorTemperatureMaxUnit.Text = item.SelectItemName
                    Me.lblHeatingSetTempUnit.Text = item.SelectItemName
                    Me.lblCoolingSetTempUnit.Text = item.SelectItemName
                    Me.CoolingThermoOffUnitLabel.Text = item.SelectItemName

                    ' Every conversion below reads the old unit from _displayUnitSetting. The
                    ' field must not be updated until all of them and the tag refresh are done, or
                    ' the conversions would run from the new unit to itself.
                    If _displayUnitSetting.TemperatureUnitType <> item.SelectItem Then
                        Dim temp As TemperatureSetting = item.SelectItem
                        '値の再計算
                        TemperatureCalculate(nudThermoOffTemperature, _displayUnitSetting.TemperatureUnitType, temp, downcastDigit)
                        TemperatureCalculate(nudHeatingSetTemp, _displayUnitSetting.TemperatureUnitType, temp, downcastDigit)
                        TemperatureCalculate(Me.CoolingThermoOffNumericUpDown, _displayUnitSetting.TemperatureUnitType, temp, downcastDigit)
                        TemperatureCalculate(nudCoolingSetTemp, _displayUnitSetting.TemperatureUnitType, temp, downcastDigit)

                        ' Runs after the four spin boxes are converted and before the chart points
                        ' are converted.
                        Me.SetTemperature(False)

                        ' Auto-curve chart points are converted with 0 decimals. Water
                        ' temperatures sit on the Y axis and T1/T3 air temperatures on the X axis,
                        ' matching how GetEquipmentData reads them.
                        TemperatureCalculate(Me.iptWaterTemperatureLow(0), _displayUnitSetting.TemperatureUnitType, temp, celsiusDownCastDigit)
                        TemperatureCalculate(Me.iptT1WaterTemperature(0), _displayUnitSetting.TemperatureUnitType, temp, celsiusDownCastDigit)
                        TemperatureCalculate(Me.iptWaterTemperatureMiddle(0), _displayUnitSetting.TemperatureUnitType, temp, celsiusDownCastDigit)
                        TemperatureCalculate(Me.iptT3WaterTemperature(0), _displayUnitSetting.TemperatureUnitType, temp, celsiusDownCastDigit)
                        TemperatureCalculate(Me.iptWaterTemperatureHigh(0), _displayUnitSetting.TemperatureUnitType, temp, celsiusDownCastDigit)
                        TemperatureCalculate(Me.iptT1AirTemperature(0), _displayUnitSetting.TemperatureUnitType, temp, celsiusDownCastDigit)
                        TemperatureCalculate(Me.iptT3AirTemperature(0), _displayUnitSetting.TemperatureUnitType, temp, celsiusDownCastDigit)


                        '入力時最大最小のベース値を更新
                        Me.dgpT1AirTemperature.Tag = Me.iptT1AirTemperature.XValues(0)
                        Me.dgpT3AirTemperature.Tag = Me.iptT3AirTemperature.XValues(0)

                        Me.dgpWaterTemperatureLow.Tag = Me.iptWaterTemperatureLow.YValues(0)
                        Me.dgpT1WaterTemperature.Tag = Me.iptT1WaterTemperature.YValues(0)
                        Me.dgpWaterTemperatureMiddle.Tag = Me.iptWaterTemperatureMiddle.YValues(0)
                        Me.dgpT3WaterTemperature.Tag = Me.iptT3WaterTemperature.YValues(0)
                        Me.dgpWaterTemperatureHigh.Tag = Me.iptWaterTemperatureHigh.YValues(0)

                        ' Called only after every point and tag has been converted.
                        Me.UpdateDrawAutoCurve()

                        '表示単位の入れ替え
                        _displayUnitSetting.TemperatureUnitType = temp
                    End If

                ' Capacity follows the same rule as temperature: only nudRequiredCapacity holds a
                ' capacity value here, and it is converted only when the unit changed.
                Case OtherDisplaySettings.能力単位
                    Me.lblRequiredCapacityUnit.Text = item.SelectItemName

                    shtSelectUnit.ColumnHeaders(SelectUnitColumn.SpareCapacity, 2).Value = item.SelectItemName

                    If _displayUnitSetting.AbilityUnitType <> item.SelectItem Then
                        Dim ability As AbilitySetting = item.SelectItem
                        '値の再計算
                        AbilityCalculate(nudRequiredCapacity, _displayUnitSetting.AbilityUnitType, ability, downcastDigit)

                        '表示単位の入れ替え
                        _displayUnitSetting.AbilityUnitType = ability
                    End If

                ' Sets the capacity-requirement and power-consumption headers to the selected
                ' calculation unit name; the editor built here puts that name into its display
                ' format.
                Case OtherDisplaySettings.能力計算単位
                    shtSelectUnit.ColumnHeaders(SelectUnitColumn.CapacityRequirement, 2).Value = item.SelectItemName
                    shtSelectUnit.ColumnHeaders(SelectUnitColumn.PowerConsumption, 2).Value = item.SelectItemName
                    'Kw・/・Kw
                    Dim checkNumberEdit As New NumberEditor
                    SheetAdjust.SetNumberEditSeparator(checkNumberEdit, separator, pieriod)
                    checkNumberEdit.Format = New NumberFormat("###,###,###.###", "", "", "-", "", "", "")
                    checkNumberEdit.DisplayFormat = New NumberFormat("###,###,##0.0", "", " " & item.SelectItemName, "", "", "0" & pieriod & "0 " & item.SelectItemName, "0" & pieriod & "0 " & item.SelectItemName)
            End Select
        Next

        '通貨単位
        Dim checkMoneyNumberEditor As New NumberEditor
        SheetAdjust.SetNumberEditSeparator(checkMoneyNumberEditor, separator, pieriod)
        checkMoneyNumberEditor.CurrencySymbol = currency
        checkMoneyNumberEditor.Format = New NumberFormat("###,###,###.###", "", "", "-", "", "", "")
        checkMoneyNumberEditor.DisplayFormat = New NumberFormat("###,###,##0.00", "", "", "-", "", "0" & pieriod & "0", "0" & pieriod & "0")

        '通貨単位
        checkMoneyNumberEditor = New NumberEditor
        SheetAdjust.SetNumberEditSeparator(checkMoneyNumberEditor, separator, pieriod)
        checkMoneyNumberEditor.CurrencySymbol = currency
        checkMoneyNumberEditor.Format = New NumberFormat("###,###,###.###", "", "", "-", "", "", "")
        ' The integer part is followed by digitFormatRight, so digit = 2 gives the pattern
        ' "###,###,##0.00".
        checkMoneyNumberEditor.DisplayFormat = New NumberFormat("###,###,##0" & digitFormatRight, "$ ", "", "$ -", "", "\" & currency & " 0" & digitFormatCurrency, "\" & currency & " 0" & digitFormatCurrency)

        '%
        checkMoneyNumberEditor = New NumberEditor
        SheetAdjust.SetNumberEditSeparator(checkMoneyNumberEditor, separator, pieriod)
        checkMoneyNumberEditor.Format = New NumberFormat("###,###,###.###", "", "", "-", "", "", "")
        checkMoneyNumberEditor.DisplayFormat = New NumberFormat("###,###,##0.0", "", " %", "-", "", "0" & pieriod & "0 %", "0" & pieriod & "0 %")


        ' Each mapped NumericUpDown gets its range from _inputLimit, looked up by control name.
        ' Temperature limits are converted from 摂氏 and capacity limits from キロワット into the current
        ' display units; other limit types are assigned as stored.
        For Each mapping As ControlMapping In ControlManager.Controls
            Dim ctrl As System.Windows.Forms.Control = mapping.Control
            If Not ctrl Is Nothing Then
                Select Case True
                    ' Select Case True takes the first matching case, so the heating and cooling
                    ' set-temperature controls hit this empty case and keep their existing limits.
                    Case ctrl.Equals(Me.nudHeatingSetTemp), ctrl.Equals(Me.nudCoolingSetTemp)
                    Case TypeOf ctrl Is NumericUpDown
                        Dim limit As InputLimitEntity
                        limit = _inputLimit.GetInputLimitEntity(ctrl.Name)

                        ' Controls with no limit entry keep whatever range they had.
                        If Not limit Is Nothing Then
                            Dim numeric As NumericUpDown = ctrl
                            Dim maxValue As Decimal = Convert.ToDecimal(limit.SetDigitMax(downcastDigit))
                            Dim minValue As Decimal = Convert.ToDecimal(limit.SetDigitMin(downcastDigit))

                            Select Case limit.InputType
                                Case InputLimitTypes.温度
                                    ' Maximum is assigned before Minimum. NumericUpDown lowers
                                    ' Minimum and clamps Value when a new Maximum falls below
                                    ' them, so a new range lying wholly below the old one still
                                    ' ends up applied.
                                    numeric.Maximum = TemperatureCalculate(maxValue, TemperatureSetting.摂氏, _displayUnitSetting.TemperatureUnitType)
                                    numeric.Minimum = TemperatureCalculate(minValue, TemperatureSetting.摂氏, _displayUnitSetting.TemperatureUnitType)
                                Case InputLimitTypes.能力
                                    numeric.Maximum = AbilityCalculate(maxValue, AbilitySetting.キロワット, _displayUnitSetting.AbilityUnitType)
                                    numeric.Minimum = AbilityCalculate(minValue, AbilitySetting.キロワット, _displayUnitSetting.AbilityUnitType)
                                Case Else
                                    numeric.Maximum = maxValue
                                    numeric.Minimum = minValue
                            End Select

                        End If
                End Select
            End If
        Next

        '冷房最低設定温度加算
        Me.ChangeLimitCoolingTemperature()
        Me.ChangeLimitAutoCurveTemperature()

        '自動カーブデータセット
        Me.GetAutoCurveLimit(Me.iptWaterTemperatureLow)
        Me.GetAutoCurveLimit(Me.iptT1WaterTemperature)
        Me.GetAutoCurveLimit(Me.iptWaterTemperatureMiddle)
        Me.GetAutoCurveLimit(Me.iptT3WaterTemperature)
        Me.GetAutoCurveLimit(Me.iptWaterTemperatureHigh)
        Me.GetAutoCurveLimit(Me.iptT1AirTemperature)
        Me.GetAutoCurveLimit(Me.iptT3AirTemperature)


        ' Precision and step are fixed regardless of the selected unit.
        nudRequiredCapacity.DecimalPlaces = downcastDigit
        nudRequiredCapacity.Increment = requiredCapacityIncrement

        ' Called again here, after the generic limits and auto-curve limits have been applied.
        Me.SetTemperature(False)

        nudThermoOffTemperature.DecimalPlaces = celsiusDownCastDigit
        nudThermoOffTemperature.Increment = fahrenheitIncrement
        nudHeatingSetTemp.DecimalPlaces = celsiusDownCastDigit
        nudHeatingSetTemp.Increment = fahrenheitIncrement
        CoolingThermoOffNumericUpDown.DecimalPlaces = celsiusDownCastDigit
        CoolingThermoOffNumericUpDown.Increment = fahrenheitIncrement
        nudCoolingSetTemp.DecimalPlaces = celsiusDownCastDigit
        nudCoolingSetTemp.Increment = fahrenheitIncrement

        ' With Increment = 0 the spin buttons leave the outdoor temperature values unchanged; the
        ' values are changed by typing.
        nudOutdoorTemperatureMin.DecimalPlaces = downcastDigit
        nudOutdoorTemperatureMin.Increment = 0
        nudOutdoorTemperatureMax.DecimalPlaces = downcastDigit
        nudOutdoorTemperatureMax.Increment = 0

        '消費金額タブ
        Try
            ' BeginUpdate is paired with EndUpdate in Finally, so the cost sheet resumes painting
            ' even if building an editor or SetCostSetting throws.
            shtCost.BeginUpdate()

            checkMoneyNumberEditor = New NumberEditor
            SheetAdjust.SetNumberEditSeparator(checkMoneyNumberEditor, separator, pieriod)
            checkMoneyNumberEditor.CurrencySymbol = currency
            checkMoneyNumberEditor.Format = New NumberFormat("###,###,###.###", "", "", "-", "", "", "")
            checkMoneyNumberEditor.DisplayFormat = New NumberFormat("###,###,##0" & digitFormatRight, "$ ", "", "$ -", "", "\" & currency & " 0" & digitFormatCurrency, "\" & currency & " 0" & digitFormatCurrency)
            ' One editor instance is shared by all four money columns.
            shtCost.Columns(TotalCostColumn.MaterialCost).Editor = checkMoneyNumberEditor
            shtCost.Columns(TotalCostColumn.InstallCost).Editor = checkMoneyNumberEditor
            shtCost.Columns(TotalCostColumn.EquipmentCost).Editor = checkMoneyNumberEditor
            shtCost.Columns(TotalCostColumn.TotalCost).Editor = checkMoneyNumberEditor

            checkMoneyNumberEditor = New NumberEditor
            SheetAdjust.SetNumberEditSeparator(checkMoneyNumberEditor, separator, pieriod)
            checkMoneyNumberEditor.Format = New NumberFormat("###,###,###", "", "", "-", "", "", "")
            checkMoneyNumberEditor.DisplayFormat = New NumberFormat("###,###,##0", "", "", "-", "", "-", "-")
            ' The quantity column is integer-only in both edit and display formats.
            shtCost.Columns(TotalCostColumn.UnitQuantity).Editor = checkMoneyNumberEditor

            ' The cost sheet content is refreshed only while the cost tab is the selected tab.
            If tabMain.SelectedTab.Equals(tpgCost) Then
                SetCostSetting()
            End If
        Finally
            shtCost.EndUpdate()
        End Try

    End Sub

    ''' <summary>
    ''' 数値をNumericUpDownCustomにセットする.
    ''' </summary>
    ''' <param name="numeric">コントロール</param>
    ''' <param name="value">値</param>
    ''' <remarks></remarks>
    Private Sub SetNumericUpDownValue(ByVal numeric As NumericUpDown, ByVal value As Double)
        ' NumericUpDown.Value throws ArgumentOutOfRangeException outside Minimum..Maximum, so the
        ' value is clamped first. For example, 35.2 with Maximum 30 stores 30. Convert.ToDecimal
        ' throws OverflowException for NaN, infinity or magnitudes beyond Decimal.
        Dim checkValue As Decimal = Convert.ToDecimal(value)

        If checkValue > numeric.Maximum Then
            numeric.Value = numeric.Maximum
        ElseIf checkValue < numeric.Minimum Then
            numeric.Value = numeric.Minimum
        Else
            numeric.Value = Convert.ToDecimal(value)
        End If
    End Sub

    ''' <summary>
    ''' 編集データの取得を行います.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetEquipmentData(ByVal setProject As ProjectFileEntity)
        ' The project's condition entity is modified in place. Values are stored in the current
        ' display units without conversion back; SaveFile records those units by storing a clone
        ' of _displayUnitSetting beside them.
        Dim setCondition As EquipmentSelectionConditionsEntity = setProject.EquipmentSelectionConditionsEntity

        setCondition.Country = Me.cboCountry.Text
        setCondition.City = Me.cboCity.Text
        '必要能力
        setCondition.RequiredCapacity = Me.nudRequiredCapacity.Value
        'サーモオフ外気温度
        setCondition.HeatingThermoOffTemperature = Me.nudThermoOffTemperature.Value
        '温度・水条件
        setCondition.WaterTemperatureLow = iptWaterTemperatureLow.YValues(0)
        setCondition.WaterTemperatureMiddle = iptWaterTemperatureMiddle.YValues(0)
        setCondition.WaterTemperatureHigh = iptWaterTemperatureHigh.YValues(0)
        setCondition.T1AirTemperature = iptT1AirTemperature.XValues(0)
        setCondition.T3AirTemperature = iptT3AirTemperature.XValues(0)
        setCondition.T1WaterTemperature = iptT1WaterTemperature.YValues(0)
        setCondition.T3WaterTemperature = iptT3WaterTemperature.YValues(0)
        '設置場所
        setCondition.OutdoorTemperatureMin = Me.nudOutdoorTemperatureMin.Value
        setCondition.OutdoorTemperatureMax = Me.nudOutdoorTemperatureMax.Value
        'チェックボックス
        setCondition.UseAllYearCheck = Me.chkYear.Checked
        setCondition.NightSetBackCheck = Me.chkNightSetBack.Checked
        setCondition.UseAutoCurveCheck = Me.chkUseAutoCurve.Checked
        '運転時間
        setCondition.HeatingRunTimeStart = Me.dtpHeatPeriodStart.Value.Date
        setCondition.HeatingRunTimeEnd = Me.dtpHeatPeriodEnd.Value.Date
        setCondition.HeatingRunTimeStart2 = Me.dtpHeatPeriodStart2.Value.Date
        setCondition.HeatingRunTimeEnd2 = Me.dtpHeatPeriodEnd2.Value.Date
        '設定温度
        setCondition.HeatingSetTemperature = Me.nudHeatingSetTemp.Value

        '運転時間
        GetRunTimeList(setCondition.HeatingRunTimeList, True)

        setCondition.UseCoolingCheck = Me.chkUseCooling.Checked
        '運転時間
        If chkUseCooling.Checked Then
            setCondition.CoolingRunTimeStart = Me.dtpCoolPeriodStart.Value.Date
            setCondition.CoolingRunTimeEnd = Me.dtpCoolPeriodEnd.Value.Date
            '設定温度
            setCondition.CoolingSetTemperature = Me.nudCoolingSetTemp.Value
            'サーモオフの値
            setCondition.CoolingThermoOffTemperature = Me.CoolingThermoOffNumericUpDown.Value

            GetRunTimeList(setCondition.CoolingRunTimeList, False)
        Else
            Dim defaultProject As New EquipmentSelectionConditionsEntity
            setCondition.CoolingRunTimeStart = defaultProject.CoolingRunTimeStart
            setCondition.CoolingRunTimeEnd = defaultProject.CoolingRunTimeEnd
            ' Default temperatures are converted from 摂氏 into the display unit, so they match the
            ' unit of the control values stored above.
            setCondition.CoolingSetTemperature = TemperatureCalculate(defaultProject.CoolingSetTemperature, TemperatureSetting.摂氏, _displayUnitSetting.TemperatureUnitType)
            setCondition.CoolingThermoOffTemperature = TemperatureCalculate(defaultProject.CoolingThermoOffTemperature, TemperatureSetting.摂氏, _displayUnitSetting.TemperatureUnitType)
            setCondition.CoolingRunTimeList.Clear()
        End If


        ' Clearing the local reference does not detach the entity from setProject.
        setCondition = Nothing


        Dim setEquipment As EquipmentInformationEntity = setProject.EquipmentInformationEntity
        '機器情報
        '2018/01/25 保持期間中を追加
        setEquipment.HydroUnit = _currentUnitCost.HydroUnit
        setEquipment.OutdoorUnit = _currentUnitCost.OutdoorUnit
        setEquipment.HotWaterCylinder = _currentUnitCost.HotWaterCylinder
        setEquipment.SecondRemote = _currentUnitCost.SecondRemote

        '2016/10/25 機器追加・削除時の対応
        '機器リストの設定
        GetEquipmentList(setProject.EquipmentInformationEntity)

    End Sub

    ''' <summary>
    ''' ファイルの保存
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SaveFile() As Boolean
        Try
            ' Without a path the user is asked for one; cancelling returns False without writing
            ' anything.
            If String.IsNullOrEmpty(ShowProject.FilePath) Then
                ShowProject.FilePath = GetSaveFileName(String.Empty, "XML File|*.xml")

                If String.IsNullOrEmpty(ShowProject.FilePath) Then
                    Return False
                End If

                '同じプロジェクトがある場合
                If MainForm.HistoryList.ProjectHistory.SameProjectCheck(ShowProject.FilePath) Then
                    ShowProject.FilePath = String.Empty
                    Throw New ApplicationException(Me.MessageManager.GetMessage(MessageNoProjectInformation.ErrorMessageSameProject))
                End If
            End If

            'データの更新
            GetEquipmentData(ShowProject.ProjectData)
            ShowProject.ProjectData.UpdateDate = DateTime.Today
            ShowProject.ProjectData.UnitSetting = _displayUnitSetting.Clone
            '保存
            Dim manager As New ProjectFileManager
            manager.Write(ShowProject)

            ' The last country and city are recorded only after the write succeeded.
            MainForm.HistoryList.InputHistory.LastCountry = Me.cboCountry.Text
            MainForm.HistoryList.InputHistory.LastCity = Me.cboCity.Text

            ' _isProjectUpdate and IsProjectChange are set only on the success path; any exception
            ' leaves them as they were.
            _isProjectUpdate = True
            Me.IsProjectChange = False

            Return True
        Catch ex As ApplicationException
            'ユーザー定義例外はそのまま
            Throw
        Catch ex As Exception
            Trace.Write(ex)
            ' Any other failure is traced and rethrown with the save-project message, keeping the
            ' original exception as InnerException.
            Throw New Exception(Me.MessageManager.GetMessage(MessageNoSelectionDevice.ErrorMessageSaveProject), ex)
        End Try
    End Function

    ''' <summary>
    ''' 運転時間の設定
    ''' </summary>
    ''' <param name="list">運転時間リスト</param>
    ''' <param name="heatMode">暖房モードフラグ</param>
    ''' <remarks></remarks>
    Private Sub SetRunTimeList(ByVal list As List(Of RunInformationEntity), ByVal heatMode As Boolean)
        ' Cells are indexed (time column, day row). RUN entries paint red on the heating grid and
        ' blue on the cooling grid, and any other value clears the colour. Only cells named in the
        ' list are touched; the rest keep their current colour.
        If heatMode Then
            '暖房
            For Each run As RunInformationEntity In list
                If run.Run = RunTypes.RUN Then
                    shtHeatingRunTime(run.SpecifiedTime, run.SpecifiedDay).BackColor = Color.Red
                Else
                    shtHeatingRunTime(run.SpecifiedTime, run.SpecifiedDay).BackColor = Color.Empty
                End If
            Next

            ' The Sunday1 row is copied with all data into the last row, which GetRunTimeList
            ' later reads back into row 0 when the week setting is 日曜日.
            shtHeatingRunTime.Rows(WeekSheetRow.Sunday1).Copy(shtHeatingRunTime.MaxRows - 1, GrapeCity.Win.ElTabelleSheet.DataTransferMode.All)
        Else
            '冷房
            For Each run As RunInformationEntity In list
                If run.Run = RunTypes.RUN Then
                    shtCoolingRunTime(run.SpecifiedTime, run.SpecifiedDay).BackColor = Color.Blue
                Else
                    shtCoolingRunTime(run.SpecifiedTime, run.SpecifiedDay).BackColor = Color.Empty
                End If
            Next

            shtCoolingRunTime.Rows(WeekSheetRow.Sunday1).Copy(shtCoolingRunTime.MaxRows - 1, GrapeCity.Win.ElTabelleSheet.DataTransferMode.All)
        End If

        '曜日設定で開始曜日変更を反映
        SheetAdjust.StartWeekSetting(shtHeatingRunTime, Settings.DisplayAndUnitSetting.GetWeekDisplaySetting())
        SheetAdjust.StartWeekSetting(shtCoolingRunTime, Settings.DisplayAndUnitSetting.GetWeekDisplaySetting())
    End Sub

    ''' <summary>
    ''' 運転時間の取得
    ''' </summary>
    ''' <param name="list">運転時間リスト</param>
    ''' <param name="heatMode">暖房モードフラグ</param>
    ''' <remarks></remarks>
    Private Sub GetRunTimeList(ByVal list As List(Of RunInformationEntity), ByVal heatMode As Boolean)
        '曜日設定を確認
        Dim [set] As WeekDisplaySetting = Settings.DisplayAndUnitSetting.GetWeekDisplaySetting
        ' When the week starts on Monday, the last row holds the edited values for row 0. They are
        ' copied back before reading. Both sheets are synced whatever the mode.
        If [set] = WeekDisplaySetting.日曜日 Then
            ' The copy is wrapped in BeginUpdate/EndUpdate with Finally, so both grids resume
            ' painting even if a cell access throws.
            Try
                shtHeatingRunTime.BeginUpdate()
                shtCoolingRunTime.BeginUpdate()

                For i As Integer = 0 To shtHeatingRunTime.MaxColumns - 1
                    shtHeatingRunTime(i, 0).BackColor = shtHeatingRunTime(i, shtHeatingRunTime.MaxRows - 1).BackColor
                Next

                For i As Integer = 0 To shtCoolingRunTime.MaxColumns - 1
                    shtCoolingRunTime(i, 0).BackColor = shtCoolingRunTime(i, shtCoolingRunTime.MaxRows - 1).BackColor
                Next
            Finally
                shtHeatingRunTime.EndUpdate()
                shtCoolingRunTime.EndUpdate()
            End Try
        End If

        ' The caller's list is emptied and rebuilt, so it ends up with exactly one entry per grid
        ' cell.
        list.Clear()

        If heatMode Then
            ' Rows run to MaxRows - 2, leaving out the last mirror row. With MaxRows 8 and
            ' MaxColumns 24 this adds 7 × 24 = 168 entries. Any colour other than Color.Empty
            ' counts as RUN, not only red or blue.
            For nowDay As Integer = 0 To shtHeatingRunTime.MaxRows - 2
                For nowTime As Integer = 0 To shtHeatingRunTime.MaxColumns - 1
                    Dim run As New RunInformationEntity
                    run.SpecifiedTime = nowTime
                    run.SpecifiedDay = nowDay

                    If shtHeatingRunTime(nowTime, nowDay).BackColor = Color.Empty Then
                        run.Run = RunTypes.STOP
                    Else
                        run.Run = RunTypes.RUN
                    End If

                    list.Add(run)
                Next
            Next
        Else
            For nowDay As Integer = 0 To shtCoolingRunTime.MaxRows - 2
                For nowTime As Integer = 0 To shtCoolingRunTime.MaxColumns - 1
                    Dim run As New RunInformationEntity
                    run.SpecifiedTime = nowTime
                    run.SpecifiedDay = nowDay

                    If shtCoolingRunTime(nowTime, nowDay).BackColor = Color.Empty Then
                        run.Run = RunTypes.STOP
                    Else
                        run.Run = RunTypes.RUN
                    End If

                    list.Add(run)
                Next
            Next
        End If


    End Sub

    ''' <summary>
    ''' 運転時間の比較
    ''' </summary>
    ''' <param name="runList">運転時間リスト</param>
    ''' <param name="heatMode">暖房モードフラグ</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CheckRunTimeList(ByVal runList As List(Of RunInformationEntity), ByVal heatMode As Boolean) As Boolean

        ' Returns True at the first listed cell whose colour-derived run state differs from the
        ' entry, and False when all match or the list is empty. Cells absent from the list are not
        ' checked. The last row is not copied back first, so row 0 is compared as currently
        ' painted.
        If heatMode Then
            For Each run As RunInformationEntity In runList
                Dim check As RunTypes

                If shtHeatingRunTime(run.SpecifiedTime, run.SpecifiedDay).BackColor = Color.Empty Then
                    check = RunTypes.STOP
                Else
                    check = RunTypes.RUN
                End If

                If run.Run <> check Then
                    Return True
                End If
            Next
        Else
            For Each run As RunInformationEntity In runList
                Dim check As RunTypes

                If shtCoolingRunTime(run.SpecifiedTime, run.SpecifiedDay).BackColor = Color.Empty Then
                    check = RunTypes.STOP
                Else
                    check = RunTypes.RUN
                End If

                If run.Run <> check Then
                    Return True
                End If
            Next
        End If

        Return False
    End Function

#End Region


End Class
