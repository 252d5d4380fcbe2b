' Holds the user's equipment selection settings (location, required capacity, temperature limits,
' the T1 and T3 points, and the heating and cooling schedules) in a plain object shaped for
' XmlSerializer. The constructor and field initializers supply the defaults. XmlSerializer runs
' the parameterless constructor first and then sets only the elements found in the file, so
' elements missing from a file keep these defaults. GetHeatingRun and GetCoolingRun look up one
' weekday-and-time slot in the matching run-time list.
Option Strict On

Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Globalization
Imports System.Xml.Serialization

Namespace Entity.ProjectGroup

    ''' <summary>用户选项</summary>
    Public Class EquipmentSelectionConditionsEntity
        Public Sub New()
            ' Each string is built as year/month/day and parsed with the invariant culture, so the
            ' result does not depend on the machine's date format. Every value falls at midnight
            ' in the current year: heating runs January–March and October–December, and cooling
            ' runs July–August.
            HeatingRunTimeStart = Convert.ToDateTime(String.Format("{0}/1/1", DateTime.Now.Year.ToString), CultureInfo.InvariantCulture)
            HeatingRunTimeEnd = Convert.ToDateTime(String.Format("{0}/3/31", DateTime.Now.Year.ToString), CultureInfo.InvariantCulture)
            HeatingRunTimeStart2 = Convert.ToDateTime(String.Format("{0}/10/1", DateTime.Now.Year.ToString), CultureInfo.InvariantCulture)
            HeatingRunTimeEnd2 = Convert.ToDateTime(String.Format("{0}/12/31", DateTime.Now.Year.ToString), CultureInfo.InvariantCulture)
            CoolingRunTimeStart = Convert.ToDateTime(String.Format("{0}/7/1", DateTime.Now.Year.ToString), CultureInfo.InvariantCulture)
            CoolingRunTimeEnd = Convert.ToDateTime(String.Format("{0}/8/31", DateTime.Now.Year.ToString), CultureInfo.InvariantCulture)
        End Sub
#Region "[Property]Base Conditions"
        <XmlElement()>
        Public Property Country As String

        <XmlElement()>
        Public Property City As String

        ''' <summary>
        ''' The XML element name differs from the property name. Renaming the property keeps
        ''' existing files readable, but changing this string would stop old files from loading the
        ''' value.
        ''' </summary>
        <XmlElement("SystemDemandAbility")>
        Public Property RequiredCapacity As Double

        <XmlElement("ThermoOffTemperature")>
        Public Property HeatingThermoOffTemperature As Double = 20

        <XmlElement("RunTemperatureMin")>
        Public Property OutdoorTemperatureMin As Double

        <XmlElement("RunTemperatureMax")>
        Public Property OutdoorTemperatureMax As Double

        <XmlElement("ExitTemperatureMin")>
        Public Property WaterTemperatureLow As Double = 40

        <XmlElement("ExitTemperatureMiddle")>
        Public Property WaterTemperatureMiddle As Double = 30

        <XmlElement("ExitTemperatureMax")>
        Public Property WaterTemperatureHigh As Double = 20
#End Region

#Region "[Property] T1 driving"
        <XmlElement()>
        Public Property T1AirTemperature As Double = -10

        <XmlElement()>
        Public Property T1WaterTemperature As Double = 35
#End Region

#Region "[Property] T3 driving"
        <XmlElement()>
        Public Property T3AirTemperature As Double = 10

        <XmlElement()>
        Public Property T3WaterTemperature As Double = 25
#End Region

#Region "[Property]The heating setting"
        ''' <summary>
        ''' With DefaultValue(False), XmlSerializer omits the element when the value is False. On
        ''' reading, the initializer restores False, so the attribute and the initializer must
        ''' agree.
        ''' </summary>
        <DefaultValue(False)>
        <XmlElement("YearRoundUsedCheck")>
        Public Property UseAllYearCheck As Boolean = False

        <DefaultValue(False)>
        <XmlElement()>
        Public Property NightSetBackCheck As Boolean = False

        <XmlElement()>
        Public Property UseAutoCurveCheck As Boolean = True

        <XmlElement()>
        Public Property HeatingSetTemperature As Double = 45

        <XmlElement()>
        Public Property HeatingRunTimeStart As DateTime

        <XmlElement()>
        Public Property HeatingRunTimeEnd As DateTime

        <XmlElement()>
        Public Property HeatingRunTimeStart2 As DateTime

        <XmlElement()>
        Public Property HeatingRunTimeEnd2 As DateTime

        Public Property HeatingRunTimeList As New List(Of RunInformationEntity)

#End Region

#Region "[Property]The cooling setting"
        <DefaultValue(False)>
        <XmlElement("CoolingIsNotUsedCheck")>
        Public Property UseCoolingCheck As Boolean = False

        <XmlElement()>
        Public Property CoolingSetTemperature As Double = 20

        <XmlElement()>
        Public Property CoolingThermoOffTemperature As Double = 20
        <XmlElement()>
        Public Property CoolingRunTimeStart As DateTime

        <XmlElement()>
        Public Property CoolingRunTimeEnd As DateTime

        Public Property CoolingRunTimeList As New List(Of RunInformationEntity)

#End Region

#Region "[Method]Get Heating Run"

        ''' <summary>
        ''' Binary search with a probe entry works only if the list is already sorted in the order
        ''' set by RunInformationEntity's default comparison; on an unsorted list it can miss
        ''' entries that are there. A negative index means no match, which gives RunTypes.Unknown.
        ''' </summary>
        Public Function GetHeatingRun(specifiedDay As DayOfWeek, specifiedTime As Integer) As RunTypes
            Dim runIndex = _HeatingRunTimeList.BinarySearch(New RunInformationEntity(specifiedDay, specifiedTime))
            If runIndex > -1 Then
                Return _HeatingRunTimeList(runIndex).Run
            End If
            Return RunTypes.Unknown
        End Function
#End Region


#Region "[Method]Get Cooling Run"

        ''' <summary>
        ''' Same lookup as GetHeatingRun, run against the cooling list, with the same sorting
        ''' requirement.
        ''' </summary>
        Public Function GetCoolingRun(specifiedDay As DayOfWeek, specifiedTime As Integer) As RunTypes
            Dim runIndex = _CoolingRunTimeList.BinarySearch(New RunInformationEntity(specifiedDay, specifiedTime))
            If runIndex > -1 Then
                Return _CoolingRunTimeList(runIndex).Run
            End If
            Return RunTypes.Unknown
        End Function
#End Region
    End Class


End Namespace
