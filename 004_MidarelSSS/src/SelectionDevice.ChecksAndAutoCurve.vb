' Builds the two-line condition summary, copies cost-setting values into the units, and checks
' whether the sheet differs from the saved project. It also checks the inputs and lays out the
' auto-curve chart. Validation throws an ApplicationException with a localized message at the
' first rule that fails, so callers must catch it. The auto-curve methods share the single-point
' series (ipt…) and their drag helpers (dgp…): InitialDrawAutoCurve seeds them from the saved
' conditions, and UpdateDrawAutoCurve later redraws the five-point line from whatever those series
' hold, so the seeding must happen first. ChangeCheck reads the same series, so it compares the
' current drag positions against the saved values.
Imports Midarel.SSS.Entity.SettingGroup
Imports Midarel.SSS.Entity.ProjectGroup
Imports Midarel.SSS.Data.CountryGroup
Imports Midarel.SSS.Service.ProjectGroup
Imports Midarel.SSS.Common

Partial Public Class SelectionDevice
    Inherits BaseWindow

#Region "Private Method"
    ''' <summary>
    ''' 追加条件情報ラベル制御
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetConditionInformation()
        ' The summary is built up in one string and then given to both condition labels, so they
        ' always show the same text.
        Dim sb As String = String.Empty

        '出力情報に表示されている単位設定(℃,kW,m)が基礎メニューの単位設定（英国,日本）に依存するよう修正
        '2013/09/03 MOD START
        sb = String.Format("[{0}] {1}  ", lblCountry.Text.Trim, cboCountry.Text)

        ' Each item has the form "[label] value" followed by two spaces, and the label text is
        ' trimmed so stray padding in the caption does not change the layout.
        sb += String.Format("[{0}] {1}  ", lblCity.Text.Trim, cboCity.Text)

        ' The "0.0" format always shows one decimal, using the current culture's separator; for
        ' example a capacity of 8 shows as "8.0" and 8.25 shows as "8.3".
        sb += String.Format("[{0}] {1:0.0} {2}  ", _
                            lblRequiredCapacity.Text.Trim, nudRequiredCapacity.Value, lblRequiredCapacityUnit.Text)

        ' The cooling period is added only when cooling is used, with no trailing separator,
        ' because the heating period that follows starts on its own line.
        If chkUseCooling.Checked = True Then
            sb += String.Format("[{0}] {1} {2} {3}", _
                                 lblCoolingPeriod.Text.Trim, dtpCoolPeriodStart.Text, lblCoolPeriodBetween.Text, dtpCoolPeriodEnd.Text)
        End If
        ' The heating period is always added on a new line, so the labels always show two lines
        ' whether or not cooling is on.
        sb += String.Format(vbNewLine & "[{0}] ", lblHeatingPeriod.Text.Trim)

        '年間使用チェックがある場合
        If chkYear.Checked = True Then
            ' With the all-year box checked, the picker values are ignored and the range shown is
            ' 1 January to 31 December of the first heating picker's year. The string "Y/1/1" is
            ' parsed with the invariant culture so the parse does not depend on the user's date
            ' format, and the result is shown with the current culture's long date pattern.
            Dim dtpStartDate As Date = Convert.ToDateTime(String.Format("{0}/1/1", dtpHeatPeriodStart.Value.Year), _
                                                          System.Globalization.CultureInfo.InvariantCulture)
            Dim dtpEndDate As Date = Convert.ToDateTime(String.Format("{0}/12/31", dtpHeatPeriodStart.Value.Year), _
                                                        System.Globalization.CultureInfo.InvariantCulture)
            '0856:運転期間０出力 start
            sb += String.Format("{0} {1} {2}", dtpStartDate.ToString(System.Globalization.DateTimeFormatInfo.CurrentInfo.LongDatePattern), _
                             lblHeatPeriodBetween.Text, dtpEndDate.ToString(System.Globalization.DateTimeFormatInfo.CurrentInfo.LongDatePattern))
            '0856:運転期間０出力 end

        Else
            ' Without the all-year box, both heating periods are shown with the pickers' own
            ' display text, joined by four spaces, as "start ~ end    start2 ~ end2".
            sb += String.Format("{0} {1} {2}    ", dtpHeatPeriodStart.Text, lblHeatPeriodBetween.Text, dtpHeatPeriodEnd.Text)
            sb += String.Format("{0} {1} {2}", dtpHeatPeriodStart2.Text, lblHeatPeriodBetween2.Text, dtpHeatPeriodEnd2.Text)
        End If

        ' Both labels receive the same text.
        lblConditionInformation1.Text = sb
        lblConditionInformation2.Text = sb
        '2013/09/03 MOD END
    End Sub

    ''' <summary>
    ''' コスト設定画面のコスト計上。
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetCostSetting()
        ' Each cost entry copies equipment, material and install cost into the matching unit in
        ' the displayed list. When that unit is also the current selection, the same values go
        ' into _currentUnitCost.
        Dim _unitCost As UnitCostEntity

        'DataSourceからコストセットする
        For Each _unitCost In Settings.CostSetting.UnitCostSetting.CostSettingList
            ' Entry types not listed in this Select are skipped without error.
            Select Case _unitCost.EquipmentType
                Case UnitCostTypes.HydroUnit
                    ' The lookup result is used directly, so this relies on GetHydroUnit returning
                    ' an object for every hydro ID in the cost list.
                    Dim _unit As HydroUnitEntity = _showUnitList.GetHydroUnit(_unitCost.EquipmentID)
                    With _unit
                        .EquipmentCost = _unitCost.EquipmentCost
                        .MaterialCost = _unitCost.MaterialCost
                        .InstallCost = _unitCost.InstallCost
                    End With

                    ' The match is by UnitID, so only the hydro unit now chosen in the sheet takes
                    ' on the new cost.
                    If _currentUnitCost.HydroUnit.UnitID = _unitCost.EquipmentID Then
                        'Start 2013/07/09
                        With _currentUnitCost.HydroUnit
                            .EquipmentCost = _unitCost.EquipmentCost
                            .MaterialCost = _unitCost.MaterialCost
                            .InstallCost = _unitCost.InstallCost
                        End With
                        'End 2013/07/09
                    End If

                    '2016/09/26　Start
                Case UnitCostTypes.OutdoorUnit
                    '2016/09/26　End

                    Dim _unit As OutdoorUnitEntity = _showUnitList.GetOutdoorUnit(_unitCost.EquipmentID)
                    With _unit
                        .EquipmentCost = _unitCost.EquipmentCost
                        .MaterialCost = _unitCost.MaterialCost
                        .InstallCost = _unitCost.InstallCost
                    End With

                    ' As with the hydro unit, only the selected outdoor unit's cost is replaced.
                    If _currentUnitCost.OutdoorUnit.UnitID = _unitCost.EquipmentID Then
                        'Start 2013/07/09
                        With _currentUnitCost.OutdoorUnit
                            .EquipmentCost = _unitCost.EquipmentCost
                            .MaterialCost = _unitCost.MaterialCost
                            .InstallCost = _unitCost.InstallCost
                        End With
                        'End 2013/07/09
                    End If

                Case UnitCostTypes.HotWaterCylinder
                    ' Hot water cylinders follow the same two-step update: first the displayed
                    ' list, then the current selection if the IDs match.
                    Dim _unit As HotWaterCylinderEntity = _showUnitList.GetHotWaterCylinder(_unitCost.EquipmentID)
                    With _unit
                        .EquipmentCost = _unitCost.EquipmentCost
                        .MaterialCost = _unitCost.MaterialCost
                        .InstallCost = _unitCost.InstallCost
                    End With

                    ' An unselected cylinder in the current selection keeps its own cost unless
                    ' its UnitID equals this entry's ID.
                    If _currentUnitCost.HotWaterCylinder.UnitID = _unitCost.EquipmentID Then
                        'Start 2013/07/09
                        With _currentUnitCost.HotWaterCylinder
                            .EquipmentCost = _unitCost.EquipmentCost
                            .MaterialCost = _unitCost.MaterialCost
                            .InstallCost = _unitCost.InstallCost
                        End With
                        'End 2013/07/09
                    End If
                ' A remote entry can match an IO unit, an other unit and the second remote at
                ' once. Each match is checked and updated on its own, so one ID may update several
                ' objects.
                Case UnitCostTypes.Remote
                    Dim _unit As IoEntity = _showUnitList.GetIO(_unitCost.EquipmentID)
                    ' An empty UnitID is treated as no IO match, and that object is left
                    ' unchanged.
                    If String.IsNullOrEmpty(_unit.UnitID) = False Then
                        With _unit
                            .EquipmentCost = _unitCost.EquipmentCost
                            .MaterialCost = _unitCost.MaterialCost
                            .InstallCost = _unitCost.InstallCost
                        End With
                    End If

                    ' GetIo on the current selection may return Nothing, and the update is skipped
                    ' in that case.
                    Dim _unitCostIo As IoEntity = _currentUnitCost.GetIo(_unitCost.EquipmentID)
                    If _unitCostIo IsNot Nothing Then
                        'Start 2013/07/09
                        With _unitCostIo
                            .EquipmentCost = _unitCost.EquipmentCost
                            .MaterialCost = _unitCost.MaterialCost
                            .InstallCost = _unitCost.InstallCost
                        End With
                        'End 2013/07/09
                    End If

                    '2012/11/15 リモコン(ワイヤード、ワイヤレス)の初期値が「なし」の時にコスト設定の数値がセットされない不具合の対応　-------- START
                    Dim _other As OtherUnitEntity = _showUnitList.GetOtherUnit(_unitCost.EquipmentID)
                    ' The other-unit lookup uses the same empty-UnitID test as the IO lookup, so
                    ' remotes whose starting choice is none still get their cost.
                    If String.IsNullOrEmpty(_other.UnitID) = False Then
                        With _other
                            .EquipmentCost = _unitCost.EquipmentCost
                            .MaterialCost = _unitCost.MaterialCost
                            .InstallCost = _unitCost.InstallCost
                        End With
                    End If
                    '2012/11/15 リモコン(ワイヤード、ワイヤレス)の初期値が「なし」の時にコスト設定の数値がセットされない不具合の対応　-------- END

                    If _currentUnitCost.SecondRemote.UnitID = _unitCost.EquipmentID Then
                        'Start 2013/07/09
                        With _currentUnitCost.SecondRemote
                            .EquipmentCost = _unitCost.EquipmentCost
                            .MaterialCost = _unitCost.MaterialCost
                            .InstallCost = _unitCost.InstallCost
                        End With
                        'End 2013/07/09
                    End If
                ' Local supply devices are updated in both lists without checking for a match or
                ' for Nothing, so both lookups must return an object for each ID.
                Case UnitCostTypes.LocalSupplyDevice
                    Dim _unit As LocalSupplyDevice = _showUnitList.GetLocalSupplyDevice(_unitCost.EquipmentID)
                    With _unit
                        .EquipmentCost = _unitCost.EquipmentCost
                        .MaterialCost = _unitCost.MaterialCost
                        .InstallCost = _unitCost.InstallCost
                    End With

                    '初期値なしであっても更新が行われるよう上記IF文内の処理を移動
                    Dim _localSupplyDevice As LocalSupplyDevice = _currentUnitCost.GetLocalSupplyDevice(_unitCost.EquipmentID)
                    ' The current-selection copy is updated no matter what is selected, so the
                    ' cost is in place even if the device is chosen later.
                    With _localSupplyDevice
                        .EquipmentCost = _unitCost.EquipmentCost
                        .MaterialCost = _unitCost.MaterialCost
                        .InstallCost = _unitCost.InstallCost
                    End With

            End Select
        Next

        ' The cost sheet is refreshed once, after the whole list has been applied, so it shows
        ' every updated value together.
        SetCostSheet()
    End Sub

    ''' <summary>
    ''' 機器選定シートの入力情報をコントローラーに設定するチェック用クラス
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ChangeCheck() As Boolean

        '機器選定シートの入力項目をコントロールから取得。
        Dim entityEquipmentSelectionConditions As EquipmentSelectionConditionsEntity = ShowProject.ProjectData.EquipmentSelectionConditionsEntity

        '機器選定シートの入力エンテティの値と選定シート制御クラスの入力項目を比較して入力項目は不一致の場合、OKを返す。
        If cboCountry.Text.Equals(entityEquipmentSelectionConditions.Country, StringComparison.InvariantCulture) = False _
        OrElse cboCity.Text.Equals(entityEquipmentSelectionConditions.City, StringComparison.InvariantCulture) = False _
        OrElse nudRequiredCapacity.Value <> Convert.ToDecimal(entityEquipmentSelectionConditions.RequiredCapacity) _
        OrElse nudThermoOffTemperature.Value <> Convert.ToDecimal(entityEquipmentSelectionConditions.HeatingThermoOffTemperature) _
        OrElse nudOutdoorTemperatureMin.Value <> Convert.ToDecimal(entityEquipmentSelectionConditions.OutdoorTemperatureMin) _
        OrElse nudOutdoorTemperatureMax.Value <> Convert.ToDecimal(entityEquipmentSelectionConditions.OutdoorTemperatureMax) _
        OrElse iptWaterTemperatureLow.YValues(0) <> entityEquipmentSelectionConditions.WaterTemperatureLow _
        OrElse iptWaterTemperatureMiddle.YValues(0) <> entityEquipmentSelectionConditions.WaterTemperatureMiddle _
        OrElse iptWaterTemperatureHigh.YValues(0) <> entityEquipmentSelectionConditions.WaterTemperatureHigh _
        OrElse iptT1AirTemperature.XValues(0) <> entityEquipmentSelectionConditions.T1AirTemperature _
        OrElse iptT3AirTemperature.XValues(0) <> entityEquipmentSelectionConditions.T3AirTemperature _
        OrElse iptT1WaterTemperature.YValues(0) <> entityEquipmentSelectionConditions.T1WaterTemperature _
        OrElse iptT3WaterTemperature.YValues(0) <> entityEquipmentSelectionConditions.T3WaterTemperature _
        OrElse chkYear.Checked <> entityEquipmentSelectionConditions.UseAllYearCheck _
        OrElse chkNightSetBack.Checked <> entityEquipmentSelectionConditions.NightSetBackCheck _
        OrElse chkUseAutoCurve.Checked <> entityEquipmentSelectionConditions.UseAutoCurveCheck _
        OrElse dtpHeatPeriodStart.Value <> entityEquipmentSelectionConditions.HeatingRunTimeStart _
        OrElse dtpHeatPeriodEnd.Value <> entityEquipmentSelectionConditions.HeatingRunTimeEnd _
        OrElse dtpHeatPeriodStart2.Value <> entityEquipmentSelectionConditions.HeatingRunTimeStart2 _
        OrElse dtpHeatPeriodEnd2.Value <> entityEquipmentSelectionConditions.HeatingRunTimeEnd2 _
        OrElse nudHeatingSetTemp.Value <> Convert.ToDecimal(entityEquipmentSelectionConditions.HeatingSetTemperature) _
        OrElse CheckRunTimeList(entityEquipmentSelectionConditions.HeatingRunTimeList, True) _
        OrElse chkUseCooling.Checked <> entityEquipmentSelectionConditions.UseCoolingCheck Then
            ' Returns True as soon as any general or heating condition differs. OrElse stops at
            ' the first difference, so CheckRunTimeList runs only if everything before it matched.
            ' Numeric controls are compared with the saved values converted to Decimal, so a saved
            ' 45.0 equals a control value of 45. Chart points are compared through index 0 of each
            ' single-point series.
            Return True
        Else
            ' The cooling fields are compared only when the saved conditions have cooling on. If
            ' only the checkbox changed, the earlier test has already returned True.
            If entityEquipmentSelectionConditions.UseCoolingCheck Then
                ' The False argument makes CheckRunTimeList check the cooling run-time list, where
                ' the earlier call passed True for the heating list.
                If dtpCoolPeriodStart.Value <> entityEquipmentSelectionConditions.CoolingRunTimeStart _
                OrElse dtpCoolPeriodEnd.Value <> entityEquipmentSelectionConditions.CoolingRunTimeEnd _
                OrElse nudCoolingSetTemp.Value <> Convert.ToDecimal(entityEquipmentSelectionConditions.CoolingSetTemperature) _
                OrElse CoolingThermoOffNumericUpDown.Value <> Convert.ToDecimal(entityEquipmentSelectionConditions.CoolingThermoOffTemperature) _
                OrElse CheckRunTimeList(entityEquipmentSelectionConditions.CoolingRunTimeList, False) Then
                    Return True
                End If
            End If
            ' Only the local reference is cleared here; the project data is not changed.
            entityEquipmentSelectionConditions = Nothing
            '機器選定シートの入力エンテティの値と選定シート制御クラスの入力項目を比較して入力項目が全て不一致ではない場合、機器情報で比較を行う。
            Dim _unitEntity As EquipmentInformationEntity = ShowProject.ProjectData.EquipmentInformationEntity
            ' A different hot water cylinder or second remote counts as a change only if its combo
            ' is not on index 0 or the saved name is not empty. For example, if the project was
            ' saved with no cylinder (empty name) and the combo is still on index 0, differing IDs
            ' are ignored.
            If _currentUnitCost.HydroUnit.UnitID.Equals(_unitEntity.HydroUnit.UnitID, StringComparison.InvariantCulture) = False _
            OrElse _currentUnitCost.OutdoorUnit.UnitID.Equals(_unitEntity.OutdoorUnit.UnitID, StringComparison.InvariantCulture) = False _
            OrElse (_currentUnitCost.HotWaterCylinder.UnitID.Equals(_unitEntity.HotWaterCylinder.UnitID, StringComparison.InvariantCulture) = False _
            AndAlso (cboHotWaterCylinder.SelectedIndex <> 0 OrElse (Not String.IsNullOrEmpty(_unitEntity.HotWaterCylinder.UnitName)))) _
            OrElse (_currentUnitCost.SecondRemote.UnitID.Equals(_unitEntity.SecondRemote.UnitID, StringComparison.InvariantCulture) = False _
            AndAlso (SecondRemoteComboBox.SelectedIndex <> 0 OrElse (Not String.IsNullOrEmpty(_unitEntity.SecondRemote.UnitName)))) _
            OrElse CheckEquipmentList(ShowProject.ProjectData.EquipmentInformationEntity) Then

                ' Any difference in the equipment, including the list checked by
                ' CheckEquipmentList, reports a change.
                Return True
            Else
                _unitEntity = Nothing

                ' False means the conditions and the equipment both match what is saved.
                Return False
            End If

        End If

    End Function

    ''' <summary>
    ''' 入力チェック
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InputCheck()
        'データ未選択チェック
        '国未選択
        If String.IsNullOrEmpty(cboCountry.Text) = True Then
            ' The checks run in a fixed order, and the first one that fails throws, so that check
            ' decides which message the user sees.
            Throw New ApplicationException(MessageManager.GetMessage(MessageNoSelectionDevice.ErrorMessageCountry))
        End If
        '都市未選択
        If String.IsNullOrEmpty(cboCity.Text) = True Then
            ' An empty city is rejected in the same way as an empty country.
            Dim ex As New ApplicationException(MessageManager.GetMessage(MessageNoSelectionDevice.ErrorMessageCity))
            Throw ex
        End If

        '比較チェック
        '運用温度最大より最小の方が大きい場合
        If nudOutdoorTemperatureMax.Value < nudOutdoorTemperatureMin.Value Then
            ' Equal minimum and maximum outdoor temperatures pass; only a maximum below the
            ' minimum is rejected.
            Throw New ApplicationException(MessageManager.GetMessage(MessageNoSelectionDevice.ErrorMessageRunTemperature))
        End If
        '入力情報の終了時刻が開始時刻より前に設定されている場合(年月が一致しても比較は行われる)
        If dtpHeatPeriodStart.Value >= dtpHeatPeriodEnd.Value OrElse dtpHeatPeriodStart2.Value >= dtpHeatPeriodEnd2.Value _
         OrElse dtpHeatPeriodStart.Value.Year <> dtpHeatPeriodEnd.Value.Year _
         OrElse dtpHeatPeriodEnd.Value.Year <> dtpHeatPeriodStart2.Value.Year OrElse dtpHeatPeriodStart2.Value.Year <> dtpHeatPeriodEnd2.Value.Year _
         OrElse dtpHeatPeriodStart.Value < Convert.ToDateTime(String.Format("{0}/1/1", dtpHeatPeriodStart.Value.Year.ToString), _
                                                              System.Globalization.CultureInfo.InvariantCulture) _
         OrElse dtpHeatPeriodEnd2.Value > Convert.ToDateTime(String.Format("{0}/12/31", dtpHeatPeriodStart.Value.Year.ToString), _
                                                             System.Globalization.CultureInfo.InvariantCulture) Then
            ' Each heating period must start strictly before it ends, and all four pickers must be
            ' in the same year. The first start must be no earlier than 1 January and the second
            ' end no later than 31 December of the first start's year.
            Throw New ApplicationException(MessageManager.GetMessage(MessageNoSelectionDevice.ErrorMessageHeatingRunTime))
        End If
        ' The second heating period must start strictly after the first ends; an end date equal to
        ' the next start date is rejected.
        If dtpHeatPeriodEnd.Value >= dtpHeatPeriodStart2.Value Then
            Throw New ApplicationException(MessageManager.GetMessage(MessageNoSelectionDevice.ErrorMessageHeatingDate))
        End If
        ' The cooling period is checked only when cooling is on. It must start before it ends, lie
        ' within a single year and use the same year as the first heating start.
        If chkUseCooling.Checked Then
            If dtpCoolPeriodStart.Value >= dtpCoolPeriodEnd.Value _
             OrElse dtpCoolPeriodStart.Value.Year <> dtpCoolPeriodEnd.Value.Year _
             OrElse dtpCoolPeriodStart.Value.Year <> dtpHeatPeriodStart.Value.Year _
             OrElse dtpCoolPeriodStart.Value < _
                Convert.ToDateTime(String.Format("{0}/1/1", dtpCoolPeriodStart.Value.Year.ToString), System.Globalization.CultureInfo.InvariantCulture) _
             OrElse dtpCoolPeriodEnd.Value > _
                Convert.ToDateTime(String.Format("{0}/12/31", dtpCoolPeriodStart.Value.Year.ToString), System.Globalization.CultureInfo.InvariantCulture) Then
                Throw New ApplicationException(MessageManager.GetMessage(MessageNoSelectionDevice.ErrorMessageCoolingRunTime))
            End If
        End If
    End Sub

    '2014/02/14 日本語翻訳対応 ADD START
    ''' <summary>
    ''' 自動カーブのグラフを初期状態(初期値)に戻す
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitialDrawAutoCurve()
        '自動カーブグラフの最大最小値の設定
        tctAutoCurve.Axes.Left.Automatic = False
        ' The vertical axis is fixed at 20 to 55 and the horizontal axis at -20 to 20. Each limit
        ' is converted to the display unit through _displayUnitSetting before use.
        tctAutoCurve.Axes.Left.Maximum = UnitCalculate.TemperatureCalculate(55, TemperatureSetting.Temperature, _displayUnitSetting.TemperatureUnitType)
        tctAutoCurve.Axes.Left.Minimum = UnitCalculate.TemperatureCalculate(20, TemperatureSetting.Temperature, _displayUnitSetting.TemperatureUnitType)

        tctAutoCurve.Axes.Bottom.Automatic = False
        tctAutoCurve.Axes.Bottom.Maximum = UnitCalculate.TemperatureCalculate(20, TemperatureSetting.Temperature, _displayUnitSetting.TemperatureUnitType)
        tctAutoCurve.Axes.Bottom.Minimum = UnitCalculate.TemperatureCalculate(-20, TemperatureSetting.Temperature, _displayUnitSetting.TemperatureUnitType)

        '自動カーブグラフのタイトルのテキスト設定
        Dim resource As VALRIVIA.Framework.Globalization.Localizer.ResourceEntity
        ' The resource key is GraphItemName followed by the numeric value of AutoCurveXTitle. The
        ' entry must hold at least two items: item 0 is the X title and item 1 is the Y title.
        resource = ControlManager.Resource.GetResourceEntity(New VALRIVIA.Framework.Globalization.Localizer.ResourceEntity(GraphItemName, String.Concat(GraphItemName, CStr(Convert.ToInt16(DrawResourceItemType.AutoCurveXTitle)))))
        Dim AutoCurveXTitle As String = resource.Items(0).Content.ToString
        Dim AutoCurveYTitle As String = resource.Items(1).Content.ToString

        'グラフのタイトルを設定するのに合わせて単位値も設定
        tctAutoCurve.Axes.Left.Title.Text = String.Format(AutoCurveYTitle, _
                                                          Settings.DisplayAndUnitSetting.GetUnitText(OtherDisplaySettings.Temperature))

        ' Both titles are format strings whose {0} is filled with the temperature unit text, so
        ' the axis titles follow the unit setting.
        tctAutoCurve.Axes.Bottom.Title.Text = String.Format(AutoCurveXTitle, _
                                                            Settings.DisplayAndUnitSetting.GetUnitText(OtherDisplaySettings.Temperature))

        '自動カーブに必要な設定値（機種選定シートの入力値）を取得し、グラフの初期値として設定する
        '外気温度初期値
        Dim OutdoorTemperatureMinNum As Double = UnitCalculate.TemperatureCalculate(-20, TemperatureSetting.Temperature, _displayUnitSetting.TemperatureUnitType)
        ' The three fixed outdoor anchors (-20, 0 and 20) are converted to the display unit. The
        ' saved water and T1/T3 temperatures are used as stored, with no conversion.
        Dim OutdoorTemperatureSetNum As Double = UnitCalculate.TemperatureCalculate(0, TemperatureSetting.Temperature, _displayUnitSetting.TemperatureUnitType)
        Dim OutdoorTemperatureMaxNum As Double = UnitCalculate.TemperatureCalculate(20, TemperatureSetting.Temperature, _displayUnitSetting.TemperatureUnitType)

        Dim selectEntity As EquipmentSelectionConditionsEntity = ShowProject.ProjectData.EquipmentSelectionConditionsEntity

        '基準データは外気温度と初期値が変更なし。
        '保存してきた他の設定値を読み込む
        Dim WaterTemperatureLow As Double = selectEntity.WaterTemperatureLow
        ' The middle and high water temperatures come from the saved selection conditions, like
        ' the low one.
        Dim WaterTemperatureMiddle As Double = selectEntity.WaterTemperatureMiddle
        Dim WaterTemperatureHigh As Double = selectEntity.WaterTemperatureHigh

        Dim T1WaterTemperature As Double = selectEntity.T1WaterTemperature
        ' The T1 and T3 water temperatures set the heights of the two movable points.
        Dim T3WaterTemperature As Double = selectEntity.T3WaterTemperature

        Dim T1AirTemperature As Double = selectEntity.T1AirTemperature
        ' The T1 and T3 air temperatures set the horizontal positions of the two movable points.
        Dim T3AirTemperature As Double = selectEntity.T3AirTemperature

        'その他の温度初期設定値
        Dim InitialAirBackTemp As Double = UnitCalculate.TemperatureCalculate(19.4, TemperatureSetting.Temperature, _displayUnitSetting.TemperatureUnitType)

        'オートカーブグラフの値を入力した外気温度より前の状態に戻す
        linAutoCurve.Clear()
        '自動カーブ可視設定
        linAutoCurve.ShowInLegend = False
        ' Marks are turned on so that each point's value is shown on the chart, while the legend
        ' entry stays hidden.
        linAutoCurve.Marks.Visible = True

        'グラフに初期値をセット
        linAutoCurve.Add(OutdoorTemperatureMinNum, WaterTemperatureLow)
        ' The five points are added in the order low, T1, middle, T3, high, so the line runs from
        ' the minimum anchor through the two movable points to the maximum anchor.
        linAutoCurve.Add(T1AirTemperature, T1WaterTemperature)
        linAutoCurve.Add(OutdoorTemperatureSetNum, WaterTemperatureMiddle)
        linAutoCurve.Add(T3AirTemperature, T3WaterTemperature)
        linAutoCurve.Add(OutdoorTemperatureMaxNum, WaterTemperatureHigh)

        'プロット値を初期値に戻す
        iptT1AirTemperature.Clear()
        ' The T1 and T3 air handles are each placed at the saved air temperature and at a fixed
        ' height of 19.4 converted to the display unit. The Tag keeps the seeded value alongside
        ' the series.
        iptT1AirTemperature.Add(T1AirTemperature, InitialAirBackTemp)
        dgpT1AirTemperature.Series = iptT1AirTemperature
        ' Each drag helper is linked to its own single-point series, and its Tag holds the seeded
        ' value for that point.
        dgpT1AirTemperature.Tag = T1AirTemperature
        iptT3AirTemperature.Clear()
        iptT3AirTemperature.Add(T3AirTemperature, InitialAirBackTemp)
        dgpT3AirTemperature.Series = iptT3AirTemperature
        dgpT3AirTemperature.Tag = T3AirTemperature
        iptWaterTemperatureLow.Clear()
        ' The water handles sit at the same coordinates as the matching line points, so each one
        ' starts exactly on the curve.
        iptWaterTemperatureLow.Add(OutdoorTemperatureMinNum, WaterTemperatureLow)
        dgpWaterTemperatureLow.Series = iptWaterTemperatureLow
        dgpWaterTemperatureLow.Tag = WaterTemperatureLow
        iptT1WaterTemperature.Clear()
        iptT1WaterTemperature.Add(T1AirTemperature, T1WaterTemperature)
        dgpT1WaterTemperature.Series = iptT1WaterTemperature
        dgpT1WaterTemperature.Tag = T1WaterTemperature
        iptWaterTemperatureMiddle.Clear()
        iptWaterTemperatureMiddle.Add(OutdoorTemperatureSetNum, WaterTemperatureMiddle)
        dgpWaterTemperatureMiddle.Series = iptWaterTemperatureMiddle
        dgpWaterTemperatureMiddle.Tag = WaterTemperatureMiddle
        iptT3WaterTemperature.Clear()
        iptT3WaterTemperature.Add(T3AirTemperature, T3WaterTemperature)
        dgpT3WaterTemperature.Series = iptT3WaterTemperature
        dgpT3WaterTemperature.Tag = T3WaterTemperature
        iptWaterTemperatureHigh.Clear()
        iptWaterTemperatureHigh.Add(OutdoorTemperatureMaxNum, WaterTemperatureHigh)
        dgpWaterTemperatureHigh.Series = iptWaterTemperatureHigh
        dgpWaterTemperatureHigh.Tag = WaterTemperatureHigh
        ' The T1 and T3 drag handlers are called once with index 0 so that the seeded positions go
        ' through the same handling as a user drag.
        dgpT1AirTemperature_Drag(Me.dgpT1AirTemperature, 0)
        dgpT3AirTemperature_Drag(Me.dgpT3AirTemperature, 0)

        ' The temperature limits are applied only after every series has been seeded, so they act
        ' on the final points.
        ChangeLimitAutoCurveTemperature()
    End Sub
    '2014/02/14 日本語翻訳対応 ADD END

    ''' <summary>
    ''' 自動カーブのグラフを更新
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateDrawAutoCurve()
        '外気の温度限界
        Dim tempInputLimit As New InputLimitEntity With {.InputMax = 20, .InputMin = -20}
        ' These defaults match the initial axis ranges, but both Select branches replace them.
        ' OutdoorTempInputLimit drives the vertical axis and tempInputLimit the horizontal axis.
        Dim OutdoorTempInputLimit As New InputLimitEntity With {.InputMax = 55, .InputMin = 20}

        ' The SHxFX008To014, SRC and HUA outdoor units read their limits from the keys with the
        ' powerful suffix; every other series reads the plain keys. For a chart named tctAutoCurve, the
        ' plain keys are "tctAutoCurve_X" and "tctAutoCurve_Y".
        Select Case _currentUnitCost.OutdoorUnit.UnitSeries
            ' The check uses the series of the outdoor unit now selected, so changing the outdoor
            ' unit and calling this again can change the axis ranges.
            Case UnitSeriesTypes.SHxFX008To014, UnitSeriesTypes.SRC, UnitSeriesTypes.HUA
                tempInputLimit = _inputLimit.GetInputLimitEntity(String.Format("{0}_X_{1}", tctAutoCurve.Name, ExtraLimitNamePowerful))
                OutdoorTempInputLimit = _inputLimit.GetInputLimitEntity(String.Format("{0}_Y_{1}", tctAutoCurve.Name, ExtraLimitNamePowerful))
            Case Else
                tempInputLimit = _inputLimit.GetInputLimitEntity(String.Format("{0}_X", tctAutoCurve.Name))
                OutdoorTempInputLimit = _inputLimit.GetInputLimitEntity(String.Format("{0}_Y", tctAutoCurve.Name))
        End Select

        '自動カーブグラフの最大最小値の設定
        tctAutoCurve.Axes.Left.Automatic = False
        ' This method converts with Settings.DisplayAndUnitSetting.GetTemperatureUnitSetting(),
        ' whereas InitialDrawAutoCurve uses _displayUnitSetting.
        tctAutoCurve.Axes.Left.Maximum = UnitCalculate.TemperatureCalculate(OutdoorTempInputLimit.InputMax, TemperatureSetting.Temperature, Settings.DisplayAndUnitSetting.GetTemperatureUnitSetting())
        tctAutoCurve.Axes.Left.Minimum = UnitCalculate.TemperatureCalculate(OutdoorTempInputLimit.InputMin, TemperatureSetting.Temperature, Settings.DisplayAndUnitSetting.GetTemperatureUnitSetting())

        tctAutoCurve.Axes.Bottom.Automatic = False
        tctAutoCurve.Axes.Bottom.Maximum = UnitCalculate.TemperatureCalculate(tempInputLimit.InputMax, TemperatureSetting.Temperature, Settings.DisplayAndUnitSetting.GetTemperatureUnitSetting())
        tctAutoCurve.Axes.Bottom.Minimum = UnitCalculate.TemperatureCalculate(tempInputLimit.InputMin, TemperatureSetting.Temperature, Settings.DisplayAndUnitSetting.GetTemperatureUnitSetting())

        ' The end anchors follow the horizontal limits. For example, limits of -20 and 20 give
        ' line end points at -20 and 20 in the display unit.
        Dim OutdoorTemperatureMinNum As Double = UnitCalculate.TemperatureCalculate(tempInputLimit.InputMin, TemperatureSetting.Temperature, Settings.DisplayAndUnitSetting.GetTemperatureUnitSetting())

        ' The middle anchor is always outdoor 0, converted to the display unit.
        Dim OutdoorTemperatureSetNum As Double = Convert.ToDouble(UnitCalculate.TemperatureCalculate(0, TemperatureSetting.Temperature, Settings.DisplayAndUnitSetting.GetTemperatureUnitSetting()))

        Dim OutdoorTemperatureMaxNum As Double = UnitCalculate.TemperatureCalculate(tempInputLimit.InputMax, TemperatureSetting.Temperature, Settings.DisplayAndUnitSetting.GetTemperatureUnitSetting())

        '温度設定値を更新
        iptWaterTemperatureLow.XValues(0) = OutdoorTemperatureMinNum

        '自動カーブに必要な設定値（機種選定シートの入力値）を取得し、点をグラフの初期値として設定する
        '線をすべて消し一度点線を加え直すことで線の繋がりを直す。
        linAutoCurve.Clear()
        ' The line is rebuilt from the handles' current values, so any drags are kept. The low
        ' handle's x was moved to the new minimum just above, so the first point and its handle
        ' stay together.
        linAutoCurve.Add(OutdoorTemperatureMinNum, iptWaterTemperatureLow.YValues(0))
        linAutoCurve.Add(iptT1AirTemperature.XValues(0), iptT1WaterTemperature.YValues(0))
        linAutoCurve.Add(OutdoorTemperatureSetNum, iptWaterTemperatureMiddle.YValues(0))
        linAutoCurve.Add(iptT3AirTemperature.XValues(0), iptT3WaterTemperature.YValues(0))
        ' The last point uses the new maximum anchor with the high handle's current height.
        linAutoCurve.Add(OutdoorTemperatureMaxNum, iptWaterTemperatureHigh.YValues(0))
    End Sub

#End Region

End Class
