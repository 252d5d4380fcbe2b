' Code-behind for the equipment-selection form. It bounds the outdoor-temperature inputs using the
' chosen city's temperature data, toggles run-time cells, builds one CalculationManager per
' selected unit row, hands them to a CalculateController, and prints or previews reports through a
' ReportController behind a modal progress dialog. It also re-applies input limits to the cooling
' set temperature, the heating set temperature and the five auto-curve chart points. The limit
' entries are looked up by name, with a suffix that depends on
' _currentUnitCost.OutdoorUnit.UnitSeries, and they hold Celsius values that are converted to
' _displayUnitSetting's unit before use. When new limits lower or raise a value while
' _isCalculateStop is False, the code shows a warning, calls SetInformationSheet and clears
' _isReCalculate.
Imports VALRIVIA.Framework.Common
Imports VALRIVIA.Framework.UI.Forms
Imports VALRIVIA.Framework.UI.Forms.Control

Imports Midarel.SSS.Common
Imports Midarel.SSS.Entity
Imports Midarel.SSS.Controller
Imports Midarel.SSS.Manager
Imports BTIS.MetaDraw2
Imports Steema.TeeChart

Imports Midarel.SSS.Extensions
Imports Midarel.SSS.Entity.CalculationGroup
Imports Midarel.SSS.Entity.ProjectGroup
Imports Midarel.SSS.Entity.SettingGroup

Partial Public Class SelectionDevice
    Inherits BaseWindow


