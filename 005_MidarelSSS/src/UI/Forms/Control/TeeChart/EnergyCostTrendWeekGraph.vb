' Draws the weekly electricity bill as one bar per week of the year, taken from
' Calculation.GetElectricityBillWeek. Week numbers for both the bar count and the heating and
' cooling run periods come from the current culture's calendar, week rule and first day of week.
' Outside all-year operation, weeks that fall in no run period are drawn as 0. The left axis is
' fixed from 0 to the largest value plus a height-based margin.
Imports System.Globalization
Imports VALRIVIA.Framework.Util
Imports VALRIVIA.Framework.Globalization
Imports VALRIVIA.Framework.Globalization.Localizer
Imports Steema.TeeChart.Styles
Imports Steema.TeeChart
Imports Midarel.SSS.Entity.ProjectGroup
Imports Midarel.SSS.Entity.CalculationGroup
Imports Midarel.SSS.Entity.SettingGroup
Imports Midarel.SSS.Common
Imports Midarel.SSS.Manager
Imports Midarel.SSS.UI.Forms.Control.MetaDraw
Imports Midarel.SSS.UI.Forms.Control.SpreadSheetGear
Imports Midarel.SSS.UI.Forms.Control.TeeChart

Namespace UI.Forms.Control.TeeChart

    ''' <summary>
    ''' 週別エネルギーコストグラフクラス
    ''' </summary>
    ''' <remarks></remarks>
    Public Class EnergyCostTrendWeekGraph : Inherits AbstractGraph

