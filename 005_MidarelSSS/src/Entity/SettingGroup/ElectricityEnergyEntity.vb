' Holds electricity settings on top of EnergyTemplateEntity. Its fee and CO2 formulas are linear
' in the first argument and ignore efficiency and output energy. It also adds its own value
' equality, restricted to other ElectricityEnergyEntity instances.
Option Strict On

Namespace Entity.SettingGroup
''' <summary>
''' 電力
''' </summary>
''' <remarks></remarks>
Public Class ElectricityEnergyEntity
    Inherits EnergyTemplateEntity
    Implements ICloneable, IEquatable(Of ElectricityEnergyEntity)


#Region " フィールド "

#End Region

#Region " プロパティ "

#End Region

#Region " コンストラクタ "

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        MyBase.New()

    End Sub

#End Region

#Region " メソッド "

    Public Overrides Function FuelFeeCalculate( _
                            ByVal Tpc As Double, ByVal outputEnergy As Double, _
                            ByVal efficiency As Double, ByVal price As Double) As Double
        ' A zero price returns 0 directly; otherwise the result is Tpc × price, e.g. 500 × 20 =
        ' 10000. Efficiency and outputEnergy are accepted only to match the base signature.
        If price = 0 Then
            Return 0
        Else
            Return Tpc * price
        End If

    End Function

    Public Overrides Function Co2EmissionCalculate(ByVal Tpc As Double, ByVal efficiency As Double, _
                                                   ByVal co2Emission As Double) As Double
        ' No zero guard is needed because nothing is divided; e.g. Tpc 500 and co2Emission 0.5
        ' give 250.
        Return Tpc * co2Emission
    End Function

    Public Overrides Function Clone() As Object
        Return CloneableClone()
    End Function

    ''' <summary>
    ''' Copies the same nine fields as the other energy types, all value types.
    ''' </summary>
    Private Function CloneableClone() As Object Implements ICloneable.Clone
        Dim obj As New ElectricityEnergyEntity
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

    Public Overrides Function Equals(ByVal obj As System.Object) As Boolean
        ' Unlike the base Equals(Object), which accepts any EnergyTemplateEntity, this rejects
        ' other subclasses such as CoalEnergyEntity even when all nine fields match.
        If TypeOf obj IsNot ElectricityEnergyEntity Then
            Return False
        Else
            Return Me.Equals(CType(obj, ElectricityEnergyEntity))
        End If
    End Function

    Public Overloads Function Equals(ByVal other As ElectricityEnergyEntity) As Boolean _
        Implements IEquatable(Of ElectricityEnergyEntity).Equals
        ' Nothing is never equal. Double.Equals is used, so two NaN values count as equal here.
        If other Is Nothing Then
            Return False
        Else
            ' InitialCost is compared here as well. Called through an EnergyTemplateEntity reference,
            ' the base Equals runs and does compare it.
            Return (Me.UseCheck.Equals(other.UseCheck) AndAlso Me.Price.Equals(other.Price) AndAlso _
                    Me.OutputEnergy.Equals(other.OutputEnergy) AndAlso Me.Efficiency.Equals(other.Efficiency) AndAlso _
                    Me.Co2Emission.Equals(other.Co2Emission) AndAlso Me.InitialCost.Equals(other.InitialCost) AndAlso _
                    Me.MaintenanceCost.Equals(other.MaintenanceCost) AndAlso Me.OtherCost.Equals(other.OtherCost) AndAlso _
                    Me.OtherCostYear.Equals(other.OtherCostYear))
        End If
    End Function

    Public Overrides Function GetHashCode() As Integer
        ' Leaves out InitialCost; instances equal under this class's Equals still get equal hash codes.
        Return Me.UseCheck.GetHashCode Xor Me.Price.GetHashCode Xor Me.OutputEnergy.GetHashCode _
                                       Xor Me.Efficiency.GetHashCode Xor Me.Co2Emission.GetHashCode _
                                       Xor Me.MaintenanceCost.GetHashCode Xor Me.OtherCost.GetHashCode _
                                       Xor Me.OtherCostYear.GetHashCode
    End Function

#End Region

End Class
End Namespace