#Region "追いだき矢印の制限を取得する"
    ''' <summary>
    ''' 追いだき矢印の上下限を取得し、Tagにセットする
    ''' </summary>
    ''' <param name="point"></param>
    ''' <remarks></remarks>
    Private Sub GetAutoCurveLimit(ByVal point As Steema.TeeChart.Styles.ImagePoint)
        ' Writes the point's limits into its Tag as "max,min", max first, in the display
        ' temperature unit. ChangeLimitAutoCurveTemperature later reads the first field back as
        ' the stored maximum, so the order of the two values matters.
        Dim limit As InputLimitEntity = Nothing

        ' For the SHxFX008To014, SRC and HUA series the lookup key is the point title plus "_" and
        ' ExtraLimitNamePowerful. For example, title "T" becomes "T_" followed by that constant.
        ' Every other series uses the bare title.
        Select Case _currentUnitCost.OutdoorUnit.UnitSeries
            Case UnitSeriesTypes.SHxFX008To014
                limit = _inputLimit.GetInputLimitEntity(String.Format("{0}_{1}", point.Title, ExtraLimitNamePowerful))
            Case UnitSeriesTypes.SRC
                limit = _inputLimit.GetInputLimitEntity(String.Format("{0}_{1}", point.Title, ExtraLimitNamePowerful))
            Case UnitSeriesTypes.HUA
                limit = _inputLimit.GetInputLimitEntity(String.Format("{0}_{1}", point.Title, ExtraLimitNamePowerful))
            Case Else
                limit = _inputLimit.GetInputLimitEntity(point.Title)
        End Select

        '制限は摂氏温度で保存している
        point.Tag = String.Format("{0},{1}", _
                                  UnitCalculate.TemperatureCalculate(limit.InputMax, TemperatureSetting.SystemCentigrade, _displayUnitSetting.TemperatureUnitType), _
                                  UnitCalculate.TemperatureCalculate(limit.InputMin, TemperatureSetting.SystemCentigrade, _displayUnitSetting.TemperatureUnitType))
    End Sub
#End Region

#Region "外気温度をセットする"
    ''' <summary>
    ''' 外気温度をセットする
    ''' </summary>
    ''' <param name="temperatureSet">
    ''' デフォルト値に設定する場合、True
    ''' </param>
    ''' <remarks></remarks>
    Private Sub SetTemperature(ByVal temperatureSet As Boolean)
        ' Runs only when both country and city text are non-empty. Otherwise neither the ranges
        ' nor the values change.
        If Not (String.IsNullOrEmpty(Me.cboCountry.Text)) AndAlso Not (String.IsNullOrEmpty(Me.cboCity.Text)) Then
            '県を選択していると以下の処理を行う

            Dim selectCityInformation As CityInformationEntity
            selectCityInformation = CountryInformationCollection.GetCountryInformation(Me.cboCountry.Text).GetCityInformation(Me.cboCity.Text)
            ' Both extremes start from the first temperature entry, so the city needs at least one
            ' entry. The loop then widens the high and low values as it scans the rest.
            Dim OutHigh As Double = selectCityInformation.Temperature(0).Temperature
            Dim OutLow As Double = OutHigh
            For Each info As TemperatureEntity In selectCityInformation.Temperature
                If OutHigh < info.Temperature Then
                    OutHigh = info.Temperature
                ElseIf OutLow > info.Temperature Then
                    OutLow = info.Temperature
                End If
            Next

            ' 元の値
            Dim preMaxOutdoorTemperature As Decimal = Me.nudOutdoorTemperatureMax.Value
            ' The current values are read before the new Maximum and Minimum are assigned below,
            ' because changing the bounds can alter Value.
            Dim preMinOutdoortemperature As Decimal = Me.nudOutdoorTemperatureMin.Value
            ' City temperatures are in Celsius. They are converted only when the global
            ' temperature setting is Fahrenheit, so that the bounds match the unit the controls
            ' display.
            If Settings.DisplayAndUnitSetting.GetTemperatureUnitSetting() = TemperatureSetting.Fahrenheit Then
                '単位変換
                '設定ファイル内は摂氏温度単位で登録されている

                OutHigh = UnitCalculate.TemperatureCalculate(OutHigh, TemperatureSetting.SystemCentigrade, TemperatureSetting.Fahrenheit)
                OutLow = UnitCalculate.TemperatureCalculate(OutLow, TemperatureSetting.SystemCentigrade, TemperatureSetting.Fahrenheit)

            End If
            ' Both the max and min controls get the same range, from the lowest to the highest
            ' city temperature.
            Me.nudOutdoorTemperatureMax.Maximum = Convert.ToDecimal(OutHigh)
            Me.nudOutdoorTemperatureMax.Minimum = Convert.ToDecimal(OutLow)
            Me.nudOutdoorTemperatureMin.Maximum = Convert.ToDecimal(OutHigh)
            Me.nudOutdoorTemperatureMin.Minimum = Convert.ToDecimal(OutLow)
            ' True resets the two values to the city's extremes. False keeps the previous values
            ' but converts them from _displayUnitSetting's unit to the current global unit, so a
            ' unit change keeps the same physical temperature.
            If temperatureSet = True Then
                ' デフォルトにセットする場合
                Me.nudOutdoorTemperatureMax.Value = Convert.ToDecimal(OutHigh)
                Me.nudOutdoorTemperatureMin.Value = Convert.ToDecimal(OutLow)
            Else
                '上限下限の値を変換する
                Me.nudOutdoorTemperatureMax.Value = UnitCalculate.TemperatureCalculate(preMaxOutdoorTemperature, _displayUnitSetting.TemperatureUnitType, Settings.DisplayAndUnitSetting.GetTemperatureUnitSetting())
                Me.nudOutdoorTemperatureMin.Value = UnitCalculate.TemperatureCalculate(preMinOutdoortemperature, _displayUnitSetting.TemperatureUnitType, Settings.DisplayAndUnitSetting.GetTemperatureUnitSetting())
            End If
        End If
    End Sub
#End Region

#Region "暖房の運転時間を制御する"
    ''' <summary>
    ''' 暖房の時間制御を行う
    ''' </summary>
    ''' <param name="Column"></param>
    ''' <param name="Row"></param>
    ''' <remarks></remarks>
    Private Sub HeatingRunTimeSet(ByVal Column As Integer, ByVal Row As Integer)
        ' Toggles the cell. An empty background turns red to mark the hour; any other color, not
        ' only red, clears it.
        If Me.shtHeatingRunTime(Column, Row).BackColor = Color.Empty Then
            Me.shtHeatingRunTime(Column, Row).BackColor = Color.Red
        Else
            Me.shtHeatingRunTime(Column, Row).BackColor = Color.Empty
        End If
    End Sub
#End Region

