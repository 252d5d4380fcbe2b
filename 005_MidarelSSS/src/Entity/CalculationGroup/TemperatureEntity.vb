' Represents one outdoor dry-bulb temperature record keyed by month, day and hour and read from
' XML attributes; XmlIgnore keeps the three Use flags out of the XML. CompareTo orders records by
' time within a year. Helper methods convert the temperature to another unit and find the weekday
' for a year supplied by the caller.
#Region "Option"

Option Strict On
Option Explicit On
Option Infer Off

#End Region

Imports System
Imports System.Globalization
Imports System.Xml.Serialization
Imports Midarel.SSS.Common

Namespace Entity.CalculationGroup

    ''' <summary>
    ''' 時刻温度アイテム
    ''' </summary>
    Public Class TemperatureEntity
        Implements IComparable
        Implements IComparable(Of TemperatureEntity)

        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        Public Sub New(ByVal month As Integer, ByVal day As Integer, ByVal hour As Integer)

            Me.Month = month
            Me.Day = day
            Me.Hour = hour

        End Sub

        ''' <summary>
        ''' 月
        ''' </summary>
        <XmlAttribute()> _
        Public Property Month() As Integer = 0

        ''' <summary>
        ''' 日
        ''' </summary>
        <XmlAttribute()> _
        Public Property Day() As Integer = 0

        ''' <summary>
        ''' 時
        ''' </summary>
        <XmlAttribute()> _
        Public Property Hour() As Integer = 0

        ''' <summary>
        ''' 気温
        ''' </summary>
        <XmlAttribute("DBT")> _
        Public Property Temperature() As Double

        ''' <summary>
        ''' 暖房負荷計算対象(使用しない)
        ''' </summary>
        <XmlIgnore()> _
        Public Property UseHeating() As Boolean = False

        ''' <summary>
        ''' 冷房負荷計算対象(使用しない)
        ''' </summary>
        <XmlIgnore()> _
        Public Property UseCooling() As Boolean = False

        ''' <summary>
        ''' 夜間設定対象(使用しない)
        ''' </summary>
        <XmlIgnore()> _
        Public Property UseNightSetBack() As Boolean = False

        ''' <summary>
        ''' 気温取得(単位変換)
        ''' </summary>
        ''' <param name="inputType">入力温度単位</param>
        ''' <param name="outputType">出力温度単位</param>
        ''' <returns>気温</returns>
        Public Function GetTemperature(ByVal inputType As TemperatureSetting, ByVal outputType As TemperatureSetting) As Double

            ' Conversion is done by UnitCalculate; inputType must name the unit Temperature is
            ' stored in.
            Return UnitCalculate.TemperatureCalculate(Me.Temperature, inputType, outputType)

        End Function

        ''' <summary>
        ''' 曜日取得
        ''' </summary>
        ''' <param name="year">年(西暦)</param>
        ''' <returns>曜日</returns>
        Public Function GetWeekday(ByVal year As Integer) As DayOfWeek

            ' The caller supplies the year because the record stores only month, day and hour.
            ' With the invariant culture, Month 3 and Day 5 in year Y become "Y/3/5". An
            ' impossible date makes Convert.ToDateTime throw FormatException, for example Month 2,
            ' Day 29 in a non-leap year, or the default Month 0.
            Dim dateString As String = String.Format("{0}/{1}/{2}", year, Me.Month, Me.Day)
            Dim date_ As DateTime = Convert.ToDateTime(dateString, CultureInfo.InvariantCulture)
            Return date_.DayOfWeek

        End Function

        ''' <summary>
        ''' 比較処理
        ''' </summary>
        ''' <param name="obj">比較対象オブジェクト</param>
        ''' <returns>比較結果</returns>
        Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo

            ' Any argument that is not a TemperatureEntity, Nothing included, is rejected with
            ' ArgumentException.
            If TypeOf (obj) IsNot TemperatureEntity Then
                Throw New ArgumentException("obj")
            End If

            Return Me.CompareTo(DirectCast(obj, TemperatureEntity))

        End Function

        ''' <summary>
        ''' 比較処理
        ''' </summary>
        ''' <param name="other">比較対象オブジェクト</param>
        ''' <returns>比較結果</returns>
        Public Function CompareTo(ByVal other As TemperatureEntity) As Integer Implements IComparable(Of TemperatureEntity).CompareTo

            If other Is Nothing Then
                Throw New ArgumentNullException("other")
            End If

            Dim result As Integer
            ' Ordering is by month, then day, then hour; year is not part of the key. Example:
            ' (3,5,10) against (3,5,12) has equal month and day, so Hour decides and the result is
            ' negative. Temperature and the flags are ignored, so records at the same time compare
            ' equal.
            Dim resultMonth As Integer = Me.Month.CompareTo(other.Month)
            Dim resultDay As Integer = Me.Day.CompareTo(other.Day)

            If resultMonth <> 0 Then
                result = resultMonth
            ElseIf resultDay <> 0 Then
                result = resultDay
            Else
                result = Me.Hour.CompareTo(other.Hour)
            End If

            Return result

        End Function

    End Class

End Namespace
