' Estimates hourly heating and cooling load, power use, efficiency ratios and electricity cost of
' a heat pump over one year. The constructor keeps its inputs and filters the hourly temperature
' records down to the hours the heating or cooling schedule runs, keeping them and their rounded
' extreme temperatures in Shared fields. Calculate or ReCalculate then turns each kept hour into
' one CalculateInformationEntity and passes it through the cooling or heating model and then the
' two result steps. Every Get method reads only the list built by the last calculation, so it must
' follow Calculate or ReCalculate; before that the list is Nothing.
Imports VALRIVIA.Framework.Util
Imports VALRIVIA.Framework.Util.NumberUtils
Imports Midarel.SSS.Extensions

Namespace Manager
''' <summary>
''' Disposal releases the input references and lowers the live-instance count that governs the
''' Shared temperature data, so each instance should be disposed once its results have been read.
''' </summary>
Public Class CalculationManager
    Implements IDisposable

#Region " Private Fields "
    ''' <summary>
    ''' Calendar year used to turn each record's month and day into a date for schedule windows and
    ''' week numbers; a month and day that do not exist in this year make Convert.ToDateTime throw.
    ''' </summary>
    Private _year As Integer
    Private _standard As Entity.CalculationGroup.StandardEntity
    Private _temperatureList As List(Of Entity.CalculationGroup.TemperatureEntity)
    Private _hydroUnit As Entity.ProjectGroup.HydroUnitEntity
    Private _outdoorUnit As Entity.ProjectGroup.OutdoorUnitEntity
    ''' <summary>
    ''' Rebuilt from scratch by each Calculate or ReCalculate, with one entry per filtered hour in
    ''' the order of the Shared array, including hours whose heating step failed and whose results
    ''' therefore stay unfilled.
    ''' </summary>
    Private _calculateList As List(Of Entity.CalculationGroup.CalculateInformationEntity)
    Private _equip As Entity.ProjectGroup.EquipmentSelectionConditionsEntity
    Private _waterTemperatureCollection As Entity.CalculationGroup.WaterTemperatureCollection
    Private _waterTemperatureNightSetBackCollection As Entity.CalculationGroup.WaterTemperatureCollection
    Private _constantCapacity As Entity.CalculationGroup.ConstantCapacity
    Private _coefficientCorrect As Entity.CalculationGroup.CoefficientCorrect
    Private _settings As Entity.SettingGroup.SettingEntity
    ''' <summary>
    ''' Shared, unlike the other fields. Every instance reads and writes the same filtered hours and
    ''' the same bounds. Constructing another instance with listupTemperature True therefore
    ''' changes what this one calculates and reports. Disposing the last live instance clears them.
    ''' </summary>
    Private Shared _useTemperatureDays As Entity.CalculationGroup.TemperatureEntity()
    Private Shared _minTemperature As Integer
    Private Shared _maxTemperature As Integer
    ''' <summary>
    ''' Raised at the end of each constructor and lowered once per instance in Dispose, both through
    ''' Interlocked so concurrent construction and disposal keep the count exact; only the drop to
    ''' zero resets the Shared fields.
    ''' </summary>
    Private Shared _instanceCount As Integer

#End Region

    ''' <summary>
    ''' Lowest filtered hourly temperature rounded to a whole degree; it starts the heating tables
    ''' and logs and is the denominator term of the heating load scale. It reads Integer.MinValue
    ''' after the last instance is disposed until another is constructed.
    ''' </summary>
    Public ReadOnly Property MinTemperature() As Integer
        Get
            Return _minTemperature
        End Get
    End Property
    ''' <summary>
    ''' Highest filtered hourly temperature rounded to a whole degree; it ends the cooling log range
    ''' and bounds which hours CalculateCooling models. It reads Integer.MaxValue between the last
    ''' Dispose and the next constructor.
    ''' </summary>
    Public ReadOnly Property MaxTemperature() As Integer
        Get
            Return _maxTemperature
        End Get
    End Property
    ''' <summary>
    ''' Fields are assigned before UpdateTemperatureData because the filter reads the year,
    ''' equipment conditions, settings and temperature list from them. The temperature records are
    ''' stored as passed, so the filter flags written on them are visible to the caller and to any
    ''' other instance holding the same records.
    ''' </summary>
    Public Sub New(ByVal year As Integer, ByVal standard As Entity.CalculationGroup.StandardEntity, ByVal temperatureList As List(Of Entity.CalculationGroup.TemperatureEntity), ByVal hydro As Entity.ProjectGroup.HydroUnitEntity, ByVal outdoor As Entity.ProjectGroup.OutdoorUnitEntity, _
                   ByVal equip As Entity.ProjectGroup.EquipmentSelectionConditionsEntity, ByVal waterTemperatureCollection As Entity.CalculationGroup.WaterTemperatureCollection, ByVal waterTemperatureNightSetBackCollection As Entity.CalculationGroup.WaterTemperatureCollection, ByVal constantCapacity As Entity.CalculationGroup.ConstantCapacity, _
                   ByVal coefficientCorrect As Entity.CalculationGroup.CoefficientCorrect, ByVal settings As Entity.SettingGroup.SettingEntity, Optional ByVal listupTemperature As Boolean = True)
        _year = year
        _standard = standard
        _temperatureList = temperatureList
        _hydroUnit = hydro
        _outdoorUnit = outdoor
        _equip = equip
        _waterTemperatureCollection = waterTemperatureCollection
        _waterTemperatureNightSetBackCollection = waterTemperatureNightSetBackCollection
        _constantCapacity = constantCapacity
        _coefficientCorrect = coefficientCorrect
        _settings = settings
        UpdateTemperatureData(listupTemperature)
        ' Counted only after filtering succeeds, so a constructor that throws during filtering
        ' leaves the count unchanged.
        System.Threading.Interlocked.Increment(_instanceCount)
    End Sub

    ''' <summary>
    ''' Decides for every record whether it is a heating hour, a cooling hour or both by checking
    ''' the date windows and the weekday-hour run schedules, marks night setback hours, and
    ''' publishes the kept records and their rounded minimum and maximum into the Shared fields.
    ''' </summary>
    Private Sub UpdateTemperatureData(ByVal listupTemperature As Boolean)
        ' With listupTemperature False, the hours filtered by whichever instance ran last are
        ' reused, even if that instance had another year, schedule or temperature list. After the
        ' last live instance is disposed the list is Nothing and is rebuilt anyway.
        If _useTemperatureDays Is Nothing _
            OrElse listupTemperature Then
            '計算に使う温度データを抽出
            Dim list As New List(Of Entity.CalculationGroup.TemperatureEntity)
            ' BinarySearch below needs the setback list in sorted order; it is searched only when
            ' NightSetBackCheck is set, which is exactly when it is sorted here. The sort reorders
            ' the settings list in place.
            If _equip.NightSetBackCheck Then _settings.NightSetBackSetting.NightSetBackList.Sort()
            For Each temperature As Entity.CalculationGroup.TemperatureEntity In _temperatureList
                ' Flags are cleared first because the same record objects may carry flags from an
                ' earlier filter run; Calculate later reads these flags from the records held in
                ' the Shared array.
                temperature.UseCooling = False
                temperature.UseHeating = False
                temperature.UseNightSetBack = False
                ' Builds midnight of the record's date from year/month/day with the invariant
                ' culture, so the parse does not depend on the machine's date format; the run
                ' windows are compared against this value inclusively.
                Dim current As DateTime = Convert.ToDateTime(String.Format("{0}/{1}/{2}", _year, temperature.Month, temperature.Day), System.Globalization.CultureInfo.InvariantCulture)
                ' Heating is considered when all-year heating is on or the date falls inside
                ' either of the two inclusive heating windows; only then is the heating run
                ' schedule for that weekday and hour consulted.
                If _equip.UseAllYearCheck _
                    OrElse (_equip.HeatingRunTimeStart <= current AndAlso _equip.HeatingRunTimeEnd >= current) _
                    OrElse (_equip.HeatingRunTimeStart2 <= current AndAlso _equip.HeatingRunTimeEnd2 >= current) Then
                    ' Records number hours from 1 while the schedules and
                    ' CalculateInformationEntity.Hour use 0 to 23, so record hour 1 is schedule
                    ' hour 0 and record hour 24 is schedule hour 23.
                    If _equip.GetHeatingRun(current.DayOfWeek, temperature.Hour - 1) = RunTypes.Run Then
                        temperature.UseHeating = True
                        ' Night setback is only marked when the temperature rounded to whole
                        ' degrees is at or below the heating thermo-off temperature, the same test
                        ' Calculate uses to send an hour to the heating model; 15.6 rounds to 16
                        ' and passes a thermo-off of 16.
                        If Convert.ToInt32(RoundHarf(temperature.Temperature, 0)) <= _equip.HeatingThermoOffTemperature Then
                            If _equip.NightSetBackCheck Then
                                ' A probe entry with this weekday, hour and a Yes flag is built so
                                ' BinarySearch can look it up by the list's own ordering; a result
                                ' of 0 or more means an equal entry exists, a negative result
                                ' means none does.
                                Dim nightSetBack As New Entity.SettingGroup.NightSetBackListEntity(current.DayOfWeek, temperature.Hour - 1, NightSetBackTypes.Yes)
                                If _settings.NightSetBackSetting.NightSetBackList.BinarySearch(nightSetBack) > -1 Then
                                    temperature.UseNightSetBack = True
                                End If
                            End If
                        End If
                    End If
                End If
                ' Cooling has a single inclusive date window and no all-year switch, and is
                ' checked independently of heating, so one hour can be flagged for both.
                If _equip.UseCoolingCheck Then
                    If _equip.CoolingRunTimeStart <= current AndAlso _
                        _equip.CoolingRunTimeEnd >= current Then
                        If _equip.GetCoolingRun(current.DayOfWeek, temperature.Hour - 1) = RunTypes.Run Then
                            temperature.UseCooling = True
                        End If
                    End If
                End If
                ' An hour flagged for both is added once; Calculate then gives heating priority
                ' when its temperature test passes.
                If temperature.UseHeating _
                    OrElse temperature.UseCooling Then
                    list.Add(temperature)
                End If
            Next
            _useTemperatureDays = list.ToArray

            ' When no hour passed the filters, both bounds are 0 and the results come out empty.
            ' Rounding each hour first would give the same integers, because rounding keeps the
            ' order of values.
            _minTemperature = Convert.ToInt32(RoundHarf(_useTemperatureDays.Select(Function(x) x.Temperature).DefaultIfEmpty().Min(), 0))
            _maxTemperature = Convert.ToInt32(RoundHarf(_useTemperatureDays.Select(Function(x) x.Temperature).DefaultIfEmpty().Max(), 0))
        End If
    End Sub

