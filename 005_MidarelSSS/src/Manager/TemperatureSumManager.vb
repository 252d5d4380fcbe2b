' Builds histograms of a city's hourly temperature readings. Each bin stands for one whole degree,
' reached by rounding a reading with RoundHarf, and its HourSum counts the readings that fall into
' it. The one-argument overload creates bins only for temperatures that occur, in the order each
' is first met. The two-argument overload first creates a bin for every degree from
' GetMinTemperature to GetMaxTemperature, then adds each reading into the bin at its offset from
' the minimum.
Imports Midarel.SSS.Entity
Imports Midarel.SSS.Entity.CalculationGroup
Imports Midarel.SSS.Entity.ProjectGroup
Imports VALRIVIA.Framework.Util

Namespace Manager
    ''' <summary>
    ''' 気温集計クラス
    ''' </summary>
    Public Class TemperatureSumManager

#Region "定数"
        ''' <summary> 最低温度：冷房運転 </summary>
        Private Const CoolingMinTemperature As Integer = 24

        ''' <summary> 最大温度：暖房運転 </summary>
        Private Const HeatingMaxTemperature As Integer = 16
#End Region

#Region "コンストラクタ"
        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        Public Sub New()
            '今のところプライベート変数無し 
        End Sub
#End Region

#Region "パブリックメソッド"
        ''' <summary>
        ''' 気温集計コレクションを取得します
        ''' </summary>
        ''' <param name="city">都市情報</param>
        ''' <returns>気温集計コレクション</returns>
        Public Function GetTemperatureSumCollection(ByVal city As CityInformationEntity) As TemperatureSumCollection
            Dim result As New TemperatureSumCollection
            Dim isSetting As Boolean = False

            ' Each TemperatureEntity is one hour, so HourSum is a count of hours.
            For Each temp As TemperatureEntity In city.Temperature
                isSetting = False
                ' A linear search over the bins found so far, so the cost grows with readings
                ' times distinct temperatures.
                For Each tempSum As TemperatureSumEntity In result.Items
                    ' A bin matches when the reading's rounded value equals its Temperature; for
                    ' example, readings 20, 21, 20 give bin 20 with HourSum 2, then bin 21 with
                    ' HourSum 1.
                    If Convert.ToInt32(NumberUtils.RoundHarf(temp.Temperature, 0)) = tempSum.Temperature Then
                        tempSum.HourSum += 1
                        isSetting = True
                        Exit For
                    End If
                Next

                'まだ設定がない場合、追加する
                If isSetting = False Then
                    ' A temperature not seen before gets a new bin appended with a count of one,
                    ' so bins keep first-seen order rather than sorted order.
                    Dim newTemp As New TemperatureSumEntity
                    newTemp.Temperature = Convert.ToInt32(NumberUtils.RoundHarf(temp.Temperature, 0))
                    newTemp.HourSum = 1
                    result.Items.Add(newTemp)
                End If
            Next

            Return result
        End Function

        ''' <summary>
        ''' 気温集計コレクションを取得します
        ''' </summary>
        ''' <param name="city">都市情報</param>
        ''' <param name="equip">機器選定条件</param>
        ''' <returns>気温集計コレクション</returns>
        Public Function GetTemperatureSumCollection(ByVal city As CityInformationEntity, ByVal equip As EquipmentSelectionConditionsEntity) As TemperatureSumCollection
            Dim result As New TemperatureSumCollection

            ' The bins cover min to max inclusive; for example, min 2 and max 5 give four bins,
            ' for 2, 3, 4 and 5, at indexes 0 to 3. With no readings, min is 100 and max is -100,
            ' so no bins are made.
            Dim min As Integer = GetMinTemperature(city)
            Dim max As Integer = GetMaxTemperature(city)

            '時間集計数の設定
            '温度のはばを1℃ずつ作成します
            For temp As Integer = min To max
                ' Creating one zeroed bin per degree gives every reading a slot that can be
                ' reached by index.
                Dim newSum As New TemperatureSumEntity
                newSum.Temperature = temp
                newSum.HourSum = 0
                result.Items.Add(newSum)
            Next

            Dim baseDate As Date

            ' Every reading is added to the bin at (rounded temperature minus min), whatever the
            ' schedule checks below find; for example, with min 2, a reading that rounds to 4 goes
            ' to index 2.
            For Each temp As TemperatureEntity In city.Temperature
                ' The year comes from HeatingRunTimeStart, and the month and day come from the
                ' reading. A day that does not exist in that year, such as 29 February outside a
                ' leap year, is taken as the last day of that month.
                baseDate = New Date(equip.HeatingRunTimeStart.Year, Convert.ToInt32(temp.Month), Math.Min(Convert.ToInt32(temp.Day), Date.DaysInMonth(equip.HeatingRunTimeStart.Year, Convert.ToInt32(temp.Month))))

                '基準日時点の該当機器が運転するか
                If equip.HeatingRunTimeStart <= baseDate AndAlso equip.HeatingRunTimeEnd >= baseDate Then
                    ' The reading's hour minus one is passed to GetHeatingRun, so a reading at
                    ' hour 1 is looked up as 0.
                    If equip.GetHeatingRun(baseDate.DayOfWeek, temp.Hour - 1) = RunTypes.Run Then
                        '運転
                    Else
                        '停止
                    End If

                ElseIf equip.HeatingRunTimeStart2 <= baseDate AndAlso equip.HeatingRunTimeEnd2 >= baseDate Then
                    ' The second heating period is checked only when the date falls outside the
                    ' first one.
                    Select Case equip.GetHeatingRun(baseDate.DayOfWeek, temp.Hour - 1)
                        Case RunTypes.Run
                            '運転
                        Case RunTypes.Stop
                            '停止
                    End Select
                End If

                '時間集計数のカウント
                'TemperatureEntity は1時間の情報
                result.Items.Item(Convert.ToInt32(NumberUtils.RoundHarf(temp.Temperature, 0)) - min).HourSum += 1
            Next

            Return result

        End Function

        ''' <summary>
        ''' 最低温度をカウントします
        ''' </summary>
        ''' <param name="city">都市情報</param>
        ''' <returns>最低温度</returns>
        Private Function GetMinTemperature(ByVal city As CityInformationEntity) As Integer
            ' Starts at 100, so only readings below 100 can replace it, and with no readings 100
            ' is returned.
            Dim result As Integer = 100

            For Each temp As TemperatureEntity In city.Temperature
                ' The raw reading is compared with the stored rounded minimum, and a lower reading
                ' replaces it with its own rounded value.
                If temp.Temperature < result Then
                    result = Convert.ToInt32(NumberUtils.RoundHarf(temp.Temperature, 0))
                End If
            Next

            Return result
        End Function

        ''' <summary>
        ''' 最高温度をカウントします
        ''' </summary>
        ''' <param name="city">都市情報</param>
        ''' <returns>最高温度</returns>
        Private Function GetMaxTemperature(ByVal city As CityInformationEntity) As Integer
            ' Starts at -100, the mirror of GetMinTemperature, so only readings above -100 can
            ' raise it, and with no readings -100 is returned.
            Dim result As Integer = -100

            For Each temp As TemperatureEntity In city.Temperature
                If temp.Temperature > result Then
                    result = Convert.ToInt32(NumberUtils.RoundHarf(temp.Temperature, 0))
                End If
            Next

            Return result
        End Function
#End Region

    End Class
End Namespace