#Region "冷房の運転時間を制御する"
    ''' <summary>
    ''' 冷房の時間制御を行う
    ''' </summary>
    ''' <param name="Column"></param>
    ''' <param name="Row"></param>
    ''' <remarks></remarks>
    Private Sub CoolingRunTimeSet(ByVal Column As Integer, ByVal Row As Integer)
        ' Same toggle as the heating sheet, but it marks hours in blue. Any non-empty color resets
        ' the cell to empty.
        If Me.shtCoolingRunTime(Column, Row).BackColor = Color.Empty Then
            Me.shtCoolingRunTime(Column, Row).BackColor = Color.Blue
        Else
            Me.shtCoolingRunTime(Column, Row).BackColor = Color.Empty
        End If
    End Sub
#End Region

#Region "計算実行"
    ''' <summary>
    ''' 計算を実行する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub EquipCalculate()
        ' On success the form is left disabled when this method returns. Completion is reported
        ' through the CalculateFinish event to CalculateStatusChanged. Only the failure path below
        ' re-enables the form here.
        Try

            ' 計算中は使用不可とする
            Me.Enabled = False


            'メモリリリース
            'スレッドクラスを制御する
            _calculationManagers.Iterate(Sub(c) c.Dispose())

            ' 初期化
            ReDim _calculationManagers(-1)

            ' 進行状況を表示する
            Me.StatusProgressBar.Value = 1
            ' The Maximum is the number of selected rows plus 2, which leaves room beyond one step
            ' per row. Value starts at 1, and one PerformStep follows once all the managers are
            ' built.
            Me.StatusProgressBar.Visible = True
            'メッセージの表示範囲が最大値になるように設定する
            Me.StatusProgressBar.Maximum = Me.shtSelectUnit.MaxRows + 2
            ' プログレスバーの表示が完了してから次へ行く
            Me.stsMessage.Update()

            ' Managers are collected here and copied into the _calculationManagers array only
            ' after every row has been built.
            Dim lstCalculation As New List(Of CalculationManager)

            ' Each row of shtSelectUnit yields one manager, in row order. Column 2's Tag holds the
            ' hydro unit code and column 1's Tag holds the outdoor unit model, so both Tags must
            ' be set or ToString throws.
            For calculateIndex As Integer = 0 To Me.shtSelectUnit.MaxRows - 1
                Dim hydroUnitCode As String
                Dim outdoorUnitModel As String

                ' 入れているものを取り出す
                hydroUnitCode = Me.shtSelectUnit(2, calculateIndex).Tag.ToString
                outdoorUnitModel = Me.shtSelectUnit(1, calculateIndex).Tag.ToString

                '内機、外機の情報を取得する
                Dim hydroUnit As HydroUnitEntity = _showUnitList.GetHydroUnit(hydroUnitCode)
                ' Both units are resolved from _showUnitList, and the outdoor unit also selects
                ' the capacity constant and series coefficient passed below.
                Dim outdoorUnit As OutdoorUnitEntity = _showUnitList.GetOutdoorUnit(outdoorUnitModel)


                ' The last constructor argument, calculateIndex = 0, is True only for the first
                ' row. The capacity constant and coefficient come from the outdoor unit and its
                ' UnitSeries.
                Dim manager As CalculationManager

                ' The first unit lists the running hours up again; the others share that Shared list.
                manager = New CalculationManager(_getProjectData.EquipmentSelectionConditionsEntity.HeatingRunTimeStart.Year, _
                                                 _standard, _
                                                 _cityInformation.Temperature, _
                                                 hydroUnit, outdoorUnit, _getProjectData.EquipmentSelectionConditionsEntity, _waterTemperature, _waterTemperatureNightSetBack, _
                                                 Constants.GetConstantCapacity(outdoorUnit), CoefficientCorrects.GetSeriesCoefficientCorrect(outdoorUnit.UnitSeries), Settings, calculateIndex = 0)

                lstCalculation.Add(manager)
            Next

            ' The array now holds the managers, so clearing the list leaves _calculationManagers
            ' intact. The next call to this method disposes these managers before replacing them.
            Me._calculationManagers = lstCalculation.ToArray()
            lstCalculation.Clear()

            '表示処理をする
            Me.StatusProgressBar.PerformStep()
            Me.stsMessage.Update()

            ' The finish counter is reset before the run starts, so that counting for this batch
            ' begins at zero.
            Me._calculateFinshCount = 0

            ' A new controller is created on each call, and the form's handler is attached to it.
            ' The form is passed as SynchronizingObject before SequentialCalculate starts, which
            ' is the same order PrintReport uses.
            Dim calcController As CalculateController = New CalculateController

            AddHandler calcController.CalculateFinish, AddressOf Me.CalculateStatusChanged
            calcController.SynchronizingObject = Me
            calcController.SequentialCalculate(_calculationManagers, Nothing)
        Catch ex As Exception
            ' On any failure while building or starting the calculation, the form is re-enabled
            ' and the progress bar hidden. Throw then rethrows the same exception to the caller.
            Me.Enabled = True
            Me.StatusProgressBar.Visible = False
            Throw

        End Try
        Return
    End Sub