#Region " 計算 "
    ''' <summary>
    ''' Builds a fresh result list from the Shared filtered hours: for each hour it fills date,
    ''' weekday, rounded temperature and the load scales, runs the heating or cooling model, then
    ''' CalculateResult and CalculateResultHeater. Each hour's night setback comes from the flag set
    ''' during filtering. Returns False when a result step reports failure, leaving the list partly
    ''' built; a failed heating or cooling step only skips that hour's result steps.
    ''' </summary>
    Public Function Calculate() As Boolean
        ' These lists are sorted in place before the loop; they belong to the objects passed to
        ' the constructor, so the new order remains after the call.
        _settings.NightSetBackSetting.NightSetBackList.Sort()
        _waterTemperatureCollection.Items.Sort()
        _waterTemperatureNightSetBackCollection.Items.Sort()
        _equip.HeatingRunTimeList.Sort()
        _equip.CoolingRunTimeList.Sort()

        _calculateList = New List(Of Entity.CalculationGroup.CalculateInformationEntity)

        For Each temperature As Entity.CalculationGroup.TemperatureEntity In _useTemperatureDays
            Dim calc As New Entity.CalculationGroup.CalculateInformationEntity
            ' The entry joins the list before it is filled, so an hour whose model step fails and
            ' is skipped with Continue For still appears in every sum and bill, with a Result that
            ' no result step has filled.
            _calculateList.Add(calc)
            calc.Month = temperature.Month
            calc.Day = temperature.Day
            calc.Hour = temperature.Hour - 1
            calc.Weekday = temperature.GetWeekday(_year)
            ' This whole-degree temperature drives everything below: the heating and cooling
            ' tests, the model's Tj and the matching done by the log and lookup methods.
            calc.Temperature = Convert.ToInt32(RoundHarf(temperature.Temperature, 0))
            ' Fixed coefficients read by the models: in cooling, capacity is multiplied by Q29 and
            ' input by P29 at 6 degrees below 35, and CD sets how far partial load lowers PLF in
            ' both models.
            calc.Q29 = 1.077
            calc.P29 = 0.914
            calc.CD = 0.25
            'calc.BLh
            calc.BLh = _equip.RequiredCapacity * _equip.HeatingThermoOffTemperature / (_equip.HeatingThermoOffTemperature - _minTemperature)
            'calc.BLc
            calc.BLc = calc.BLh / 0.82 / 1.25
            ' The heating load scale above makes the heating load line reach RequiredCapacity at
            ' the coldest filtered hour when the series offset is 0; RequiredCapacity 8,
            ' thermo-off 16 and minimum -4 give 8 × 16 / 20 = 6.4, and the cooling scale becomes
            ' 6.4 / 0.82 / 1.25 ≈ 6.24. Night setback defaults to off so cooling hours never carry
            ' it.
            calc.NightSetBack = False
            ' Heating wins when the hour is a heating hour at or below the heating thermo-off
            ' temperature; otherwise a cooling hour is modelled only at or above the cooling
            ' thermo-off temperature. Hours matching neither still reach the result steps with
            ' empty heating and cooling sums.
            If temperature.UseHeating _
                AndAlso calc.Temperature <= _equip.HeatingThermoOffTemperature Then
                '暖房/夜間セットバック
                calc.NightSetBack = temperature.UseNightSetBack
                ' False here means no constant-capacity data was found for the hour's water
                ' temperature; the hour stays in the list but gets no results.
                If Not CalculateHeating(calc) Then
                    Continue For
                End If
            ElseIf temperature.UseCooling Then
                '冷房
                If calc.Temperature >= _equip.CoolingThermoOffTemperature Then
                    If Not CalculateCooling(calc) Then
                        Continue For
                    End If
                End If
            End If

            '年間計算
            If Not CalculateResult(calc) Then
                ' Leaves the loop and reports failure; entries after this hour are not created, so
                ' the Get methods would then see a partial year.
                Return False
            End If
            'ヒーター含めた計算
            If Not CalculateResultHeater(calc) Then
                Return False
            End If
        Next

        Return True
    End Function
    ''' <summary>
    ''' Same per-hour pass as Calculate, except that every heating hour uses the given night setback
    ''' choice instead of its filtered flag, so one year can be modelled entirely with or without
    ''' setback. A failing result step only stops the loop, and no status is returned.
    ''' </summary>
    Public Sub ReCalculate(ByVal setBack As Boolean)
        _settings.NightSetBackSetting.NightSetBackList.Sort()
        _waterTemperatureCollection.Items.Sort()
        _waterTemperatureNightSetBackCollection.Items.Sort()
        _equip.HeatingRunTimeList.Sort()
        _equip.CoolingRunTimeList.Sort()

        _calculateList = New List(Of Entity.CalculationGroup.CalculateInformationEntity)

        For Each temperature As Entity.CalculationGroup.TemperatureEntity In _useTemperatureDays
            Dim calc As New Entity.CalculationGroup.CalculateInformationEntity
            _calculateList.Add(calc)
            calc.Month = temperature.Month
            calc.Day = temperature.Day
            calc.Hour = temperature.Hour - 1
            calc.Weekday = temperature.GetWeekday(_year)
            calc.Temperature = Convert.ToInt32(RoundHarf(temperature.Temperature, 0))
            calc.Q29 = 1.077
            calc.P29 = 0.914
            calc.CD = 0.25
            'calc.BLh
            calc.BLh = _equip.RequiredCapacity * _equip.HeatingThermoOffTemperature / (_equip.HeatingThermoOffTemperature - _minTemperature)
            'calc.BLc
            calc.BLc = calc.BLh / 0.82 / 1.25
            calc.NightSetBack = False
            If temperature.UseHeating _
                AndAlso calc.Temperature <= _equip.HeatingThermoOffTemperature Then
                '暖房/夜間セットバック
                calc.NightSetBack = setBack
                If Not CalculateHeating(calc) Then
                    Continue For
                End If
            ElseIf temperature.UseCooling Then
                '冷房
                If calc.Temperature >= _equip.CoolingThermoOffTemperature Then
                    If Not CalculateCooling(calc) Then
                        Continue For
                    End If
                End If
            End If

            '年間計算
            If Not CalculateResult(calc) Then
                ' Stops at the failing hour; earlier entries keep their results and later hours
                ' are absent from the list.
                Exit For
            End If
            'ヒーター含めた計算
            If Not CalculateResultHeater(calc) Then
                Exit For
            End If
        Next
    End Sub
    ''' <summary>計算結果（通年）を取得する。</summary>
    Public Function GetResultAll() As Entity.CalculationGroup.ResultEntity
        ' Sums the per-hour results of the latest calculation. Only this total adds
        ' YearHeaterElectricPower; the month, week and day totals leave it at the ResultEntity
        ' default.
        Dim result As New Entity.CalculationGroup.ResultEntity
        For Each calc As Entity.CalculationGroup.CalculateInformationEntity In _calculateList
            result.YearPowerConsumption += calc.Result.YearPowerConsumption
            result.YearHeaterElectricPower += calc.Result.YearHeaterElectricPower
            result.YearLoad += calc.Result.YearLoad
            result.YearElectricityBill += calc.Result.YearElectricityBill
        Next
        Return result
    End Function
    ''' <summary>計算結果（月）を取得する。</summary>
    Public Function GetResultMonth(ByVal month As Integer) As Entity.CalculationGroup.ResultEntity
        ' Matches calc.Month against the argument directly, so a month with no calculated hours
        ' returns an entity holding only default values.
        Dim result As New Entity.CalculationGroup.ResultEntity
        For Each calc As Entity.CalculationGroup.CalculateInformationEntity In _calculateList
            If calc.Month = month Then
                result.YearPowerConsumption += calc.Result.YearPowerConsumption
                result.YearLoad += calc.Result.YearLoad
                result.YearElectricityBill += calc.Result.YearElectricityBill
            End If
        Next
        Return result
    End Function
    ''' <summary>計算結果（週）を取得する。</summary>
    Public Function GetResultWeek(ByVal week As Integer) As Entity.CalculationGroup.ResultEntity
        Dim result As New Entity.CalculationGroup.ResultEntity
        For Each calc As Entity.CalculationGroup.CalculateInformationEntity In _calculateList
            ' The date is parsed with the invariant culture, but the week number uses the current
            ' culture's calendar, week rule and first day of week, so the same hour can land in a
            ' different week number on machines with different regional settings.
            Dim current As DateTime = Convert.ToDateTime(String.Format("{0}/{1}/{2}", _year.ToString, calc.Month.ToString, calc.Day.ToString), System.Globalization.CultureInfo.InvariantCulture)
            Dim weekNo As Integer = System.Globalization.CultureInfo.CurrentCulture.Calendar.GetWeekOfYear(current, _
                                                                                               System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.CalendarWeekRule, _
                                                                                               System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.FirstDayOfWeek)
            If weekNo = week Then
                result.YearPowerConsumption += calc.Result.YearPowerConsumption
                result.YearLoad += calc.Result.YearLoad
                result.YearElectricityBill += calc.Result.YearElectricityBill
            End If
        Next
        Return result
    End Function
    ''' <summary>計算結果（日）を取得する。</summary>
    Public Function GetResultDay(ByVal month As Integer, ByVal day As Integer) As Entity.CalculationGroup.ResultEntity
        Dim result As New Entity.CalculationGroup.ResultEntity
        For Each calc As Entity.CalculationGroup.CalculateInformationEntity In _calculateList
            If calc.Month = month _
                AndAlso calc.Day = day Then
                result.YearPowerConsumption += calc.Result.YearPowerConsumption
                result.YearLoad += calc.Result.YearLoad
                result.YearElectricityBill += calc.Result.YearElectricityBill
            End If
        Next
        Return result
    End Function
    Public Function GetHeatingDetailInformationListAll() As List(Of Entity.CalculationGroup.HeatingDetailInformationEntity)
        ' One row per whole degree from the minimum filtered temperature to the heating thermo-off
        ' temperature, with J counting from 1; for a minimum of -5 and thermo-off 15 there are 21
        ' rows, J 1 holding Tj -5 and J 21 holding Tj 15.
        Dim list As New List(Of Entity.CalculationGroup.HeatingDetailInformationEntity)
        For i As Integer = _minTemperature To Convert.ToInt32(_equip.HeatingThermoOffTemperature)
            list.Add(New Entity.CalculationGroup.HeatingDetailInformationEntity)
            list(list.Count - 1).J = i - _minTemperature + 1
            list(list.Count - 1).Tj = i
        Next
        ' Each heating hour's detail is copied into the row for its Tj, found at index Tj minus
        ' the minimum; CalculateHeating only models hours inside that range, so the index fits.
        ' When several hours share a temperature, the last one in list order wins.
        For Each calc As Entity.CalculationGroup.CalculateInformationEntity In _calculateList
            For Each hdi As Entity.CalculationGroup.HeatingDetailInformationEntity In calc.Heating.HeatingDetailInformationList
                Dim heat As Entity.CalculationGroup.HeatingDetailInformationEntity = list((hdi.Tj - _minTemperature))
                heat.BL = hdi.BL
                heat.AbilityRate = hdi.AbilityRate
                heat.AbilityMiddle = hdi.AbilityMiddle
                heat.AbilityMax = hdi.AbilityMax
            Next
        Next
        Return list
    End Function

    ''' <summary>
    ''' Returns False as soon as any hour's period total (the year, its month or its day, per the
    ''' configured period) lies in none of the block-charge bands, and True when every hour finds a
    ''' band or block charging is off. fFound starts True and is cleared on the first band that
    ''' contains the total.
    ''' </summary>
    Public Function CheckBlockChargeTypeSetting() As Boolean
        '平日及び休日に分けて、それぞれに合った料金帯を見出し、表示する。
        Dim blockChargeList As Hashtable = GetPowerConsumptionList()
        If _settings.ElectricityExpenseSetting.BlockChargeTypeSetting.UseCheck Then
            For Each calc As Entity.CalculationGroup.CalculateInformationEntity In _calculateList
                Dim blockCharge As New Entity.SettingGroup.QuantityConsumedAccountEntity
                Dim fFound As Boolean = True
                For Each tempQuantityConsumedAccount As Entity.SettingGroup.QuantityConsumedAccountEntity In _settings.ElectricityExpenseSetting.BlockChargeTypeSetting.QuantityConsumedAccountList
                    Select Case _settings.ElectricityExpenseSetting.BlockChargeTypeSetting.Period
                        Case PeriodTypes.Year
                            ' Bands are inclusive at both ends; a total equal to one band's
                            ' QuantityConsumedEnd and the next band's QuantityConsumedStart
                            ' matches the band listed first.
                            If CDbl(blockChargeList(0)) >= tempQuantityConsumedAccount.QuantityConsumedStart _
                                AndAlso CDbl(blockChargeList(0)) <= tempQuantityConsumedAccount.QuantityConsumedEnd Then
                                fFound = False
                                Exit For
                            End If
                        Case PeriodTypes.Month
                            If CDbl(blockChargeList(calc.Month)) >= tempQuantityConsumedAccount.QuantityConsumedStart _
                                AndAlso CDbl(blockChargeList(calc.Month)) <= tempQuantityConsumedAccount.QuantityConsumedEnd Then
                                fFound = False
                                Exit For
                            End If
                        Case PeriodTypes.Day
                            If CDbl(blockChargeList((calc.Month * 100) + calc.Day)) >= tempQuantityConsumedAccount.QuantityConsumedStart _
                                AndAlso CDbl(blockChargeList((calc.Month * 100) + calc.Day)) <= tempQuantityConsumedAccount.QuantityConsumedEnd Then
                                fFound = False
                                Exit For
                            End If
                    End Select
                Next
                If fFound Then
                    Return False
                End If
            Next
        End If
        Return True
    End Function

    ''' <summary>
    ''' Sums each cooling hour's bill, priced against period totals that cover all hours, and rounds
    ''' to the display digit setting. Only hours with a non-empty cooling detail list count.
    ''' </summary>
    Public Function GetCoolingElectricityBill() As Double
        Dim electricityBill As Double = 0.0
        Dim blockChargeList As Hashtable = GetPowerConsumptionList()
        Dim allPowerConsumption As Double
        Dim allLoad As Double
        For Each calc As Entity.CalculationGroup.CalculateInformationEntity In _calculateList
            If calc.Cooling.CoolingDetailInformationList.Count > 0 Then
                electricityBill += GetElectricityBill(calc, blockChargeList)
                allPowerConsumption += calc.Result.YearPowerConsumption
                allLoad += 0.0
            End If
        Next
        Return RoundHarf(electricityBill, _settings.DisplayAndUnitSetting.DigitSetting)
    End Function
    ''' <summary>
    ''' Same as the cooling total but over hours with a heating detail; an hour gets at most one
    ''' model, so no hour is billed by both totals.
    ''' </summary>
    Public Function GetHeatingElectricityBill() As Double
        Dim electricityBill As Double = 0.0
        Dim blockChargeList As Hashtable = GetPowerConsumptionList()
        Dim allPowerConsumption As Double
        Dim allLoad As Double
        For Each calc As Entity.CalculationGroup.CalculateInformationEntity In _calculateList
            If calc.Heating.HeatingDetailInformationList.Count > 0 Then
                electricityBill += GetElectricityBill(calc, blockChargeList)
                allPowerConsumption += calc.Result.YearPowerConsumption
                allLoad += 0.0
            End If
        Next
        Return RoundHarf(electricityBill, _settings.DisplayAndUnitSetting.DigitSetting)
    End Function
    ''' <summary>
    ''' Bills every hour in the list, whether or not it reached a heating or cooling model.
    ''' </summary>
    Public Function GetElectricityBill() As Double
        Dim electricityBill As Double = 0.0
        Dim blockChargeList As Hashtable = GetPowerConsumptionList()
        Dim allPowerConsumption As Double
        Dim allLoad As Double
        For Each calc As Entity.CalculationGroup.CalculateInformationEntity In _calculateList
            electricityBill += GetElectricityBill(calc, blockChargeList)
            allPowerConsumption += calc.Result.YearPowerConsumption
            allLoad += 0.0
        Next
        Return RoundHarf(electricityBill, _settings.DisplayAndUnitSetting.DigitSetting)
    End Function

    ''' <summary>
    ''' Prices one hour: with block charging on it first picks the band for the hour's period total
    ''' from the table built by GetPowerConsumptionList, then multiplies the hour's
    ''' YearPowerConsumption by the uniform rate or by the High, Middle or Low rate of that band or
    ''' of the flat settings. The table is read only when block charging is on, so it may be Nothing
    ''' otherwise.
    ''' </summary>
    Public Function GetElectricityBill(calc As Entity.CalculationGroup.CalculateInformationEntity, blockChargeList As Hashtable) As Double
        Dim electricityBill As Double = 0.0

        If _settings.ElectricityExpenseSetting.BlockChargeTypeSetting.UseCheck Then
            Dim blockCharge As New Entity.SettingGroup.QuantityConsumedAccountEntity
            ' The last band examined stays selected: the first band that contains the total when
            ' one does, otherwise the last band in the list. With an empty list the new default
            ' QuantityConsumedAccountEntity is used.
            For Each quantityConsumedAccount As Entity.SettingGroup.QuantityConsumedAccountEntity In _settings.ElectricityExpenseSetting.BlockChargeTypeSetting.QuantityConsumedAccountList
                blockCharge = quantityConsumedAccount
                Select Case _settings.ElectricityExpenseSetting.BlockChargeTypeSetting.Period
                    Case PeriodTypes.Year
                        If CDbl(blockChargeList(0)) >= quantityConsumedAccount.QuantityConsumedStart _
                            AndAlso CDbl(blockChargeList(0)) <= quantityConsumedAccount.QuantityConsumedEnd Then
                            Exit For
                        End If
                    Case PeriodTypes.Month
                        If CDbl(blockChargeList(calc.Month)) >= quantityConsumedAccount.QuantityConsumedStart _
                            AndAlso CDbl(blockChargeList(calc.Month)) <= quantityConsumedAccount.QuantityConsumedEnd Then
                            Exit For
                        End If
                    Case PeriodTypes.Day
                        If CDbl(blockChargeList((calc.Month * 100) + calc.Day)) >= quantityConsumedAccount.QuantityConsumedStart _
                            AndAlso CDbl(blockChargeList((calc.Month * 100) + calc.Day)) <= quantityConsumedAccount.QuantityConsumedEnd Then
                            Exit For
                        End If
                End Select
            Next
            '料金は税抜きか、税込かによって決まる
            '料金のユニフォーム設定の場合
            Select Case _settings.ElectricityExpenseSetting.RateChargeTypeSetting.AccountType
                Case AccountTypes.Uniform
                    electricityBill += calc.Result.YearPowerConsumption * blockCharge.Uniform
                Case Else
                    ' The rate table is read as 24 entries per weekday value, indexed weekday × 24
                    ' + hour, so a Weekday converting to 2 at hour 13 reads entry 61. A step other
                    ' than High, Middle or Low adds nothing to the bill.
                    Select Case _settings.ElectricityExpenseSetting.RateChargeTypeSetting.AccountInformationList(CInt(calc.Weekday) * 24 + calc.Hour).AccountStep
                        Case AccountStepTypes.High
                            electricityBill += calc.Result.YearPowerConsumption * blockCharge.High
                        Case AccountStepTypes.Middle
                            electricityBill += calc.Result.YearPowerConsumption * blockCharge.Middle
                        Case AccountStepTypes.Low
                            electricityBill += calc.Result.YearPowerConsumption * blockCharge.Low
                        Case Else
                    End Select
            End Select
        Else
            '料金は税抜きか、税込かによって決まる
            '料金のユニフォーム設定の場合
            Select Case _settings.ElectricityExpenseSetting.RateChargeTypeSetting.AccountType
                Case AccountTypes.Uniform
                    electricityBill += calc.Result.YearPowerConsumption * _settings.ElectricityExpenseSetting.RateChargeTypeSetting.UniformAccount
                Case Else
                    Select Case _settings.ElectricityExpenseSetting.RateChargeTypeSetting.AccountInformationList(CInt(calc.Weekday) * 24 + calc.Hour).AccountStep
                        Case AccountStepTypes.High
                            electricityBill += calc.Result.YearPowerConsumption * _settings.ElectricityExpenseSetting.RateChargeTypeSetting.HighAccount
                        Case AccountStepTypes.Middle
                            electricityBill += calc.Result.YearPowerConsumption * _settings.ElectricityExpenseSetting.RateChargeTypeSetting.MiddleAccount
                        Case AccountStepTypes.Low
                            electricityBill += calc.Result.YearPowerConsumption * _settings.ElectricityExpenseSetting.RateChargeTypeSetting.LowAccount
                        Case Else
                    End Select
            End Select
        End If
        Return electricityBill
    End Function
    ''' <summary>
    ''' Month and week bills are summed unrounded, unlike the whole-year getters, and still price
    ''' each hour against the full set of period totals.
    ''' </summary>
    Public Function GetElectricityBillMonth(ByVal month As Integer) As Double
        Dim electricityBill As Double = 0.0
        '平日及び休日に分けて、それぞれに合った料金帯を見出し、表示する。
        Dim blockChargeList As Hashtable = GetPowerConsumptionList()
        For Each calc As Entity.CalculationGroup.CalculateInformationEntity In _calculateList
            If calc.Month = month Then
                electricityBill += GetElectricityBill(calc, blockChargeList)
            End If
        Next
        Return electricityBill
    End Function
    Public Function GetElectricityBillWeek(ByVal week As Integer) As Double
        Dim electricityBill As Double = 0.0
        '平日及び休日に分けて、それぞれに合った料金帯を見出し、表示する。
        Dim blockChargeList As Hashtable = GetPowerConsumptionList()
        For Each calc As Entity.CalculationGroup.CalculateInformationEntity In _calculateList
            Dim current As DateTime = Convert.ToDateTime(String.Format("{0}/{1}/{2}", _year.ToString, calc.Month.ToString, calc.Day.ToString), System.Globalization.CultureInfo.InvariantCulture)
            Dim weekNo As Integer = System.Globalization.CultureInfo.CurrentCulture.Calendar.GetWeekOfYear(current, _
                                                                                               System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.CalendarWeekRule, _
                                                                                               System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.FirstDayOfWeek)
            If weekNo = week Then
                electricityBill += GetElectricityBill(calc, blockChargeList)
            End If
        Next
        Return electricityBill
    End Function

