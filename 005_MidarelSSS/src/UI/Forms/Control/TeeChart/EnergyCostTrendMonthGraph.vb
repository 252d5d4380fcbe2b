' Draws the monthly electricity bill as twelve bars, one per month from 1 to 12, taken from
' Calculation.GetElectricityBillMonth. When the selection conditions are not set to all-year
' operation, a month gets its bill only if it falls in a heating period or, with cooling enabled,
' in the cooling period. All other months are drawn as 0. The left axis is then fixed to start at
' 0 and end at the largest value plus a margin scaled to the chart height.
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
    ''' 月別エネルギーコスト
    ''' </summary>
    ''' <remarks></remarks>
    Public Class EnergyCostTrendMonthGraph : Inherits AbstractGraph

#Region " コンストラクタ(一括計算モード)"
        ''' <summary>
        ''' 月別エネルギーコスト　を初期化します。
        ''' </summary>
        ''' <param name="area">グラフ描画領域</param>
        ''' <param name="name">新規につけるグラフの名称</param>
        ''' <param name="setting">システム設定</param>
        ''' <param name="country">国情報</param>
        ''' <param name="city">都市情報</param>
        '''<param name="standard">冷暖房用途</param>
        '''<param name="run">選択条件</param>
        '''<param name="water">回帰式で使用されている水温設定群</param>
        ''' <param name="unit">機器情報</param>
        ''' <param name="calc">計算パラメータ</param>
        ''' <param name="unitSetting">設定単位保持用情報</param>
        ''' <param name="displayItems">表示項目設定情報</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal area As Steema.TeeChart.TChart, ByVal name As String, ByVal setting As SettingEntity, ByVal country As CountryInformationEntity,
                       ByVal city As CityInformationEntity, ByVal standard As StandardEntity, ByVal run As EquipmentSelectionConditionsEntity,
                       ByVal water As WaterTemperatureCollection,
                       ByVal unit As EquipmentInformationEntity, ByVal calc As CalculationManager, ByVal unitSetting As UnitSettingEntity,
                       ByVal displayItems As ResourceEntity)
            MyBase.New(area, name, setting, country, city, standard, run, water, unit, calc,
                       unitSetting, displayItems)
        End Sub
#End Region

#Region " コンストラクタ(標準計算モード)"
        Public Sub New(ByVal area As Steema.TeeChart.TChart, ByVal name As String, ByVal setting As SettingEntity, ByVal country As CountryInformationEntity,
                       ByVal city As CityInformationEntity, ByVal standard As StandardEntity,
                       ByVal water As WaterTemperatureCollection, ByVal project As ProjectFileEntity, ByVal calc As CalculationManager, ByVal displayItems As ResourceEntity)
            MyBase.New(area, name, setting, country, city, standard, water, project, calc, displayItems)
        End Sub
#End Region

#Region "　グラフ描画"
        ''' <summary>
        ''' グラフ内容を描画する
        ''' </summary>
        ''' <remarks></remarks>
        Public Overrides Sub DrawGraph()
            '項目リストを取得
            Dim _axisXName = DisplayItems.Items(0).Content.ToString
            ' DisplayItems supplies the X title at index 0 and, at index 1, a Y title format whose
            ' {0} receives the currency setting.
            Dim _axisYName = DisplayItems.Items(1).Content.ToString

            GraphArea.Legend.Visible = False
            Dim _title As String

            _title = String.Format(_axisYName, Settings.DisplayAndUnitSetting.CurrencySetting)

            GraphArea.Axes.Left.Title.Text = _title

            ' With no format arguments, a literal brace in the X title must be doubled.
            GraphArea.Axes.Bottom.Title.Text = String.Format(_axisXName)

            '凡例用ダミーグラフ
            Dim _dummyLine As New Line(GraphArea.Chart)
            ' This line receives no points here and is kept out of the legend.
            _dummyLine.ShowInLegend = False

            '棒グラフ
            Dim _barSeries As New Bar(GraphArea.Chart)
            _barSeries.ShowInLegend = False
            _barSeries.Marks.Visible = False

            With GraphArea.Axes.Bottom
                .MinorTicks.Visible = False
                ' Integer labels with an increment of 1 put one label under each month number.
                .Labels.ValueFormat = "#0"
                .Increment = 1
            End With

            '計算
            If Not Calculation Is Nothing Then
                If RunInformation.UseAllYearCheck Then
                    For index = 1 To 12
                        _barSeries.Add(index, Calculation.GetElectricityBillMonth(index))
                    Next
                Else
                    For index = 1 To 12
                        ' AndAlso binds tighter than OrElse, so this tests three ranges: heating
                        ' period 1, heating period 2, and the cooling period when UseCoolingCheck
                        ' is set. Only month numbers are compared, so a range spanning the new
                        ' year must be split. For example, heating October to December plus
                        ' January to March draws months 4 to 9 as 0, while a single range from 11
                        ' to 2 matches no month.
                        If RunInformation.HeatingRunTimeStart.Month <= index AndAlso RunInformation.HeatingRunTimeEnd.Month >= index OrElse
                        RunInformation.HeatingRunTimeStart2.Month <= index AndAlso RunInformation.HeatingRunTimeEnd2.Month >= index OrElse
                        (RunInformation.UseCoolingCheck AndAlso RunInformation.CoolingRunTimeStart.Month <= index AndAlso RunInformation.CoolingRunTimeEnd.Month >= index) Then
                            _barSeries.Add(index, Calculation.GetElectricityBillMonth(index))
                        Else
                            ' Adding 0 keeps all twelve X positions present, so every month has a
                            ' bar slot.
                            _barSeries.Add(index, 0)
                        End If
                    Next
                End If
                '左右と上下の目盛りの最大値の余裕分を設定する。
                GraphArea.Axes.Left.Automatic = False
                GraphArea.Axes.Left.Minimum = 0
                GraphArea.Axes.Left.Maximum = GraphArea.Axes.Left.MaxYValue
                ' MaximumOffset is in pixels: a chart 450 high gives 450 / 100 = 4.5, which
                ' Convert.ToInt32 rounds to the even 4, so the offset is 5.
                GraphArea.Axes.Left.MaximumOffset = 1 + Convert.ToInt32(GraphArea.Height / 100)
            End If
        End Sub
#End Region

    End Class
End Namespace