#End Region

#Region "#If DEBUG Then デバック中身を表示する為のもの。20121128"
    ''' <summary>
    ''' デバック中身をを表示する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DisplayDebugWindow()
#If DEBUG Then
        ' This code is compiled only in DEBUG builds and runs only in secret mode. Each debug
        ' window is created and shown once, because later calls find the field already set.
        If ApplicationSetting.IsSecretMode = True Then
            If _debugHeating Is Nothing Then
                _debugHeating = New DebugHeating
                _debugHeating.Show()
            End If
            If _debugCooling Is Nothing Then
                _debugCooling = New DebugCooling
                _debugCooling.Show()
            End If

        End If
#End If

    End Sub
#End Region

#Region "印刷する"
    ''' <summary>
    ''' 印刷する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PrintReport(ByVal preview As Boolean, ByVal reportType As Integer)
        ' The report works on the result of ShowProject.ProjectData.Clone, filled in by
        ' GetEquipmentData. It also takes a Clone of _displayUnitSetting, so the printed unit
        ' setting matches the form's display setting at this moment.
        Dim printProjectData As ProjectFileEntity

        'プロジェクトをクローンする
        printProjectData = ShowProject.ProjectData.Clone
        'プロジェクトデータの詳細をセット
        GetEquipmentData(printProjectData)
        printProjectData.UnitSetting = _displayUnitSetting.Clone

        Using dialog As New ProgressDialog
            dialog.Text = Me.Text
            If preview = True Then
                dialog.Message = MessageManager.GetMessage(MessageNoSelectionDevice.MessageReportPreviewReady)
            Else
                dialog.Message = MessageManager.GetMessage(MessageNoSelectionDevice.MessageReportPrintReady)
            End If

            ' Maps process states to numbers for the controller's StatusMessages. ErrorReport uses
            ' one value for both modes, while Writing uses a different value for preview than for
            ' printing.
            Dim statusMessage As New Dictionary(Of ProcessState, Integer)
            statusMessage.Add(ProcessState.ErrorReport, 247)
            If preview = True Then
                'プレビューの場合
                statusMessage.Add(ProcessState.Writing, 207)
            Else
                statusMessage.Add(ProcessState.Writing, 205)
            End If

            ' The controller receives the culture name, the prepared project copy, settings,
            ' messages, the report type, the lookup collections and a Clone of the resource data.
            Dim printController As New ReportController(CultureEntity.Name, printProjectData, Settings, MessageManager, reportType, _
                                                        CountryInformationCollection, Constants, CoefficientCorrects, ControlManager.Resource.Clone)
            ' ステータスメッセージ
            printController.StatusMessages = statusMessage

            ' The dialog is subscribed to the controller's events, and MaxPercentage is set,
            ' before BeginPrintReport starts. ShowDialog then blocks until the dialog closes, and
            ' Using disposes it afterwards.
            AddHandler printController.ProcessStateChanged, AddressOf dialog.ProcessStateChanged
            AddHandler printController.ProgressChanged, AddressOf dialog.ProgressChanged

            ' 印刷開始処理
            printController.SynchronizingObject = Me '親オブジェクト指定
            dialog.MaxPercentage = printController.MaxPrintProcess
            printController.BeginPrintReport(preview)

            ' モーダルダイアログで表示する
            dialog.ShowDialog(Me)
        End Using
    End Sub

#End Region