#End Region

#Region " 冷房タブ "
    ''' <summary>冷房計算を行う。</summary>
    Private Function CalculateCooling(calc As Entity.CalculationGroup.CalculateInformationEntity) As Boolean
        calc.Cooling.CoolingDetailInformationList.Clear()

        ' Hours above the shared maximum or below the cooling thermo-off temperature return
        ' success with an empty detail list, so they add no cooling load or power.
        If calc.Temperature > _maxTemperature OrElse calc.Temperature < _equip.CoolingThermoOffTemperature Then
            Return True
        End If

        With calc
            Dim coolInfo As New Entity.CalculationGroup.CoolingDetailInformationEntity

            ' Each entry models a single hour, so J and HourSum are 1 and the detail's kWh figures
            ' equal its watts divided by 1000.
            coolInfo.J = 1
            coolInfo.Tj = calc.Temperature
            coolInfo.HourSum = 1


            If Not CalculateCoolingDetail(calc, coolInfo) Then
                Return False
            End If

            .Cooling.CoolingDetailInformationList.Add(coolInfo)
            .Cooling.PowerConsumptionSum += coolInfo.PowerConsumption
            .Cooling.LoadSum += coolInfo.Load
        End With

        Return True
    End Function

    ''' <summary>冷房計算の詳細を行う。</summary>
    Private Function CalculateCoolingDetail(calc As Entity.CalculationGroup.CalculateInformationEntity, ByRef cdi As Entity.CalculationGroup.CoolingDetailInformationEntity) As Boolean
        ' Builds one cooling operating point: base capacity in kW and input in W at rated and
        ' middle stages from linear fits of the cooling set water temperature for the outdoor
        ' unit's series and capacity, balance points against the cooling load line, and then the
        ' hour's input from the load ratios. Series and capacity pairs without a fit leave the
        ' base values unassigned here.
        Dim cooling As Entity.CalculationGroup.CoolingInformationEntity = calc.Cooling
        ' The cooling load line is zero at one degree below the cooling thermo-off temperature and
        ' reaches BLc at the standard's Tc.
        Dim Tl As Integer = Convert.ToInt32(_equip.CoolingThermoOffTemperature) - 1

        cdi.WaterTemperature = Convert.ToInt32(_equip.CoolingSetTemperature) '０℃の能力と消費電力を算出
        Select Case _outdoorUnit.UnitSeries
            Case UnitSeriesTypes.Series2, _
                 UnitSeriesTypes.Series3, _
                 UnitSeriesTypes.Series4, _
                 UnitSeriesTypes.Series5
                Select Case _outdoorUnit.CapacityType
                    Case CapacityTypes.Unit4_5kW
                        cdi.BaseAbilityRate = (1.8221041223702E-17) * (_equip.CoolingSetTemperature ^ 2) + 0.119564472381699 * _equip.CoolingSetTemperature + 4.34017170987233
                        cdi.BaseInputRate = (5.69407538241E-19) * (_equip.CoolingSetTemperature ^ 2) + 0.00757847671447911 * _equip.CoolingSetTemperature + 1.72466390650773
                        cdi.BaseInputRate *= 1000

                        cdi.BaseAbilityMiddle = (9.110520611851 * 0.000000000000000001) * (_equip.CoolingSetTemperature ^ 2) + 0.0597822361908494 * _equip.CoolingSetTemperature + 2.17008585493616
                        cdi.BaseInputMiddle = (2.402188051953 * 0.000000000000000001) * (_equip.CoolingSetTemperature ^ 2) + 0.00378923835723951 * _equip.CoolingSetTemperature + 0.862331953253867
                        cdi.BaseInputMiddle *= 1000
                    Case CapacityTypes.Unit8kW
                        ' At a set temperature of 7 this fit gives a rated capacity of 0.1979 × 7
                        ' + 4.5989 ≈ 5.984 kW and an input of (0.0854 + 2.0425) × 1000 ≈ 2127.9 W,
                        ' so the base COP computed below is about 2.81.
                        cdi.BaseAbilityRate = 0.1979 * _equip.CoolingSetTemperature + 4.5989
                        cdi.BaseInputRate = (0.0122 * _equip.CoolingSetTemperature + 2.0425) * 1000.0
                        cdi.BaseAbilityMiddle = 0.0991 * _equip.CoolingSetTemperature + 2.3052
                        cdi.BaseInputMiddle = (-0.02 * _equip.CoolingSetTemperature + 1.28) * 1000.0
                    Case CapacityTypes.Unit11kW
                        cdi.BaseAbilityRate = 0.3116 * _equip.CoolingSetTemperature + 7.7193
                        cdi.BaseInputRate = (0.0167 * _equip.CoolingSetTemperature + 3.417) * 1000.0
                        cdi.BaseAbilityMiddle = 0.1494 * _equip.CoolingSetTemperature + 3.9447
                        cdi.BaseInputMiddle = (-0.028 * _equip.CoolingSetTemperature + 1.8576) * 1000.0
                    Case CapacityTypes.Unit14kW
                        cdi.BaseAbilityRate = 0.3182 * _equip.CoolingSetTemperature + 8.9467
                        cdi.BaseInputRate = (0.0187 * _equip.CoolingSetTemperature + 3.9685) * 1000.0
                        cdi.BaseAbilityMiddle = 0.1588 * _equip.CoolingSetTemperature + 4.4457
                        cdi.BaseInputMiddle = (-0.0311 * _equip.CoolingSetTemperature + 2.1273) * 1000.0
                End Select
            Case UnitSeriesTypes.Series3Ph, _
                 UnitSeriesTypes.Series4_3Ph, _
                 UnitSeriesTypes.Series4_3PhBph, _
                 UnitSeriesTypes.Series5_3Ph, _
                 UnitSeriesTypes.Series5_3PhBph
                Select Case _outdoorUnit.CapacityType
                    Case CapacityTypes.Unit11kW
                        cdi.BaseAbilityRate = 0.2993 * _equip.CoolingSetTemperature + 7.2773
                        cdi.BaseInputRate = (0.0138 * _equip.CoolingSetTemperature + 2.9105) * 1000.0
                        cdi.BaseAbilityMiddle = 0.1496 * _equip.CoolingSetTemperature + 3.6389
                        cdi.BaseInputMiddle = (-0.0243 * _equip.CoolingSetTemperature + 1.7307) * 1000.0
                    Case CapacityTypes.Unit14kW
                        cdi.BaseAbilityRate = 0.3255 * _equip.CoolingSetTemperature + 8.2068
                        cdi.BaseInputRate = (0.0219 * _equip.CoolingSetTemperature + 3.3502) * 1000.0
                        cdi.BaseAbilityMiddle = 0.1627 * _equip.CoolingSetTemperature + 4.1042
                        cdi.BaseInputMiddle = (-0.0272 * _equip.CoolingSetTemperature + 1.998) * 1000.0
                    Case CapacityTypes.Unit16kW
                        cdi.BaseAbilityRate = 0.3697 * _equip.CoolingSetTemperature + 9.5421
                        cdi.BaseInputRate = (0.0339 * _equip.CoolingSetTemperature + 4.1975) * 1000.0
                        cdi.BaseAbilityMiddle = 0.186 * _equip.CoolingSetTemperature + 4.7588
                        cdi.BaseInputMiddle = (-0.0335 * _equip.CoolingSetTemperature + 2.4302) * 1000.0
                End Select
            Case UnitSeriesTypes.Series4_Pf, _
                 UnitSeriesTypes.Series5_Pf
                Select Case _outdoorUnit.CapacityType
                    Case CapacityTypes.Unit8kW
                        cdi.BaseAbilityRate = 0.2233 * _equip.CoolingSetTemperature + 5.6584
                        cdi.BaseInputRate = (0.001 * _equip.CoolingSetTemperature + 2.088) * 1000.0
                        cdi.BaseAbilityMiddle = 0.1117 * _equip.CoolingSetTemperature + 2.8292
                        cdi.BaseInputMiddle = (-0.008 * _equip.CoolingSetTemperature + 1.0688) * 1000.0
                    Case CapacityTypes.Unit11kW
                        cdi.BaseAbilityRate = 0.2506 * _equip.CoolingSetTemperature + 8.3363
                        cdi.BaseInputRate = (0.0134 * _equip.CoolingSetTemperature + 3.1788) * 1000.0
                        cdi.BaseAbilityMiddle = 0.1253 * _equip.CoolingSetTemperature + 4.1681
                        cdi.BaseInputMiddle = (-0.0149 * _equip.CoolingSetTemperature + 1.5417) * 1000.0
                End Select
            Case UnitSeriesTypes.Series5_Pf3Ph
                Select Case _outdoorUnit.CapacityType
                    Case CapacityTypes.Unit8kW
                        cdi.BaseAbilityRate = 0.2188 * _equip.CoolingSetTemperature + 5.5983
                        cdi.BaseInputRate = (0.0148 * _equip.CoolingSetTemperature + 1.9128) * 1000.0
                        cdi.BaseAbilityMiddle = 0.1094 * _equip.CoolingSetTemperature + 2.7991
                        cdi.BaseInputMiddle = (-0.0142 * _equip.CoolingSetTemperature + 1.2197) * 1000.0
                    Case CapacityTypes.Unit11kW
                        cdi.BaseAbilityRate = 0.288 * _equip.CoolingSetTemperature + 7.6123
                        cdi.BaseInputRate = (0.0185 * _equip.CoolingSetTemperature + 3.1174) * 1000.0
                        cdi.BaseAbilityMiddle = 0.144 * _equip.CoolingSetTemperature + 3.8062
                        cdi.BaseInputMiddle = (-0.0051 * _equip.CoolingSetTemperature + 1.4608) * 1000.0
                    Case CapacityTypes.Unit14kW
                        cdi.BaseAbilityRate = 0.3232 * _equip.CoolingSetTemperature + 8.9581
                        cdi.BaseInputRate = (0.0342 * _equip.CoolingSetTemperature + 3.9685) * 1000.0
                        cdi.BaseAbilityMiddle = 0.1616 * _equip.CoolingSetTemperature + 4.479
                        cdi.BaseInputMiddle = (-0.0063 * _equip.CoolingSetTemperature + 1.7151) * 1000.0
                End Select
        End Select

        ' Capacity is in kW and input in W, hence the factor 1000 to get a unitless COP.
        cdi.BaseCOPRate = cdi.BaseAbilityRate * 1000.0 / cdi.BaseInputRate
        cdi.BaseCOPMiddle = cdi.BaseAbilityMiddle * 1000.0 / cdi.BaseInputMiddle

        If cdi.BaseAbilityMiddle = 0 Then
            cdi.BaseAbilityMiddle = 0.0000000001
        End If
        ' A zero minimum capacity is replaced by a tiny value so the minimum-stage input and COP
        ' below stay finite.
        If cdi.BaseAbilityMin = 0 Then
            cdi.BaseAbilityMin = 0.0000000001
        End If

        If cdi.BaseAbilityMiddle = 0 Then
            cdi.BaseInputMiddle = cdi.BaseAbilityMin * 1000.0 / cdi.BaseCOPRate
        End If
        cdi.BaseInputMin = cdi.BaseAbilityMin * 1000.0 / cdi.BaseCOPMiddle
        cdi.BaseCOPMin = cdi.BaseAbilityMin * 1000.0 / cdi.BaseInputMin


        '冷房、デフロストによる除外 
        '1行目
        cdi.Ta.Temperature = cdi.BaseAbilityMin * (1 + ((calc.Q29 - 1) / 6) * 35) + (Tl / (_standard.Tc - Tl)) * calc.BLc
        ' Ta, Tc and Tb are balance points: outdoor temperatures where the load line BLc × (T −
        ' Tl) / (Tc − Tl) equals the minimum, middle or rated capacity scaled by 1 + (Q29 − 1) / 6
        ' × (35 − T). The line above holds the numerator of that linear equation and this division
        ' by the combined slopes solves it for T.
        cdi.Ta.Temperature = cdi.Ta.Temperature / (calc.BLc / (_standard.Tc - Tl) + ((calc.Q29 - 1) / 6) * cdi.BaseAbilityMin)
        cdi.Ta.BL = (calc.BLc * (cdi.Ta.Temperature - Tl) / (_standard.Tc - Tl)) * 1000.0
        cdi.Ta.Ability = (1 + ((calc.Q29 - 1) / 6) * (35 - cdi.Ta.Temperature)) * cdi.BaseAbilityMin * 1000.0
        cdi.Ta.Input = (1 + ((1 - calc.P29) / 6) * (cdi.Ta.Temperature - 35)) * cdi.BaseInputMin
        cdi.Ta.COP = cdi.Ta.Ability / cdi.Ta.Input

        '2行目
        cdi.Tc.Temperature = cdi.BaseAbilityMiddle * (1 + ((calc.Q29 - 1) / 6) * 35) + (Tl / (_standard.Tc - Tl)) * calc.BLc
        cdi.Tc.Temperature = cdi.Tc.Temperature / (calc.BLc / (_standard.Tc - Tl) + ((calc.Q29 - 1) / 6) * cdi.BaseAbilityMiddle)
        cdi.Tc.BL = (calc.BLc * (cdi.Tc.Temperature - Tl) / (_standard.Tc - Tl)) * 1000.0
        cdi.Tc.Ability = (1 + ((calc.Q29 - 1) / 6) * (35 - cdi.Tc.Temperature)) * cdi.BaseAbilityMiddle * 1000.0
        cdi.Tc.Input = (1 + ((1 - calc.P29) / 6) * (cdi.Tc.Temperature - 35)) * cdi.BaseInputMiddle
        cdi.Tc.COP = cdi.Tc.Ability / cdi.Tc.Input

        '3行目
        cdi.Tb.Temperature = cdi.BaseAbilityRate * (1 + ((calc.Q29 - 1) / 6) * 35) + (Tl / (_standard.Tc - Tl)) * calc.BLc
        cdi.Tb.Temperature = cdi.Tb.Temperature / (calc.BLc / (_standard.Tc - Tl) + ((calc.Q29 - 1) / 6) * cdi.BaseAbilityRate)
        cdi.Tb.BL = (calc.BLc * (cdi.Tb.Temperature - Tl) / (_standard.Tc - Tl)) * 1000.0
        cdi.Tb.Ability = (1 + ((calc.Q29 - 1) / 6) * (35 - cdi.Tb.Temperature)) * cdi.BaseAbilityRate * 1000.0
        cdi.Tb.Input = (1 + ((1 - calc.P29) / 6) * (cdi.Tb.Temperature - 35)) * cdi.BaseInputRate
        cdi.Tb.COP = cdi.Tb.Ability / cdi.Tb.Input


        ' Hourly cooling load in W on the load line; with BLc 6.24, Tl 23, a standard Tc of 35 and
        ' Tj 29 it is 6.24 × 6 / 12 × 1000 ≈ 3120 W.
        cdi.BL = (calc.BLc * (cdi.Tj - Tl) / (_standard.Tc - Tl)) * 1000.0
        ' Capacity grows as the outdoor air cools: at Tj 29 the factor is 1 + 0.077 / 6 × 6 =
        ' 1.077, so each stage delivers Q29 times its base, and at 35 exactly its base.
        cdi.AbilityMin = (1 + ((calc.Q29 - 1) / 6) * (35 - cdi.Tj)) * cdi.BaseAbilityMin * 1000.0
        cdi.AbilityMiddle = (1 + ((calc.Q29 - 1) / 6) * (35 - cdi.Tj)) * cdi.BaseAbilityMiddle * 1000.0
        cdi.AbilityRate = (1 + ((calc.Q29 - 1) / 6) * (35 - cdi.Tj)) * cdi.BaseAbilityRate * 1000.0

        ' Load ratios are capped at 1; a stage whose capacity exceeds the load runs at X = BL /
        ' capacity, for example 3120 / 5200 = 0.6.
        If cdi.BL < cdi.AbilityMin Then
            cdi.XMin = cdi.BL / cdi.AbilityMin
        Else
            cdi.XMin = 1.0
        End If
        If cdi.BL < cdi.AbilityMiddle Then
            cdi.XMiddle = cdi.BL / cdi.AbilityMiddle
        Else
            cdi.XMiddle = 1.0
        End If
        If cdi.BL < cdi.AbilityRate Then
            cdi.XRate = cdi.BL / cdi.AbilityRate
        Else
            cdi.XRate = 1.0
        End If
        ' Partial-load factor from the degradation coefficient: with CD 0.25 and X 0.6 it is 1 −
        ' 0.25 × 0.4 = 0.9. A middle input above 1 W selects the staged formulas; otherwise only
        ' the rated stage is used.
        If cdi.BaseInputMiddle > 1.0 Then
            cdi.PLF = 1.0 - calc.CD * (1.0 - cdi.XMin)
        Else
            cdi.PLF = 1.0 - calc.CD * (1.0 - cdi.XRate)
        End If
        ' Input falls as the outdoor air cools: at Tj 29 the factor is 1 + 0.086 / 6 × (−6) =
        ' 0.914, so each input is P29 times its base.
        cdi.InputMin = (1 + ((1 - calc.P29) / 6) * (cdi.Tj - 35)) * cdi.BaseInputMin
        cdi.InputMiddle = (1 + ((1 - calc.P29) / 6) * (cdi.Tj - 35)) * cdi.BaseInputMiddle
        cdi.InputRate = (1 + ((1 - calc.P29) / 6) * (cdi.Tj - 35)) * cdi.BaseInputRate
        ' Below the minimum stage the unit cycles, so input is the middle-stage input scaled by
        ' XMin and divided by PLF.
        If cdi.XMin < 1.0 Then
            cdi.InputMinIntermittent = cdi.XMin * cdi.InputMiddle / cdi.PLF
        Else
            cdi.InputMinIntermittent = 0
        End If
        If cdi.BaseInputMiddle > 1.0 Then
            If cdi.XMin = 1.0 And cdi.XMiddle < 1.0 Then
                ' Between minimum and middle stage the input is BL divided by a COP interpolated
                ' linearly in outdoor temperature between the Ta and Tc balance points; the next
                ' term does the same between Tc and Tb.
                cdi.InputMinToMiddleContinue = cdi.BL / (((cdi.Tc.COP - cdi.Ta.COP) / (cdi.Tc.Temperature - cdi.Ta.Temperature)) * (cdi.Tj - cdi.Ta.Temperature) + cdi.Ta.COP)
            Else
                cdi.InputMinToMiddleContinue = 0
            End If
        Else
            cdi.InputMinToMiddleContinue = 0
        End If
        If cdi.BaseInputMiddle > 1.0 Then
            If cdi.XMiddle = 1.0 And cdi.XRate < 1.0 Then
                cdi.InputMiddleToRateContinue = cdi.BL / (((cdi.Tb.COP - cdi.Tc.COP) / (cdi.Tb.Temperature - cdi.Tc.Temperature)) * (cdi.Tj - cdi.Tc.Temperature) + cdi.Tc.COP)
            Else
                cdi.InputMiddleToRateContinue = 0
            End If
        Else
            cdi.InputMiddleToRateContinue = 0
        End If
        ' In the staged path the full rated input applies only when no stage covers the load; in
        ' the rate-only path the rated input is scaled by XRate and divided by PLF.
        If cdi.BaseInputMiddle > 1.0 Then
            If cdi.XMin = 1.0 And cdi.XMiddle = 1.0 And cdi.XRate = 1.0 Then
                cdi.InputRateContinue = cdi.InputRate
            Else
                cdi.InputRateContinue = 0
            End If
        Else
            cdi.InputRateContinue = cdi.XRate * cdi.InputRate / cdi.PLF
        End If
        cdi.BalanceInput = cdi.InputMinIntermittent + cdi.InputMinToMiddleContinue + cdi.InputMiddleToRateContinue + cdi.InputRateContinue
        ' Delivered load is the load itself while the rated stage covers it, otherwise the rated
        ' capacity; power in kWh is the input in W times one hour divided by 1000.
        If cdi.XRate < 1.0 Then
            cdi.BalanceLoad = cdi.BL
        Else
            cdi.BalanceLoad = cdi.AbilityRate
        End If
        cdi.ActionPointCOP = cdi.BalanceLoad / cdi.BalanceInput
        cdi.PowerConsumption = (cdi.BalanceInput * cdi.HourSum / 1000)
        cdi.Load = (cdi.BalanceLoad * cdi.HourSum / 1000)
        Return True
    End Function

