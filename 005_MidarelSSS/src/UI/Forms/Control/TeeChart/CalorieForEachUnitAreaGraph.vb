' Prepares a monthly power consumption chart. It sets fixed English axis label text, hides the
' legend and adds one line series. It then reads the start and end months of both heating run
' periods from RunInformation. The constructors only forward their arguments to AbstractGraph.
Option Strict On

Imports VALRIVIA.Framework.Globalization

Imports Steema.TeeChart.Styles

Imports Midarel.SSS.Entity.CalculationGroup
Imports Midarel.SSS.Entity.ProjectGroup
Imports Midarel.SSS.Entity.SettingGroup
Imports Midarel.SSS.Manager

Namespace UI.Forms.Control.TeeChart

    ''' <summary>
    ''' 年間消費電力等拡大図グラフの描画を行う
    ''' </summary>
    ''' <remarks>
    ''' グラフの描画を行う
    ''' </remarks>
    Public Class CalorieForEachUnitAreaGraph

        Inherits AbstractGraph

        ''' <summary>
        ''' コンストラクタスタブ
        ''' </summary>
        '''<param name="area">描画エリア</param>
        ''' <param name="setting">環境設定情報</param>
        ''' <param name="country">国情報</param>
        ''' <param name="city">地区情報</param>
        ''' <param name="standard">基準情報</param>
        ''' <param name="run">プロジェクト運転情報</param>
        ''' <param name="water">水温情報</param>
        ''' <param name="unit">ユニット情報</param>
        ''' <param name="calc">計算マネージャー</param>
        ''' <param name="unitSetting">単位設定情報</param>
        ''' <param name="displayItems">表示項目</param>
        Public Sub New( _
            ByVal area As Steema.TeeChart.TChart, _
            ByVal name As String, _
            ByVal setting As SettingEntity, _
            ByVal country As CountryInformationEntity, _
            ByVal city As CityInformationEntity, _
            ByVal standard As StandardEntity, _
            ByVal run As EquipmentSelectionConditionsEntity, _
            ByVal water As WaterTemperatureCollection, _
            ByVal unit As EquipmentInformationEntity, _
            ByVal calc As CalculationManager, _
            ByVal unitSetting As UnitSettingEntity, _
            ByVal displayItems As ResourceEntity)

            MyBase.New(area, name, setting, country, city, standard, run, water, unit, calc, unitSetting, displayItems)

        End Sub

        ''' <summary>
        ''' 選択中のユニットに無い容量のグラフを作成する場合に使用するコンストラクタ
        ''' </summary>
        ''' <param name="area">描画エリア</param>
        ''' <param name="setting">環境設定情報</param>
        ''' <param name="country">国情報</param>
        ''' <param name="city">地区情報</param>
        ''' <param name="standard">基準情報</param>
        ''' <param name="water">水温情報</param>
        ''' <param name="project">プロジェクト情報</param>
        ''' <param name="calc">計算管理情報</param>
        Public Sub New( _
            ByVal area As Steema.TeeChart.TChart, _
            ByVal name As String, _
            ByVal setting As SettingEntity, _
            ByVal country As CountryInformationEntity, _
            ByVal city As CityInformationEntity, _
            ByVal standard As StandardEntity, _
            ByVal water As WaterTemperatureCollection, _
            ByVal project As ProjectFileEntity, _
            ByVal calc As CalculationManager, _
            ByVal displayItems As ResourceEntity)

            MyBase.New(area, name, setting, country, city, standard, _
                    water, project, calc, displayItems)

        End Sub

        ''' <summary>
        ''' グラフを描画する
        ''' </summary>
        Public Overrides Sub DrawGraph()

            '左下項目名
            GraphArea.Axes.Left.Labels.Text = "Power Consumption"

            '右下項目名
            GraphArea.Axes.Bottom.Labels.Text = "Month"

            '凡例　使用しないため非表示
            GraphArea.Legend.Visible = False

            '棒名称
            Dim line As Line = New Line(GraphArea.Chart)
            ' The title is fixed English text rather than a DisplayItems entry, and with the
            ' legend hidden it is not shown there.
            line.Title = "Power Consumption"

            ' Only the month number of each period boundary is kept, so day and year are dropped;
            ' a period from 15 November to 10 March gives 11 and 3.
            Dim heatingStart As Integer = RunInformation.HeatingRunTimeStart.Month
            Dim heatingEnd As Integer = RunInformation.HeatingRunTimeEnd.Month

            ' The second heating period is reduced to month numbers the same way.
            Dim heating2Start As Integer = RunInformation.HeatingRunTimeStart2.Month
            Dim heating2End As Integer = RunInformation.HeatingRunTimeEnd2.Month
            ' One counter serves both loops, so after the second loop it holds the value reached
            ' there.
            Dim item As Integer

            ' The counter steps by +1. When the end month is smaller than the start, as in 11 to
            ' 3, the loop runs zero times; equal months run it once.
            For item = heatingStart To heatingEnd

            Next

            ' The second period follows the same stepping rule, so a period that wraps past
            ' December also yields no iterations here.
            For item = heating2Start To heating2End

            Next


        End Sub

    End Class

End Namespace