#Region "冷房設定温度が上下限を越える場合"
    ''' <summary>
    ''' 冷房設定温度が上下限を越える場合、変更する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ChangeLimitCoolingTemperature()
        ' For the nine series listed, the key is the control name plus "_4Series"; any other
        ' series uses the bare name. If no entry is found, the bounds, the value and the flags are
        ' all left unchanged.
        Dim inputLimit As InputLimitEntity = Nothing
        Dim preSetCoolingTemp As Decimal
        Dim limitMax As Decimal
        Dim limitMin As Decimal

        preSetCoolingTemp = Me.nudCoolingSetTemp.Value
        '20120621 ここの取得が間違っているので修正する
        '制限の取得の中に外機の情報が取得されるようにする
        Select Case _currentUnitCost.OutdoorUnit.UnitSeries
            Case UnitSeriesTypes.CGx007To072
                inputLimit = _inputLimit.GetInputLimitEntity(String.Format("{0}_4Series", Me.nudCoolingSetTemp.Name))
            Case UnitSeriesTypes.CGx012To24
                inputLimit = _inputLimit.GetInputLimitEntity(String.Format("{0}_4Series", Me.nudCoolingSetTemp.Name))
            Case UnitSeriesTypes.CHxFX012To024
                inputLimit = _inputLimit.GetInputLimitEntity(String.Format("{0}_4Series", Me.nudCoolingSetTemp.Name))
            Case UnitSeriesTypes.SHxFX008To014
                inputLimit = _inputLimit.GetInputLimitEntity(String.Format("{0}_4Series", Me.nudCoolingSetTemp.Name))
            Case UnitSeriesTypes.SHxFX016To042
                inputLimit = _inputLimit.GetInputLimitEntity(String.Format("{0}_4Series", Me.nudCoolingSetTemp.Name))
            Case UnitSeriesTypes.SHxFX048To072
                inputLimit = _inputLimit.GetInputLimitEntity(String.Format("{0}_4Series", Me.nudCoolingSetTemp.Name))
            Case UnitSeriesTypes.SHxFX096To120
                inputLimit = _inputLimit.GetInputLimitEntity(String.Format("{0}_4Series", Me.nudCoolingSetTemp.Name))
            Case UnitSeriesTypes.SRC
                inputLimit = _inputLimit.GetInputLimitEntity(String.Format("{0}_4Series", Me.nudCoolingSetTemp.Name))
            Case UnitSeriesTypes.HUA
                inputLimit = _inputLimit.GetInputLimitEntity(String.Format("{0}_4Series", Me.nudCoolingSetTemp.Name))
            Case Else
                inputLimit = _inputLimit.GetInputLimitEntity(Me.nudCoolingSetTemp.Name)
        End Select

        If inputLimit IsNot Nothing Then
            ' 値の制限を設定する
            '制限は摂氏温度で保存している

            limitMax = Convert.ToDecimal(inputLimit.SetDigitMax(Settings.DisplayAndUnitSetting.DigitSetting))
            ' The limits are first shaped by SetDigitMax and SetDigitMin with the configured digit
            ' setting. They are then converted from Celsius to the display unit before being
            ' assigned as bounds.
            limitMin = Convert.ToDecimal(inputLimit.SetDigitMin(Settings.DisplayAndUnitSetting.DigitSetting))

            ' 温度設定が摂氏の場合、数値にする
            limitMax = UnitCalculate.TemperatureCalculate(limitMax, TemperatureSetting.SystemCentigrade, _displayUnitSetting.TemperatureUnitType)
            limitMin = UnitCalculate.TemperatureCalculate(limitMin, TemperatureSetting.SystemCentigrade, _displayUnitSetting.TemperatureUnitType)

            Me.nudCoolingSetTemp.Maximum = limitMax
            Me.nudCoolingSetTemp.Minimum = limitMin

            ' Warns only when calculation is not stopped, cooling is in use, and the value is
            ' higher after the bounds were assigned than before. For example, 7 becomes 10 if the
            ' new Minimum is 10.
            If _isCalculateStop = False _
            AndAlso chkUseCooling.Checked = True _
            AndAlso Me.nudCoolingSetTemp.Value > preSetCoolingTemp Then
                '制限が変わっていた場合

                ' 制限温度を越えています
                ShowWarningMessage(MessageNoSelectionDevice.CautionMessageChangeCoolingTemperature)

                ' コントロールを使用不可とする
                Me.SetInformationSheet()
                ' Clearing _isReCalculate after resetting the sheet sends the user back to re-run
                ' the calculation under the changed limits.
                _isReCalculate = False

            End If

        End If

    End Sub