#End Region

#Region " 暖房タブ "
    ''' <summary>暖房計算を行う。</summary>
    Private Function CalculateHeating(calc As Entity.CalculationGroup.CalculateInformationEntity) As Boolean
        calc.Heating.HeatingDetailInformationList.Clear()

        ' Hours colder than the shared minimum or warmer than the heating thermo-off temperature
        ' return success with no detail, adding nothing to the heating sums.
        If calc.Temperature < _minTemperature OrElse calc.Temperature > _equip.HeatingThermoOffTemperature Then
            Return True
        End If

        With calc
            Dim heatInfo As New Entity.CalculationGroup.HeatingDetailInformationEntity

            heatInfo.J = 1
            heatInfo.Tj = calc.Temperature
            heatInfo.HourSum = 1

            ' When the detail step finds no constant-capacity data it returns False before the
            ' detail is added, and Calculate then skips the result steps for this hour.
            If Not CalculateHeatingDetail(calc, heatInfo) Then
                Return False
            End If

            .Heating.HeatingDetailInformationList.Add(heatInfo)
            .Heating.PowerConsumptionSum += heatInfo.PowerConsumption
            .Heating.HeaterElectricPowerSum += heatInfo.HeaterElectricPower
            .Heating.LoadSum += heatInfo.Load
        End With

        Return True
    End Function

    ''' <summary>暖房計算の詳細を行う。</summary>
    Private Function CalculateHeatingDetail(calc As Entity.CalculationGroup.CalculateInformationEntity, hdi As Entity.CalculationGroup.HeatingDetailInformationEntity) As Boolean
        ' Builds one heating operating point: picks the water temperature, reads base capacities
        ' and inputs for it, solves balance points against the heating load line, decides whether
        ' the heat pump is off at this water and outdoor temperature, then derives capacities,
        ' load ratios, backup heater demand and the hour's input, power and load.
        Dim heating As Entity.CalculationGroup.HeatingInformationEntity = calc.Heating
        Dim coefficient As Entity.CalculationGroup.AirTemperatureCoefficient = _
            _coefficientCorrect.GetCoefficientCorrectCapacity(_outdoorUnit.CapacityType).Coefficient

        ' With the automatic curve the water temperature follows the outdoor temperature Tj, using
        ' the setback curve for setback hours; otherwise the fixed heating set temperature is used
        ' for every hour.
        If _equip.UseAutoCurveCheck Then
            If Not calc.NightSetBack Then
                hdi.WaterTemperature = _waterTemperatureCollection.GetWaterTemperature(hdi.Tj)
            Else
                hdi.WaterTemperature = _waterTemperatureNightSetBackCollection.GetWaterTemperature(hdi.Tj)
            End If
        Else
            hdi.WaterTemperature = Convert.ToInt32(_equip.HeatingSetTemperature)
        End If
        Dim constantHeating As Entity.CalculationGroup.ConstantWaterTemperature = _constantCapacity.GetConstantWaterTemperature(hdi.WaterTemperature)
        ' A water temperature below the heating thermo-off temperature is looked up at the
        ' thermo-off temperature instead, so the table is never read below that value; the lookup
        ' on the line above is replaced either way.
        If hdi.WaterTemperature < _equip.HeatingThermoOffTemperature Then
            constantHeating = _constantCapacity.GetConstantWaterTemperature(Convert.ToInt32(_equip.HeatingThermoOffTemperature))
        Else
            constantHeating = _constantCapacity.GetConstantWaterTemperature(hdi.WaterTemperature)
        End If

        ' No matching table row makes the whole hour fail; CalculateHeating then adds no detail.
        If constantHeating Is Nothing Then
            Return False
        End If

        ' End point of the heating load line: thermo-off temperature plus the series offset. This
        ' local Tl is distinct from coefficient.Tl, the low-temperature reference of the capacity
        ' curves used below.
        Dim Tl As Double = _equip.HeatingThermoOffTemperature + _outdoorUnit.UnitSeries.OffSetHeatingThermoOff

        hdi.BaseAbilityRate = constantHeating.BaseAbilityRate
        hdi.BaseAbilityMiddle = constantHeating.BaseAbilityMiddle
        hdi.BaseAbilityLow = constantHeating.BaseAbilityLow
        hdi.BaseInputRate = constantHeating.BaseInputRate * 1000.0
        hdi.BaseInputMiddle = constantHeating.BaseInputMiddle * 1000.0
        hdi.BaseInputLow = constantHeating.BaseInputLow * 1000.0
        hdi.BaseCOPRate = constantHeating.BaseCOPRate
        hdi.BaseCOPMiddle = constantHeating.BaseCOPMiddle
        hdi.BaseCOPLow = constantHeating.BaseCOPLow

        ' The minimum stage gets a near-zero capacity, and its input is derived from the middle
        ' COP so that BaseCOPMin equals BaseCOPMiddle and the interpolations below stay finite.
        hdi.BaseAbilityMin = 0.0000000001
        hdi.BaseInputMin = hdi.BaseAbilityMin * 1000.0 / hdi.BaseCOPMiddle
        hdi.BaseCOPMin = hdi.BaseAbilityMin * 1000.0 / hdi.BaseInputMin

        ' Peak capacity and input are the low-stage values scaled by per-capacity coefficients
        ' when a middle stage exists (input above 1 W); otherwise peak capacity is near zero and
        ' peak input and COP are 0.
        If hdi.BaseInputMiddle > 1.0 Then
            hdi.BaseAbilityPeak = hdi.BaseAbilityLow * coefficient.AbilityPeakCoefficient
        Else
            hdi.BaseAbilityPeak = 0.0000000001
        End If
        If hdi.BaseInputMiddle > 1.0 Then
            hdi.BaseInputPeak = hdi.BaseInputLow * coefficient.InputPeakCoefficient
        Else
            hdi.BaseInputPeak = 0.0
        End If
        If hdi.BaseInputMiddle > 1.0 Then
            If hdi.BaseAbilityPeak <> 0.0000000001 Then
                hdi.BaseCOPPeak = hdi.BaseAbilityPeak * 1000.0 / hdi.BaseInputPeak
            Else
                hdi.BaseCOPPeak = 0.0
            End If
        Else
            hdi.BaseCOPPeak = 0.0
        End If

        '３行目
        hdi.Tf.Temperature = calc.BLh - (coefficient.Qhr3 - coefficient.Tl * (1.0 / coefficient.AbilityPeakCoefficient - coefficient.Qhr3) / (2.0 - coefficient.Tl)) * hdi.BaseAbilityPeak
        ' Tf, Tg, Te, Tc, Tmax, Ta, Td and Tb are balance points, each the outdoor temperature
        ' where the load line (Tl − T) / Tl × BLh meets one stage's capacity curve, using either
        ' the curve spanning coefficient.Tl to 2 degrees or the one spanning coefficient.Tl to 7
        ' degrees. Each pair of lines is numerator then division, and their COPs feed the
        ' interpolated inputs further down.
        hdi.Tf.Temperature = hdi.Tf.Temperature / (((1.0 / coefficient.AbilityPeakCoefficient - coefficient.Qhr3) / (2.0 - coefficient.Tl)) * hdi.BaseAbilityPeak + calc.BLh / Tl)
        hdi.Tf.BL = ((Tl - hdi.Tf.Temperature) / Tl) * calc.BLh * 1000.0
        hdi.Tf.Ability = (coefficient.Qhr3 + ((1.0 / coefficient.AbilityPeakCoefficient - coefficient.Qhr3) / (2.0 - coefficient.Tl)) * (hdi.Tf.Temperature - coefficient.Tl)) * hdi.BaseAbilityPeak * 1000.0
        hdi.Tf.Input = (coefficient.Ph3 + ((1.0 / coefficient.InputPeakCoefficient - coefficient.Ph3) / (2.0 - coefficient.Tl)) * (hdi.Tf.Temperature - coefficient.Tl)) * hdi.BaseInputPeak
        hdi.Tf.COP = hdi.Tf.Ability / hdi.Tf.Input
        '1行目
        If hdi.BaseInputMiddle > 1.0 Then
            hdi.Tg.Temperature = calc.BLh - (coefficient.Qhr2 - coefficient.Tl * (0.87129 / coefficient.AbilityPeakCoefficient - coefficient.Qhr2) / (2.0 - coefficient.Tl)) * hdi.BaseAbilityRate
            hdi.Tg.Temperature = hdi.Tg.Temperature / (((0.87129 / coefficient.AbilityPeakCoefficient - coefficient.Qhr2) / (2.0 - coefficient.Tl)) * hdi.BaseAbilityRate + calc.BLh / Tl)
        Else
            hdi.Tg.Temperature = calc.BLh - (coefficient.Qhr2 * hdi.BaseAbilityRate - coefficient.Tl * (hdi.BaseAbilityLow - coefficient.Qhr2 * hdi.BaseAbilityRate) / (2.0 - coefficient.Tl))
            hdi.Tg.Temperature = hdi.Tg.Temperature / ((hdi.BaseAbilityLow - coefficient.Qhr2 * hdi.BaseAbilityRate) / (2.0 - coefficient.Tl) + calc.BLh / Tl)
        End If
        hdi.Tg.BL = ((Tl - hdi.Tg.Temperature) / Tl) * calc.BLh * 1000.0
        If hdi.BaseInputMiddle > 1.0 Then
            hdi.Tg.Ability = (coefficient.Qhr2 + ((0.87129 / coefficient.AbilityPeakCoefficient - coefficient.Qhr2) / (2.0 - coefficient.Tl)) * (hdi.Tg.Temperature - coefficient.Tl)) * hdi.BaseAbilityRate * 1000.0
        Else
            hdi.Tg.Ability = (coefficient.Qhr2 * hdi.BaseAbilityRate + ((hdi.BaseAbilityLow - coefficient.Qhr2 * hdi.BaseAbilityRate) / (2.0 - coefficient.Tl)) * (hdi.Tg.Temperature - coefficient.Tl)) * 1000.0
        End If
        '２行目
        If hdi.BaseInputMiddle > 1.0 Then
            hdi.Tg.Input = (coefficient.Ph2 + ((0.93581 / coefficient.InputPeakCoefficient - coefficient.Ph2) / (2.0 - coefficient.Tl)) * (hdi.Tg.Temperature - coefficient.Tl)) * hdi.BaseInputRate
        Else
            hdi.Tg.Input = coefficient.Ph2 * hdi.BaseInputRate + ((hdi.BaseInputLow - coefficient.Ph2 * hdi.BaseInputRate) / (2.0 - coefficient.Tl)) * (hdi.Tg.Temperature - coefficient.Tl)
        End If
        hdi.Tg.COP = hdi.Tg.Ability / hdi.Tg.Input

        hdi.Te.Temperature = calc.BLh - (coefficient.Qhr2 - coefficient.Tl * (0.87129 / coefficient.AbilityPeakCoefficient - coefficient.Qhr2) / (2.0 - coefficient.Tl)) * hdi.BaseAbilityMiddle
        hdi.Te.Temperature = hdi.Te.Temperature / (((0.87129 / coefficient.AbilityPeakCoefficient - coefficient.Qhr2) / (2.0 - coefficient.Tl)) * hdi.BaseAbilityMiddle + calc.BLh / Tl)
        hdi.Te.BL = ((Tl - hdi.Te.Temperature) / Tl) * calc.BLh * 1000.0
        hdi.Te.Ability = (coefficient.Qhr2 + ((0.87129 / coefficient.AbilityPeakCoefficient - coefficient.Qhr2) / (2.0 - coefficient.Tl)) * (hdi.Te.Temperature - coefficient.Tl)) * hdi.BaseAbilityMiddle * 1000.0
        hdi.Te.Input = (coefficient.Ph2 + ((0.93581 / coefficient.InputPeakCoefficient - coefficient.Ph2) / (2.0 - coefficient.Tl)) * (hdi.Te.Temperature - coefficient.Tl)) * hdi.BaseInputMiddle
        hdi.Te.COP = hdi.Te.Ability / hdi.Te.Input

        hdi.Tc.Temperature = calc.BLh - (coefficient.Qhr2 - coefficient.Tl * (0.87129 / coefficient.AbilityPeakCoefficient - coefficient.Qhr2) / (2.0 - coefficient.Tl)) * hdi.BaseAbilityMin
        hdi.Tc.Temperature = hdi.Tc.Temperature / (((0.87129 / coefficient.AbilityPeakCoefficient - coefficient.Qhr2) / (2.0 - coefficient.Tl)) * hdi.BaseAbilityMin + calc.BLh / Tl)
        hdi.Tc.BL = ((Tl - hdi.Tc.Temperature) / Tl) * calc.BLh * 1000.0
        hdi.Tc.Ability = (coefficient.Qhr2 + ((0.87129 / coefficient.AbilityPeakCoefficient - coefficient.Qhr2) / (2.0 - coefficient.Tl)) * (hdi.Tc.Temperature - coefficient.Tl)) * hdi.BaseAbilityMin * 1000.0
        hdi.Tc.Input = (coefficient.Ph2 + ((0.93581 / coefficient.InputPeakCoefficient - coefficient.Ph2) / (2.0 - coefficient.Tl)) * (hdi.Tc.Temperature - coefficient.Tl)) * hdi.BaseInputMin
        hdi.Tc.COP = hdi.Tc.Ability / hdi.Tc.Input

        hdi.Tmax.Temperature = calc.BLh - (coefficient.Qhr3 - coefficient.Tl * (1.0 - coefficient.Qhr3) / (2.0 - coefficient.Tl)) * hdi.BaseAbilityPeak
        hdi.Tmax.Temperature = hdi.Tmax.Temperature / (((1.0 - coefficient.Qhr3) / (2.0 - coefficient.Tl)) * hdi.BaseAbilityPeak + calc.BLh / Tl)
        hdi.Tmax.BL = ((Tl - hdi.Tmax.Temperature) / Tl) * calc.BLh * 1000.0
        hdi.Tmax.Ability = (coefficient.Qhr3 + ((1.0 - coefficient.Qhr3) / (2.0 - coefficient.Tl)) * (hdi.Tmax.Temperature - coefficient.Tl)) * hdi.BaseAbilityPeak * 1000.0
        hdi.Tmax.Input = (coefficient.Ph3 + ((1.0 - coefficient.Ph3) / (2.0 - coefficient.Tl)) * (hdi.Tmax.Temperature - coefficient.Tl)) * hdi.BaseInputPeak
        hdi.Tmax.COP = hdi.Tmax.Ability / hdi.Tmax.Input

        hdi.Ta.Temperature = calc.BLh - (coefficient.Qhr2 - coefficient.Tl * (1.0 - coefficient.Qhr2) / (7.0 - coefficient.Tl)) * hdi.BaseAbilityRate
        hdi.Ta.Temperature = hdi.Ta.Temperature / (((1.0 - coefficient.Qhr2) / (7.0 - coefficient.Tl)) * hdi.BaseAbilityRate + calc.BLh / Tl)
        hdi.Ta.BL = ((Tl - hdi.Ta.Temperature) / Tl) * calc.BLh * 1000.0
        hdi.Ta.Ability = (1 + ((1.0 - coefficient.Qhr2) / (7.0 - coefficient.Tl)) * (hdi.Ta.Temperature - 7.0)) * hdi.BaseAbilityRate * 1000.0
        hdi.Ta.Input = (coefficient.Ph2 + ((1.0 - coefficient.Ph2) / (7.0 - coefficient.Tl)) * (hdi.Ta.Temperature - coefficient.Tl)) * hdi.BaseInputRate
        hdi.Ta.COP = hdi.Ta.Ability / hdi.Ta.Input

        hdi.Td.Temperature = calc.BLh - (coefficient.Qhr2 - coefficient.Tl * (1.0 - coefficient.Qhr2) / (7.0 - coefficient.Tl)) * hdi.BaseAbilityMiddle
        hdi.Td.Temperature = hdi.Td.Temperature / (((1.0 - coefficient.Qhr2) / (7.0 - coefficient.Tl)) * hdi.BaseAbilityMiddle + calc.BLh / Tl)
        hdi.Td.BL = ((Tl - hdi.Td.Temperature) / Tl) * calc.BLh * 1000.0
        hdi.Td.Ability = (1 + ((1.0 - coefficient.Qhr2) / (7.0 - coefficient.Tl)) * (hdi.Td.Temperature - 7.0)) * hdi.BaseAbilityMiddle * 1000.0
        hdi.Td.Input = (coefficient.Ph2 + ((1.0 - coefficient.Ph2) / (7.0 - coefficient.Tl)) * (hdi.Td.Temperature - coefficient.Tl)) * hdi.BaseInputMiddle
        hdi.Td.COP = hdi.Td.Ability / hdi.Td.Input

        hdi.Tb.Temperature = calc.BLh + coefficient.Tl * (1.0 - (1.0 - coefficient.Qhr2) / (7.0 - coefficient.Tl)) * hdi.BaseAbilityMin
        hdi.Tb.Temperature = hdi.Tb.Temperature / (((1.0 - coefficient.Qhr2) / (7.0 - coefficient.Tl)) * hdi.BaseAbilityMin + calc.BLh / Tl)
        hdi.Tb.BL = ((Tl - hdi.Tb.Temperature) / Tl) * calc.BLh * 1000.0
        hdi.Tb.Ability = (1 + ((1.0 - coefficient.Qhr2) / (7.0 - coefficient.Tl)) * (hdi.Tb.Temperature - 7.0)) * hdi.BaseAbilityMin * 1000.0
        hdi.Tb.Input = (coefficient.Ph2 + ((1.0 - coefficient.Ph2) / (7.0 - coefficient.Tl)) * (hdi.Tb.Temperature - coefficient.Tl)) * hdi.BaseInputMin
        hdi.Tb.COP = hdi.Tb.Ability / hdi.Tb.Input

        Dim temperatureCorrect As Entity.CalculationGroup.AirTemperatureCorrect = Nothing
        ' The heat pump counts as off when the water temperature reaches a limit that rises with
        ' outdoor temperature; for most series at −5 the limit is 0.75 × −5 + 55 = 51.25, so water
        ' at 52 turns it off. The listed Pf series use the strict limit outdoor + 65.
        Select Case _outdoorUnit.UnitSeries
            Case UnitSeriesTypes.Series5
                Select Case _outdoorUnit.CapacityType
                    Case CapacityTypes.Unit4_5kW
                        hdi.HPOff = (hdi.WaterTemperature >= (1.15 * calc.Temperature + 58.5))
                    Case Else
                        hdi.HPOff = (hdi.WaterTemperature >= (0.75 * calc.Temperature + 55.0))
                End Select
            Case UnitSeriesTypes.Series4_Pf, _
                 UnitSeriesTypes.Series5_Pf, _
                 UnitSeriesTypes.Series5_Pf3Ph
                hdi.HPOff = (hdi.WaterTemperature > (calc.Temperature + 65))
            Case Else
                hdi.HPOff = (hdi.WaterTemperature >= (0.75 * calc.Temperature + 55.0))
        End Select

        ' Hourly heating load in W, zero at Tl and BLh at 0 degrees. With BLh 6.4, thermo-off 16
        ' and offset 0, an hour at −4 gives 20 / 16 × 6.4 × 1000 = 8000 W, RequiredCapacity 8
        ' expressed in watts.
        hdi.BL = ((Tl - hdi.Tj) / Tl) * calc.BLh * 1000.0

        ' With the heat pump off every capacity is 0, so every load ratio becomes 1 and the backup
        ' heater term below carries the whole load, up to its capacity.
        If hdi.HPOff Then
            hdi.AbilityMin = 0
            hdi.AbilityMiddle = 0
            hdi.AbilityRate = 0
            hdi.AbilityMax = 0
        Else
            ' Capacities use the curve toward 7 degrees at or above 5.5 degrees and at or below
            ' coefficient.Tl, and the curve toward 2 degrees in between; without a middle stage,
            ' the rated capacity there runs from Qhr2 times the rated base at coefficient.Tl to
            ' the low base at 2 degrees.
            If hdi.Tj >= 5.5 Or hdi.Tj <= coefficient.Tl Then
                hdi.AbilityMin = (coefficient.Qhr2 + ((1.0 - coefficient.Qhr2) / (7.0 - coefficient.Tl)) * (hdi.Tj - coefficient.Tl)) * hdi.BaseAbilityMin * 1000.0
            Else
                hdi.AbilityMin = (coefficient.Qhr2 + ((0.87129 / coefficient.AbilityPeakCoefficient - coefficient.Qhr2) / (2.0 - coefficient.Tl)) * (hdi.Tj - coefficient.Tl)) * hdi.BaseAbilityMin * 1000.0
            End If
            If hdi.Tj >= 5.5 Or hdi.Tj <= coefficient.Tl Then
                hdi.AbilityMiddle = (coefficient.Qhr2 + ((1.0 - coefficient.Qhr2) / (7.0 - coefficient.Tl)) * (hdi.Tj - coefficient.Tl)) * hdi.BaseAbilityMiddle * 1000.0
            Else
                hdi.AbilityMiddle = (coefficient.Qhr2 + ((0.87129 / coefficient.AbilityPeakCoefficient - coefficient.Qhr2) / (2.0 - coefficient.Tl)) * (hdi.Tj - coefficient.Tl)) * hdi.BaseAbilityMiddle * 1000.0
            End If
            If hdi.Tj >= 5.5 Or hdi.Tj <= coefficient.Tl Then
                hdi.AbilityRate = (coefficient.Qhr2 + ((1.0 - coefficient.Qhr2) / (7.0 - coefficient.Tl)) * (hdi.Tj - coefficient.Tl)) * hdi.BaseAbilityRate * 1000.0
            Else
                If hdi.BaseInputMiddle > 1.0 Then
                    hdi.AbilityRate = (coefficient.Qhr2 + ((0.87129 / coefficient.AbilityPeakCoefficient - coefficient.Qhr2) / (2.0 - coefficient.Tl)) * (hdi.Tj - coefficient.Tl)) * hdi.BaseAbilityRate * 1000.0
                Else
                    hdi.AbilityRate = (coefficient.Qhr2 * hdi.BaseAbilityRate + ((hdi.BaseAbilityLow - coefficient.Qhr2 * hdi.BaseAbilityRate) / (2.0 - coefficient.Tl)) * (hdi.Tj - coefficient.Tl)) * 1000.0
                End If
            End If
            If hdi.Tj >= 5.5 Or hdi.Tj <= coefficient.Tl Then
                hdi.AbilityMax = (coefficient.Qhr3 + ((1.0 - coefficient.Qhr3) / (2.0 - coefficient.Tl)) * (hdi.Tj - coefficient.Tl)) * hdi.BaseAbilityPeak * 1000.0
            Else
                hdi.AbilityMax = (coefficient.Qhr3 + ((1.0 / coefficient.AbilityPeakCoefficient - coefficient.Qhr3) / (2.0 - coefficient.Tl)) * (hdi.Tj - coefficient.Tl)) * hdi.BaseAbilityPeak * 1000.0
            End If
        End If

        If hdi.BL < hdi.AbilityMin Then
            hdi.XMin = hdi.BL / hdi.AbilityMin
        Else
            hdi.XMin = 1.0
        End If
        If hdi.BL < hdi.AbilityMiddle Then
            hdi.XMiddle = hdi.BL / hdi.AbilityMiddle
        Else
            hdi.XMiddle = 1.0
        End If
        If hdi.BL < hdi.AbilityRate Then
            hdi.XRate = hdi.BL / hdi.AbilityRate
        Else
            hdi.XRate = 1.0
        End If
        If hdi.BL < hdi.AbilityMax Then
            hdi.XMax = hdi.BL / hdi.AbilityMax
        Else
            hdi.XMax = 1.0
        End If
        If hdi.BaseInputMiddle > 1.0 Then
            If hdi.XMin < 1.0 Then
                hdi.PLF = 1.0 - (calc.CD * (1.0 - hdi.XMin))
            Else
                hdi.PLF = 1.0
            End If
        Else
            hdi.PLF = 1.0 - (calc.CD * (1.0 - hdi.XRate))
        End If
        ' The heater covers whatever load exceeds the largest available capacity: the peak stage
        ' when a middle stage exists, otherwise the rated stage. With BL 8000 W and AbilityMax
        ' 6500 W the heater must supply 1500 W.
        If hdi.BaseInputMiddle > 1.0 Then
            If hdi.BL > hdi.AbilityMax Then
                hdi.Heater = hdi.BL - hdi.AbilityMax
            Else
                hdi.Heater = 0
            End If
        Else
            If hdi.BL > hdi.AbilityRate Then
                hdi.Heater = hdi.BL - hdi.AbilityRate
            Else
                hdi.Heater = 0
            End If
        End If
        ' Capped at the backup heater size converted from kW to W; with a 1 kW heater the 1500 W
        ' above becomes 1000 W and the remaining load is not met.
        If hdi.Heater > (_hydroUnit.BackupHeaterCapacity * 1000.0) Then
            hdi.Heater = _hydroUnit.BackupHeaterCapacity * 1000.0
        End If

        If hdi.Tj > 5.5 Or hdi.Tj < coefficient.Tl Then
            hdi.InputMin = (coefficient.Ph2 + ((0.93581 / coefficient.InputPeakCoefficient - coefficient.Ph2) / (2.0 - coefficient.Tl)) * (hdi.Tj - coefficient.Tl)) * hdi.BaseInputMin
        Else
            hdi.InputMin = (coefficient.Ph2 + ((0.93581 / coefficient.InputPeakCoefficient - coefficient.Ph2) / (2.0 - coefficient.Tl)) * (hdi.Tj - coefficient.Tl)) * hdi.BaseInputMin
        End If

        ' The per-capacity correction for this temperature is added to the middle, rated and peak
        ' inputs while the heat pump runs, but not to the minimum input; when it is off those
        ' three inputs equal the heater demand.
        temperatureCorrect = _coefficientCorrect.GetTemperatureCorrect(_outdoorUnit.CapacityType, hdi.Tj)
        If hdi.HPOff Then
            hdi.InputMiddle = hdi.Heater
            hdi.InputRate = hdi.Heater
            hdi.InputMax = hdi.Heater
        Else
            If hdi.Tj > 5.5 Or hdi.Tj < coefficient.Tl Then
                hdi.InputMiddle = (1 + ((1.0 - coefficient.Ph2) / (7.0 - coefficient.Tl)) * (hdi.Tj - 7)) * hdi.BaseInputMiddle
            Else
                hdi.InputMiddle = (coefficient.Ph2 + ((0.93581 / coefficient.InputPeakCoefficient - coefficient.Ph2) / (2.0 - coefficient.Tl)) * (hdi.Tj - coefficient.Tl)) * hdi.BaseInputMiddle
            End If
            hdi.InputMiddle += temperatureCorrect.CorrectValue
            If hdi.Tj > 5.5 Or hdi.Tj < coefficient.Tl Then
                hdi.InputRate = (1 + ((1.0 - coefficient.Ph2) / (7.0 - coefficient.Tl)) * (hdi.Tj - 7)) * hdi.BaseInputRate
            Else
                If hdi.BaseInputMiddle > 1.0 Then
                    hdi.InputRate = (coefficient.Ph2 + ((0.93581 / coefficient.InputPeakCoefficient - coefficient.Ph2) / (2.0 - coefficient.Tl)) * (hdi.Tj - coefficient.Tl)) * hdi.BaseInputRate
                Else
                    hdi.InputRate = coefficient.Ph2 * hdi.BaseInputRate + ((hdi.BaseInputLow - coefficient.Ph2 * hdi.BaseInputRate) / (2.0 - coefficient.Tl)) * (hdi.Tj - coefficient.Tl)
                End If
            End If
            hdi.InputRate += temperatureCorrect.CorrectValue
            If hdi.Tj > 5.5 Or hdi.Tj < coefficient.Tl Then
                hdi.InputMax = (coefficient.Ph3 + ((1.0 - coefficient.Ph3) / (2.0 - coefficient.Tl)) * (hdi.Tj - coefficient.Tl)) * hdi.BaseInputPeak
            Else
                hdi.InputMax = (coefficient.Ph3 + ((1.0 / coefficient.InputPeakCoefficient - coefficient.Ph3) / (2.0 - coefficient.Tl)) * (hdi.Tj - coefficient.Tl)) * hdi.BaseInputPeak
            End If
            hdi.InputMax += temperatureCorrect.CorrectValue
        End If

        ' Below the minimum stage the unit cycles on the middle input scaled by XMin over PLF; in
        ' the staged path PLF is 1 once the minimum stage is covered.
        If hdi.XMin < 1.0 Then
            hdi.InputMinIntermittent = hdi.XMin * hdi.InputMiddle / hdi.PLF
        Else
            hdi.InputMinIntermittent = 0
        End If
        ' Between stages the input is BL divided by a COP interpolated linearly in outdoor
        ' temperature between two balance points: Tb–Td or Tc–Te for minimum to middle, Ta–Td or
        ' Tg–Te for middle to rated, Tmax–Ta or Tf–Tg for rated to peak, the first pair outside
        ' the band between coefficient.Tl and 5.5 degrees and the second inside it.
        If hdi.BaseInputMiddle > 1.0 Then
            If hdi.XMin = 1.0 And hdi.XMiddle < 1.0 Then
                If hdi.Tj > 5.5 Or hdi.Tj <= coefficient.Tl Then
                    hdi.InputMinToMiddleContinue = hdi.BL / (((hdi.Tb.COP - hdi.Td.COP) / (hdi.Tb.Temperature - hdi.Td.Temperature)) * (hdi.Tj - hdi.Tb.Temperature) + hdi.Tb.COP)
                Else
                    hdi.InputMinToMiddleContinue = hdi.BL / (((hdi.Tc.COP - hdi.Te.COP) / (hdi.Tc.Temperature - hdi.Te.Temperature)) * (hdi.Tj - hdi.Te.Temperature) + hdi.Te.COP)
                End If
            Else
                hdi.InputMinToMiddleContinue = 0
            End If
        Else
            hdi.InputMinToMiddleContinue = 0
        End If
        If hdi.BaseInputMiddle > 1.0 Then
            If hdi.XMiddle = 1.0 And hdi.XRate < 1.0 Then
                If hdi.Tj > 5.5 Or hdi.Tj <= coefficient.Tl Then
                    hdi.InputMiddleToRateContinue = hdi.BL / (((hdi.Td.COP - hdi.Ta.COP) / (hdi.Td.Temperature - hdi.Ta.Temperature)) * (hdi.Tj - hdi.Ta.Temperature) + hdi.Ta.COP)
                Else
                    hdi.InputMiddleToRateContinue = hdi.BL / (((hdi.Te.COP - hdi.Tg.COP) / (hdi.Te.Temperature - hdi.Tg.Temperature)) * (hdi.Tj - hdi.Tg.Temperature) + hdi.Tg.COP)
                End If
            Else
                hdi.InputMiddleToRateContinue = 0
            End If
        Else
            hdi.InputMiddleToRateContinue = 0
        End If
        If hdi.BaseInputMiddle > 1.0 Then
            If hdi.XRate = 1.0 And hdi.XMax < 1.0 Then
                If hdi.Tj > 5.5 Or hdi.Tj <= coefficient.Tl Then
                    hdi.InputRateToMaxContinue = hdi.BL / (((hdi.Ta.COP - hdi.Tmax.COP) / (hdi.Ta.Temperature - hdi.Tmax.Temperature)) * (hdi.Tj - hdi.Tmax.Temperature) + hdi.Tmax.COP)
                Else
                    hdi.InputRateToMaxContinue = hdi.BL / (((hdi.Tg.COP - hdi.Tf.COP) / (hdi.Tg.Temperature - hdi.Tf.Temperature)) * (hdi.Tj - hdi.Tf.Temperature) + hdi.Tf.COP)
                End If
            Else
                hdi.InputRateToMaxContinue = 0
            End If
        Else
            hdi.InputRateToMaxContinue = hdi.XRate * hdi.InputRate / hdi.PLF
        End If
        ' The peak input applies in full only when even the peak stage cannot cover the load.
        If hdi.BaseInputMiddle > 1.0 Then
            If hdi.XMax = 1.0 Then
                hdi.InputMaxContinue = hdi.InputMax
            Else
                hdi.InputMaxContinue = 0
            End If
        Else
            hdi.InputMaxContinue = 0
        End If
        hdi.BalanceInput = hdi.InputMinIntermittent + _
                           hdi.InputMinToMiddleContinue + _
                           hdi.InputMiddleToRateContinue + _
                           hdi.InputRateToMaxContinue + _
                           hdi.InputMaxContinue
        ' Delivered heat-pump load is capped at the peak capacity; the remainder is the heater's
        ' share.
        If hdi.BL > hdi.AbilityMax Then
            hdi.BalanceLoad = hdi.AbilityMax
        Else
            hdi.BalanceLoad = hdi.BL
        End If
        hdi.ActionPointCOP = hdi.BalanceLoad / hdi.BalanceInput
        ' For the listed Pf series the heater demand is left out of power consumption; for other
        ' series it is added while the heat pump runs. HeaterElectricPower records the heater
        ' separately in kWh for CalculateResultHeater.
        Select Case _outdoorUnit.UnitSeries
            Case UnitSeriesTypes.Series4_Pf, _
                 UnitSeriesTypes.Series5_Pf, _
                 UnitSeriesTypes.Series5_Pf3Ph
                hdi.PowerConsumption = ((hdi.BalanceInput * hdi.HourSum)) / 1000.0
            Case Else
                If Not hdi.HPOff Then
                    hdi.PowerConsumption = (hdi.BalanceInput * hdi.HourSum + hdi.Heater) / 1000.0
                Else
                    hdi.PowerConsumption = ((hdi.BalanceInput * hdi.HourSum) / 1000.0)
                End If
        End Select
        hdi.Load = (hdi.HourSum * hdi.BL) / 1000.0
        hdi.HeaterElectricPower = hdi.Heater * hdi.HourSum / 1000.0

        Return True
    End Function
