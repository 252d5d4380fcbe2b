' Models a saved project: header text and dates, the model-selection conditions with heating and
' cooling schedules, the chosen equipment, and the unit settings. The constructor stamps all four
' dates with the current time and creates each sub-object. Clone starts from such a fresh instance
' and overwrites it field by field, so the copy carries the original's dates and values but owns
' new sub-objects. ProjectEntity relies on this Clone to take an independent copy of a project it
' is given.
Option Strict On

Imports System
Imports System.Collections.Generic
Imports Midarel.SSS.Entity.ProjectGroup

Namespace Entity.ProjectGroup

    ''' <summary>
    ''' プロジェクトファイルクラス
    ''' </summary>
    Public Class ProjectFileEntity
        Implements ICloneable

        ''' <summary>
        ''' 作成日
        ''' </summary>
        Public Property InsertDate As Date

        ''' <summary>
        ''' 更新日
        ''' </summary>
        Public Property UpdateDate As Date

        ''' <summary>
        ''' プロジェクト名
        ''' </summary>
        Public Property ProjectName As String

        ''' <summary>
        ''' 作成者
        ''' </summary>
        <ComponentModel.DefaultValue("")>
        Public Property UserName As String

        ''' <summary>
        ''' エンドユーザー
        ''' </summary>
        <ComponentModel.DefaultValue("")>
        Public Property EndUserName As String

        ''' <summary>
        ''' 建物名、プロジェクトの住所
        ''' </summary>
        <ComponentModel.DefaultValue("")>
        Public Property Address As String

        ''' <summary>
        ''' 主施工店
        ''' </summary>
        <ComponentModel.DefaultValue("")>
        Public Property InstalledTraderName As String

        ''' <summary>
        ''' 着工予定日
        ''' </summary>
        Public Property InstalledDate As Date

        ''' <summary>
        ''' 試運転予定日
        ''' </summary>
        Public Property TrialDate As Date

        ''' <summary>
        ''' 主担当者
        ''' </summary>
        <ComponentModel.DefaultValue("")>
        Public Property PersonInChargeName As String

        ''' <summary>
        ''' 備考
        ''' </summary>
        <ComponentModel.DefaultValue("")>
        Public Property Note As String

        ''' <summary>
        ''' 機種選定条件情報
        ''' </summary>
        Public Property EquipmentSelectionConditionsEntity As EquipmentSelectionConditionsEntity

        ''' <summary>
        ''' 機器情報
        ''' </summary>
        Public Property EquipmentInformationEntity As EquipmentInformationEntity

        ''' <summary>
        ''' 単位設定
        ''' </summary>
        Public Property UnitSetting As UnitSettingEntity

        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        Public Sub New()

            ' All four dates start at the current local time; DateTime.Now is read four times, so
            ' the values can differ by the small time between calls.
            Me.InsertDate = DateTime.Now
            Me.UpdateDate = DateTime.Now
            Me.InstalledDate = DateTime.Now
            Me.TrialDate = DateTime.Now
            ' Each sub-object is created here, and CloneableClone writes into these instances
            ' instead of assigning new ones.
            Me.EquipmentSelectionConditionsEntity = New EquipmentSelectionConditionsEntity
            Me.EquipmentInformationEntity = New EquipmentInformationEntity
            Me.UnitSetting = New UnitSettingEntity()

        End Sub

        ''' <summary>
        ''' 複製
        ''' </summary>
        Public Function Clone() As ProjectFileEntity
            ' Typed wrapper that casts the ICloneable result back to ProjectFileEntity.
            Return DirectCast(CloneableClone, ProjectFileEntity)
        End Function