#End Region

#Region "暖房時追いだきの計算温度が変更された場合"
    ''' <summary>
    ''' 暖房時追いだきの計算開始温度が上下限を越える場合、変更する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ChangeLimitAutoCurveTemperature()
        ' The method handles two parts in turn. First it bounds the heating set temperature and
        ' flags whether its value dropped. Then it refreshes the five chart points and flags
        ' whether any of their Y values dropped.
        Dim limitHeatingStartTemperatureMaxDown As Boolean = False
        '計算開始温度が上限を下回った場合、True

        Dim limitDragHeatingStartTemperatureMaxDown As Boolean = False
        '追いだき矢印のYの値が上限を下回った場合、True

        Dim IsAutoCurveMax As Boolean = False

        ' Uses the same series-to-key rule as GetAutoCurveLimit: the ExtraLimitNamePowerful suffix
        ' for SHxFX008To014, SRC and HUA, and the bare control name otherwise.
        With Me.nudHeatingSetTemp
            Dim limit As InputLimitEntity = Nothing
            Dim preHeatingStartTemperature As Decimal
            Dim autoCurveLimitMax As Decimal
            Dim autoCurveLimitMin As Decimal

            Select Case _currentUnitCost.OutdoorUnit.UnitSeries
                Case UnitSeriesTypes.SHxFX008To014
                    limit = _inputLimit.GetInputLimitEntity(String.Format("{0}_{1}", .Name, ExtraLimitNamePowerful))
                Case UnitSeriesTypes.SRC
                    limit = _inputLimit.GetInputLimitEntity(String.Format("{0}_{1}", .Name, ExtraLimitNamePowerful))
                Case UnitSeriesTypes.HUA
                    limit = _inputLimit.GetInputLimitEntity(String.Format("{0}_{1}", .Name, ExtraLimitNamePowerful))
                Case Else
                    limit = _inputLimit.GetInputLimitEntity(.Name)
            End Select

            If limit IsNot Nothing Then
                preHeatingStartTemperature = .Value

                ' 値の制限を設定する
                '制限は摂氏温度で保存している

                autoCurveLimitMax = Convert.ToDecimal(limit.SetDigitMax(Settings.DisplayAndUnitSetting.DigitSetting))
                autoCurveLimitMin = Convert.ToDecimal(limit.SetDigitMin(Settings.DisplayAndUnitSetting.DigitSetting))

                ' 温度設定が摂氏の場合、数値にする

                autoCurveLimitMax = UnitCalculate.TemperatureCalculate(autoCurveLimitMax, TemperatureSetting.SystemCentigrade, _displayUnitSetting.TemperatureUnitType)
                autoCurveLimitMin = UnitCalculate.TemperatureCalculate(autoCurveLimitMin, TemperatureSetting.SystemCentigrade, _displayUnitSetting.TemperatureUnitType)

                .Maximum = autoCurveLimitMax
                .Minimum = autoCurveLimitMin

                ' True when assigning the new bounds left the value below its earlier value, for
                ' example 50 becoming 45 under a new Maximum of 45.
                limitHeatingStartTemperatureMaxDown = .Value < preHeatingStartTemperature

            End If

        End With

        ' These five points are the chart points whose titles key their limit entries and whose
        ' Tags hold "max,min".
        Dim targetImagePoints() As Steema.TeeChart.Styles.ImagePoint = {Me.iptWaterTemperatureLow, Me.iptWaterTemperatureMiddle, Me.iptWaterTemperatureHigh, _
                                                                        Me.iptT1WaterTemperature, Me.iptT3WaterTemperature}

        For Each targetImagePoint As Steema.TeeChart.Styles.ImagePoint In targetImagePoints
            Dim autoCurveLimit As InputLimitEntity = Nothing
            Dim tempMax As Double
            Dim preAxisYOfTarget As Double

            Select Case _currentUnitCost.OutdoorUnit.UnitSeries
                Case UnitSeriesTypes.SHxFX008To014
                    autoCurveLimit = _inputLimit.GetInputLimitEntity(String.Format("{0}_{1}", targetImagePoint.Title, ExtraLimitNamePowerful))
                Case UnitSeriesTypes.SRC
                    autoCurveLimit = _inputLimit.GetInputLimitEntity(String.Format("{0}_{1}", targetImagePoint.Title, ExtraLimitNamePowerful))
                Case UnitSeriesTypes.HUA
                    autoCurveLimit = _inputLimit.GetInputLimitEntity(String.Format("{0}_{1}", targetImagePoint.Title, ExtraLimitNamePowerful))
                Case Else
                    autoCurveLimit = _inputLimit.GetInputLimitEntity(targetImagePoint.Title)
            End Select

            If autoCurveLimit IsNot Nothing Then

                ' 55 is used when the Tag is empty. If the first Tag field does not parse,
                ' TryParse leaves tempMax at 0, which then differs from the converted InputMax.
                tempMax = CDbl(55)
                If targetImagePoint.Tag Is Nothing = False Then
                    Double.TryParse(targetImagePoint.Tag.ToString.Split(Convert.ToChar(","))(0), tempMax)
                End If
                ' OrElse keeps the flag once any point's stored maximum differs from the entry's
                ' InputMax converted to the display unit.
                IsAutoCurveMax = IsAutoCurveMax OrElse tempMax <> UnitCalculate.TemperatureCalculate(autoCurveLimit.InputMax, TemperatureSetting.SystemCentigrade, _displayUnitSetting.TemperatureUnitType)

                ' Each point's Y value is taken before its Tag is rewritten and its drag handler
                ' runs. The comparison after the Select then detects whether the point moved down.
                preAxisYOfTarget = targetImagePoint.YValues(0)

                ' The Tag is refreshed with the current limits in the display unit before the
                ' point's drag handler is invoked below.
                Me.GetAutoCurveLimit(targetImagePoint)

                '矢印の座標の移動
                '見た目の座標およびY軸の値を座標の高さに移動する
                Select Case True
                    ' Select Case True runs only the drag handler that belongs to this point,
                    ' passing 0 as its second argument.
                    Case targetImagePoint.Equals(Me.iptWaterTemperatureLow)
                        Me.dgpWaterTemperatureLow_Drag(Me.dgpWaterTemperatureLow, 0)
                    Case targetImagePoint.Equals(Me.iptWaterTemperatureMiddle)
                        Me.dgpWaterTemperatureMiddle_Drag(Me.dgpWaterTemperatureMiddle, 0)
                    Case targetImagePoint.Equals(Me.iptWaterTemperatureHigh)
                        Me.dgpWaterTemperatureHigh_Drag(Me.dgpWaterTemperatureHigh, 0)
                    Case targetImagePoint.Equals(Me.iptT1WaterTemperature)
                        Me.dgpT1WaterTemperature_Drag(Me.dgpT1WaterTemperature, 0)
                    Case targetImagePoint.Equals(Me.iptT3WaterTemperature)
                        Me.dgpT3WaterTemperature_Drag(Me.dgpT3WaterTemperature, 0)
                End Select

                '以前のY軸の値より新しいY軸の値が小さい場合
                limitDragHeatingStartTemperatureMaxDown = limitDragHeatingStartTemperatureMaxDown OrElse targetImagePoint.YValues(0) < preAxisYOfTarget
            End If
        Next

        ' Nothing is reported while calculation is stopped. With the auto curve off, only a drop
        ' in the heating set temperature counts; with it on, only a drop in any chart point
        ' counts.
        If _isCalculateStop = False Then
            If (chkUseAutoCurve.Checked = False AndAlso limitHeatingStartTemperatureMaxDown <> False) OrElse (chkUseAutoCurve.Checked = True AndAlso limitDragHeatingStartTemperatureMaxDown <> False) Then
                ' 制限温度を越えています
                ShowWarningMessage(MessageNoSelectionDevice.CautionMessageChangeAutoCurveTemperature)

                ' コントロールを使用不可とする
                Me.SetInformationSheet()
                _isReCalculate = False

            Else
                '20130115 追いだき矢印の位置を直す為の処理を追加
                If chkUseAutoCurve.Checked = True AndAlso IsAutoCurveMax <> False Then
                    ' Even with no drop, a checked auto curve whose stored maximum differed from
                    ' the limit still resets the sheet and requires recalculation, but without
                    ' showing a warning.
                    Me.SetInformationSheet()
                    _isReCalculate = False

                End If
            End If
        End If

    End Sub
#End Region

End Class
