Imports VALRIVIA.Framework.Globalization
Imports VALRIVIA.Framework.Globalization.Localizer
Imports Midarel.SSS.Entity.ProjectGroup
Imports Midarel.SSS.Entity.CalculationGroup
Imports Midarel.SSS.Entity.SettingGroup
Imports Midarel.SSS.Manager

Namespace UI.Forms.Control.TeeChart

    ''' <summary>
    ''' グラフファクトリークラス
    ''' </summary>
    ''' <remarks></remarks>
    Public Class GraphFactory

        ''' <summary>
        ''' 与えられた引数から適切なグラフクラスを作成する。(一括計算)
        ''' </summary>
        ''' <param name="Type">グラフ種別</param>
        ''' <param name="area">グラフ描画先領域</param>
        ''' <param name="name">新規グラフにつける名称</param>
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
        ''' <returns>適切なグラフクラス</returns>
        ''' <remarks></remarks>
        Public Function [GetGraphClass](ByVal [Type] As GraphTypes, ByVal area As Steema.TeeChart.TChart, ByVal name As String, ByVal setting As SettingEntity, ByVal country As CountryInformationEntity,
                                        ByVal city As CityInformationEntity, ByVal standard As StandardEntity, ByVal run As EquipmentSelectionConditionsEntity,
                                        ByVal water As WaterTemperatureCollection, ByVal unit As EquipmentInformationEntity, ByVal calc As CalculationManager, ByVal unitSetting As UnitSettingEntity,
                                        ByVal displayItems As ResourceEntity) As AbstractGraph
            'リソースが取得出来ないときは、NOTHING
            If displayItems Is Nothing Then
                ' Without displayItems no graph is built, and the caller receives Nothing and must
                ' handle it.
                Return Nothing
            End If

            ' Batch-calculation overload: each graph gets the selection conditions, unit and unit
            ' setting. A new GraphTypes value needs a case here and in the standard overload, or
            ' that mode returns Nothing for it.
            Select Case [Type]
                ' Each call builds a new graph object, since the factory has no fields and caches
                ' nothing; two calls with the same arguments return two separate graphs that share
                ' only the argument objects passed in.
                Case GraphTypes.AnnualTemperatureTrend
                    ' Arguments go by position in the order area, name, setting, country, city,
                    ' standard, run, water, unit, calc, unitSetting, displayItems, twelve in all,
                    ' and every case in this overload passes that same sequence, so a change to a
                    ' constructor's parameter order must be matched here.
                    Return New AnnualTemperatureTrendGraph(area, name, setting, country, city, standard, run,
                       water,
                                    unit, calc, unitSetting, displayItems)
                Case GraphTypes.AnnualTemperatureVariationTrend
                    ' Only displayItems has been checked for Nothing by this point; area, calc and
                    ' the other inputs reach the constructor exactly as the caller gave them.
                    Return New AnnualTemperatureVariationTrendGraph(area, name, setting, country, city, standard, run,
                       water,
                       unit, calc, unitSetting, displayItems)
                ' Example: with Type = GraphTypes.OperationDays the two earlier cases do not
                ' match, this one does, and a new OperationDaysGraph built from the twelve
                ' arguments is returned; no later case is tested.
                Case GraphTypes.OperationDays
                    Return New OperationDaysGraph(area, name, setting, country, city, standard, run,
                       water,
                                   unit, calc, unitSetting, displayItems)
                Case GraphTypes.CapacityTrend
                    ' The new object is handed back to the caller through the AbstractGraph return
                    ' type.
                    Return New CapacityTrendGraph(area, name, setting, country, city, standard, run,
                       water,
                       unit, calc, unitSetting, displayItems)
                ' Each GraphTypes value appears once in this list, so the order of the cases does
                ' not change which graph is built.
                Case GraphTypes.AutoCurveSetting
                    Return New AutoCurveSettingGraph(area, name, setting, country, city, standard, run,
                       water,
                       unit, calc, unitSetting, displayItems)
                ' The cost and emission graphs take the same inputs as the temperature graphs
                ' above, and the factory adds no cost-specific data, so anything such a graph
                ' needs must come from these arguments.
                Case GraphTypes.AnnualEnergyCost
                    Return New AnnualEnergyCostGraph(area, name, setting, country, city, standard, run,
                       water,
                       unit, calc, unitSetting, displayItems)
                Case GraphTypes.Co2EmissionsPerYear

                    Return New Co2EmissionsPerYearGraph(area, name, setting, country, city, standard, run, water,
                       unit, calc, unitSetting, displayItems)
                Case GraphTypes.PowerConsumptionTrendMonth
                    ' The month and week trends are separate classes with separate cases; a new
                    ' period needs its own enum value, a case here and a case at the matching
                    ' place in the standard overload.
                    Return New PowerConsumptionTrendMonthGraph(area, name, setting, country, city, standard, run,
                       water,
                       unit, calc, unitSetting, displayItems)
                Case GraphTypes.PowerConsumptionTrendWeek
                    Return New PowerConsumptionTrendWeekGraph(area, name, setting, country, city, standard, run,
                       water,
                       unit, calc, unitSetting, displayItems)
                Case GraphTypes.EnergyCostTrendMonth

                    ' Same twelve-argument sequence as the power consumption month case, with a
                    ' different graph class.
                    Return New EnergyCostTrendMonthGraph(area, name, setting, country, city, standard, run,
                       water,
                       unit, calc, unitSetting, displayItems)
                Case GraphTypes.EnergyCostTrendWeek
                    Return New EnergyCostTrendWeekGraph(area, name, setting, country, city, standard, run,
                       water,
                       unit, calc, unitSetting, displayItems)
                Case GraphTypes.InitialCostPulsOneYear
                    ' The one-year and fifteen-year InitialCostPuls graphs receive identical
                    ' arguments, so whatever separates them lies inside the two classes.
                    Return New InitialCostPulsOneYearGraph(area, name, setting, country, city, standard, run,
                       water,
                       unit, calc, unitSetting, displayItems)
                Case GraphTypes.InitialCostPulsFifteenYear
                    Return New InitialCostPulsFifteenYearGraph(area, name, setting, country, city, standard, run,
                       water,
                       unit, calc, unitSetting, displayItems)
                Case GraphTypes.AnnualTemperatureCondition
                    ' Last listed type; a value added after it in GraphTypes falls through to Case
                    ' Else until a case is written.
                    Return New AnnualTemperatureConditionGraph(area, name, setting, country, city, standard, run,
                       water,
                                   unit, calc, unitSetting, displayItems)
                ' Also covers an integer cast to GraphTypes that names no member, since an enum
                ' variable can hold such a value.
                Case Else
                    ' A type not listed returns Nothing rather than throwing.
                    Return Nothing

            End Select

        End Function

        ''' <summary>
        ''' 与えられた引数から適切なグラフクラスを作成する。(通常計算)
        ''' </summary>
        ''' <param name="Type">グラフ種別</param>
        ''' <param name="area">グラフ描画先領域</param>
        ''' <param name="name">新規グラフにつける名称</param>
        ''' <param name="setting">システム設定</param>
        ''' <param name="country">国情報</param>
        ''' <param name="city">都市情報</param>
        '''<param name="standard">冷暖房用途</param>
        '''<param name="water">回帰式で使用されている水温設定群</param>
        '''<param name="project">プロジェクト情報</param>
        ''' <param name="calc">計算パラメータ</param>
        ''' <param name="displayItems">表示項目設定情報</param>
        ''' <returns>適切なグラフクラス</returns>
        ''' <remarks></remarks>
        Public Function [GetGraphClass](ByVal [Type] As GraphTypes, ByVal area As Steema.TeeChart.TChart, ByVal name As String, ByVal setting As SettingEntity, ByVal country As CountryInformationEntity,
                                        ByVal city As CityInformationEntity, ByVal standard As StandardEntity,
                                        ByVal water As WaterTemperatureCollection, ByVal project As ProjectFileEntity, ByVal calc As CalculationManager, ByVal displayItems As ResourceEntity) As AbstractGraph
            'リソースが取得出来ないときは、NOTHING
            If displayItems Is Nothing Then
                ' Without displayItems no graph is built, and the caller receives Nothing and must
                ' handle it.
                Return Nothing
            End If
            ' Standard-calculation overload. It builds the same set of types as the batch
            ' overload, with the project file in place of run, unit and unitSetting, so the two
            ' case lists must be kept in step.
            Select Case [Type]
                ' This overload passes ten arguments: area, name, setting, country, city,
                ' standard, water, project, calc, displayItems. It therefore calls a different
                ' constructor on each graph class than the batch overload does, so every class
                ' listed needs both forms.
                Case GraphTypes.AnnualTemperatureTrend
                    Return New AnnualTemperatureTrendGraph(area, name, setting, country, city, standard,
                       water, project, calc, displayItems)
                ' Example: Type = GraphTypes.AnnualTemperatureVariationTrend with a non-null
                ' displayItems returns a new AnnualTemperatureVariationTrendGraph; the same call
                ' with displayItems Nothing returns Nothing before this Select is reached.
                Case GraphTypes.AnnualTemperatureVariationTrend
                    Return New AnnualTemperatureVariationTrendGraph(area, name, setting, country, city, standard,
                       water, project, calc, displayItems)
                Case GraphTypes.OperationDays
                    ' The line breaks differ from neighbouring cases, but the argument order is
                    ' the same ten-item sequence.
                    Return New OperationDaysGraph(area, name, setting, country, city, standard, water,
                       project, calc, displayItems)
                Case GraphTypes.CapacityTrend
                    ' project is passed on without a Nothing check, as are calc and water.
                    Return New CapacityTrendGraph(area, name, setting, country, city, standard,
                       water, project, calc, displayItems)
                Case GraphTypes.AutoCurveSetting
                    Return New AutoCurveSettingGraph(area, name, setting, country, city, standard,
                       water, project, calc, displayItems)
                Case GraphTypes.AnnualEnergyCost
                    Return New AnnualEnergyCostGraph(area, name, setting, country, city, standard,
                       water, project, calc, displayItems)
                ' Unlike the batch overload, no selection conditions, unit or unit setting are
                ' supplied here; the graph receives project in their place.
                Case GraphTypes.Co2EmissionsPerYear
                    Return New Co2EmissionsPerYearGraph(area, name, setting, country, city, standard,
                       water, project, calc, displayItems)
                Case GraphTypes.PowerConsumptionTrendMonth
                    ' Same ten arguments in the same order, written on one line.
                    Return New PowerConsumptionTrendMonthGraph(area, name, setting, country, city, standard, water, project, calc, displayItems)
                Case GraphTypes.PowerConsumptionTrendWeek
                    Return New PowerConsumptionTrendWeekGraph(area, name, setting, country, city, standard,
                       water, project, calc, displayItems)
                ' The month and week cost graphs mirror the power consumption pair above, case for
                ' case.
                Case GraphTypes.EnergyCostTrendMonth
                    Return New EnergyCostTrendMonthGraph(area, name, setting, country, city, standard,
                       water, project, calc, displayItems)
                Case GraphTypes.EnergyCostTrendWeek
                    Return New EnergyCostTrendWeekGraph(area, name, setting, country, city, standard,
                       water, project, calc, displayItems)
                Case GraphTypes.InitialCostPulsOneYear
                    ' As in the batch overload, the two InitialCostPuls cases differ only in the
                    ' class constructed.
                    Return New InitialCostPulsOneYearGraph(area, name, setting, country, city, standard,
                       water, project, calc, displayItems)
                Case GraphTypes.InitialCostPulsFifteenYear
                    Return New InitialCostPulsFifteenYearGraph(area, name, setting, country, city, standard,
                       water, project, calc, displayItems)
                Case GraphTypes.AnnualTemperatureCondition
                    ' The case lists of both overloads end here with the same fourteen types, so a
                    ' given Type yields the same graph class in either mode.
                    Return New AnnualTemperatureConditionGraph(area, name, setting, country, city, standard,
                       water, project, calc, displayItems)
                ' Reached for any value without a case above; the caller gets Nothing just as it
                ' does when displayItems is missing, so a Nothing result alone does not tell which
                ' of the two happened.
                Case Else
                    ' A type not listed returns Nothing rather than throwing.
                    Return Nothing

            End Select

        End Function


    End Class
End Namespace
