' Holds the heating-side input for a calculation: an equipment record, a thermo-off temperature
' and a set temperature (both ℃), and a system demand capacity (W). The public Clone returns a
' typed result by casting the ICloneable implementation. That implementation copies the Double
' values with MemberwiseClone and then swaps in a clone of the equipment record, so editing the
' copy's equipment leaves the source unchanged.
Imports Midarel.SSS.Entity.ProjectGroup

Namespace Entity.CalculationGroup

    ''' <summary>
    ''' 外部設計条件(暖房)クラス
    ''' </summary>
    ''' <remarks></remarks>
    Public Class HeatingInputInformationEntity
        Implements ICloneable

        ''' <summary>機器情報</summary>
        Public Property EquipmentInformation As EquipmentInformationEntity

        ''' <summary>サーモオフ温度[℃]</summary>
        Public Property ThermoOffTemperature As Double

        ''' <summary>システム要求能力[W]</summary>
        Public Property SystemDemandAbility As Double

        ''' <summary>設定温度[℃]</summary>
        Public Property SetTemperature As Double

        ''' <summary>
        ''' クローンの作成
        ''' </summary>
        ''' <returns>クローン</returns>
        Public Function Clone() As HeatingInputInformationEntity
            ' The cast cannot fail, since CloneableClone always returns an object of this class or
            ' a subclass of it.
            Return DirectCast(CloneableClone(), HeatingInputInformationEntity)
        End Function

        ''' <summary>
        ''' クローンの作成
        ''' </summary>
        ''' <returns>クローン</returns>
        Protected Function CloneableClone() As Object Implements Global.System.ICloneable.Clone
            'クローンの作成
            Dim heatingInfo As HeatingInputInformationEntity = DirectCast(MemberwiseClone(), HeatingInputInformationEntity)
            '各メンバーの複製
            heatingInfo.EquipmentInformation = Me._EquipmentInformation.Clone
            Return heatingInfo
        End Function

    End Class
End Namespace