#Region "コンストラクタ(一括計算モード)"
        ''' <summary>
        ''' 週別エネルギーコスト推移グラフのコンストラクタ
        ''' </summary>
        ''' <param name="area">グラフ描画先領域</param>
        ''' <param name="name">新規につけるグラフの名称</param>
        ''' <param name="setting">システム設定</param>
        ''' <param name="country">国情報</param>
        ''' <param name="city">都市情報</param>
        '''<param name="standard">冷暖房用途</param>
        '''<param name="run">選択条件</param>
        '''<param name="water">回帰式で使用されている水温設定群</param>
        '''<param name="unit">機器情報</param>
        ''' <param name="calc">計算パラメータ</param>
        ''' <param name="unitSetting">設定単位保持用情報</param>
        ''' <param name="displayItems">表示項目設定情報</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal area As Steema.TeeChart.TChart, ByVal name As String, ByVal setting As SettingEntity, ByVal country As CountryInformationEntity,
                       ByVal city As CityInformationEntity, ByVal standard As StandardEntity, ByVal run As EquipmentSelectionConditionsEntity,
                       ByVal water As WaterTemperatureCollection,
                       ByVal unit As EquipmentInformationEntity, ByVal calc As CalculationManager, ByVal unitSetting As UnitSettingEntity,
                       ByVal displayItems As Localizer.ResourceEntity)
            MyBase.New(area, name, setting, country, city, standard, run, water, unit, calc, unitSetting, displayItems)
        End Sub
#End Region

#Region " コンストラクタ"
        Public Sub New(ByVal area As Steema.TeeChart.TChart, ByVal name As String, ByVal setting As SettingEntity, ByVal country As CountryInformationEntity,
                       ByVal city As CityInformationEntity, ByVal standard As StandardEntity,
                       ByVal water As WaterTemperatureCollection, ByVal project As ProjectFileEntity, ByVal calc As CalculationManager, ByVal displayItems As ResourceEntity)
            MyBase.New(area, name, setting, country, city, standard, water, project, calc, displayItems)
        End Sub
#End Region

        ''' <summary>
        ''' グラフ内容を描画する
        ''' </summary>
        ''' <remarks></remarks>
        Public Overrides Sub DrawGraph()
            '項目リストを取得
            Dim _axisXName = DisplayItems.Items(0).Content.ToString
            ' DisplayItems index 0 is the X title, and index 1 is a Y title format whose {0}
            ' receives the currency setting.
            Dim _axisYName = DisplayItems.Items(1).Content.ToString

            GraphArea.Legend.Visible = False

            Dim _title As String

            _title = String.Format(_axisYName, Settings.DisplayAndUnitSetting.CurrencySetting)

            GraphArea.Axes.Left.Title.Text = _title

            ' A literal brace in the X title must be doubled, as String.Format gets no arguments.
            GraphArea.Axes.Bottom.Title.Text = String.Format(_axisXName)

            '凡例用ダミーグラフ
            Dim _dummyLine As New Line(GraphArea.Chart)
            ' This line gets no points here and stays out of the legend.
            _dummyLine.ShowInLegend = False

            '棒グラフ
            Dim _barSeries As New Bar(GraphArea.Chart)
            _barSeries.ShowInLegend = False
            _barSeries.Marks.Visible = False

            With GraphArea.Axes.Bottom
                .Labels.ValueFormat = "#0"
                ' The "#0" format and increment of 1 label each week number as a whole number.
                .Increment = 1
            End With

            ' Every week number below uses this calendar with the same rule and first day, so the
            ' period weeks and the bar count are counted the same way.
            Dim _cul As Calendar = CultureInfo.CurrentCulture.Calendar

            ' The week number of 31 December in the heating end year sets the bar count; if it
            ' returns 53, bars 1 to 53 are drawn. The date text is parsed with the invariant
            ' culture, so its year/month/day order is read the same under any current culture.
            Dim endOfYearWeek As Integer = _cul.GetWeekOfYear(
                Convert.ToDateTime(String.Format("{0}/12/31", RunInformation.HeatingRunTimeEnd.Year), CultureInfo.InvariantCulture),
                CultureInfo.CurrentCulture.DateTimeFormat.CalendarWeekRule, CultureInfo.CurrentCulture.DateTimeFormat.FirstDayOfWeek)

            ' Only week numbers are kept and the years of the run dates are dropped, so each
            ' period is compared as a range of week numbers within one year.
            Dim heatingStart As Integer = _cul.GetWeekOfYear(RunInformation.HeatingRunTimeStart,
                CultureInfo.CurrentCulture.DateTimeFormat.CalendarWeekRule, CultureInfo.CurrentCulture.DateTimeFormat.FirstDayOfWeek)
            Dim heatingEnd As Integer = _cul.GetWeekOfYear(RunInformation.HeatingRunTimeEnd,
                CultureInfo.CurrentCulture.DateTimeFormat.CalendarWeekRule, CultureInfo.CurrentCulture.DateTimeFormat.FirstDayOfWeek)
            Dim heatingStart2 As Integer = _cul.GetWeekOfYear(RunInformation.HeatingRunTimeStart2,
                CultureInfo.CurrentCulture.DateTimeFormat.CalendarWeekRule, CultureInfo.CurrentCulture.DateTimeFormat.FirstDayOfWeek)
            Dim heatingEnd2 As Integer = _cul.GetWeekOfYear(RunInformation.HeatingRunTimeEnd2,
                CultureInfo.CurrentCulture.DateTimeFormat.CalendarWeekRule, CultureInfo.CurrentCulture.DateTimeFormat.FirstDayOfWeek)
            Dim coolingStart As Integer = _cul.GetWeekOfYear(RunInformation.CoolingRunTimeStart,
                CultureInfo.CurrentCulture.DateTimeFormat.CalendarWeekRule, CultureInfo.CurrentCulture.DateTimeFormat.FirstDayOfWeek)
            Dim coolingEnd As Integer = _cul.GetWeekOfYear(RunInformation.CoolingRunTimeEnd,
                CultureInfo.CurrentCulture.DateTimeFormat.CalendarWeekRule, CultureInfo.CurrentCulture.DateTimeFormat.FirstDayOfWeek)

            ' In all-year mode, every week from 1 to endOfYearWeek gets its bill regardless of the
            ' run periods.
            If RunInformation.UseAllYearCheck Then
                For index = 1 To endOfYearWeek
                    _barSeries.Add(index, Calculation.GetElectricityBillWeek(index))
                Next
            Else
                For index = 1 To endOfYearWeek

                    ' AndAlso binds tighter than OrElse, giving three ranges: heating 1, heating
                    ' 2, and cooling only when UseCoolingCheck is set. A range whose start week is
                    ' after its end week, such as 45 to 8, matches no week. For example, heating
                    ' 40 to 53 plus 1 to 12 bills weeks 1 to 12 and 40 to 53 and draws the rest as
                    ' 0.
                    If heatingStart <= index AndAlso heatingEnd >= index OrElse
                            heatingStart2 <= index AndAlso heatingEnd2 >= index OrElse
                            (RunInformation.UseCoolingCheck AndAlso coolingStart <= index AndAlso coolingEnd >= index) Then
                        _barSeries.Add(index, Calculation.GetElectricityBillWeek(index))
                    Else
                        ' Adding 0 keeps every week position on the axis, so each week has a bar
                        ' slot.
                        _barSeries.Add(index, 0)
                    End If

                Next
            End If

            '左右と上下の目盛りの最大値の余裕分を設定する。
            GraphArea.Axes.Left.Automatic = False
            ' The axis is pinned to start at 0 and end at the largest plotted bill.
            GraphArea.Axes.Left.Minimum = 0
            GraphArea.Axes.Left.Maximum = GraphArea.Axes.Left.MaxYValue
            ' The offset is in pixels: a Height of 320 gives 3.2, which Convert.ToInt32 rounds to
            ' 3, so the offset is 4.
            GraphArea.Axes.Left.MaximumOffset = 1 + Convert.ToInt32(GraphArea.Height / 100)
        End Sub

    End Class
End Namespace
