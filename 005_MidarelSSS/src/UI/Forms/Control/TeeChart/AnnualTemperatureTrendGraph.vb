' Plots every hourly city temperature, converted to the display unit, as a hidden point series
' labelled "month/day hour:00". A line series then draws a curve from those points through
' TeeChart's polynomial fitting function, so only the smoothed trend is visible. The bottom axis
' is then fixed to the X range from the first point to the last.
Imports VALRIVIA.Framework.Globalization.Localizer
Imports Midarel.SSS.Entity.SettingGroup
Imports Midarel.SSS.Entity.CalculationGroup
Imports Midarel.SSS.Entity.ProjectGroup
Imports Midarel.SSS.Manager
Imports Midarel.SSS.Common

Namespace UI.Forms.Control.TeeChart
    Public Class AnnualTemperatureTrendGraph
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
            ' The display unit into which each Celsius record is converted.
            Dim tempUnit As TemperatureSetting = Settings.DisplayAndUnitSetting.GetTemperatureUnitSetting()
            '-- リソースから文字の取得
            Dim textHourTemperature As String = DisplayItems.Items(0).Content.ToString()
            Dim textAxesTemperature As String = DisplayItems.Items(1).Content.ToString()
            Dim textAvgTendency As String = DisplayItems.Items(2).Content.ToString()

            GraphArea.Axes.Bottom.Labels.DateTimeFormat = "MM/dd hh:mm"

            '縦軸の設定
            GraphArea.Axes.Left.Title.Text = String.Format(textAxesTemperature, Settings.DisplayAndUnitSetting.GetUnitText(OtherDisplaySettings.Temperature))
            GraphArea.Axes.Bottom.Title.Text = textHourTemperature

            '実測チャートの設定
            Dim pointChart As New Steema.TeeChart.Styles.Points(GraphArea.Chart)
            ' A transparent pointer with no style hides the raw samples; the series remains only
            ' as data for the fit.
            pointChart.Pointer.Color = Color.Transparent
            pointChart.Pointer.Style = Steema.TeeChart.Styles.PointerStyles.[Nothing]
            pointChart.ShowInLegend = False

            '市内最寄り温度表の追加
            For Each temperature As TemperatureEntity In CityInformation.Temperature
                ' Points are added with a value and a text but no X, so TeeChart assigns each one
                ' the next sequential X position in record order.
                pointChart.Add(temperature.GetTemperature(TemperatureSetting.Celsius, tempUnit), String.Format("{0}/{1} {2}:00", temperature.Month.ToString(), temperature.Day.ToString(), temperature.Hour.ToString()))
            Next

            Dim lineChart As New Steema.TeeChart.Styles.Line(GraphArea.Chart)
            Dim polyFitter As New Steema.TeeChart.Functions.PolyFitting()
            ' With the point series as DataSource and PolyFitting as its Function, the line takes
            ' its values from the fitted curve of those points instead of holding data of its own.
            lineChart.DataSource = pointChart
            lineChart.Function = polyFitter
            lineChart.Title = textAvgTendency
            lineChart.ShowInLegend = False

            ' Degree of the polynomial used for the fitted curve.
            polyFitter.PolyDegree = 10

            GraphArea.Axes.Bottom.Automatic = False
            ' The axis spans exactly the first to the last point's X; index 0 is read, so at least
            ' one temperature record is required.
            GraphArea.Axes.Bottom.Minimum = pointChart(0).X
            GraphArea.Axes.Bottom.Maximum = pointChart(pointChart.Count - 1).X
        End Sub

#End Region
    End Class
End Namespace
