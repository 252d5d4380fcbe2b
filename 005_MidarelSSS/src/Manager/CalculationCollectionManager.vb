' Runs an hour-by-hour heating and cooling energy simulation for every result item in a list, then
' answers totals, bills and per-temperature logs for one chosen item. The constructor marks which
' temperature rows are heating or cooling hours, keeps those rows, and fixes the lowest and
' highest rounded temperature among them. CalculateAll then sets CalculateIndex to each item in
' turn, and Calculate appends one entry per kept hour to that item's CalculateList, runs the
' heating or cooling detail model, and fills the entry's results. Every reader method acts on the
' item picked by CalculateIndex, so call CalculateAll first and set CalculateIndex before
' querying. The entities passed in are shared: their flags, sort order and lists are changed in
' place.
Option Strict On
Imports SalesSupportSoftware.Common
Imports VALRIVIA.Framework.Util
Imports VALRIVIA.Framework.Util.NumberUtils
Imports Midarel.SSS.Entity.CalculationGroup
Imports Midarel.SSS.Entity.ProjectGroup
Imports Midarel.SSS.Entity.SettingGroup

Namespace Manager
    Public Class CalculationCollectionManager
        Implements IDisposable
        ''' <summary>
        ''' Number of tariff slots per weekday in AccountInformationList; GetElectricityBill
        ''' combines it with the weekday and the zero-based hour to find a slot.
        ''' </summary>
        Private Const HoursPerDay As Integer = 24
        ''' <summary>
        ''' Year used to turn each row's month and day into a Date for run windows, weekdays and
        ''' week numbers, so it must be a year in which every row's date exists.
        ''' </summary>
        Private _year As Integer
        Private _standard As StandardEntity
        ''' <summary>
        ''' Caller's rows, shared by reference; GetUseTemperatureDays overwrites their UseHeating,
        ''' UseCooling and UseNightSetBack flags, and the Day period of GetPowerConsumptionList
        ''' reads their dates.
        ''' </summary>
        Private _temperatureList As List(Of TemperatureEntity)
        Private _inputInformation As InputInformationEntity
        Private _equip As EquipmentSelectionConditionsEntity
        Private _waterTemperatureCollection As WaterTemperatureCollection
        Private _waterTemperatureNightSetBackCollection As WaterTemperatureCollection
        ''' <summary>
        ''' Lowest and highest rounded temperature among the kept hours, fixed once in the
        ''' constructor; they bound the heating and cooling temperature ranges, the row tables and
        ''' the log loops, and _minTemperature also sets the design heating load BLh.
        ''' </summary>
        Private _minTemperature As Integer
        Private _maxTemperature As Integer
        Private _settings As SettingEntity
        ''' <summary>
        ''' The subset of _temperatureList flagged as a heating hour, a cooling hour or both;
        ''' Calculate walks only these rows.
        ''' </summary>
        Private _useTemperatureDays As List(Of TemperatureEntity)
        ''' <summary>
        ''' The caller's own list object; each item's CalculateList receives the per-hour entries,
        ''' and Dispose empties this same list.
        ''' </summary>
        Private _calculateResultDataList As List(Of CalculateResultData)

        ''' <summary>
        ''' Only stores the arguments and prepares the hour selection; no calculation runs until
        ''' CalculateAll is called.
        ''' </summary>
        Public Sub New(ByVal year As Integer, ByVal standard As StandardEntity, ByVal temperatureList As List(Of TemperatureEntity), ByVal inputInformation As InputInformationEntity,
                       ByVal equip As EquipmentSelectionConditionsEntity, waterTemperatureCollection As WaterTemperatureCollection, ByVal waterTemperatureNightSetBackCollection As WaterTemperatureCollection,
                       ByVal settings As SettingEntity, ByVal calculateResultList As List(Of CalculateResultData))
            _year = year
            _standard = standard
            _temperatureList = temperatureList
            _inputInformation = inputInformation
            _equip = equip
            _waterTemperatureCollection = waterTemperatureCollection
            _waterTemperatureNightSetBackCollection = waterTemperatureNightSetBackCollection
            _settings = settings
            _calculateResultDataList = calculateResultList

            ' This must come first: GetMinTemperature and GetMaxTemperature iterate
            ' _useTemperatureDays, which this call builds.
            GetUseTemperatureDays()
            _minTemperature = GetMinTemperature()
            _maxTemperature = GetMaxTemperature()

        End Sub

        ''' <summary>
        ''' Position in _calculateResultDataList of the item that Calculate writes to and every Get
        ''' method reads; it starts at 0 and CalculateAll leaves it at the last index.
        ''' </summary>
        Public Property CalculateIndex As Integer

        ''' <summary>
        ''' Looked up again on every access, so changing CalculateIndex switches all later reads at
        ''' once; an index outside the list makes the List indexer throw
        ''' ArgumentOutOfRangeException.
        ''' </summary>
        Private ReadOnly Property ShowCalculateData() As CalculateResultData
            Get
                Return _calculateResultDataList(CalculateIndex)
            End Get
        End Property

        ''' <summary>
        ''' Classifies every temperature row and collects the rows that need a calculation. An hour
        ''' is a heating hour when its date lies in a heating window and the heating schedule says
        ''' Run for that weekday and hour. It is a cooling hour when cooling is enabled, the date
        ''' lies in the cooling window and the cooling schedule says Run. An hour can be both.
        ''' </summary>
        Private Sub GetUseTemperatureDays()
            _useTemperatureDays = New List(Of TemperatureEntity)()
            ' BinarySearch below gives correct results only on a sorted list, so the setback list
            ' is sorted here whenever setback is enabled, before any lookup.
            If (_equip.NightSetBackCheck) Then _settings.NightSetBackSetting.NightSetBackList.Sort()
            For Each temp In _temperatureList
                ' Flags are cleared first because the rows are shared entities and may still hold
                ' flags from an earlier manager.
                temp.UseCooling = False
                temp.UseHeating = False
                temp.UseNightSetBack = False
                ' The date is built as "year/month/day" and parsed with the invariant culture, so
                ' the result does not depend on the machine's date format.
                Dim dayTime As Date = Convert.ToDateTime(String.Format("{0}/{1}/{2}", _year, temp.Month, temp.Day), Globalization.CultureInfo.InvariantCulture)
                ' VB gives And priority over Or, so the test reads: all-year use, or inside the
                ' first heating window, or inside the second one; the window bounds are compared
                ' inclusively at both ends.
                If (_equip.UseAllYearCheck Or
                    _equip.HeatingRunTimeStart <= dayTime And _equip.HeatingRunTimeEnd >= dayTime Or
                    _equip.HeatingRunTimeStart2 <= dayTime And _equip.HeatingRunTimeEnd2 >= dayTime) Then
                    ' The schedule is queried with the weekday and Hour minus one, the same
                    ' zero-based hour that Calculate later stores in calc.Hour.
                    If (_equip.GetHeatingRun(dayTime.DayOfWeek, temp.Hour - 1) = RunTypes.Run) Then
                        temp.UseHeating = True
                        ' Night setback is marked only for heating hours whose temperature, after
                        ' RoundHarf to 0 digits and conversion to Integer, is at or below the
                        ' heating thermo-off temperature, because only those hours reach the
                        ' heating model.
                        If (Convert.ToInt32(RoundHarf(temp.Temperature, 0)) <= _inputInformation.HeatingThermoOffTemperature) Then
                            If (_equip.NightSetBackCheck) Then
                                ' A non-negative index means an entry equal to (weekday, hour,
                                ' Yes) exists under the list's own ordering; a negative index, or
                                ' a matching slot marked otherwise, leaves the flag False.
                                If (_settings.NightSetBackSetting.NightSetBackList.BinarySearch(New NightSetBackListEntity(dayTime.DayOfWeek, temp.Hour - 1, NightSetBackTypes.Yes)) > -1) Then
                                    temp.UseNightSetBack = True
                                End If
                            End If
                        End If
                    End If
                End If

                ' The cooling test does not depend on the heating result and has a single date
                ' window; there is no all-year switch for cooling.
                If (_equip.UseCoolingCheck) Then
                    If (_equip.CoolingRunTimeStart <= dayTime And _equip.CoolingRunTimeEnd >= dayTime) Then
                        If (_equip.GetCoolingRun(dayTime.DayOfWeek, temp.Hour - 1) = RunTypes.Run) Then
                            temp.UseCooling = True
                        End If
                    End If
                End If

                ' Rows with neither flag are dropped, so they never appear in CalculateList,
                ' totals, bills or logs.
                If (temp.UseHeating Or temp.UseCooling) Then
                    _useTemperatureDays.Add(temp)
                End If

            Next
        End Sub

        ''' <summary>
        ''' Runs the simulation for every result item in list order, reusing the same kept hours for
        ''' each item. Nothing in this class removes entries from CalculateList, so a second call
        ''' appends a second set of entries to every item.
        ''' </summary>
        Public Sub CalculateAll()
            _settings.NightSetBackSetting.NightSetBackList.Sort()
            _waterTemperatureCollection.Items.Sort()
            _waterTemperatureNightSetBackCollection.Items.Sort()

            _equip.HeatingRunTimeList.Sort()
            _equip.CoolingRunTimeList.Sort()

            ' Calculate reads the current item through ShowCalculateData, so CalculateIndex has to
            ' be set before each call.
            For i As Integer = 0 To _calculateResultDataList.Count - 1
                CalculateIndex = i
                Calculate()

            Next
        End Sub

        ''' <summary>
        ''' Builds one CalculateInformationEntity per kept hour for the current item and runs the
        ''' heating or cooling model on it. The entry is appended before it is filled. If the
        ''' heating model returns False, the hour is skipped and its entry stays in the list without
        ''' results. The function returns False only if a result step fails, which the shown result
        ''' steps never do.
        ''' </summary>
        Private Function Calculate() As Boolean
            For Each temp In _useTemperatureDays
                Dim calc As New CalculateInformationEntity()
                ' Added first, so an hour skipped by Continue For still appears in CalculateList
                ' with its date fields set and no results computed.
                ShowCalculateData.CalculateList.Add(calc)
                calc.Month = temp.Month
                calc.Day = temp.Day
                ' Stored zero-based so that Weekday * HoursPerDay + Hour addresses the tariff
                ' table directly; for example, a row Hour of 14 becomes 13.
                calc.Hour = temp.Hour - 1
                calc.Weekday = temp.GetWeekday(_year)
                calc.Temperature = Convert.ToInt32(RoundHarf(temp.Temperature, 0))
                ' Fixed constants used by the models: Q29 sets the cooling capacity slope, P29
                ' sets the cooling input slope, and CD is the degradation factor in both part-load
                ' factors.
                calc.Q29 = 1.077
                calc.P29 = 0.914
                calc.CD = 0.25

                ' Design heating load from the equipment's thermo-off temperature and the coldest
                ' kept hour; with RequiredCapacity 8, thermo-off 16 and minimum -4 it is 8 * 16 /
                ' (16 - (-4)) = 6.4. It is the same for every hour.
                calc.BLh = _equip.RequiredCapacity * _equip.HeatingThermoOffTemperature / (_equip.HeatingThermoOffTemperature - _minTemperature)
                ' The cooling load is derived from the heating one: 6.4 / 0.82 / 1.25 is about
                ' 6.244.
                calc.BLc = calc.BLh / 0.82 / 1.25

                calc.NightSetBack = False
                ' Heating wins when an hour is both a heating and a cooling hour and is at or
                ' below the heating thermo-off temperature. The cooling model runs only when
                ' heating does not apply and the temperature is at or above the cooling thermo-off
                ' temperature. Any other hour gets zero heating and cooling sums.
                If (temp.UseHeating) Then
                    If (calc.Temperature <= _inputInformation.HeatingThermoOffTemperature) Then
                        calc.NightSetBack = temp.UseNightSetBack
                        ' A False result means the heating model found no water-temperature
                        ' constants. The hour's results are then not computed, and its entry keeps
                        ' whatever Result it was created with.
                        If Not CalculateHeating(calc) Then Continue For
                    Else
                        If (temp.UseCooling) Then
                            If (calc.Temperature >= _inputInformation.CoolingThermoOffTemperature) Then
                                If Not CalculateCooling(calc) Then Continue For
                            End If
                        End If
                    End If
                Else
                    If (temp.UseCooling) Then
                        If (calc.Temperature >= _inputInformation.CoolingThermoOffTemperature) Then
                            If Not CalculateCooling(calc) Then Continue For
                        End If
                    End If
                End If

                ' Both result steps run for every hour that was not skipped, including hours where
                ' neither model ran.
                If Not CalculateResult(calc) Then Return False
                If Not CalculateResultHeater(calc) Then Return False

            Next
            Return True
        End Function

        ''' <summary>
        ''' Sums the four stored result values over every entry of the current item, whether or not
        ''' a model ran for that hour.
        ''' </summary>
        Public Function GetResultAll() As ResultEntity
            Dim result As New ResultEntity
            For Each calc In ShowCalculateData.CalculateList
                result.YearPowerConsumption += calc.Result.YearPowerConsumption
                result.YearHeaterElectricPower += calc.Result.YearHeaterElectricPower
                result.YearLoad += calc.Result.YearLoad
                result.YearElectricityBill += calc.Result.YearElectricityBill
            Next
            Return result
        End Function

        ''' <summary>
        ''' Like GetResultAll but limited to one month, and without YearHeaterElectricPower, which
        ''' stays at the ResultEntity default.
        ''' </summary>
        Public Function GetResultMonth(ByVal month As Integer) As ResultEntity
            Dim result As New ResultEntity
            For Each calc In ShowCalculateData.CalculateList
                If (calc.Month <> month) Then Continue For
                result.YearPowerConsumption += calc.Result.YearPowerConsumption
                result.YearLoad += calc.Result.YearLoad
                result.YearElectricityBill += calc.Result.YearElectricityBill
            Next
            Return result
        End Function

        ''' <summary>
        ''' Limited to the entries whose date falls in the given week number; heater power is not
        ''' summed.
        ''' </summary>
        Public Function GetResultWeek(ByVal week As Integer) As ResultEntity
            Dim result As New ResultEntity
            For Each calc In ShowCalculateData.CalculateList
                Dim dayTime As Date = Convert.ToDateTime(String.Format("{0}/{1}/{2}", _year.ToString(), calc.Month.ToString(), calc.Day.ToString()), Globalization.CultureInfo.InvariantCulture)
                ' The week number follows the current culture's calendar, week rule and first day
                ' of week, so the same entry can fall in different weeks on machines with
                ' different regional settings.
                Dim weekNum = Globalization.CultureInfo.CurrentCulture.Calendar.GetWeekOfYear(dayTime, Globalization.CultureInfo.CurrentCulture.DateTimeFormat.CalendarWeekRule, Globalization.CultureInfo.CurrentCulture.DateTimeFormat.FirstDayOfWeek)
                If (weekNum <> week) Then Continue For
                result.YearPowerConsumption += calc.Result.YearPowerConsumption
                result.YearLoad += calc.Result.YearLoad
                result.YearElectricityBill += calc.Result.YearElectricityBill
            Next
            Return result
        End Function

        ''' <summary>
        ''' Limited to the entries for one month and day; a date without kept hours returns an empty
        ''' ResultEntity.
        ''' </summary>
        Public Function GetResultDay(ByVal month As Integer, ByVal day As Integer) As ResultEntity
            Dim result As New ResultEntity
            For Each calc In ShowCalculateData.CalculateList
                If (calc.Month <> month Or calc.Day <> day) Then Continue For
                result.YearPowerConsumption += calc.Result.YearPowerConsumption
                result.YearLoad += calc.Result.YearLoad
                result.YearElectricityBill += calc.Result.YearElectricityBill
            Next
            Return result
        End Function

        ''' <summary>
        ''' Returns one row per integer temperature from _minTemperature to the input heating
        ''' thermo-off temperature, with J counting from 1. For example, with minimum -4 and
        ''' thermo-off 16 that is 21 rows, and Tj -4 gets J 1. The rows are then filled with the
        ''' detail values computed for the current item.
        ''' </summary>
        Public Function GetHeatingDetailInformationListAll() As List(Of HeatingDetailInformationEntity)
            Dim heatingDetailInformationList As New List(Of HeatingDetailInformationEntity)
            For temperature = _minTemperature To Convert.ToInt32(_inputInformation.HeatingThermoOffTemperature)
                heatingDetailInformationList.Add(New HeatingDetailInformationEntity())
                heatingDetailInformationList(heatingDetailInformationList.Count - 1).J = temperature - _minTemperature + 1
                heatingDetailInformationList(heatingDetailInformationList.Count - 1).Tj = temperature
            Next
            For Each calc In ShowCalculateData.CalculateList
                For Each h In calc.Heating.HeatingDetailInformationList
                    ' CalculateHeating keeps Tj within the table's range, so h.Tj -
                    ' _minTemperature is a valid index; Tj 2 with minimum -4 lands in row 6. When
                    ' several hours share a temperature, the last one in CalculateList overwrites
                    ' the earlier ones.
                    Dim temp = heatingDetailInformationList(h.Tj - _minTemperature)
                    temp.BL = h.BL
                    temp.AbilityRate = h.AbilityRate
                    temp.AbilityMiddle = h.AbilityMiddle
                    temp.AbilityMax = h.AbilityMax
                Next
            Next
            Return heatingDetailInformationList
        End Function

        ''' <summary>
        ''' Returns True when block charging is off. Otherwise it returns False as soon as one
        ''' entry's period consumption lies inside no band of QuantityConsumedAccountList. A Period
        ''' value that matches no Case, or an empty band list, counts as matching no band. An empty
        ''' CalculateList gives True.
        ''' </summary>
        Public Function CheckBlockChargeTypeSetting() As Boolean
            ' Built before the UseCheck test; when block charging is off it is Nothing and is
            ' never indexed.
            Dim powerConsumptionList = GetPowerConsumptionList()
            If Not _settings.ElectricityExpenseSetting.BlockChargeTypeSetting.UseCheck Then Return True
            For Each calc In ShowCalculateData.CalculateList
                Dim quantityConsumedAccount = New QuantityConsumedAccountEntity
                ' Starts True and becomes False once a band containing the consumption is found,
                ' so True at the end means no band matched; both band bounds are inclusive.
                Dim isInRange = True
                For Each qca In _settings.ElectricityExpenseSetting.BlockChargeTypeSetting.QuantityConsumedAccountList
                    Select Case _settings.ElectricityExpenseSetting.BlockChargeTypeSetting.Period
                        Case PeriodTypes.Year
                            If (CDbl(powerConsumptionList(0)) >= qca.QuantityConsumedStart And CDbl(powerConsumptionList(0)) <= qca.QuantityConsumedEnd) Then
                                isInRange = False
                                Exit For
                            End If
                        Case PeriodTypes.Month
                            If (CDbl(powerConsumptionList(calc.Month)) >= qca.QuantityConsumedStart And CDbl(powerConsumptionList(calc.Month)) <= qca.QuantityConsumedEnd) Then
                                isInRange = False
                                Exit For
                            End If
                        Case PeriodTypes.Day
                            If (CDbl(powerConsumptionList(calc.Month * 100 + calc.Day)) >= qca.QuantityConsumedStart And CDbl(powerConsumptionList(calc.Month * 100 + calc.Day)) <= qca.QuantityConsumedEnd) Then
                                isInRange = False
                                Exit For
                            End If

                    End Select
                Next

                ' The first entry whose consumption has no band decides the result; later entries
                ' are not checked.
                If isInRange Then Return False
            Next
            Return True
        End Function

        ''' <summary>
        ''' Bills only the hours whose cooling model produced a detail, using the same per-hour
        ''' pricing as GetElectricityBill(calc, list). The sum goes through RoundHarf with the
        ''' configured display digits only at the end, not per hour.
        ''' </summary>
        Public Function GetCoolingElectricityBill() As Double
            Dim electricityBill As Double = 0.0
            Dim powerConsumptionList = GetPowerConsumptionList()
            Dim powerConsumption As Double
            For Each calc In ShowCalculateData.CalculateList
                If (calc.Cooling.CoolingDetailInformationList.Count > 0) Then
                    electricityBill += GetElectricityBill(calc, powerConsumptionList)
                    powerConsumption += calc.Result.YearPowerConsumption
                    powerConsumption += 0
                End If
            Next
            ' Rounding happens once on the total, so per-hour fractions are kept until here.
            Return RoundHarf(electricityBill, _settings.DisplayAndUnitSetting.DigitSetting)
        End Function

        ''' <summary>
        ''' Same as the cooling bill, but selects hours whose heating detail list is not empty;
        ''' hours skipped because the temperature is outside the heating range are not billed.
        ''' </summary>
        Public Function GetHeatingElectricityBill() As Double
            Dim electricityBill As Double = 0
            Dim powerConsumptionList = GetPowerConsumptionList()
            Dim powerConsumption As Double
            For Each calc In ShowCalculateData.CalculateList
                If (calc.Heating.HeatingDetailInformationList.Count > 0) Then
                    electricityBill += GetElectricityBill(calc, powerConsumptionList)
                    powerConsumption += calc.Result.YearPowerConsumption
                    powerConsumption += 0
                End If
            Next
            Return RoundHarf(electricityBill, _settings.DisplayAndUnitSetting.DigitSetting)
        End Function

        ''' <summary>
        ''' Bills every entry of the current item, including entries with neither a heating nor a
        ''' cooling detail, then passes the total through RoundHarf with the display digits.
        ''' </summary>
        Public Function GetElectricityBill() As Double
            Dim electricityBill As Double = 0
            Dim powerConsumptionList = GetPowerConsumptionList()
            Dim powerConsumption As Double
            For Each calc In ShowCalculateData.CalculateList
                electricityBill += GetElectricityBill(calc, powerConsumptionList)
                powerConsumption += calc.Result.YearPowerConsumption
                powerConsumption += 0
            Next
            Return RoundHarf(electricityBill, _settings.DisplayAndUnitSetting.DigitSetting)
        End Function

        ''' <summary>
        ''' Prices one hour's YearPowerConsumption. With block charging on, the unit prices come
        ''' from the chosen band; otherwise they come from the flat tariff. In both cases the price
        ''' is either the uniform one or the High, Middle or Low one that the hour's tariff slot
        ''' selects. A slot step matching no Case adds nothing.
        ''' </summary>
        Public Function GetElectricityBill(ByVal calc As CalculateInformationEntity, ByVal blockChargeList As Hashtable) As Double
            Dim electricityBill As Double = 0
            If (_settings.ElectricityExpenseSetting.BlockChargeTypeSetting.UseCheck) Then
                Dim quantityConsumedAccount = New QuantityConsumedAccountEntity()
                ' The loop assigns each band in turn and stops at the first band that contains the
                ' period consumption. If none matches, the last band stays selected; if the list
                ' is empty, the fresh empty entity is used. For example, with bands 0-100 and
                ' 101-300, monthly consumption 500 is priced with the 101-300 band.
                For Each qca In _settings.ElectricityExpenseSetting.BlockChargeTypeSetting.QuantityConsumedAccountList
                    quantityConsumedAccount = qca
                    Select Case _settings.ElectricityExpenseSetting.BlockChargeTypeSetting.Period
                        Case PeriodTypes.Year
                            If (CDbl(blockChargeList(0)) >= qca.QuantityConsumedStart And CDbl(blockChargeList(0)) <= qca.QuantityConsumedEnd) Then
                                Exit For
                            End If
                        Case PeriodTypes.Month
                            If (CDbl(blockChargeList(calc.Month)) >= qca.QuantityConsumedStart And CDbl(blockChargeList(calc.Month)) <= qca.QuantityConsumedEnd) Then
                                Exit For
                            End If
                        Case PeriodTypes.Day
                            If (CDbl(blockChargeList(calc.Month * 100 + calc.Day)) >= qca.QuantityConsumedStart And CDbl(blockChargeList(calc.Month * 100 + calc.Day)) <= qca.QuantityConsumedEnd) Then
                                Exit For
                            End If
                    End Select
                Next

                ' With uniform pricing the slot table is not read; for example, 1.2 consumed at a
                ' uniform price of 25 adds 30.
                Select Case _settings.ElectricityExpenseSetting.RateChargeTypeSetting.AccountType
                    Case AccountTypes.Uniform
                        electricityBill += calc.Result.YearPowerConsumption * CDbl(quantityConsumedAccount.Uniform)
                    Case Else
                        ' The tariff table holds 24 entries per weekday, indexed CInt(Weekday) *
                        ' HoursPerDay + Hour, so Weekday 2 at hour 13 reads entry 61.
                        Dim accountStep = _settings.ElectricityExpenseSetting.RateChargeTypeSetting.AccountInformationList(CInt(calc.Weekday) * HoursPerDay + calc.Hour).AccountStep
                        Select Case accountStep
                            Case AccountStepTypes.High
                                electricityBill += calc.Result.YearPowerConsumption * CDbl(quantityConsumedAccount.High)
                            Case AccountStepTypes.Middle
                                electricityBill += calc.Result.YearPowerConsumption * CDbl(quantityConsumedAccount.Middle)
                            Case AccountStepTypes.Low
                                electricityBill += calc.Result.YearPowerConsumption * CDbl(quantityConsumedAccount.Low)
                        End Select
                End Select
            Else
                ' Without block charging the band table is ignored and blockChargeList may be
                ' Nothing, since it is never indexed on this path.
                Select Case _settings.ElectricityExpenseSetting.RateChargeTypeSetting.AccountType
                    Case AccountTypes.Uniform
                        electricityBill += calc.Result.YearPowerConsumption * _settings.ElectricityExpenseSetting.RateChargeTypeSetting.UniformAccount
                    Case Else
                        Dim accountStep = _settings.ElectricityExpenseSetting.RateChargeTypeSetting.AccountInformationList(CInt(calc.Weekday) * HoursPerDay + calc.Hour).AccountStep
                        Select Case accountStep
                            Case AccountStepTypes.High
                                electricityBill += calc.Result.YearPowerConsumption * _settings.ElectricityExpenseSetting.RateChargeTypeSetting.HighAccount
                            Case AccountStepTypes.Middle
                                electricityBill += calc.Result.YearPowerConsumption * _settings.ElectricityExpenseSetting.RateChargeTypeSetting.MiddleAccount
                            Case AccountStepTypes.Low
                                electricityBill += calc.Result.YearPowerConsumption * _settings.ElectricityExpenseSetting.RateChargeTypeSetting.LowAccount
                        End Select
                End Select
            End If
            Return electricityBill
        End Function

        ''' <summary>
        ''' Adds the per-hour bills for one month without the RoundHarf step that the whole-year
        ''' bill methods apply.
        ''' </summary>
        Public Function GetElectricityBillMonth(ByVal month As Integer) As Double
            Dim electricityBill As Double = 0
            Dim powerConsumptionList = GetPowerConsumptionList()
            For Each calc In ShowCalculateData.CalculateList
                If (calc.Month = month) Then
                    electricityBill += GetElectricityBill(calc, powerConsumptionList)
                End If
            Next
            Return electricityBill
        End Function

        ''' <summary>
        ''' Adds the per-hour bills for one culture-dependent week number, computed the same way as
        ''' in GetResultWeek, and without the final RoundHarf step.
        ''' </summary>
        Public Function GetElectricityBillWeek(ByVal week As Integer) As Double
            Dim electricityBill As Double = 0
            Dim powerConsumptionList = GetPowerConsumptionList()
            For Each calc In ShowCalculateData.CalculateList
                Dim dayTime As Date = Convert.ToDateTime(String.Format("{0}/{1}/{2}", _year.ToString(), calc.Month.ToString(), calc.Day.ToString()), Globalization.CultureInfo.InvariantCulture)
                Dim weekNum = Globalization.CultureInfo.CurrentCulture.Calendar.GetWeekOfYear(dayTime, Globalization.CultureInfo.CurrentCulture.DateTimeFormat.CalendarWeekRule, Globalization.CultureInfo.CurrentCulture.DateTimeFormat.FirstDayOfWeek)
                If weekNum = week Then
                    electricityBill += GetElectricityBill(calc, powerConsumptionList)
                End If
            Next
            Return electricityBill
        End Function

        ''' <summary>
        ''' Runs the cooling model for one hour and adds its power and load to the entry's cooling
        ''' sums. An hour above _maxTemperature or below the cooling thermo-off temperature returns
        ''' True with an empty detail list and unchanged sums. Each modeled hour gets exactly one
        ''' detail with J 1 and HourSum 1.
        ''' </summary>
        Private Function CalculateCooling(ByVal calc As CalculateInformationEntity) As Boolean
            calc.Cooling.CoolingDetailInformationList.Clear()
            ' Clearing first makes sure the list holds at most this hour's single detail, which
            ' the log and bill methods read as element 0.
            If calc.Temperature > _maxTemperature OrElse calc.Temperature < _inputInformation.CoolingThermoOffTemperature Then Return True

            Dim cdi As CoolingDetailInformationEntity
            With calc
                cdi = New CoolingDetailInformationEntity()
                cdi.J = 1
                cdi.Tj = calc.Temperature
                cdi.HourSum = 1
                If Not CalculateCoolingDetail(calc, cdi) Then Return False
                .Cooling.CoolingDetailInformationList.Add(cdi)
                .Cooling.PowerConsumptionSum += cdi.PowerConsumption
                .Cooling.LoadSum += cdi.Load
            End With
            Return True
        End Function

        ''' <summary>
        ''' Computes one hour of cooling performance. Base capacities at three stages (min, middle,
        ''' rate) come from the set water temperature. For each stage the code solves the balance
        ''' point with the cooling load line, then interpolates COP between balance points to price
        ''' part-load operation at Tj. The input for the hour is the sum of the operating-mode
        ''' terms.
        ''' </summary>
        Private Function CalculateCoolingDetail(ByVal calc As CalculateInformationEntity, ByRef cdi As CoolingDetailInformationEntity) As Boolean
            With calc.Cooling
                ' Zero point of the cooling load line: BL is 0 at the equipment's cooling
                ' thermo-off temperature minus one and reaches BLc at _standard.Tc.
                Dim temperatureDiff = Convert.ToInt32(_equip.CoolingThermoOffTemperature) - 1
                cdi.WaterTemperature = Convert.ToInt32(_inputInformation.CoolingSetTemperature)

                ' Base values are straight lines in the cooling set temperature. For Unit8kW at 7,
                ' the rated ability is 0.1979 * 7 + 4.5989 = 5.9842 and the rated input is (0.0122
                ' * 7 + 2.0425) * 1000 = 2127.9. A capacity type that matches no Case sets no base
                ' values here.
                Select Case ShowCalculateData.OutdoorUnit.CapacityType
                    Case CapacityTypes.Unit8kW
                        cdi.BaseAbilityRate = 0.1979 * _inputInformation.CoolingSetTemperature + 4.5989
                        cdi.BaseInputRate = (0.0122 * _inputInformation.CoolingSetTemperature + 2.0425) * 1000
                        cdi.BaseAbilityMiddle = 0.0991 * _inputInformation.CoolingSetTemperature + 2.3052
                        cdi.BaseInputMiddle = (-0.02 * _inputInformation.CoolingSetTemperature + 1.28) * 1000
                    Case CapacityTypes.Unit11kW
                        cdi.BaseAbilityRate = 0.3116 * _inputInformation.CoolingSetTemperature + 7.7193
                        cdi.BaseInputRate = (0.0167 * _inputInformation.CoolingSetTemperature + 3.417) * 1000
                        cdi.BaseAbilityMiddle = 0.1494 * _inputInformation.CoolingSetTemperature + 3.9447
                        cdi.BaseInputMiddle = (-0.028 * _inputInformation.CoolingSetTemperature + 1.8576) * 1000
                    Case CapacityTypes.Unit14kW
                        cdi.BaseAbilityRate = 0.3182 * _inputInformation.CoolingSetTemperature + 8.9467
                        cdi.BaseInputRate = (0.0187 * _inputInformation.CoolingSetTemperature + 3.9685) * 1000
                        cdi.BaseAbilityMiddle = 0.1588 * _inputInformation.CoolingSetTemperature + 4.4457
                        cdi.BaseInputMiddle = (-0.0311 * _inputInformation.CoolingSetTemperature + 2.1273) * 1000
                End Select

                ' Ability is scaled by 1000 to match the input scale; the Unit8kW example gives
                ' 5.9842 * 1000 / 2127.9, about 2.81.
                cdi.BaseCOPRate = cdi.BaseAbilityRate * 1000 / cdi.BaseInputRate
                cdi.BaseCOPMiddle = cdi.BaseAbilityMiddle * 1000 / cdi.BaseInputMiddle

                ' Zero abilities are replaced by a tiny positive value so that the balance-point
                ' and load-ratio divisions below have a nonzero divisor.
                If (cdi.BaseAbilityMiddle = 0.0) Then cdi.BaseAbilityMiddle = 0.0000000001
                If (cdi.BaseAbilityMin = 0.0) Then cdi.BaseAbilityMin = 0.0000000001
                If (cdi.BaseAbilityMiddle = 0.0) Then cdi.BaseInputMiddle = cdi.BaseAbilityMin * 1000 / cdi.BaseCOPRate
                ' The min-stage input is derived from the middle COP, so BaseCOPMin works out
                ' equal to BaseCOPMiddle.
                cdi.BaseInputMin = cdi.BaseAbilityMin * 1000 / cdi.BaseCOPMiddle
                cdi.BaseCOPMin = cdi.BaseAbilityMin * 1000 / cdi.BaseInputMin

                ' These two lines solve for the temperature where the capacity line base * (1 +
                ' (Q29 - 1) / 6 * (35 - T)) meets the load line BLc * (T - diff) / (Tc - diff).
                ' Point Ta does this with the min base, Tc with the middle base and Tb with the
                ' rated base. Each point's BL, ability, input and COP are then evaluated at that
                ' temperature.
                cdi.Ta.Temperature = cdi.BaseAbilityMin * (1 + (calc.Q29 - 1) / 6 * 35) + temperatureDiff / (_standard.Tc - temperatureDiff) * calc.BLc
                cdi.Ta.Temperature = cdi.Ta.Temperature / (calc.BLc / (_standard.Tc - temperatureDiff) + (calc.Q29 - 1) / 6 * cdi.BaseAbilityMin)
                cdi.Ta.BL = calc.BLc * (cdi.Ta.Temperature - temperatureDiff) / (_standard.Tc - temperatureDiff) * 1000
                cdi.Ta.Ability = (1 + (calc.Q29 - 1) / 6 * (35 - cdi.Ta.Temperature)) * cdi.BaseAbilityMin * 1000
                cdi.Ta.Input = (1 + (1 - calc.P29) / 6 * (cdi.Ta.Temperature - 35)) * cdi.BaseInputMin
                cdi.Ta.COP = cdi.Ta.Ability / cdi.Ta.Input

                cdi.Tc.Temperature = cdi.BaseAbilityMiddle * (1 + (calc.Q29 - 1) / 6 * 35) + temperatureDiff / (_standard.Tc - temperatureDiff) * calc.BLc
                cdi.Tc.Temperature = cdi.Tc.Temperature / (calc.BLc / (_standard.Tc - temperatureDiff) + (calc.Q29 - 1) / 6 * cdi.BaseAbilityMiddle)
                cdi.Tc.BL = calc.BLc * (cdi.Tc.Temperature - temperatureDiff) / (_standard.Tc - temperatureDiff) * 1000
                cdi.Tc.Ability = (1 + (calc.Q29 - 1) / 6 * (35 - cdi.Tc.Temperature)) * cdi.BaseAbilityMiddle * 1000
                cdi.Tc.Input = (1 + (1 - calc.P29) / 6 * (cdi.Tc.Temperature - 35)) * cdi.BaseInputMiddle
                cdi.Tc.COP = cdi.Tc.Ability / cdi.Tc.Input

                cdi.Tb.Temperature = cdi.BaseAbilityRate * (1 + (calc.Q29 - 1) / 6 * 35) + temperatureDiff / (_standard.Tc - temperatureDiff) * calc.BLc
                cdi.Tb.Temperature = cdi.Tb.Temperature / (calc.BLc / (_standard.Tc - temperatureDiff) + (calc.Q29 - 1) / 6 * cdi.BaseAbilityRate)
                cdi.Tb.BL = calc.BLc * (cdi.Tb.Temperature - temperatureDiff) / (_standard.Tc - temperatureDiff) * 1000
                cdi.Tb.Ability = (1 + (calc.Q29 - 1) / 6 * (35 - cdi.Tb.Temperature)) * cdi.BaseAbilityRate * 1000
                cdi.Tb.Input = (1 + (1 - calc.P29) / 6 * (cdi.Tb.Temperature - 35)) * cdi.BaseInputRate
                cdi.Tb.COP = cdi.Tb.Ability / cdi.Tb.Input

                ' Cooling load at this hour's temperature; with BLc 6.244, diff 23 and a standard
                ' Tc of 35, Tj 30 gives 6.244 * 7 / 12 * 1000, about 3642.
                cdi.BL = calc.BLc * (cdi.Tj - temperatureDiff) / (_standard.Tc - temperatureDiff) * 1000

                cdi.AbilityMin = (1 + (calc.Q29 - 1) / 6 * (35 - cdi.Tj)) * cdi.BaseAbilityMin * 1000
                cdi.AbilityMiddle = (1 + (calc.Q29 - 1) / 6 * (35 - cdi.Tj)) * cdi.BaseAbilityMiddle * 1000
                cdi.AbilityRate = (1 + (calc.Q29 - 1) / 6 * (35 - cdi.Tj)) * cdi.BaseAbilityRate * 1000

                ' Load ratios against each stage's capacity, capped at 1; a ratio of 1 means the
                ' stage alone cannot cover the load.
                If (cdi.BL < cdi.AbilityMin) Then cdi.XMin = cdi.BL / cdi.AbilityMin Else cdi.XMin = 1
                If (cdi.BL < cdi.AbilityMiddle) Then cdi.XMiddle = cdi.BL / cdi.AbilityMiddle Else cdi.XMiddle = 1
                If (cdi.BL < cdi.AbilityRate) Then cdi.XRate = cdi.BL / cdi.AbilityRate Else cdi.XRate = 1

                ' A BaseInputMiddle above 1 selects the staged path; otherwise the single-stage
                ' path based on rated values is used. For example, with CD 0.25 and XMin 0.6, PLF
                ' is 1 - 0.25 * 0.4 = 0.9.
                If (cdi.BaseInputMiddle > 1) Then
                    cdi.PLF = 1 - calc.CD * (1 - cdi.XMin)
                Else
                    cdi.PLF = 1 - calc.CD * (1 - cdi.XRate)
                End If

                cdi.InputMin = (1 + (1 - calc.P29) / 6 * (cdi.Tj - 35)) * cdi.BaseInputMin
                cdi.InputMiddle = (1 + (1 - calc.P29) / 6 * (cdi.Tj - 35)) * cdi.BaseInputMiddle
                cdi.InputRate = (1 + (1 - calc.P29) / 6 * (cdi.Tj - 35)) * cdi.BaseInputRate

                ' Below the min capacity the unit cycles, so its input is the middle-stage input
                ' scaled by the load ratio and divided by PLF.
                If (cdi.XMin < 1) Then
                    cdi.InputMinIntermittent = cdi.XMin * cdi.InputMiddle / cdi.PLF
                Else
                    cdi.InputMinIntermittent = 0.0
                End If

                ' In the staged path these three terms are mutually exclusive. When the load lies
                ' between two stages, the input is BL divided by a COP interpolated linearly on
                ' temperature between the two balance points. When every ratio is 1, the rated
                ' input is used.
                If (cdi.BaseInputMiddle > 1) Then
                    If (cdi.XMin = 1 And cdi.XMiddle < 1) Then
                        cdi.InputMinToMiddleContinue = cdi.BL / ((cdi.Tc.COP - cdi.Ta.COP) / (cdi.Tc.Temperature - cdi.Ta.Temperature) * (cdi.Tj - cdi.Ta.Temperature) + cdi.Ta.COP)
                    Else
                        cdi.InputMinToMiddleContinue = 0.0
                    End If
                Else
                    cdi.InputMinToMiddleContinue = 0.0
                End If

                If (cdi.BaseInputMiddle > 1) Then
                    If (cdi.XMiddle = 1 And cdi.XRate < 1) Then
                        cdi.InputMiddleToRateContinue = cdi.BL / ((cdi.Tb.COP - cdi.Tc.COP) / (cdi.Tb.Temperature - cdi.Tc.Temperature) * (cdi.Tj - cdi.Tc.Temperature) + cdi.Tc.COP)
                    Else
                        cdi.InputMiddleToRateContinue = 0.0
                    End If
                Else
                    cdi.InputMiddleToRateContinue = 0.0
                End If

                If (cdi.BaseInputMiddle > 1) Then
                    If (cdi.XMin = 1 And cdi.XMiddle = 1 And cdi.XRate = 1) Then
                        cdi.InputRateContinue = cdi.InputRate
                    Else
                        cdi.InputRateContinue = 0.0
                    End If
                Else
                    cdi.InputRateContinue = cdi.XRate * cdi.InputRate / cdi.PLF
                End If

                ' The mode terms not chosen are 0, so the sum is the input of the chosen operating
                ' mode.
                cdi.BalanceInput = cdi.InputMinIntermittent + cdi.InputMinToMiddleContinue + cdi.InputMiddleToRateContinue + cdi.InputRateContinue
                ' Delivered cooling equals the load until the rated capacity is exceeded; beyond
                ' that it is capped at the rated ability.
                If (cdi.XRate < 1) Then
                    cdi.BalanceLoad = cdi.BL
                Else
                    cdi.BalanceLoad = cdi.AbilityRate
                End If

                cdi.ActionPointCOP = cdi.BalanceLoad / cdi.BalanceInput

                ' The hour weight is 1 here, so power and load are the one-hour input and
                ' delivered load divided by 1000.
                cdi.PowerConsumption = cdi.BalanceInput * cdi.HourSum / 1000
                cdi.Load = cdi.BalanceLoad * cdi.HourSum / 1000

            End With
            Return True
        End Function

        ''' <summary>
        ''' Runs the heating model for one hour and adds its power, heater power and load to the
        ''' entry's heating sums. It returns False only when the detail model finds no
        ''' water-temperature constants, and the hour's sums are then left untouched.
        ''' </summary>
        Private Function CalculateHeating(ByVal calc As CalculateInformationEntity) As Boolean
            calc.Heating.HeatingDetailInformationList.Clear()
            ' Hours below the coldest kept hour or above the input heating thermo-off temperature
            ' get no detail and return True, which keeps every Tj inside the range used by
            ' GetHeatingDetailInformationListAll.
            If (calc.Temperature < _minTemperature) OrElse (calc.Temperature > _inputInformation.HeatingThermoOffTemperature) Then Return True

            Dim hdi As HeatingDetailInformationEntity
            With calc
                hdi = New HeatingDetailInformationEntity()
                hdi.J = 1
                hdi.Tj = calc.Temperature
                hdi.HourSum = 1
                If Not CalculateHeatingDetail(calc, hdi) Then Return False
                .Heating.HeatingDetailInformationList.Add(hdi)
                .Heating.PowerConsumptionSum += hdi.PowerConsumption
                .Heating.HeaterElectricPowerSum += hdi.HeaterElectricPower
                .Heating.LoadSum += hdi.Load
            End With
            Return True
        End Function

        ''' <summary>
        ''' Computes one hour of heating performance for the current item's outdoor unit. It looks
        ''' up stage capacities for the water temperature, solves the balance points of the heating
        ''' load line against the capacity lines, and derives the capacity at Tj. It then derives
        ''' the load ratios, the backup heater share and the input of the chosen operating mode. The
        ''' values stored on hdi feed the sums, logs and detail tables.
        ''' </summary>
        Private Function CalculateHeatingDetail(ByVal calc As CalculateInformationEntity, ByVal hdi As HeatingDetailInformationEntity) As Boolean
            With calc.Heating
                ' Correction coefficients for the outdoor unit's capacity type, shared by every
                ' capacity and input formula below.
                Dim acc = ShowCalculateData.CoefficientCorrect.GetCoefficientCorrectCapacity(ShowCalculateData.OutdoorUnit.CapacityType).Coefficient
                ' With the auto curve, the water temperature follows the outdoor temperature,
                ' using the night setback curve for setback hours; otherwise the fixed heating set
                ' temperature is used.
                If _equip.UseAutoCurveCheck Then
                    If Not calc.NightSetBack Then
                        hdi.WaterTemperature = _waterTemperatureCollection.GetWaterTemperature(hdi.Tj)
                    Else
                        hdi.WaterTemperature = _waterTemperatureNightSetBackCollection.GetWaterTemperature(hdi.Tj)
                    End If

                Else
                    hdi.WaterTemperature = Convert.ToInt32(_inputInformation.HeatingSetTemperature)
                End If
                Dim cw = ShowCalculateData.ConstantCapacity.GetConstantWaterTemperature(hdi.WaterTemperature)
                ' Water temperatures below the heating thermo-off temperature use the constants of
                ' the thermo-off temperature instead; for example, water at 15 with thermo-off 16
                ' looks up 16.
                If (hdi.WaterTemperature < _inputInformation.HeatingThermoOffTemperature) Then
                    cw = ShowCalculateData.ConstantCapacity.GetConstantWaterTemperature(Convert.ToInt32(_inputInformation.HeatingThermoOffTemperature))
                Else
                    cw = ShowCalculateData.ConstantCapacity.GetConstantWaterTemperature(hdi.WaterTemperature)
                End If

                ' Without constants for that water temperature the hour cannot be modeled, and the
                ' False result makes Calculate skip the hour.
                If cw Is Nothing Then Return False

                hdi.BaseAbilityRate = cw.BaseAbilityRate
                hdi.BaseAbilityMiddle = cw.BaseAbilityMiddle
                hdi.BaseAbilityLow = cw.BaseAbilityLow
                ' Inputs are scaled by 1000 so they match the ability values, which the formulas
                ' below also multiply by 1000.
                hdi.BaseInputRate = cw.BaseInputRate * 1000
                hdi.BaseInputMiddle = cw.BaseInputMiddle * 1000
                hdi.BaseInputLow = cw.BaseInputLow * 1000
                hdi.BaseCOPRate = cw.BaseCOPRate
                hdi.BaseCOPMiddle = cw.BaseCOPMiddle
                hdi.BaseCOPLow = cw.BaseCOPLow

                ' The min stage is fixed at a tiny capacity, so its input comes from the middle
                ' COP and BaseCOPMin ends up equal to BaseCOPMiddle.
                hdi.BaseAbilityMin = 0.0000000001
                hdi.BaseInputMin = hdi.BaseAbilityMin * 1000 / hdi.BaseCOPMiddle
                hdi.BaseCOPMin = hdi.BaseAbilityMin * 1000 / hdi.BaseInputMin

                ' In the staged path the peak stage is the low stage times the peak coefficient;
                ' in the single-stage path the peak ability is tiny and its input and COP are 0.
                If (hdi.BaseInputMiddle > 1) Then
                    hdi.BaseAbilityPeak = hdi.BaseAbilityLow * acc.AbilityPeakCoefficient
                Else
                    hdi.BaseAbilityPeak = 0.0000000001
                End If

                If (hdi.BaseInputMiddle > 1) Then
                    hdi.BaseInputPeak = hdi.BaseInputLow * acc.InputPeakCoefficient
                Else
                    hdi.BaseInputPeak = 0
                End If

                If (hdi.BaseInputMiddle > 1) Then
                    If (hdi.BaseAbilityPeak <> 0.0000000001) Then
                        hdi.BaseCOPPeak = hdi.BaseAbilityPeak * 1000 / hdi.BaseInputPeak
                    Else
                        hdi.BaseCOPPeak = 0
                    End If
                Else
                    hdi.BaseCOPPeak = 0
                End If

                ' Each balance point solves where the heating load line (Toff + 1 - T) / (Toff +
                ' 1) * BLh meets one capacity line. Toff is the equipment's heating thermo-off
                ' temperature, so the line is BLh at 0 and zero at Toff + 1. Tf, Tg, Te and Tc use
                ' the lines anchored at Tl and 2 with the peak, rated, middle and min bases.
                hdi.Tf.Temperature = calc.BLh - (acc.Qhr3 - acc.Tl * (1 / acc.AbilityPeakCoefficient - acc.Qhr3) / (2 - acc.Tl)) * hdi.BaseAbilityPeak
                hdi.Tf.Temperature = hdi.Tf.Temperature / ((1 / acc.AbilityPeakCoefficient - acc.Qhr3) / (2 - acc.Tl) * hdi.BaseAbilityPeak + calc.BLh / (_equip.HeatingThermoOffTemperature + 1))
                hdi.Tf.BL = (_equip.HeatingThermoOffTemperature + 1 - hdi.Tf.Temperature) / (_equip.HeatingThermoOffTemperature + 1) * calc.BLh * 1000
                hdi.Tf.Ability = (acc.Qhr3 + (1 / acc.AbilityPeakCoefficient - acc.Qhr3) / (2 - acc.Tl) * (hdi.Tf.Temperature - acc.Tl)) * hdi.BaseAbilityPeak * 1000
                hdi.Tf.Input = (acc.Ph3 + (1 / acc.InputPeakCoefficient - acc.Ph3) / (2 - acc.Tl) * (hdi.Tf.Temperature - acc.Tl)) * hdi.BaseInputPeak
                hdi.Tf.COP = hdi.Tf.Ability / hdi.Tf.Input

                If (hdi.BaseInputMiddle > 1) Then
                    hdi.Tg.Temperature = calc.BLh - (acc.Qhr2 - acc.Tl * (0.87129 / acc.AbilityPeakCoefficient - acc.Qhr2) / (2 - acc.Tl)) * hdi.BaseAbilityRate
                    hdi.Tg.Temperature = hdi.Tg.Temperature / ((0.87129 / acc.AbilityPeakCoefficient - acc.Qhr2) / (2 - acc.Tl) * hdi.BaseAbilityRate + calc.BLh / (_equip.HeatingThermoOffTemperature + 1))
                Else
                    hdi.Tg.Temperature = calc.BLh - (acc.Qhr2 * hdi.BaseAbilityRate - acc.Tl * (hdi.BaseAbilityLow - acc.Qhr2 * hdi.BaseAbilityRate) / (2 - acc.Tl))
                    hdi.Tg.Temperature = hdi.Tg.Temperature / ((hdi.BaseAbilityLow - acc.Qhr2 * hdi.BaseAbilityRate) / (2 - acc.Tl) + calc.BLh / (_equip.HeatingThermoOffTemperature + 1))
                End If
                hdi.Tg.BL = (_equip.HeatingThermoOffTemperature + 1 - hdi.Tg.Temperature) / (_equip.HeatingThermoOffTemperature + 1) * calc.BLh * 1000

                If (hdi.BaseInputMiddle > 1) Then
                    hdi.Tg.Ability = (acc.Qhr2 + (0.87129 / acc.AbilityPeakCoefficient - acc.Qhr2) / (2 - acc.Tl) * (hdi.Tg.Temperature - acc.Tl)) * hdi.BaseAbilityRate * 1000
                Else
                    hdi.Tg.Ability = (acc.Qhr2 * hdi.BaseAbilityRate + (hdi.BaseAbilityLow - acc.Qhr2 * hdi.BaseAbilityRate) / (2 - acc.Tl) * (hdi.Tg.Temperature - acc.Tl)) * 1000
                End If

                If (hdi.BaseInputMiddle > 1) Then
                    hdi.Tg.Input = (acc.Ph2 + (0.93581 / acc.InputPeakCoefficient - acc.Ph2) / (2 - acc.Tl) * (hdi.Tg.Temperature - acc.Tl)) * hdi.BaseInputRate
                Else
                    hdi.Tg.Input = acc.Ph2 * hdi.BaseInputRate + (hdi.BaseInputLow - acc.Ph2 * hdi.BaseInputRate) / (2 - acc.Tl) * (hdi.Tg.Temperature - acc.Tl)
                End If
                hdi.Tg.COP = hdi.Tg.Ability / hdi.Tg.Input

                hdi.Te.Temperature = calc.BLh - (acc.Qhr2 - acc.Tl * (0.87129 / acc.AbilityPeakCoefficient - acc.Qhr2) / (2 - acc.Tl)) * hdi.BaseAbilityMiddle
                hdi.Te.Temperature = hdi.Te.Temperature / ((0.87129 / acc.AbilityPeakCoefficient - acc.Qhr2) / (2 - acc.Tl) * hdi.BaseAbilityMiddle + calc.BLh / (_equip.HeatingThermoOffTemperature + 1))
                hdi.Te.BL = (_equip.HeatingThermoOffTemperature + 1 - hdi.Te.Temperature) / (_equip.HeatingThermoOffTemperature + 1) * calc.BLh * 1000
                hdi.Te.Ability = (acc.Qhr2 + (0.87129 / acc.AbilityPeakCoefficient - acc.Qhr2) / (2 - acc.Tl) * (hdi.Te.Temperature - acc.Tl)) * hdi.BaseAbilityMiddle * 1000
                hdi.Te.Input = (acc.Ph2 + (0.93581 / acc.InputPeakCoefficient - acc.Ph2) / (2 - acc.Tl) * (hdi.Te.Temperature - acc.Tl)) * hdi.BaseInputMiddle
                hdi.Te.COP = hdi.Te.Ability / hdi.Te.Input

                hdi.Tc.Temperature = calc.BLh - (acc.Qhr2 - acc.Tl * (0.87129 / acc.AbilityPeakCoefficient - acc.Qhr2) / (2 - acc.Tl)) * hdi.BaseAbilityMin
                hdi.Tc.Temperature = hdi.Tc.Temperature / ((0.87129 / acc.AbilityPeakCoefficient - acc.Qhr2) / (2 - acc.Tl) * hdi.BaseAbilityMin + calc.BLh / (_equip.HeatingThermoOffTemperature + 1))
                hdi.Tc.BL = (_equip.HeatingThermoOffTemperature + 1 - hdi.Tc.Temperature) / (_equip.HeatingThermoOffTemperature + 1) * calc.BLh * 1000
                hdi.Tc.Ability = (acc.Qhr2 + (0.87129 / acc.AbilityPeakCoefficient - acc.Qhr2) / (2 - acc.Tl) * (hdi.Tc.Temperature - acc.Tl)) * hdi.BaseAbilityMin * 1000
                hdi.Tc.Input = (acc.Ph2 + (0.93581 / acc.InputPeakCoefficient - acc.Ph2) / (2 - acc.Tl) * (hdi.Tc.Temperature - acc.Tl)) * hdi.BaseInputMin
                hdi.Tc.COP = hdi.Tc.Ability / hdi.Tc.Input

                ' Tmax uses the peak base on the line from Qhr3 at Tl to 1 at 2, the line that
                ' AbilityMax and InputMax follow outside the band between Tl and 5.5.
                hdi.Tmax.Temperature = calc.BLh - (acc.Qhr3 - acc.Tl * (1 - acc.Qhr3) / (2 - acc.Tl)) * hdi.BaseAbilityPeak
                hdi.Tmax.Temperature = hdi.Tmax.Temperature / ((1 - acc.Qhr3) / (2 - acc.Tl) * hdi.BaseAbilityPeak + calc.BLh / (_equip.HeatingThermoOffTemperature + 1))
                hdi.Tmax.BL = (_equip.HeatingThermoOffTemperature + 1 - hdi.Tmax.Temperature) / (_equip.HeatingThermoOffTemperature + 1) * calc.BLh * 1000
                hdi.Tmax.Ability = (acc.Qhr3 + (1 - acc.Qhr3) / (2 - acc.Tl) * (hdi.Tmax.Temperature - acc.Tl)) * hdi.BaseAbilityPeak * 1000
                hdi.Tmax.Input = (acc.Ph3 + (1 - acc.Ph3) / (2 - acc.Tl) * (hdi.Tmax.Temperature - acc.Tl)) * hdi.BaseInputPeak
                hdi.Tmax.COP = hdi.Tmax.Ability / hdi.Tmax.Input

                ' Ta, Td and Tb use the line from Qhr2 at Tl to 1 at 7 with the rated, middle and
                ' min bases, the line the stage capacities follow outside the band between Tl and
                ' 5.5.
                hdi.Ta.Temperature = calc.BLh - (acc.Qhr2 - acc.Tl * (1 - acc.Qhr2) / (7 - acc.Tl)) * hdi.BaseAbilityRate
                hdi.Ta.Temperature = hdi.Ta.Temperature / ((1 - acc.Qhr2) / (7 - acc.Tl) * hdi.BaseAbilityRate + calc.BLh / (_equip.HeatingThermoOffTemperature + 1))
                hdi.Ta.BL = (_equip.HeatingThermoOffTemperature + 1 - hdi.Ta.Temperature) / (_equip.HeatingThermoOffTemperature + 1) * calc.BLh * 1000
                hdi.Ta.Ability = (1 + (1 - acc.Qhr2) / (7 - acc.Tl) * (hdi.Ta.Temperature - 7)) * hdi.BaseAbilityRate * 1000
                hdi.Ta.Input = (acc.Ph2 + (1 - acc.Ph2) / (7 - acc.Tl) * (hdi.Ta.Temperature - acc.Tl)) * hdi.BaseInputRate
                hdi.Ta.COP = hdi.Ta.Ability / hdi.Ta.Input

                hdi.Td.Temperature = calc.BLh - (acc.Qhr2 - acc.Tl * (1 - acc.Qhr2) / (7 - acc.Tl)) * hdi.BaseAbilityMiddle
                hdi.Td.Temperature = hdi.Td.Temperature / ((1 - acc.Qhr2) / (7 - acc.Tl) * hdi.BaseAbilityMiddle + calc.BLh / (_equip.HeatingThermoOffTemperature + 1))
                hdi.Td.BL = (_equip.HeatingThermoOffTemperature + 1 - hdi.Td.Temperature) / (_equip.HeatingThermoOffTemperature + 1) * calc.BLh * 1000
                hdi.Td.Ability = (1 + (1 - acc.Qhr2) / (7 - acc.Tl) * (hdi.Td.Temperature - 7)) * hdi.BaseAbilityMiddle * 1000
                hdi.Td.Input = (acc.Ph2 + (1 - acc.Ph2) / (7 - acc.Tl) * (hdi.Td.Temperature - acc.Tl)) * hdi.BaseInputMiddle
                hdi.Td.COP = hdi.Td.Ability / hdi.Td.Input

                ' Because BaseAbilityMin is tiny, this quotient is about BLh / (BLh / (Toff + 1)),
                ' so Tb, like the heating Tc, sits at about Toff + 1 with a BL near zero.
                hdi.Tb.Temperature = calc.BLh + acc.Tl * (1 - (1 - acc.Qhr2) / (7 - acc.Tl)) * hdi.BaseAbilityMin
                hdi.Tb.Temperature = hdi.Tb.Temperature / ((1 - acc.Qhr2) / (7 - acc.Tl) * hdi.BaseAbilityMin + calc.BLh / (_equip.HeatingThermoOffTemperature + 1))
                hdi.Tb.BL = (_equip.HeatingThermoOffTemperature + 1 - hdi.Tb.Temperature) / (_equip.HeatingThermoOffTemperature + 1) * calc.BLh * 1000
                hdi.Tb.Ability = (1 + (1 - acc.Qhr2) / (7 - acc.Tl) * (hdi.Tb.Temperature - 7)) * hdi.BaseAbilityMin * 1000
                hdi.Tb.Input = (acc.Ph2 + (1 - acc.Ph2) / (7 - acc.Tl) * (hdi.Tb.Temperature - acc.Tl)) * hdi.BaseInputMin
                hdi.Tb.COP = hdi.Tb.Ability / hdi.Tb.Input

                ' Heating load at Tj; with thermo-off 16 and BLh 6.4, Tj 2 gives 15 / 17 * 6.4 *
                ' 1000, about 5647.
                hdi.BL = (_equip.HeatingThermoOffTemperature + 1 - hdi.Tj) / (_equip.HeatingThermoOffTemperature + 1) * calc.BLh * 1000

                ' When the water temperature is at or above 0.75 * T + 55, the heat pump gives no
                ' capacity. For example, at -10 the limit is 47.5, so 50-degree water stops the
                ' heat pump and the backup heater covers the load.
                If (hdi.WaterTemperature >= 0.75 * calc.Temperature + 55) Then
                    hdi.AbilityMin = 0.0
                    hdi.AbilityMiddle = 0.0
                    hdi.AbilityRate = 0.0
                    hdi.AbilityMax = 0.0
                Else
                    ' The abilities take the straight line through 7 when Tj is at least 5.5 or at
                    ' most Tl, and the line through 2 with the fixed factors for temperatures
                    ' between.
                    If (hdi.Tj >= 5.5 Or hdi.Tj <= acc.Tl) Then
                        hdi.AbilityMin = (acc.Qhr2 + (1 - acc.Qhr2) / (7 - acc.Tl) * (hdi.Tj - acc.Tl)) * hdi.BaseAbilityMin * 1000
                    Else
                        hdi.AbilityMin = (acc.Qhr2 + (0.87129 / acc.AbilityPeakCoefficient - acc.Qhr2) / (2 - acc.Tl) * (hdi.Tj - acc.Tl)) * hdi.BaseAbilityMin * 1000
                    End If

                    If (hdi.Tj >= 5.5 Or hdi.Tj <= acc.Tl) Then
                        hdi.AbilityMiddle = (acc.Qhr2 + (1 - acc.Qhr2) / (7 - acc.Tl) * (hdi.Tj - acc.Tl)) * hdi.BaseAbilityMiddle * 1000
                    Else
                        hdi.AbilityMiddle = (acc.Qhr2 + (0.87129 / acc.AbilityPeakCoefficient - acc.Qhr2) / (2 - acc.Tl) * (hdi.Tj - acc.Tl)) * hdi.BaseAbilityMiddle * 1000
                    End If

                    If (hdi.Tj >= 5.5 Or hdi.Tj <= acc.Tl) Then
                        hdi.AbilityRate = (acc.Qhr2 + (1 - acc.Qhr2) / (7 - acc.Tl) * (hdi.Tj - acc.Tl)) * hdi.BaseAbilityRate * 1000
                    ElseIf (hdi.BaseInputMiddle > 1) Then
                        hdi.AbilityRate = (acc.Qhr2 + (0.87129 / acc.AbilityPeakCoefficient - acc.Qhr2) / (2 - acc.Tl) * (hdi.Tj - acc.Tl)) * hdi.BaseAbilityRate * 1000
                    Else
                        hdi.AbilityRate = (acc.Qhr2 * hdi.BaseAbilityRate + (hdi.BaseAbilityLow - acc.Qhr2 * hdi.BaseAbilityRate) / (2 - acc.Tl) * (hdi.Tj - acc.Tl)) * 1000
                    End If

                    If (hdi.Tj >= 5.5 Or hdi.Tj <= acc.Tl) Then
                        hdi.AbilityMax = (acc.Qhr3 + (1 - acc.Qhr3) / (2 - acc.Tl) * (hdi.Tj - acc.Tl)) * hdi.BaseAbilityPeak * 1000
                    Else
                        hdi.AbilityMax = (acc.Qhr3 + (1 / acc.AbilityPeakCoefficient - acc.Qhr3) / (2 - acc.Tl) * (hdi.Tj - acc.Tl)) * hdi.BaseAbilityPeak * 1000
                    End If

                End If

                ' Stage load ratios, capped at 1. When the heat pump is off, every ability is 0
                ' and a positive BL gives ratios of 1.
                If (hdi.BL < hdi.AbilityMin) Then hdi.XMin = hdi.BL / hdi.AbilityMin Else hdi.XMin = 1
                If (hdi.BL < hdi.AbilityMiddle) Then hdi.XMiddle = hdi.BL / hdi.AbilityMiddle Else hdi.XMiddle = 1
                If (hdi.BL < hdi.AbilityRate) Then hdi.XRate = hdi.BL / hdi.AbilityRate Else hdi.XRate = 1
                If (hdi.BL < hdi.AbilityMax) Then hdi.XMax = hdi.BL / hdi.AbilityMax Else hdi.XMax = 1

                ' In the staged path, PLF only drops below 1 when the load is under the min
                ' capacity; in the single-stage path it uses the rated ratio. With CD 0.25 and
                ' XMin 0.5, PLF is 0.875.
                If (hdi.BaseInputMiddle > 1) Then
                    If (hdi.XMin < 1) Then
                        hdi.PLF = 1 - calc.CD * (1 - hdi.XMin)
                    Else
                        hdi.PLF = 1
                    End If
                Else
                    hdi.PLF = 1 - calc.CD * (1 - hdi.XRate)
                End If

                ' The heater covers the load above the largest stage: AbilityMax in the staged
                ' path and AbilityRate in the single-stage path. For example, BL 5647 against
                ' AbilityMax 5000 gives 647.
                If (hdi.BaseInputMiddle > 1) Then
                    If (hdi.BL > hdi.AbilityMax) Then
                        hdi.Heater = hdi.BL - hdi.AbilityMax
                    Else
                        hdi.Heater = 0.0
                    End If
                Else
                    If (hdi.BL > hdi.AbilityRate) Then
                        hdi.Heater = hdi.BL - hdi.AbilityRate
                    Else
                        hdi.Heater = 0.0
                    End If
                End If

                ' The heater is capped by the hydro unit's backup capacity scaled by 1000; a
                ' capacity of 3 caps it at 3000.
                If (hdi.Heater > ShowCalculateData.HydroUnit.BackupHeaterCapacity * 1000) Then hdi.Heater = ShowCalculateData.HydroUnit.BackupHeaterCapacity * 1000

                If (hdi.Tj > 5.5 Or hdi.Tj < acc.Tl) Then
                    hdi.InputMin = (acc.Ph2 + (0.93581 / acc.InputPeakCoefficient - acc.Ph2) / (2 - acc.Tl) * (hdi.Tj - acc.Tl)) * hdi.BaseInputMin
                Else
                    hdi.InputMin = (acc.Ph2 + (0.93581 / acc.InputPeakCoefficient - acc.Ph2) / (2 - acc.Tl) * (hdi.Tj - acc.Tl)) * hdi.BaseInputMin
                End If

                ' The correction for the capacity type and Tj is added below to the middle, rate
                ' and max inputs, but not to the min input.
                Dim tc = ShowCalculateData.CoefficientCorrect.GetTemperatureCorrect(ShowCalculateData.OutdoorUnit.CapacityType, hdi.Tj)
                ' With the heat pump off, every input the operating-mode terms can pick equals
                ' Heater, so BalanceInput below becomes Heater.
                If (hdi.WaterTemperature >= 0.75 * calc.Temperature + 55) Then
                    hdi.InputMiddle = hdi.Heater
                    hdi.InputRate = hdi.Heater
                    hdi.InputMax = hdi.Heater
                    hdi.HPOff = True
                Else
                    ' The inputs use strict comparisons (Tj above 5.5 or below Tl) to pick the
                    ' line through 7, while the abilities use inclusive ones, so a Tj equal to Tl
                    ' takes different lines for input and ability.
                    If (hdi.Tj > 5.5 Or hdi.Tj < acc.Tl) Then
                        hdi.InputMiddle = (1 + (1 - acc.Ph2) / (7 - acc.Tl) * (hdi.Tj - 7)) * hdi.BaseInputMiddle
                    Else
                        hdi.InputMiddle = (acc.Ph2 + (0.93581 / acc.InputPeakCoefficient - acc.Ph2) / (2 - acc.Tl) * (hdi.Tj - acc.Tl)) * hdi.BaseInputMiddle
                    End If
                    hdi.InputMiddle += tc.CorrectValue


                    If (hdi.Tj > 5.5 Or hdi.Tj < acc.Tl) Then
                        hdi.InputRate = (1 + (1 - acc.Ph2) / (7 - acc.Tl) * (hdi.Tj - 7)) * hdi.BaseInputRate
                    Else
                        If (hdi.BaseInputMiddle > 1) Then
                            hdi.InputRate = (acc.Ph2 + (0.93581 / acc.InputPeakCoefficient - acc.Ph2) / (2 - acc.Tl) * (hdi.Tj - acc.Tl)) * hdi.BaseInputRate
                        Else
                            hdi.InputRate = acc.Ph2 * hdi.BaseInputRate + (hdi.BaseInputLow - acc.Ph2 * hdi.BaseInputRate) / (2 - acc.Tl) * (hdi.Tj - acc.Tl)
                        End If
                    End If
                    hdi.InputRate += tc.CorrectValue

                    If (hdi.Tj > 5.5 Or hdi.Tj < acc.Tl) Then
                        hdi.InputMax = (acc.Ph3 + (1 - acc.Ph3) / (2 - acc.Tl) * (hdi.Tj - acc.Tl)) * hdi.BaseInputPeak
                    Else
                        hdi.InputMax = (acc.Ph3 + (1 / acc.InputPeakCoefficient - acc.Ph3) / (2 - acc.Tl) * (hdi.Tj - acc.Tl)) * hdi.BaseInputPeak
                    End If
                    hdi.InputMax += tc.CorrectValue
                    hdi.HPOff = False
                End If

                ' Below the min capacity the unit cycles: its input is the middle input scaled by
                ' XMin and divided by PLF.
                If (hdi.XMin < 1) Then
                    hdi.InputMinIntermittent = hdi.XMin * hdi.InputMiddle / hdi.PLF
                Else
                    hdi.InputMinIntermittent = 0.0
                End If

                ' In the staged path the three continuous terms are mutually exclusive. Each is BL
                ' divided by a COP interpolated on temperature between the balance points of the
                ' two stages that bracket the load. The points through 7 are used outside the band
                ' between Tl and 5.5, and the points through 2 inside it.
                If (hdi.BaseInputMiddle > 1) Then
                    If (hdi.XMin = 1 And hdi.XMiddle < 1) Then
                        If (hdi.Tj > 5.5 Or hdi.Tj <= acc.Tl) Then
                            hdi.InputMinToMiddleContinue = hdi.BL / ((hdi.Tb.COP - hdi.Td.COP) / (hdi.Tb.Temperature - hdi.Td.Temperature) * (hdi.Tj - hdi.Tb.Temperature) + hdi.Tb.COP)
                        Else
                            hdi.InputMinToMiddleContinue = hdi.BL / ((hdi.Tc.COP - hdi.Te.COP) / (hdi.Tc.Temperature - hdi.Te.Temperature) * (hdi.Tj - hdi.Te.Temperature) + hdi.Te.COP)
                        End If
                    Else
                        hdi.InputMinToMiddleContinue = 0.0
                    End If
                Else
                    hdi.InputMinToMiddleContinue = 0.0
                End If

                If (hdi.BaseInputMiddle > 1) Then
                    If (hdi.XMiddle = 1 And hdi.XRate < 1) Then
                        If (hdi.Tj > 5.5 Or hdi.Tj <= acc.Tl) Then
                            hdi.InputMiddleToRateContinue = hdi.BL / ((hdi.Td.COP - hdi.Ta.COP) / (hdi.Td.Temperature - hdi.Ta.Temperature) * (hdi.Tj - hdi.Ta.Temperature) + hdi.Ta.COP)
                        Else
                            hdi.InputMiddleToRateContinue = hdi.BL / ((hdi.Te.COP - hdi.Tg.COP) / (hdi.Te.Temperature - hdi.Tg.Temperature) * (hdi.Tj - hdi.Tg.Temperature) + hdi.Tg.COP)
                        End If
                    Else
                        hdi.InputMiddleToRateContinue = 0.0
                    End If
                Else
                    hdi.InputMiddleToRateContinue = 0.0
                End If

                If (hdi.BaseInputMiddle > 1) Then
                    If (hdi.XRate = 1 And hdi.XMax < 1) Then
                        If (hdi.Tj > 5.5 Or hdi.Tj <= acc.Tl) Then
                            hdi.InputRateToMaxContinue = hdi.BL / ((hdi.Ta.COP - hdi.Tmax.COP) / (hdi.Ta.Temperature - hdi.Tmax.Temperature) * (hdi.Tj - hdi.Tmax.Temperature) + hdi.Tmax.COP)
                        Else
                            hdi.InputRateToMaxContinue = hdi.BL / ((hdi.Tg.COP - hdi.Tf.COP) / (hdi.Tg.Temperature - hdi.Tf.Temperature) * (hdi.Tj - hdi.Tf.Temperature) + hdi.Tf.COP)
                        End If
                    Else
                        hdi.InputRateToMaxContinue = 0.0
                    End If
                Else
                    ' The single-stage path has no separate max stage, so its whole input is XRate
                    ' times the rated input, divided by PLF.
                    hdi.InputRateToMaxContinue = hdi.XRate * hdi.InputRate / hdi.PLF
                End If

                If (hdi.BaseInputMiddle > 1) Then
                    If (hdi.XMax = 1) Then
                        hdi.InputMaxContinue = hdi.InputMax
                    Else
                        hdi.InputMaxContinue = 0.0
                    End If
                Else
                    hdi.InputMaxContinue = 0.0

                End If

                ' The terms not chosen are 0, so the sum is the input of the current operating
                ' mode.
                hdi.BalanceInput = hdi.InputMinIntermittent +
                    hdi.InputMinToMiddleContinue +
                    hdi.InputMiddleToRateContinue +
                    hdi.InputRateToMaxContinue +
                    hdi.InputMaxContinue

                ' The heat pump delivers the load up to AbilityMax; the rest is heater output,
                ' which is counted separately.
                If (hdi.BL > hdi.AbilityMax) Then
                    hdi.BalanceLoad = hdi.AbilityMax
                Else
                    hdi.BalanceLoad = hdi.BL
                End If

                hdi.ActionPointCOP = hdi.BalanceLoad / hdi.BalanceInput

                ' With the heat pump running, heater power is added to its input. When it is off,
                ' BalanceInput already equals Heater, so adding Heater again would count the
                ' heater twice.
                If Not hdi.HPOff Then
                    hdi.PowerConsumption = (hdi.BalanceInput * hdi.HourSum + hdi.Heater) / 1000

                Else
                    hdi.PowerConsumption = hdi.BalanceInput * hdi.HourSum / 1000
                End If
                ' The load is the full BL, including the part the heater covers, so the load sums
                ' and ratios include heater output.
                hdi.Load = hdi.HourSum * hdi.BL / 1000
                hdi.HeaterElectricPower = hdi.Heater * hdi.HourSum / 1000
            End With
            Return True
        End Function

        ''' <summary>
        ''' Turns one hour's heating and cooling sums into result values. Year totals add cooling
        ''' and heating, and the performance ratios are load divided by power.
        ''' </summary>
        Private Function CalculateResult(ByVal calc As CalculateInformationEntity) As Boolean
            With calc.Result
                .CoolingLoad = calc.Cooling.LoadSum
                .CoolingPowerConsumption = calc.Cooling.PowerConsumptionSum
                .CoolingPowerConsumptionMonth = .CoolingPowerConsumption / 3.6
                .HeatingLoad = calc.Heating.LoadSum
                .HeatingPowerConsumption = calc.Heating.PowerConsumptionSum
                .HeatingPowerConsumptionMonth = .HeatingPowerConsumption / 5.5
                .YearLoad = .CoolingLoad + .HeatingLoad
                .YearPowerConsumption = .CoolingPowerConsumption + .HeatingPowerConsumption
                .YearHeaterElectricPower = calc.Heating.HeaterElectricPowerSum
                ' The power times 23 over 100 is passed through RoundHarf with 0 digits and
                ' multiplied by 100; for example, 12.3 gives 2.829 before RoundHarf.
                .YearElectricityBill = RoundHarf(.YearPowerConsumption * 23 / 100, 0) * 100
                ' Under Double rules a mode with zero power gives 0/0, which is NaN, for its
                ' ratio; for example, a heating-only hour has a NaN CSPF.
                .CSPF = .CoolingLoad / .CoolingPowerConsumption
                .HSPF = .HeatingLoad / .HeatingPowerConsumption
                .APF = .YearLoad / .YearPowerConsumption
            End With
            Return True
        End Function

        ''' <summary>
        ''' Same heating figures, but with the heater power added to the heat pump power, so HSPF
        ''' and APF here include the backup heater and CSPF is fixed at 0.
        ''' </summary>
        Private Function CalculateResultHeater(ByVal calc As CalculateInformationEntity) As Boolean
            With calc.ResultHeater
                .HeatingLoad = calc.Heating.LoadSum
                .HeatingPowerConsumption = calc.Heating.PowerConsumptionSum + calc.Heating.HeaterElectricPowerSum
                .HeatingPowerConsumptionMonth = .HeatingPowerConsumption / 5.5
                .YearLoad = .HeatingLoad
                .YearPowerConsumption = .HeatingPowerConsumption
                .CSPF = 0
                .HSPF = .HeatingLoad / .HeatingPowerConsumption
                .APF = .YearLoad / .YearPowerConsumption
            End With
            Return True
        End Function

        ''' <summary>
        ''' Starts at 100 and keeps the RoundHarf value, as an Integer, of lower raw readings. Each
        ''' raw reading is compared with the stored rounded minimum. With no kept hours the result
        ''' stays 100.
        ''' </summary>
        Public Function GetMinTemperature() As Integer
            Dim min As Integer = 100
            For Each tep In _useTemperatureDays
                If (tep.Temperature >= min) Then Continue For
                min = Convert.ToInt32(RoundHarf(tep.Temperature, 0))
            Next
            Return min
        End Function

        ''' <summary>
        ''' Mirror of GetMinTemperature: starts at -100 and keeps the RoundHarf value of higher raw
        ''' readings; with no kept hours it stays -100, so the cooling log has no rows.
        ''' </summary>
        Public Function GetMaxTemperature() As Integer
            Dim max As Integer = -100
            For Each tep In _useTemperatureDays
                If (tep.Temperature <= max) Then Continue For
                max = Convert.ToInt32(RoundHarf(tep.Temperature, 0))
            Next
            Return max
        End Function


        ''' <summary>
        ''' Builds the period consumption table that block band pricing looks up. Keys are 0 for the
        ''' year, 1 to 12 for months, or month * 100 + day for days, so 5 March is 305 and 31
        ''' December is 1231. Each value is the current item's YearPowerConsumption for that period.
        ''' </summary>
        Private Function GetPowerConsumptionList() As Hashtable
            If _settings.ElectricityExpenseSetting.BlockChargeTypeSetting.UseCheck Then
                Dim powerConsumptionList = New Hashtable
                Select Case _settings.ElectricityExpenseSetting.BlockChargeTypeSetting.Period
                    Case PeriodTypes.Year
                        powerConsumptionList.Add(0, GetResultAll().YearPowerConsumption)
                    Case PeriodTypes.Month
                        For i = 1 To 12
                            powerConsumptionList.Add(i, GetResultMonth(i).YearPowerConsumption)
                        Next
                    Case PeriodTypes.Day
                        For Each temp In _temperatureList
                            ' Rows share a date across their hours, so each date key is added
                            ' once; dates without kept hours get 0 consumption.
                            Dim index = temp.Month * 100 + temp.Day
                            If Not powerConsumptionList.ContainsKey(index) Then
                                powerConsumptionList.Add(index, GetResultDay(temp.Month, temp.Day).YearPowerConsumption)
                            End If
                        Next
                End Select
                Return powerConsumptionList
            End If
            ' When block charging is off there is no table, and callers only index it when
            ' UseCheck is True.
            Return Nothing
        End Function

        ''' <summary>
        ''' Builds one heating log row per integer temperature from _minTemperature to the input
        ''' heating thermo-off temperature. Each row counts the hours of the current item at that
        ''' temperature and sums their load, capacity, power and heater values, separately for
        ''' normal and night setback hours. The collection also sums these totals over all rows.
        ''' </summary>
        Public Function GetCalculateLogCollection() As CalculateLogCollection
            Dim collection As New CalculateLogCollection
            For temperature = _minTemperature To Convert.ToInt32(_inputInformation.HeatingThermoOffTemperature)
                Dim item As New CalculateLogEntity()
                item.Temperature = temperature
                For Each calc In ShowCalculateData.CalculateList
                    If calc.Heating.HeatingDetailInformationList.Count = 0 Then Continue For
                    If calc.Temperature <> temperature Then Continue For
                    ' The per-hour fields (WT, BL, BalanceLoad, Heater, HPCapacity, PC) are
                    ' overwritten by each matching hour, so they end with the last hour's values;
                    ' the fields ending in Hours accumulate.
                    If (calc.NightSetBack = False) Then
                        item.WT = calc.Heating.HeatingDetailInformationList(0).WaterTemperature
                        item.BL = calc.Heating.HeatingDetailInformationList(0).BL / 1000
                        item.BalanceLoad = calc.Heating.HeatingDetailInformationList(0).BalanceLoad
                        item.Heater = calc.Heating.HeatingDetailInformationList(0).Heater / 1000
                        ' Heat pump capacity is the smaller of BL and AbilityMax scaled by 1/1000,
                        ' and 0 when the heat pump is off because of the water temperature.
                        If Not calc.Heating.HeatingDetailInformationList(0).HPOff Then
                            If calc.Heating.HeatingDetailInformationList(0).BL > calc.Heating.HeatingDetailInformationList(0).AbilityMax Then
                                item.HPCapacity = calc.Heating.HeatingDetailInformationList(0).AbilityMax / 1000
                            Else
                                item.HPCapacity = calc.Heating.HeatingDetailInformationList(0).BL / 1000
                            End If
                        Else
                            item.HPCapacity = 0
                        End If

                        item.TotalCapacity = item.HPCapacity + item.Heater
                        item.PC = calc.Heating.PowerConsumptionSum

                        ' Hours counts matching hours. BL, Heater, TotalCapacity and PC are summed
                        ' as stored, while BalanceLoad is divided by 1000 only here.
                        item.Hours += 1
                        item.BLHours += item.BL
                        item.BalanceLoadHours += item.BalanceLoad / 1000
                        item.TotalCapacityHours += item.TotalCapacity
                        item.PCHours += item.PC
                        item.HeaterHours += item.Heater
                    Else
                        item.WTNightSetBack = calc.Heating.HeatingDetailInformationList(0).WaterTemperature
                        item.BLNightSetBack = calc.Heating.HeatingDetailInformationList(0).BL / 1000
                        item.BalanceLoadNightSetBack = calc.Heating.HeatingDetailInformationList(0).BalanceLoad
                        item.HeaterNightSetBack = calc.Heating.HeatingDetailInformationList(0).Heater / 1000
                        If Not calc.Heating.HeatingDetailInformationList(0).HPOff Then
                            If calc.Heating.HeatingDetailInformationList(0).BL > calc.Heating.HeatingDetailInformationList(0).AbilityMax Then
                                item.HPCapacityNightSetBack = calc.Heating.HeatingDetailInformationList(0).AbilityMax / 1000
                            Else
                                item.HPCapacityNightSetBack = calc.Heating.HeatingDetailInformationList(0).BL / 1000
                            End If
                        Else
                            item.HPCapacityNightSetBack = 0
                        End If

                        item.TotalCapacityNightSetBack = item.HPCapacityNightSetBack + item.HeaterNightSetBack
                        item.PCNightSetBack = calc.Heating.PowerConsumptionSum

                        item.HoursNightSetBack += 1
                        item.BLHoursNightSetBack += item.BLNightSetBack
                        item.BalanceLoadHoursNightSetBack += item.BalanceLoadNightSetBack / 1000
                        item.TotalCapacityHoursNightSetBack += item.TotalCapacityNightSetBack
                        item.PCHoursNightSetBack += item.PCNightSetBack
                        item.HeaterHoursNightSetBack += item.HeaterNightSetBack
                    End If
                Next
                ' Collection totals add every row's sums, so they cover all logged temperatures.
                collection.HoursSum += item.Hours
                collection.HoursNightSetBackSum += item.HoursNightSetBack
                collection.BLHoursSum += item.BLHours
                collection.BLHoursNightSetBackSum += item.BLHoursNightSetBack
                collection.BalanceLoadHoursSum += item.BalanceLoadHours
                collection.BalanceHoursNightSetBackSum += item.BalanceLoadHoursNightSetBack
                collection.TotalCapacityHoursSum += item.TotalCapacityHours
                collection.TotalCapacityHoursNightSetBackSum += item.TotalCapacityHoursNightSetBack
                collection.PCHoursSum += item.PCHours
                collection.PCHoursNightSetBackSum += item.PCHoursNightSetBack
                collection.HeaterHoursSum += item.HeaterHours
                collection.HeaterHoursNightSetBackSum += item.HeaterHoursNightSetBack
                collection.Items.Add(item)
            Next
            Return collection
        End Function


        ''' <summary>
        ''' Heating uses the same log as GetCalculateLogCollection.
        ''' </summary>
        Public Function GetHeatingLogCollection() As CalculateLogCollection
            Return GetCalculateLogCollection()
        End Function

        ''' <summary>
        ''' Builds one cooling log row per integer temperature from the cooling thermo-off
        ''' temperature up to _maxTemperature, with no night setback split. Heat pump capacity is
        ''' the delivered BalanceLoad scaled by 1/1000, and the heater fields stay 0.
        ''' </summary>
        Public Function GetCoolingLogCollection() As CalculateLogCollection
            Dim collection As New CalculateLogCollection
            For temperature = Convert.ToInt32(_inputInformation.CoolingThermoOffTemperature) To _maxTemperature
                Dim item As New CalculateLogEntity()
                item.Temperature = temperature
                For Each calc In ShowCalculateData.CalculateList
                    If calc.Cooling.CoolingDetailInformationList.Count = 0 Then Continue For
                    If calc.Temperature <> temperature Then Continue For
                    item.WT = calc.Cooling.CoolingDetailInformationList(0).WaterTemperature
                    item.BL = calc.Cooling.CoolingDetailInformationList(0).BL / 1000
                    item.BalanceLoad = calc.Cooling.CoolingDetailInformationList(0).BalanceLoad
                    item.Heater = 0
                    ' The per-hour fields hold the last matching hour's values, as in the heating
                    ' log, while the Hours fields accumulate.
                    item.HPCapacity = calc.Cooling.CoolingDetailInformationList(0).BalanceLoad / 1000
                    item.TotalCapacity = item.HPCapacity + item.Heater
                    item.PC = calc.Cooling.PowerConsumptionSum

                    item.Hours += 1
                    item.BLHours += item.BL
                    item.BalanceLoadHours += item.BalanceLoad / 1000
                    item.TotalCapacityHours += item.TotalCapacity
                    item.PCHours += item.PC
                    item.HeaterHours += item.Heater
                Next
                collection.HoursSum += item.Hours
                collection.BLHoursSum += item.BLHours
                collection.BalanceLoadHoursSum += item.BalanceLoadHours
                collection.TotalCapacityHoursSum += item.TotalCapacityHours
                collection.PCHoursSum += item.PCHours
                collection.HeaterHoursSum += item.HeaterHours
                collection.Items.Add(item)
            Next
            Return collection
        End Function

        ''' <summary>
        ''' Returns the hydro unit value unscaled, while the heating model caps the heater at this
        ''' value times 1000.
        ''' </summary>
        Public Function GetBackupHeaterCapacity() As Double
            Return ShowCalculateData.HydroUnit.BackupHeaterCapacity
        End Function

        ''' <summary>
        ''' Returns the first heating detail of the current item whose setback flag, outdoor
        ''' temperature and water temperature all match, or Nothing when no hour matches.
        ''' </summary>
        Public Function GetEachHeatingDetailInformation(ByVal nightSetBack As Boolean, ByVal temperature As Integer, ByVal waterTemperature As Integer) As HeatingDetailInformationEntity
            For Each calc In ShowCalculateData.CalculateList
                If calc.Heating.HeatingDetailInformationList.Count = 0 OrElse calc.NightSetBack <> nightSetBack OrElse calc.Temperature <> temperature OrElse calc.Heating.HeatingDetailInformationList(0).WaterTemperature <> waterTemperature Then Continue For
                Return calc.Heating.HeatingDetailInformationList(0)
            Next

            Return Nothing
        End Function
#Region "IDisposable Support"
        ''' <summary>
        ''' Makes a second Dispose call do nothing.
        ''' </summary>
        Private disposedValue As Boolean = False

        ' IDisposable
        Protected Overridable Sub Dispose(disposing As Boolean)
            ' After this, the fields are Nothing and the result list is empty, so further calls to
            ' the Get or Calculate methods fail.
            If Not Me.disposedValue Then
                _year = Nothing
                _standard = Nothing
                _temperatureList = Nothing
                _inputInformation = Nothing
                _equip = Nothing
                _waterTemperatureCollection = Nothing
                _waterTemperatureNightSetBackCollection = Nothing
                _settings = Nothing
                ' The list is the one the caller passed in, so its items disappear for the caller
                ' too.
                _calculateResultDataList.Clear()
            End If
            Me.disposedValue = True
        End Sub


        ' This code added by Visual Basic to correctly implement the disposable pattern.
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
#End Region

    End Class
End Namespace
