' Holds the cooling-side input for a calculation: an equipment record, a set temperature in ℃ and
' a system demand capacity in W. The typed Clone casts the ICloneable implementation. That
' implementation copies the two Double values directly and swaps in the equipment object's own
' clone, so copy and source share no equipment data.
Imports Midarel.SSS.Entity.ProjectGroup

Namespace Entity.CalculationGroup

    ''' <summary>
    ''' 外部設計条件(冷房)クラス
    ''' </summary>
    ''' <remarks></remarks>
    Public Class CoolingInputInformationEntity
        Implements ICloneable

        ''' <summary>機器情報</summary>
        Public Property EquipmentInformation As EquipmentInformationEntity

        ''' <summary>設定温度[℃]</summary>
        Public Property SetTemperature As Double

        ''' <summary>システム要求能力[W]</summary>
        Public Property SystemDemandAbility As Double

        ''' <summary>
        ''' クローンの作成
        ''' </summary>
        ''' <returns>クローン</returns>
        Public Function Clone() As CoolingInputInformationEntity
            Return DirectCast(CloneableClone(), CoolingInputInformationEntity)
        End Function

        ''' <summary>
        ''' クローンの作成
        ''' </summary>
        ''' <returns>クローン</returns>
        Protected Function CloneableClone() As Object Implements Global.System.ICloneable.Clone
            ' MemberwiseClone copies both Double properties; EquipmentInformation must not be
            ' Nothing here, because the next step calls its Clone.
            Dim coolingInfo As CoolingInputInformationEntity = DirectCast(MemberwiseClone(), CoolingInputInformationEntity)
            '各メンバーの複製
            coolingInfo.EquipmentInformation = Me._EquipmentInformation.Clone
            Return coolingInfo
        End Function

    End Class
End Namespace
