Imports VALRIVIA.Framework.Util
Imports Midarel.SSS.Entity.ProjectGroup
Imports Midarel.SSS.Entity.SettingGroup

Namespace Common
    ''' <summary>
    ''' 機器費用の計算クラス
    ''' </summary>
    Public Class CostCalculate

        ''' <summary>
        ''' 機器構成の費用(機器費 + 材料費 + 工事費)の合計を費用設定から求めます。
        ''' 帳票の機器費用一覧と同じ機器を、同じ数量で数えます。
        ''' </summary>
        ''' <param name="equipment">機器情報</param>
        ''' <param name="costSetting">機器費用設定</param>
        ''' <param name="unitList">機器一覧</param>
        ''' <returns>費用の合計</returns>
        Public Shared Function GetTotalCost(equipment As EquipmentInformationEntity, costSetting As UnitCostSettingEntity, unitList As UnitListEntity) As Double
            ' The sum is built in three parts: the checked equipment, the added local supply items
            ' in the cost setting, and the other units counted from combinations.
            Dim total As Double = 0
            With equipment
                ' Each of the four main units adds its cost once when checked; GetCost prefers the
                ' cost setting found by type and UnitID and falls back to the unit's own cost.
                If .HydroUnit.UseCheck Then total += GetCost(costSetting.GetCostSetting(UnitCostTypes.HydroUnit, .HydroUnit.UnitID), .HydroUnit, 1)
                If .OutdoorUnit.UseCheck Then total += GetCost(costSetting.GetCostSetting(UnitCostTypes.OutdoorUnit, .OutdoorUnit.UnitID), .OutdoorUnit, 1)
                If .HotWaterCylinder.UseCheck Then total += GetCost(costSetting.GetCostSetting(UnitCostTypes.WaterTank, .HotWaterCylinder.UnitID), .HotWaterCylinder, 1)
                If .SecondRemote.UseCheck Then total += GetCost(costSetting.GetCostSetting(UnitCostTypes.Other, .SecondRemote.UnitID), .SecondRemote, 1)
                For Each local As LocalSupplyDevice In .LocalSupplyDevices
                    ' A local supply device counts only when it is both checked and marked to
                    ' carry a cost, and its combined devices are counted only inside this branch.
                    If local.UseCheck AndAlso local.SetCost Then
                        total += GetCost(costSetting.GetCostSetting(UnitCostTypes.LocalSupplyDevice, local.UnitID), local, 1)
                        ' 組み合わせ機器は参照ごとに1台と数える
                        For Each comDevice As String In local.CombineDevices
                            ' A combined device name that resolves to no unit data adds nothing;
                            ' otherwise the name alone selects the cost setting, and the unit data
                            ' is only the fallback.
                            If .GetUnitData(comDevice) IsNot Nothing Then total += GetCost(costSetting.GetCostSetting(comDevice), .GetUnitData(comDevice), 1)
                        Next
                    End If
                Next
                For Each io As IoEntity In .IoList
                    ' IO entries follow the same checked-and-costed rule and are looked up with
                    ' the Other cost type.
                    If io.UseCheck AndAlso io.SetCost Then total += GetCost(costSetting.GetCostSetting(UnitCostTypes.Other, io.UnitID), io, 1)
                Next
            End With

            '追加した現地調達品
            For Each cost As UnitCostEntity In costSetting.CostSettingList
                ' Added local supply items come straight from the cost setting list with no check
                ' box, so each one adds its TotalCost whatever the equipment is.
                If cost.EquipmentType = UnitCostTypes.LocalSupplyDeviceAdd Then total += cost.TotalCost
            Next

            'その他機器は組み合わせ数の半分(四捨五入)を数量とする
            For Each otherUnit As OtherUnitEntity In unitList.OtherUnits
                Dim combineCount As Integer = equipment.GetCombineCount(otherUnit)
                ' No unit is passed, so a missing cost setting adds 0; a combination count of 3
                ' gives 1.5, rounded to 2, and a count of 1 gives 0.5, rounded to 1.
                If combineCount <> 0 Then total += GetCost(costSetting.GetCostSetting(UnitCostTypes.Other, otherUnit.UnitID), Nothing, NumberUtils.RoundHarf(combineCount / 2, 0))
            Next

            Return total
        End Function

        ''' <summary>
        ''' 費用設定の合計に数量を掛けた値を返します。設定がなければ機器自身の費用(一覧と同じ)、それもなければ 0 です。
        ''' </summary>
        Private Shared Function GetCost(cost As UnitCostEntity, unit As AbstractUnit, quantity As Double) As Double
            ' A cost setting wins over the unit's own cost, so the setting can override the price
            ' that comes from the unit list.
            If cost IsNot Nothing Then Return cost.TotalCost * quantity
            If unit IsNot Nothing Then Return unit.TotalCost * quantity
            Return 0
        End Function

    End Class
End Namespace