#Region "ICloneable"

        Protected Function CloneableClone() As Object Implements ICloneable.Clone

            ' The new instance comes with current-time dates and empty sub-objects from the
            ' constructor. The copies below overwrite the dates, so a clone keeps the original's
            ' creation and update dates rather than the time of cloning.
            Dim cloneProject As New ProjectFileEntity

            'Project
            cloneProject.ProjectName = _ProjectName
            ' Header values are read from the auto-property backing fields; dates are copied as
            ' values, and strings are shared as immutable values.
            cloneProject.UserName = _UserName
            cloneProject.UpdateDate = _UpdateDate
            cloneProject.InsertDate = _InsertDate
            cloneProject.Note = _Note
            cloneProject.EndUserName = _EndUserName
            cloneProject.Address = _Address
            cloneProject.InstalledTraderName = _InstalledTraderName
            cloneProject.InstalledDate = _InstalledDate
            cloneProject.TrialDate = _TrialDate
            cloneProject.PersonInChargeName = _PersonInChargeName

            'Schedule
            Dim orgSchedule = Me.EquipmentSelectionConditionsEntity
            ' Schedule settings are copied property by property into the clone's own conditions
            ' object, rather than sharing the original object.
            With cloneProject.EquipmentSelectionConditionsEntity
                .Country = orgSchedule.Country
                .City = orgSchedule.City
                .RequiredCapacity = orgSchedule.RequiredCapacity
                .HeatingThermoOffTemperature = orgSchedule.HeatingThermoOffTemperature
                .OutdoorTemperatureMin = orgSchedule.OutdoorTemperatureMin
                .OutdoorTemperatureMax = orgSchedule.OutdoorTemperatureMax
                .WaterTemperatureLow = orgSchedule.WaterTemperatureLow
                .WaterTemperatureMiddle = orgSchedule.WaterTemperatureMiddle
                .WaterTemperatureHigh = orgSchedule.WaterTemperatureHigh
                .T1AirTemperature = orgSchedule.T1AirTemperature
                .T3AirTemperature = orgSchedule.T3AirTemperature
                .T1WaterTemperature = orgSchedule.T1WaterTemperature
                .T3WaterTemperature = orgSchedule.T3WaterTemperature

                'Heating
                .UseAllYearCheck = orgSchedule.UseAllYearCheck
                .NightSetBackCheck = orgSchedule.NightSetBackCheck
                .UseAutoCurveCheck = orgSchedule.UseAutoCurveCheck
                .HeatingRunTimeStart = orgSchedule.HeatingRunTimeStart
                .HeatingRunTimeEnd = orgSchedule.HeatingRunTimeEnd
                .HeatingRunTimeStart2 = orgSchedule.HeatingRunTimeStart2
                .HeatingRunTimeEnd2 = orgSchedule.HeatingRunTimeEnd2
                .HeatingSetTemperature = orgSchedule.HeatingSetTemperature
                ' Each run-time entry is copied, so the two projects share no entry object.
                For Each itm In orgSchedule.HeatingRunTimeList
                    .HeatingRunTimeList.Add(New RunInformationEntity(itm.SpecifiedDay, itm.SpecifiedTime) With {.Run = itm.Run})
                Next

                'Cooling
                .UseCoolingCheck = orgSchedule.UseCoolingCheck
                .CoolingRunTimeStart = orgSchedule.CoolingRunTimeStart
                .CoolingRunTimeEnd = orgSchedule.CoolingRunTimeEnd
                .CoolingSetTemperature = orgSchedule.CoolingSetTemperature
                .CoolingThermoOffTemperature = orgSchedule.CoolingThermoOffTemperature
                ' New entries are appended in the original list's order, carrying over day, time
                ' and run type.
                For Each itm In orgSchedule.CoolingRunTimeList
                    .CoolingRunTimeList.Add(New RunInformationEntity(itm.SpecifiedDay, itm.SpecifiedTime) With {.Run = itm.Run})
                Next

            End With ' Schedule

            'EquipmentInformation
            Dim orgEquipment = Me.EquipmentInformationEntity
            ' Equipment is copied here directly, not through EquipmentInformationEntity.Clone;
            ' each fixed unit goes through its own Clone, which for the hydro unit is a memberwise
            ' copy.
            With cloneProject.EquipmentInformationEntity
                .HydroUnit = orgEquipment.HydroUnit.Clone
                .OutdoorUnit = orgEquipment.OutdoorUnit.Clone
                .HotWaterCylinder = orgEquipment.HotWaterCylinder.Clone
                .SecondRemote = orgEquipment.SecondRemote.Clone
                ' Each element is copied through its own Clone, so an edit through one project
                ' does not show in the other. The element order is kept, which keeps the lists
                ' sorted for the binary search in GetLocalSupplyDevice and GetIo.
                .LocalSupplyDevices.AddRange(orgEquipment.LocalSupplyDevices.ConvertAll(Function(d) d.Clone))
                .IoList.AddRange(orgEquipment.IoList.ConvertAll(Function(io) io.Clone))
            End With 'EquipmentInformationEntity

            'UnitSetting
            With cloneProject.UnitSetting
                ' The five unit types are assigned onto the clone's own settings object rather
                ' than sharing the original's.
                .TemperatureUnitType = Me._UnitSetting.TemperatureUnitType
                .DiameterUnitType = Me._UnitSetting.DiameterUnitType
                .WeightUnitType = Me._UnitSetting.WeightUnitType
                .AbilityUnitType = Me._UnitSetting.AbilityUnitType
                .CalorieUnitType = Me._UnitSetting.CalorieUnitType
            End With 'UnitSetting

            ' Returned as Object to satisfy ICloneable; the typed Clone casts it back.
            Return cloneProject

        End Function

#End Region

    End Class

End Namespace
