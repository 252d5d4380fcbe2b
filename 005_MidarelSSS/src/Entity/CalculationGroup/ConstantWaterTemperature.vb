' Holds the rated, middle and minimum cooling ability, input power and COP for one water
' temperature. Entries are ordered and matched by that temperature alone.
#Region "Option"

Option Strict On
Option Explicit On
Option Infer Off

#End Region

Imports System
Imports System.Xml.Serialization

Namespace Entity.CalculationGroup

    ''' <summary>
    ''' 定水温指定クラス
    ''' </summary>
    Public Class ConstantWaterTemperature
        Implements IComparable
        Implements IComparable(Of ConstantWaterTemperature)

        ''' <summary>
        ''' XmlSerializer needs this public parameterless constructor to create instances while
        ''' reading XML.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Sets only the key and leaves every rate at 0. That is enough for comparisons, because
        ''' CompareTo reads WaterTemperature and nothing else.
        ''' </summary>
        Public Sub New(ByVal waterTemperature As Integer)
            Me.WaterTemperature = waterTemperature
        End Sub

        ''' <summary>
        ''' 水温
        ''' </summary>
        <XmlAttribute("Temperature")> _
        Public Property WaterTemperature() As Integer = 0

        ''' <summary>
        ''' 冷房額定能力
        ''' </summary>
        Public Property BaseAbilityRate() As Double

        ''' <summary>
        ''' 冷房額定消費電力
        ''' </summary>
        Public Property BaseInputRate() As Double

        ''' <summary>
        ''' 定格COP
        ''' </summary>
        Public Property BaseCOPRate() As Double

        ''' <summary>
        ''' 冷房中間能力
        ''' </summary>
        Public Property BaseAbilityMiddle() As Double

        ''' <summary>
        ''' 冷房中間消費電力
        ''' </summary>
        Public Property BaseInputMiddle() As Double

        ''' <summary>
        ''' 中間COP
        ''' </summary>
        Public Property BaseCOPMiddle() As Double

        ''' <summary>
        ''' 冷房最低能力
        ''' </summary>
        Public Property BaseAbilityLow() As Double

        ''' <summary>
        ''' 冷房最低消費電力
        ''' </summary>
        Public Property BaseInputLow() As Double

        ''' <summary>
        ''' 最低COP
        ''' </summary>
        Public Property BaseCOPLow() As Double

        ''' <summary>
        ''' 比較処理
        ''' </summary>
        ''' <param name="obj">比較対象オブジェクト</param>
        ''' <returns>比較結果</returns>
        Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo

            If TypeOf (obj) IsNot ConstantWaterTemperature Then
                Throw New ArgumentException("obj")
            End If

            Return Me.CompareTo(DirectCast(obj, ConstantWaterTemperature))

        End Function

        ''' <summary>
        ''' 比較処理
        ''' </summary>
        ''' <param name="other">比較対象オブジェクト</param>
        ''' <returns>比較結果</returns>
        Public Function CompareTo(ByVal other As ConstantWaterTemperature) As Integer Implements IComparable(Of ConstantWaterTemperature).CompareTo

            If other Is Nothing Then
                Throw New ArgumentNullException("other")
            End If

            Dim value As Integer

            ' The result always equals the WaterTemperature comparison: a non-zero value is passed
            ' through and zero stays zero. Example: 7 against 12 gives a negative value, and two
            ' entries at 7 compare equal even if their rates differ.
            Dim resultWaterTemperature As Integer = Me.WaterTemperature.CompareTo(other.WaterTemperature)
            If resultWaterTemperature <> 0 Then
                value = resultWaterTemperature
            Else
                value = 0
            End If

            Return value

        End Function

    End Class

End Namespace
