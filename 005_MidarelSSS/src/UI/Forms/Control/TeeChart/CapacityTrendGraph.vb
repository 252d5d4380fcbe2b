' Plots heating capacity and maximum ability against the temperature values Tj from the
' calculation's heating detail list. DisplayItems supplies the axis templates and series names;
' the left title gets the capacity unit and the bottom title the temperature unit. When night
' setback is on, DrawGraph first clears the flag and recalculates, then reads the list. It then
' restores the flag and calculates again, so the chart shows results without night setback while
' the manager ends with them.
Option Strict On


Imports VALRIVIA.Framework.Globalization

Imports Steema.TeeChart.Styles

Imports Midarel.SSS.Common
Imports Midarel.SSS.Entity.CalculationGroup
Imports Midarel.SSS.Entity.ProjectGroup
Imports Midarel.SSS.Entity.SettingGroup
Imports Midarel.SSS.Manager


Namespace UI.Forms.Control.TeeChart

    Public Class CapacityTrendGraph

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

            ' Needs at least four DisplayItems entries: bottom template, left template, capacity
            ' name and maximum capacity name.
            Dim bottomTemplate As String = DisplayItems.Items(0).Content.ToString()
            Dim leftTemplate As String = DisplayItems.Items(1).Content.ToString()
            Dim capacityName As String = DisplayItems.Items(2).Content.ToString()
            Dim maxCapacityName As String = DisplayItems.Items(3).Content.ToString()

            '左下項目設定
            GraphArea.Axes.Left.Title.Text = String.Format(leftTemplate, Settings.DisplayAndUnitSetting.GetUnitText(OtherDisplaySettings.Ability))

            '外気・蒸発器設定
            GraphArea.Axes.Bottom.Title.Text = String.Format(bottomTemplate, Settings.DisplayAndUnitSetting.GetUnitText(OtherDisplaySettings.Temperature))

            '目盛設定
            With GraphArea.Axes.Bottom
                ' The bottom axis steps one unit per label, shows labels as whole numbers and
                ' draws minor ticks half transparent.
                .MinorTicks.Transparency = 50
                .Labels.ValueFormat = "#0"
                .Increment = 1
            End With

            '容量設定
            Dim capacity As Line = New Line(GraphArea.Chart)
            capacity.Title = capacityName

            '最大能力設定    
            Dim maxCapacity As Line = New Line(GraphArea.Chart)
            maxCapacity.Title = maxCapacityName

            'データの設定
            Dim nightSetBack As Boolean
            ' With no calculation manager both series stay empty, and only the titles and axis
            ' settings are applied.
            If Calculation Is Nothing = False Then
                ' The flag is saved before being cleared so it can be restored after the list is
                ' read. ReCalculate runs only when the flag was on; otherwise the existing results
                ' are read as they are.
                nightSetBack = RunInformation.NightSetBackCheck
                If nightSetBack Then
                    RunInformation.NightSetBackCheck = False
                    Calculation.ReCalculate(False)
                End If
                ' Each entry adds one point to each series at X = Tj.
                For Each item As HeatingDetailInformationEntity In Calculation.GetHeatingDetailInformationListAll()
                    '容量
                    If item.BL = 0 Then
                        ' A BL of 0 adds a point with no value, leaving a gap instead of a drop to
                        ' zero.
                        capacity.Add(CType(item.Tj, Double), New Double?)
                    Else
                        ' Otherwise BL is divided by 1000, so 4500 plots as 4.5.
                        capacity.Add(CType(item.Tj, Double), CType(item.BL / 1000, Double))
                    End If
                    '最大能力
                    If item.AbilityMax = 0 Then
                        maxCapacity.Add(CType(item.Tj, Double), New Double?)
                    Else
                        ' AbilityMax follows the same rule: 0 gives an empty point, and 12000
                        ' plots as 12.
                        maxCapacity.Add(CType(item.Tj, Double), CType(item.AbilityMax / 1000, Double))
                    End If
                Next
                ' The flag is set back first, and Calculate then runs with the original setting
                ' restored.
                If nightSetBack Then
                    RunInformation.NightSetBackCheck = nightSetBack
                    Calculation.Calculate()
                End If
            End If

        End Sub

    End Class

End Namespace