#End Region

#Region " 計算結果 "
    ''' <summary>
    ''' Turns one hour's heating and cooling sums into a ResultEntity: loads and power in kWh, their
    ''' totals as the year figures, and each load divided by its power as the seasonal ratios.
    ''' </summary>
    Private Function CalculateResult(calc As Entity.CalculationGroup.CalculateInformationEntity) As Boolean
        Dim result As Entity.CalculationGroup.ResultEntity = calc.Result

        result.CoolingLoad = calc.Cooling.LoadSum
        result.CoolingPowerConsumption = calc.Cooling.PowerConsumptionSum
        result.CoolingPowerConsumptionMonth = result.CoolingPowerConsumption / 3.6
        result.HeatingLoad = calc.Heating.LoadSum
        result.HeatingPowerConsumption = calc.Heating.PowerConsumptionSum
        result.HeatingPowerConsumptionMonth = result.HeatingPowerConsumption / 5.5
        result.YearLoad = result.CoolingLoad + result.HeatingLoad
        result.YearPowerConsumption = result.CoolingPowerConsumption + result.HeatingPowerConsumption
        result.YearHeaterElectricPower = calc.Heating.HeaterElectricPowerSum
        ' The bill is rounded to whole hundreds per hour: 12 kWh gives 12 × 23 / 100 = 2.76,
        ' rounded to 3, times 100 = 300, while any hour under about 2.17 kWh rounds to 0.
        result.YearElectricityBill = RoundHarf(((result.YearPowerConsumption * 23) / 100.0), 0) * 100.0

        result.CSPF = result.CoolingLoad / result.CoolingPowerConsumption
        result.HSPF = result.HeatingLoad / result.HeatingPowerConsumption
        result.APF = result.YearLoad / result.YearPowerConsumption

        Return True
    End Function

    ''' <summary>
    ''' Heating-only results with the backup heater's electricity added to heat-pump power, so HSPF
    ''' and APF here include the heater; CSPF is fixed at 0.
    ''' </summary>
    Private Function CalculateResultHeater(calc As Entity.CalculationGroup.CalculateInformationEntity) As Boolean
        Dim result As Entity.CalculationGroup.ResultEntity = calc.ResultHeater

        result.HeatingLoad = calc.Heating.LoadSum
        result.HeatingPowerConsumption = calc.Heating.PowerConsumptionSum + calc.Heating.HeaterElectricPowerSum
        result.HeatingPowerConsumptionMonth = result.HeatingPowerConsumption / 5.5
        result.YearLoad = result.HeatingLoad
        result.YearPowerConsumption = result.HeatingPowerConsumption

        result.CSPF = 0
        result.HSPF = result.HeatingLoad / result.HeatingPowerConsumption
        result.APF = result.YearLoad / result.YearPowerConsumption

        Return True
    End Function
