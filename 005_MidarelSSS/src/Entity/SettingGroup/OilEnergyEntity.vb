' Holds kerosene settings on top of EnergyTemplateEntity and supplies the fuel-fee and CO2
' formulas the base overloads call, with the same formulas as coal. Clone copies all nine base
' fields into a new instance.
Option Strict On

Namespace Entity.SettingGroup
''' <summary>
''' 灯油
''' </summary>
Public Class OilEnergyEntity
    Inherits EnergyTemplateEntity
    Implements ICloneable


#Region " フィールド "

#End Region

#Region " プロパティ "

#End Region

#Region " コンストラクタ "

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    Public Sub New()

        MyBase.New()

    End Sub

#End Region

#Region " メソッド "

    Public Overrides Function FuelFeeCalculate( _
                           ByVal Tcl As Double, ByVal outputEnergy As Double, _
                           ByVal efficiency As Double, ByVal price As Double) As Double
        ' Zero output energy or zero efficiency yields 0 instead of dividing by zero. Example: Tcl
        ' 600, efficiency 0.75, outputEnergy 10, price 90 gives 600 / 0.75 = 800, then / 10 = 80,
        ' then × 90 = 7200.
        If outputEnergy = 0 OrElse efficiency = 0 Then
            Return 0
        Else
            Return Tcl / efficiency / outputEnergy * price
        End If

    End Function

    Public Overrides Function Co2EmissionCalculate(ByVal Tcl As Double, ByVal efficiency As Double, _
                                                   ByVal co2Emission As Double) As Double
        ' Output energy is not used for emissions, so only a zero efficiency is guarded: Tcl 600,
        ' efficiency 0.75, co2Emission 2.5 gives 2000.
        If efficiency = 0 Then
            Return 0
        Else
            Return Tcl / efficiency * co2Emission
        End If

    End Function

    Public Overrides Function Clone() As Object
        Return CloneableClone()
    End Function

    Private Function CloneableClone() As Object Implements ICloneable.Clone
        ' All nine fields are value types, so the copy is fully independent.
        Dim obj As New OilEnergyEntity
        obj.UseCheck = Me.UseCheck
        obj.Price = Me.Price
        obj.OutputEnergy = Me.OutputEnergy
        obj.Efficiency = Me.Efficiency
        obj.Co2Emission = Me.Co2Emission
        obj.InitialCost = Me.InitialCost
        obj.MaintenanceCost = Me.MaintenanceCost
        obj.OtherCost = Me.OtherCost
        obj.OtherCostYear = Me.OtherCostYear
        Return obj
    End Function

#End Region

End Class
End Namespace
