' Draws a histogram of how many hourly city temperature records fall on each whole degree. One
' zero-count bucket is created for each integer from the rounded outdoor minimum to the rounded
' outdoor maximum in the selection conditions. Each city temperature is converted to Fahrenheit
' when the project's unit type asks for it, rounded, and counted into the bucket with that value.
' One bar per bucket is then added.
Imports VALRIVIA.Framework.Util
Imports VALRIVIA.Framework.Globalization.Localizer
Imports Midarel.SSS.Entity.SettingGroup
Imports Midarel.SSS.Entity.CalculationGroup
Imports Midarel.SSS.Entity.ProjectGroup
Imports Midarel.SSS.Manager
Imports Midarel.SSS.Common

Namespace UI.Forms.Control.TeeChart
    Public Class AnnualTemperatureConditionGraph
        Inherits AbstractGraph

#Region "コンストラクタ"
        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        ''' <param name="area">グラフを表示するエリア</param>
        ''' <param name="name">グラフのタイトル</param>
        ''' <remarks></remarks>
        Public Sub New(area As Steema.TeeChart.TChart, name As String, setting As SettingEntity, country As CountryInformationEntity, city As CityInformationEntity, standard As StandardEntity, run As EquipmentSelectionConditionsEntity, water As WaterTemperatureCollection, unit As EquipmentInformationEntity, calc As CalculationManager, unitSetting As UnitSettingEntity, displayItems As ResourceEntity)
            MyBase.New(area, name, setting, country, city, standard, run, water, unit, calc, unitSetting, displayItems)
        End Sub

        Public Sub New(area As Steema.TeeChart.TChart, name As String, setting As SettingEntity, country As CountryInformationEntity, city As CityInformationEntity, standard As StandardEntity, water As WaterTemperatureCollection, project As ProjectFileEntity, calc As CalculationManager, displayItems As ResourceEntity)
            MyBase.New(area, name, setting, country, city, standard, water, project, calc, displayItems)
        End Sub
#End Region
#Region "グラフ描画"

        Public Overrides Sub DrawGraph()
            Dim tempUnit As TemperatureSetting = Settings.DisplayAndUnitSetting.GetTemperatureUnitSetting()
            '-- リソースから文字の取得
            Dim textHourTemperature As String = DisplayItems.Items(0).Content.ToString()
            Dim textAxesCount As String = DisplayItems.Items(1).Content.ToString()

            GraphArea.Axes.Left.Title.Text = textAxesCount
            GraphArea.Axes.Bottom.Title.Text = String.Format(textHourTemperature, Settings.DisplayAndUnitSetting.GetUnitText(OtherDisplaySettings.Temperature))

            '棒の設定
            Dim box As New Steema.TeeChart.Styles.Bar(GraphArea.Chart)
            box.Marks.Visible = False
            box.ShowInLegend = False

            '横軸の設定
            With GraphArea.Axes.Bottom
                ' Whole-number labels one step apart, matching the integer buckets.
                .Labels.ValueFormat = "#0"
                .Increment = 1
            End With

            ' Both bounds are rounded to 0 places; for example, a minimum of -10.4 and a maximum
            ' of 35.6 give buckets -10 to 36, which is 47 entries.
            Dim max As Integer = Convert.ToInt32(NumberUtils.RoundHarf(RunInformation.OutdoorTemperatureMax, 0))
            Dim min As Integer = Convert.ToInt32(NumberUtils.RoundHarf(RunInformation.OutdoorTemperatureMin, 0))
            Dim x As New List(Of Integer)
            Dim y As New List(Of Integer)

            '-- 一旦プロット可能な温度をすべて格納する
            For i As Integer = min To max
                ' x and y are parallel lists: x(i) is a temperature and y(i) is the number of
                ' records at that temperature.
                x.Add(i)
                y.Add(0)
            Next
            For Each temperature As TemperatureEntity In CityInformation.Temperature
                Dim elem As Integer = 0
                If UnitSetting.TemperatureUnitType = TemperatureSetting.Fahrenheit Then
                    ' City temperatures are converted from Celsius only when the project's unit
                    ' type is Fahrenheit, so the values compared with the buckets are in the
                    ' project's chosen unit.
                    elem = Convert.ToInt32(NumberUtils.RoundHarf(UnitCalculate.TemperatureCalculate(temperature.Temperature, TemperatureSetting.Celsius, TemperatureSetting.Fahrenheit), 0))
                Else
                    elem = Convert.ToInt32(NumberUtils.RoundHarf(temperature.Temperature, 0))
                End If
                ' The bucket is found by value, so each record adds 1 to the entry whose
                ' temperature equals its rounded value.
                Dim index As Integer = x.IndexOf(elem)
                y(index) += 1
            Next


            '効率のためあえて３番目の引数の計算をループ外でしている
            Dim b As Integer = y.Count - 1
            For i As Integer = 0 To b
                ' Each bar is placed at its temperature as X, with the count as its height;
                ' buckets with a count of zero are added too.
                box.Add(x(i), y(i))
            Next


            '必要な物が設定出来たら、最大の自動計算を止めて再度設定するという大技。
            GraphArea.Axes.Left.AutomaticMaximum = False
            ' Fixes the maximum at the largest count, then adds headroom that grows with chart
            ' height: a height of 450 gives 4.5, which Convert.ToInt32 rounds to the even value 4,
            ' so the offset is 5.
            GraphArea.Axes.Left.Maximum = GraphArea.Axes.Left.MaxYValue
            GraphArea.Axes.Left.MaximumOffset = 1 + Convert.ToInt32(GraphArea.Height / 100)
        End Sub

#End Region
    End Class
End Namespace