#End Region

    ''' <summary>
    ''' Totals used to choose block-charge bands, keyed 0 for the year, 1 to 12 for months, or month
    ''' × 100 + day for days, so 5 March is 305. Returns Nothing when block charging is off, and the
    ''' callers only index the table when it is on.
    ''' </summary>
    Private Function GetPowerConsumptionList() As Hashtable
        If _settings.ElectricityExpenseSetting.BlockChargeTypeSetting.UseCheck Then
            Dim blockPowerConsumptionList As Hashtable = New Hashtable
            Select Case _settings.ElectricityExpenseSetting.BlockChargeTypeSetting.Period
                Case PeriodTypes.Year
                    blockPowerConsumptionList.Add(0, GetResultAll.YearPowerConsumption)
                Case PeriodTypes.Month
                    For month As Integer = 1 To 12
                        blockPowerConsumptionList.Add(month, GetResultMonth(month).YearPowerConsumption)
                    Next month
                Case PeriodTypes.Day
                    For Each temperature As Entity.CalculationGroup.TemperatureEntity In _temperatureList
                        ' Day keys come from every temperature record, not only filtered hours, so
                        ' days without a calculated hour get a total of 0; ContainsKey stops the
                        ' hourly records of one day from adding the key twice.
                        Dim key As Integer = (temperature.Month * 100) + temperature.Day
                        If Not blockPowerConsumptionList.ContainsKey(key) Then
                            blockPowerConsumptionList.Add(key, GetResultDay(temperature.Month, temperature.Day).YearPowerConsumption)
                        End If
                    Next
            End Select
            Return blockPowerConsumptionList
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Heating log with one row per whole degree from the shared minimum to the heating thermo-off
    ''' temperature; for each row it scans every hour at that temperature, keeping normal and
    ''' setback hours in separate fields.
    ''' </summary>
    Public Function GetCalculateLogCollection() As Entity.CalculationGroup.CalculateLogCollection
        Dim collection As New Entity.CalculationGroup.CalculateLogCollection
        For i As Integer = _minTemperature To Convert.ToInt32(_equip.HeatingThermoOffTemperature)
            Dim log As New Entity.CalculationGroup.CalculateLogEntity
            log.Temperature = i
            For Each calc As Entity.CalculationGroup.CalculateInformationEntity In _calculateList
                If calc.Heating.HeatingDetailInformationList.Count <> 0 Then
                    If calc.Temperature = i Then
                        If Not calc.NightSetBack Then
                            ' The snapshot fields (WT, BL, BalanceLoad, Heater, capacities, PC)
                            ' are overwritten by each matching hour, so the last hour wins, while
                            ' the Hours fields accumulate across them; BalanceLoad stays in W and
                            ' is divided by 1000 only in its running sum.
                            log.WT = calc.Heating.HeatingDetailInformationList()(0).WaterTemperature
                            log.BL = calc.Heating.HeatingDetailInformationList()(0).BL / 1000
                            log.BalanceLoad = calc.Heating.HeatingDetailInformationList()(0).BalanceLoad
                            log.Heater = calc.Heating.HeatingDetailInformationList()(0).Heater / 1000
                            If Not calc.Heating.HeatingDetailInformationList()(0).HPOff Then
                                If calc.Heating.HeatingDetailInformationList()(0).BL > calc.Heating.HeatingDetailInformationList()(0).AbilityMax Then
                                    log.HPCapacity = calc.Heating.HeatingDetailInformationList()(0).AbilityMax / 1000
                                Else
                                    log.HPCapacity = calc.Heating.HeatingDetailInformationList()(0).BL / 1000
                                End If
                            Else
                                log.HPCapacity = 0
                            End If
                            log.TotalCapacity = log.HPCapacity + log.Heater
                            log.PC = calc.Heating.PowerConsumptionSum
                            log.Hours += 1
                            log.BLHours += log.BL
                            log.BalanceLoadHours += log.BalanceLoad / 1000
                            log.TotalCapacityHours += log.TotalCapacity
                            log.PCHours += log.PC
                            log.HeaterHours += log.Heater
                        Else
                            log.WTNightSetBack = calc.Heating.HeatingDetailInformationList()(0).WaterTemperature
                            log.BLNightSetBack = calc.Heating.HeatingDetailInformationList()(0).BL / 1000
                            log.BalanceLoadNightSetBack = calc.Heating.HeatingDetailInformationList()(0).BalanceLoad
                            log.HeaterNightSetBack = calc.Heating.HeatingDetailInformationList()(0).Heater / 1000
                            If Not calc.Heating.HeatingDetailInformationList()(0).HPOff Then
                                If calc.Heating.HeatingDetailInformationList()(0).BL > calc.Heating.HeatingDetailInformationList()(0).AbilityMax Then
                                    log.HPCapacityNightSetBack = calc.Heating.HeatingDetailInformationList()(0).AbilityMax / 1000
                                Else
                                    log.HPCapacityNightSetBack = calc.Heating.HeatingDetailInformationList()(0).BL / 1000
                                End If
                            Else
                                log.HPCapacityNightSetBack = 0
                            End If
                            log.TotalCapacityNightSetBack = log.HPCapacityNightSetBack + log.HeaterNightSetBack
                            log.PCNightSetBack = calc.Heating.PowerConsumptionSum
                            log.HoursNightSetBack += 1
                            log.BLHoursNightSetBack += log.BLNightSetBack
                            log.BalanceLoadHoursNightSetBack += log.BalanceLoadNightSetBack / 1000
                            log.TotalCapacityHoursNightSetBack += log.TotalCapacityNightSetBack
                            log.PCHoursNightSetBack += log.PCNightSetBack
                            log.HeaterHoursNightSetBack += log.HeaterNightSetBack
                        End If
                    End If
                End If
            Next
            ' Row totals roll into the collection-wide sums after each row, so the sums cover
            ' exactly the degrees listed.
            collection.HoursSum += log.Hours
            collection.HoursNightSetBackSum += log.HoursNightSetBack
            collection.BLHoursSum += log.BLHours
            collection.BLHoursNightSetBackSum += log.BLHoursNightSetBack
            collection.BalanceLoadHoursSum += log.BalanceLoadHours
            collection.BalanceHoursNightSetBackSum += log.BalanceLoadHoursNightSetBack
            collection.TotalCapacityHoursSum += log.TotalCapacityHours
            collection.TotalCapacityHoursNightSetBackSum += log.TotalCapacityHoursNightSetBack
            collection.PCHoursSum += log.PCHours
            collection.PCHoursNightSetBackSum += log.PCHoursNightSetBack
            collection.HeaterHoursSum += log.HeaterHours
            collection.HeaterHoursNightSetBackSum += log.HeaterHoursNightSetBack
            collection.Items.Add(log)
        Next
        Return collection
    End Function
    Public Function GetHeatingLogCollection() As Entity.CalculationGroup.CalculateLogCollection
        Return GetCalculateLogCollection()
    End Function
    ''' <summary>
    ''' Cooling counterpart from the cooling thermo-off temperature up to the shared maximum, with
    ''' no setback split, a heater of 0 and heat-pump capacity equal to the delivered load in kW.
    ''' </summary>
    Public Function GetCoolingLogCollection() As Entity.CalculationGroup.CalculateLogCollection
        Dim collection As New Entity.CalculationGroup.CalculateLogCollection
        For i As Integer = Convert.ToInt32(_equip.CoolingThermoOffTemperature) To _maxTemperature
            Dim log As New Entity.CalculationGroup.CalculateLogEntity
            log.Temperature = i
            For Each calc As Entity.CalculationGroup.CalculateInformationEntity In _calculateList
                If calc.Cooling.CoolingDetailInformationList.Count <> 0 Then
                    If calc.Temperature = i Then
                        log.WT = calc.Cooling.CoolingDetailInformationList()(0).WaterTemperature
                        log.BL = calc.Cooling.CoolingDetailInformationList()(0).BL / 1000
                        log.BalanceLoad = calc.Cooling.CoolingDetailInformationList()(0).BalanceLoad
                        log.Heater = 0
                        log.HPCapacity = calc.Cooling.CoolingDetailInformationList()(0).BalanceLoad / 1000
                        log.TotalCapacity = log.HPCapacity + log.Heater
                        log.PC = calc.Cooling.PowerConsumptionSum
                        log.Hours += 1
                        log.BLHours += log.BL
                        log.BalanceLoadHours += log.BalanceLoad / 1000
                        log.TotalCapacityHours += log.TotalCapacity
                        log.PCHours += log.PC
                        log.HeaterHours += log.Heater
                    End If
                End If
            Next
            collection.HoursSum += log.Hours

            collection.BLHoursSum += log.BLHours

            collection.BalanceLoadHoursSum += log.BalanceLoadHours
            collection.TotalCapacityHoursSum += log.TotalCapacityHours
            collection.PCHoursSum += log.PCHours
            collection.HeaterHoursSum += log.HeaterHours
            collection.Items.Add(log)
        Next
        Return collection
    End Function

    Public Function GetBackupHeaterCapacity() As Double
        Return _hydroUnit.BackupHeaterCapacity
    End Function

    ''' <summary>
    ''' Returns the detail of the first hour, in calculation order, that matches the setback flag,
    ''' whole-degree temperature and water temperature, or Nothing when none does.
    ''' </summary>
    Public Function GetEachHeatingDetailInformation(nightSetBack As Boolean, temperature As Integer, waterTemperature As Integer) As Entity.CalculationGroup.HeatingDetailInformationEntity
        For Each calc As Entity.CalculationGroup.CalculateInformationEntity In _calculateList
            If calc.Heating.HeatingDetailInformationList.Count <> 0 Then
                If calc.NightSetBack = nightSetBack _
                    AndAlso calc.Temperature = temperature _
                    AndAlso calc.Heating.HeatingDetailInformationList()(0).WaterTemperature = waterTemperature Then
                    Return calc.Heating.HeatingDetailInformationList()(0)
                End If
            End If
        Next
        Return Nothing
    End Function

