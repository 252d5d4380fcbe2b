' Carries the user inputs for one calculation: system demand ability, plus the heating and cooling
' set temperatures and their on/off differentials. It can produce copies of itself.
#Region "Option"

Option Strict On
Option Explicit On
Option Infer Off

#End Region

Imports System

Namespace Entity.CalculationGroup

    ''' <summary>
    ''' 入力項目アイテム
    ''' </summary>
    Public Class InputInformationEntity
        Implements ICloneable


        ''' <summary>
        ''' システム負荷能力
        ''' </summary>
        Public Property SystemDemandAbility() As Double

        ''' <summary>
        ''' 暖房運転ON/OFF温度差
        ''' </summary>
        Public Property HeatingThermoOffTemperature() As Double

        ''' <summary>
        ''' 暖房運転設定温度
        ''' </summary>
        Public Property HeatingSetTemperature() As Double

        ''' <summary>
        ''' 冷房運転ON/OFF温度差
        ''' </summary>
        Public Property CoolingThermoOffTemperature() As Double

        ''' <summary>
        ''' 冷房運転設定温度
        ''' </summary>
        Public Property CoolingSetTemperature() As Double

        ''' <summary>
        ''' クローン
        ''' </summary>
        Public Function Clone() As InputInformationEntity

            ' All three clone paths end in MemberwiseClone, which makes a shallow copy. Every
            ' property is a Double, so the copy shares no state with the original.
            Dim result As InputInformationEntity = DirectCast(CloneableClone(), InputInformationEntity)

            Return result
        End Function

        Protected Function CloneableClone() As Object
            Return DirectCast(Me.MemberwiseClone(), InputInformationEntity)
        End Function

        ''' <summary>
        ''' A private explicit implementation lets ICloneable.Clone return Object while the public
        ''' Clone returns the typed entity.
        ''' </summary>
        Private Function System_ICloneable_Clone() As Object Implements ICloneable.Clone
            Return Me.CloneableClone()
        End Function
    End Class

End Namespace
