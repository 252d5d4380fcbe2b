' Holds the lookup collections and data records used by a cooling and heating calculation. One
' collection gives hour totals per temperature, and another finds a standard by country name,
' falling back to a base standard. A third builds an outdoor-to-water temperature table by
' interpolating through five anchor points, then looks values up by binary search.
' WaterTemperatureEntity orders only by outdoor temperature, which is what that search depends on,
' so CalculateAutoCurve must fill the table before GetWaterTemperature is called.
' CalculateInformationEntity carries one hourly case's inputs and results, copies its nested
' entities through their own Clone methods, and sorts by hour, weekday, then temperature.
Namespace Entity.CalculationGroup

    ''' <summary>
    ''' 10.4 度時計算
    ''' </summary>
    Public Class TemperatureSumCollection
        Public Property Items As New List(Of TemperatureSumEntity)

        ''' <summary>
        ''' 各外気温度での、累積時間を返します
        ''' </summary>
        ''' <param name="temperature">対象の温度</param>
        Public Function GetHourSum(temperature As Double) As Integer
            ' A linear scan with exact Double equality; the first matching entry wins, so later
            ' duplicates of the same temperature are never read.
            For Each t As TemperatureSumEntity In Me.Items
                If (t.Temperature = temperature) Then
                    Return t.HourSum
                End If
            Next

            ' An absent temperature yields 0 hours instead of an error, so a caller summing over
            ' temperatures simply gets no contribution from it.
            Return 0
        End Function

    End Class

    ''' <summary>
    ''' 10.2 冷却水温度チャート算定基準ISOの一覧
    ''' </summary>
    Public Class StandardCollection
        Public Property Items As New List(Of StandardEntity)

        ''' <summary>
        ''' 国名に該当する規格を返します。該当がなければ基準ISOを返します
        ''' </summary>
        ''' <param name="countryName">国名</param>
        Public Function GetStandard(countryName As String) As StandardEntity
            For Each s As StandardEntity In Me.Items
                ' The comparison is culture-invariant and case-sensitive, so "Japan" and "japan"
                ' are different countries; the first matching item is returned.
                If (s.CountryName.Equals(countryName, StringComparison.InvariantCulture)) Then
                    Return s
                End If
            Next

            ' The fallback can itself be Nothing when no item is flagged as the base standard, so
            ' callers of GetStandard may still receive Nothing.
            Return GetBaseStandard()
        End Function

        ''' <summary>
        ''' 基準ISOを返します
        ''' </summary>
        Public Function GetBaseStandard() As StandardEntity
            ' If several items have BaseStandard set, only the first in list order is ever
            ' returned.
            For Each s As StandardEntity In Me.Items
                If (s.BaseStandard) Then
                    Return s
                End If
            Next

            Return Nothing
        End Function

        ''' <summary>
        ''' 国名の一覧を返します
        ''' </summary>
        Public Function GetCountryNames() As List(Of String)
            Dim names As New List(Of String)
            For Each s As StandardEntity In Me.Items
                ' IndexOf keeps first-seen order and drops repeats, so several standards sharing
                ' one country appear once; the cost grows with the square of the item count.
                If (names.IndexOf(s.CountryName) < 0) Then
                    names.Add(s.CountryName)
                End If
            Next

            Return names
        End Function

        ''' <summary>
        ''' 規格名の一覧を返します
        ''' </summary>
        Public Function GetStandardNames() As List(Of String)
            Dim names As New List(Of String)
            For Each s As StandardEntity In Me.Items
                ' Same de-duplication as GetCountryNames, applied to standard names.
                If (names.IndexOf(s.StandardName) < 0) Then
                    names.Add(s.StandardName)
                End If
            Next

            Return names
        End Function

        ''' <summary>
        ''' 国名に該当する規格を削除します
        ''' </summary>
        ''' <param name="countryName">国名</param>
        Public Function RemoveStandard(countryName As String) As Boolean
            ' GetStandard falls back to the base standard, so the name is compared again: an
            ' unknown country name removes nothing and returns False.
            Dim standard As StandardEntity = GetStandard(countryName)
            If (standard IsNot Nothing AndAlso standard.CountryName.Equals(countryName, StringComparison.InvariantCulture)) Then
                Me.Items.Remove(standard)
                Return True
            Else
                Return False
            End If
        End Function

    End Class

    ''' <summary>
    ''' 10.3 外気温−冷却水温度表
    ''' </summary>
    Public Class WaterTemperatureCollection
        Public Property Items As New List(Of WaterTemperatureEntity)

        ''' <summary>
        ''' -40℃≦x≦20℃にて１℃ごとの値を計算
        ''' </summary>
        Public Sub CalculateAutoCurve(minus20C As WaterTemperatureEntity, _
                                      t1 As WaterTemperatureEntity, _
                                      zero As WaterTemperatureEntity, _
                                      t3 As WaterTemperatureEntity, _
                                      plus20C As WaterTemperatureEntity)

            ' Clearing first makes each call rebuild the table rather than append to it; the loop
            ' then adds 61 rows, from -40 to 20 inclusive, in ascending order.
            Me.Items.Clear()
            Dim temp As Integer = -40   '初期温度
            Dim y As Double
            Do
                Dim calcu As New Midarel.SSS.Common.GraphPointCalculate()
                'X座標の線状補間
                If (t1.OutdoorTemperature > temp) Then
                    ' The branches assume the anchors ascend in outdoor temperature: minus20C < t1
                    ' < zero < t3 < plus20C. A temperature below t1 uses the minus20C–t1 segment
                    ' even when it lies below minus20C, so -40 follows that segment's straight
                    ' line past its end. For anchors (-20,60) and (-10,70), temp -15 gives 65 by
                    ' linear interpolation.
                    y = calcu.CalculateY(minus20C.OutdoorTemperature, minus20C.WaterTemperature, t1.OutdoorTemperature, t1.WaterTemperature, temp)
                ElseIf (t1.OutdoorTemperature = temp) Then
                    ' An exact hit on an anchor uses its water temperature directly, with no
                    ' interpolation.
                    y = t1.WaterTemperature
                ElseIf (zero.OutdoorTemperature > temp) Then
                    y = calcu.CalculateY(t1.OutdoorTemperature, t1.WaterTemperature, zero.OutdoorTemperature, zero.WaterTemperature, temp)
                ElseIf (zero.OutdoorTemperature = temp) Then
                    y = zero.WaterTemperature
                ElseIf (t3.OutdoorTemperature > temp) Then
                    y = calcu.CalculateY(zero.OutdoorTemperature, zero.WaterTemperature, t3.OutdoorTemperature, t3.WaterTemperature, temp)
                ElseIf (t3.OutdoorTemperature = temp) Then
                    y = t3.WaterTemperature
                ElseIf (plus20C.OutdoorTemperature > temp) Then
                    ' A temperature above plus20C matches no branch, so y keeps the value from the
                    ' previous iteration.
                    y = calcu.CalculateY(t3.OutdoorTemperature, t3.WaterTemperature, plus20C.OutdoorTemperature, plus20C.WaterTemperature, temp)
                ElseIf (plus20C.OutdoorTemperature = temp) Then
                    y = plus20C.WaterTemperature
                End If

                'リストに追加
                Me.Items.Add(New WaterTemperatureEntity(temp, Convert.ToInt32(VALRIVIA.Framework.Util.NumberUtils.RoundHarf(y, 0))))
                ' The Do...Loop While form runs the body at least once, and the loop ends right
                ' after the row for 20 is added.
                temp += 1
            Loop While (temp <= 20)

        End Sub

        Public Function GetWaterTemperature(outdoorTemperature As Integer) As Integer
            ' List.BinarySearch uses WaterTemperatureEntity's IComparable(Of T), which compares
            ' only OutdoorTemperature, so the probe's water value 0 has no effect. The result is
            ' correct only while Items is sorted ascending, as CalculateAutoCurve leaves it.
            Dim index As Integer = Me.Items.BinarySearch(New WaterTemperatureEntity(outdoorTemperature, 0))
            If (index > -1) Then
                Return Me.Items(index).WaterTemperature
            Else
                ' -100 is returned when the outdoor temperature is not in the table, for example
                ' 25, or any value before CalculateAutoCurve has run.
                Return -100
            End If
        End Function

    End Class

    ''' <summary>
    ''' One row of the outdoor-to-water table; its ordering looks only at the outdoor temperature.
    ''' </summary>
    Public Class WaterTemperatureEntity
        Implements IComparable, IComparable(Of WaterTemperatureEntity)

        Public Sub New()

        End Sub

        Public Sub New(outdoor As Integer, _
                       water As Integer)
            ' Writes the auto-property backing fields directly, with the same effect as setting
            ' the properties.
            Me._OutdoorTemperature = outdoor
            Me._WaterTemperature = water
        End Sub

        '外気温度
        Public Property OutdoorTemperature As Integer
        '冷却水温度
        Public Property WaterTemperature As Integer

        Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
            ' Any argument that is not this type, including Nothing, throws ArgumentException.
            If Not (TypeOf obj Is WaterTemperatureEntity) Then
                Throw New ArgumentException("obj")
            End If

            Return Me.CompareTo(DirectCast(obj, WaterTemperatureEntity))
        End Function

        Public Function CompareTo(other As WaterTemperatureEntity) As Integer Implements IComparable(Of WaterTemperatureEntity).CompareTo
            If (other Is Nothing) Then
                Throw New ArgumentNullException("other")
            End If

            ' WaterTemperature is ignored, so two rows with the same outdoor temperature compare
            ' equal whatever their water values are.
            Dim temp As Integer = Me.OutdoorTemperature.CompareTo(other.OutdoorTemperature)

            If (temp <> 0) Then
                Return temp
            End If

            Return 0
        End Function

    End Class

    ''' <summary>
    ''' 10.5 制冷機計算基本情報
    ''' </summary>
    Public Class CalculateInformationEntity
        Implements ICloneable, IComparable, IComparable(Of CalculateInformationEntity)

        Public Sub New()
            Me.Hour = 0
            Me.Weekday = System.DayOfWeek.Sunday
            Me.Temperature = 0
            Me.Result = New ResultEntity()
            Me.ResultHeater = New ResultEntity()
            Me.Cooling = New CoolingInformationEntity()
            Me.Heating = New HeatingInformationEntity()
        End Sub

        Public Sub New(hour As Integer, _
                week As DayOfWeek, _
                temperature As Integer)
            ' Sets the same defaults as the parameterless constructor, then overwrites Hour,
            ' Weekday and Temperature through their backing fields; Month and Day stay 0.
            Me.Hour = 0
            Me.Weekday = System.DayOfWeek.Sunday
            Me.Temperature = 0
            Me.Result = New ResultEntity()
            Me.ResultHeater = New ResultEntity()
            Me.Cooling = New CoolingInformationEntity()
            Me.Heating = New HeatingInformationEntity()
            _Hour = hour
            _Weekday = week
            _Temperature = temperature

        End Sub

        ''' <summary>
        ''' XmlSerializer writes these four properties as XML attributes; the untagged properties,
        ''' such as Temperature and the nested entities, are written as child elements.
        ''' </summary>
        <System.Xml.Serialization.XmlAttribute()> _
        Public Property Month As Integer
        <System.Xml.Serialization.XmlAttribute()> _
        Public Property Day As Integer
        <System.Xml.Serialization.XmlAttribute()> _
        Public Property Hour As Integer
        <System.Xml.Serialization.XmlAttribute()> _
        Public Property Weekday As DayOfWeek
        Public Property Temperature As Integer

        ''' <summary>
        ''' 温度設定変更
        ''' </summary>
        Public Property NightSetBack As Boolean

        ''' <summary>
        '''  10.5.1　全熱負荷
        ''' BL（ｋW）
        ''' </summary>
        Public Property BLc As Double

        ''' <summary>
        ''' 10.5.6 増設の考慮
        ''' BL（ｋW）
        ''' </summary>
        Public Property BLh As Double

        ''' <summary>
        ''' Q29 計算
        ''' </summary>
        Public Property Q29 As Double

        ''' <summary>
        ''' P29 計算
        ''' </summary>
        Public Property P29 As Double

        ''' <summary>
        ''' CD 出力 ( kW )	
        ''' </summary>
        Public Property CD As Double

        ''' <summary>
        ''' 計算結果
        ''' </summary>
        Public Property Result As ResultEntity

        ''' <summary>
        ''' 10.5.4 　ヒーターによる暖房
        ''' </summary>
        Public Property ResultHeater As ResultEntity

        '冷凍機計算値
        Public Property Cooling As CoolingInformationEntity

        '冷凍機計算値
        Public Property Heating As HeatingInformationEntity

        ''' <summary>
        ''' クローンする
        ''' </summary>
        Public Function Clone() As CalculateInformationEntity
            ' A typed wrapper over the ICloneable implementation, so callers get a
            ' CalculateInformationEntity without casting.
            Return CType(Me.CloneableClone(), CalculateInformationEntity)
        End Function

        ''' <summary>
        ''' クローンする
        ''' </summary>
        Protected Function CloneableClone() As Object Implements ICloneable.Clone
            ' Scalar values are copied field by field. Each nested entity is copied through its
            ' own Clone, so none of the four may be Nothing; both constructors set all four, but
            ' assigning Nothing to one afterwards would make Clone throw NullReferenceException.
            Dim clone As New CalculateInformationEntity()
            clone.Month = Me._Month
            clone.Day = Me._Day
            clone.Hour = Me._Hour
            clone.Weekday = Me._Weekday
            clone.Temperature = Me._Temperature
            clone.NightSetBack = Me._NightSetBack
            clone.BLc = Me._BLc
            clone.BLh = Me._BLh
            clone.Q29 = Me._Q29
            clone.P29 = Me._P29
            clone.CD = Me._CD
            clone.Result = Me._Result.Clone()
            clone.ResultHeater = Me._ResultHeater.Clone()
            clone.Cooling = Me._Cooling.Clone()
            clone.Heating = Me._Heating.Clone()
            Return clone
        End Function

        Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
            If Not (TypeOf obj Is CalculateInformationEntity) Then
                Throw New ArgumentException("obj")
            End If

            Return Me.CompareTo(DirectCast(obj, CalculateInformationEntity))
        End Function

        Public Function CompareTo(other As CalculateInformationEntity) As Integer Implements IComparable(Of CalculateInformationEntity).CompareTo
            If (other Is Nothing) Then
                Throw New ArgumentNullException("other")
            End If

            ' Sort keys in priority order are hour, then weekday (DayOfWeek values run from Sunday
            ' = 0 to Saturday = 6), then temperature. For example, (3, Monday, 10) sorts before
            ' (3, Tuesday, -5), because the hours tie and Monday < Tuesday. Month, Day and every
            ' result field are ignored, so different dates with the same three keys compare equal.
            Dim hourResult As Integer = Me.Hour.CompareTo(other.Hour)
            Dim week As Integer = Me.Weekday.CompareTo(other.Weekday)
            Dim temp As Integer = Me.Temperature.CompareTo(other.Temperature)

            If (hourResult <> 0) Then
                Return hourResult
            ElseIf (week <> 0) Then
                Return week
            ElseIf (temp <> 0) Then
                Return temp
            End If

            Return 0
        End Function

    End Class

    '10.5.5 35096:連続運転領域内である場合
    Public Class ContinueRunningAreaEntity
        Implements ICloneable
        '温度
        Public Property Temperature As Double
        ' BL（kW)
        Public Property BL As Double
        '能力（kW）
        Public Property Ability As Double
        '入力(kW)
        Public Property Input As Double
        'COP
        Public Property COP As Double

        Public Sub New()

        End Sub


        ''' <summary>
        ''' クローンする
        ''' </summary>
        Public Function Clone() As ContinueRunningAreaEntity
            Return CType(Me.CloneableClone(), ContinueRunningAreaEntity)
        End Function

        ''' <summary>
        ''' クローンする
        ''' </summary>
        Protected Function CloneableClone() As Object Implements ICloneable.Clone
            ' All five fields are Double values, so copying them gives a fully independent copy.
            Dim clone As New ContinueRunningAreaEntity()
            clone.Temperature = Me._Temperature
            clone.BL = Me._BL
            clone.Ability = Me._Ability
            clone.Input = Me._Input
            clone.COP = Me._COP
            Return clone
        End Function

    End Class

End Namespace