#Region " IDisposable Support "
    ''' <summary>
    ''' Makes repeated Dispose calls harmless: the Shared counter is lowered only on the first call.
    ''' </summary>
    Private disposedValue As Boolean = False        ' 重複する呼び出しを検出するには

    ' このコードは、破棄可能なパターンを正しく実装できるように Visual Basic によって追加されました。
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' The Shared list and bounds are cleared only when the last live instance is disposed. The
        ' next constructor rebuilds the list whatever listupTemperature says.
        If Not Me.disposedValue Then
            _year = Nothing
            _standard = Nothing
            _temperatureList = Nothing
            _hydroUnit = Nothing
            _outdoorUnit = Nothing
            _equip = Nothing
            _waterTemperatureCollection = Nothing
            _waterTemperatureNightSetBackCollection = Nothing
            _constantCapacity = Nothing
            _coefficientCorrect = Nothing
            _settings = Nothing
            If System.Threading.Interlocked.Decrement(_instanceCount) = 0 Then
                _useTemperatureDays = Nothing
                ' These sentinel bounds make MinTemperature and MaxTemperature read as
                ' Integer.MinValue and Integer.MaxValue until the next constructor recomputes
                ' them.
                _minTemperature = Integer.MinValue
                _maxTemperature = Integer.MaxValue
            End If

        End If
        Me.disposedValue = True
    End Sub

    ' このコードは、破棄可能なパターンを正しく実装できるように Visual Basic によって追加されました。
    Public Sub Dispose() Implements IDisposable.Dispose
        ' このコードを変更しないでください。クリーンアップ コードを上の Dispose(ByVal disposing As Boolean) に記述します。
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
End Namespace
