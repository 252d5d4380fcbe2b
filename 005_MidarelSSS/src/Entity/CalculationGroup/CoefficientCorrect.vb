' Holds the outdoor-air temperature correction tables, per unit series and capacity type, that are
' read from XML, and finds the correction for a given outdoor temperature. A lookup runs
' CoefficientCorrect.GetTemperatureCorrect → GetCoefficientCorrectCapacity, which binary-searches
' by CapacityType, → CoefficientCorrectCapacity.GetTemperatureCorrect, which scans the temperature
' bands in order. Both levels return a newly created default object when nothing matches, so
' missing data gives zero-valued corrections. The CompareTo implementations define the sort keys
' that the binary search depends on.
#Region "Option"

Option Strict On
Option Explicit On
Option Infer Off

#End Region

Imports System
Imports System.Collections.Generic
Imports System.Xml.Serialization

Namespace Entity.CalculationGroup

    ''' <summary>
    ''' 外気温度補正
    ''' </summary>
    Public Class AirTemperatureCorrect
        Implements IComparable
        Implements IComparable(Of AirTemperatureCorrect)

        ''' <summary>
        ''' 上限温度
        ''' </summary>
        <XmlAttribute("Max")> _
        Public Property MaxTemperature() As Double

        ''' <summary>
        ''' 下限温度
        ''' </summary>
        <XmlAttribute("Min")> _
        Public Property MinTemperature() As Double

        ''' <summary>
        ''' 補正値
        ''' </summary>
        <XmlAttribute("Value")> _
        Public Property CorrectValue() As Double

        ''' <summary>
        ''' 比較処理
        ''' </summary>
        ''' <param name="obj">比較対象オブジェクト</param>
        ''' <returns>比較結果</returns>
        Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo

            ' Only this type is accepted; any other argument, Nothing included, raises
            ' ArgumentException before the typed comparison runs.
            If TypeOf (obj) IsNot AirTemperatureCorrect Then
                Throw New ArgumentException("obj")
            End If

            Return Me.CompareTo(DirectCast(obj, AirTemperatureCorrect))

        End Function

        ''' <summary>
        ''' 比較処理
        ''' </summary>
        ''' <param name="other">比較対象オブジェクト</param>
        ''' <returns>比較結果</returns>
        Public Function CompareTo(ByVal other As AirTemperatureCorrect) As Integer Implements IComparable(Of AirTemperatureCorrect).CompareTo

            If other Is Nothing Then
                Throw New ArgumentNullException("other")
            End If

            ' Orders bands by upper bound first, then by lower bound. Example: [0,10) and [5,10)
            ' share Max 10, so Min decides and [0,10) sorts first; [0,10) against [10,20) is
            ' decided by Max alone.
            Dim resultMaxTemperature As Integer = Me.MaxTemperature.CompareTo(other.MaxTemperature)
            If resultMaxTemperature <> 0 Then
                Return resultMaxTemperature
            End If

            Return Me.MinTemperature.CompareTo(other.MinTemperature)

        End Function

    End Class

    ''' <summary>
    ''' 温度補正計算情報
    ''' </summary>
    Public Class AirTemperatureCoefficient

        ''' <summary>
        ''' ピーク時能力係数
        ''' </summary>
        Public Property AbilityPeakCoefficient() As Double

        ''' <summary>
        '''  離脱外気温度
        ''' </summary>
        Public Property Tl() As Double

        ''' <summary>
        ''' 定格冷房負荷高温側補正の外気温度係数
        ''' </summary>
        Public Property Qhr3() As Double

        ''' <summary>
        ''' 定格冷房負荷高温側補正の外気温度係数
        ''' </summary>
        Public Property Qhr2() As Double

        ''' <summary>
        ''' ピーク時入力電力係数
        ''' </summary>
        Public Property InputPeakCoefficient() As Double

        ''' <summary>
        ''' ピーク時入力電力外気温度補正高温側係数
        ''' </summary>
        Public Property Ph3() As Double

        ''' <summary>
        ''' ピーク時入力電力外気温度補正低温側係数
        ''' </summary>
        Public Property Ph2() As Double

    End Class

    ''' <summary>
    ''' 針対応容量の係数および補正
    ''' </summary>
    Public Class CoefficientCorrectCapacity
        Implements IComparable
        Implements IComparable(Of CoefficientCorrectCapacity)

        ''' <summary>
        ''' タイプ
        ''' </summary>
        <XmlAttribute("Type"), _
         System.ComponentModel.DefaultValueAttribute(CapacityTypes.None)> _
        Public Property CapacityType() As CapacityTypes = CapacityTypes.None

        ''' <summary>
        ''' 定格データの外気温度補正
        ''' </summary>
        <XmlElement("Coefficient")> _
        Public Property Coefficient() As AirTemperatureCoefficient = New AirTemperatureCoefficient()

        ''' <summary>
        ''' 外気温度補正
        ''' </summary>
        <XmlArray("Corrects"), _
         XmlArrayItem("Correct")> _
        Public Property Corrects() As List(Of AirTemperatureCorrect) = New List(Of AirTemperatureCorrect)()

        ''' <summary>
        ''' 指定外気温度の補正値を取得する
        ''' </summary>
        ''' <param name="temperature">外気温度</param>
        ''' <returns>外気温度補正値</returns>
        Public Function GetTemperatureCorrect(ByVal temperature As Double) As AirTemperatureCorrect

            For Each target As AirTemperatureCorrect In Me.Corrects
                ' Bands are half-open, with Min included and Max excluded. With bands [0,10) and
                ' [10,20), a temperature of 10 matches the second. The first matching band in list
                ' order wins, so overlapping bands resolve by position.
                If target.MinTemperature <= temperature AndAlso temperature < target.MaxTemperature Then
                    Return target
                End If
            Next

            ' When no band covers the temperature, or Corrects is empty, this returns a new
            ' instance whose Min, Max and CorrectValue are all 0.
            Return New AirTemperatureCorrect()

        End Function

        ''' <summary>
        ''' 比較処理
        ''' </summary>
        ''' <param name="obj">比較対象オブジェクト</param>
        ''' <returns>比較結果</returns>
        Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo

            If TypeOf (obj) IsNot CoefficientCorrectCapacity Then
                Throw New ArgumentException("obj")
            End If

            Return CompareTo(DirectCast(obj, CoefficientCorrectCapacity))

        End Function

        ''' <summary>
        ''' 比較処理
        ''' </summary>
        ''' <param name="other">比較対象オブジェクト</param>
        ''' <returns>比較結果</returns>
        Public Function CompareTo(ByVal other As CoefficientCorrectCapacity) As Integer Implements IComparable(Of CoefficientCorrectCapacity).CompareTo

            If other Is Nothing Then
                Throw New ArgumentNullException("other")
            End If

            ' Capacity entries are ordered by CapacityType alone, using the enum's numeric order.
            ' Coefficient and Corrects play no part, so two entries of the same type compare
            ' equal.
            Return Me.CapacityType.CompareTo(other.CapacityType)

        End Function

    End Class

    ''' <summary>
    ''' 事前計算データ
    ''' </summary>
    Public Class CoefficientCorrect
        Implements IComparable
        Implements IComparable(Of CoefficientCorrect)

        ''' <summary>
        ''' 機種系列
        ''' </summary>
        <XmlAttribute("Series"), _
         System.ComponentModel.DefaultValueAttribute(UnitSeriesTypes.None)> _
        Public Property UnitSeries() As UnitSeriesTypes = UnitSeriesTypes.None

        ''' <summary>
        ''' 針対応容量の係数および補正
        ''' </summary>
        <XmlElement("CoefficientCorrectCapacity")> _
        Public Property CoefficientCorrectCapacitys() As List(Of CoefficientCorrectCapacity) = New List(Of CoefficientCorrectCapacity)()

        ''' <summary>
        ''' 針対応容量の係数および補正を取得
        ''' </summary>
        ''' <param name="type">容量タイプ</param>
        ''' <returns>針対応容量の係数および補正</returns>
        Public Function GetCoefficientCorrectCapacity(ByVal type As CapacityTypes) As CoefficientCorrectCapacity

            ' The probe carries only the requested CapacityType and is compared through
            ' CoefficientCorrectCapacity.CompareTo. CoefficientCorrectCapacitys must therefore
            ' already be sorted by CapacityType, or an existing entry may not be found. A negative
            ' index means no entry has that type.
            Dim index As Integer = Me.CoefficientCorrectCapacitys.BinarySearch(New CoefficientCorrectCapacity() With {.CapacityType = type})
            If index > -1 Then
                Return Me.CoefficientCorrectCapacitys(index)
            Else
                ' An unknown type yields a default instance with CapacityType None and an empty
                ' Corrects list. The chained temperature lookup then returns a zero-valued
                ' correction.
                Return New CoefficientCorrectCapacity()
            End If

        End Function

        ''' <summary>
        ''' 指定外気温度の補正値を取得する
        ''' </summary>
        ''' <param name="type">容量タイプ</param>
        ''' <param name="temperature">外気温度</param>
        ''' <returns>外気温度補正値</returns>
        Public Function GetTemperatureCorrect(ByVal type As CapacityTypes, ByVal temperature As Double) As AirTemperatureCorrect

            ' Two-step lookup: select the capacity entry by type, then the temperature band within
            ' it.
            Return GetCoefficientCorrectCapacity(type).GetTemperatureCorrect(temperature)

        End Function

        ''' <summary>
        ''' 比較処理
        ''' </summary>
        ''' <param name="obj">比較対象オブジェクト</param>
        ''' <returns>比較結果</returns>
        Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo

            If TypeOf (obj) IsNot CoefficientCorrect Then
                Throw New ArgumentException("obj")
            End If

            Return CompareTo(DirectCast(obj, CoefficientCorrect))

        End Function

        ''' <summary>
        ''' 比較処理
        ''' </summary>
        ''' <param name="other">比較対象オブジェクト</param>
        ''' <returns>比較結果</returns>
        Public Function CompareTo(ByVal other As CoefficientCorrect) As Integer Implements IComparable(Of CoefficientCorrect).CompareTo

            If other Is Nothing Then
                Throw New ArgumentNullException("other")
            End If

            ' Series entries are ordered by the numeric value of UnitSeries only; capacity data
            ' does not affect the order.
            Return Me.UnitSeries.CompareTo(other.UnitSeries)

        End Function

    End Class

End Namespace
