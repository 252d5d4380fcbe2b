' Abstract base for the energy types. It holds nine settings (use flag, unit price, output energy,
' efficiency in percent, CO2 factor and four cost figures), exposes them for XML serialization and
' defines value equality and hashing over all nine. Subclasses supply the fuel-fee and CO2
' formulas and a typed Clone. Callers use the one-argument overloads, which pass in the stored
' fields and convert Efficiency from a percentage to a fraction before calling the subclass
' formula.
Option Strict On

Namespace Entity.SettingGroup
''' <summary>
''' エネルギー種類基礎クラス
''' </summary>
Public MustInherit Class EnergyTemplateEntity
    Implements IEquatable(Of EnergyTemplateEntity)

#Region " デリゲート "

#End Region

#Region " フィールド "

    ''' <summary>
    ''' チェック状態
    ''' </summary>
    Private _UseCheck As Boolean

    ''' <summary>
    ''' 単位エネルギーの単価
    ''' </summary>
    Private _Price As Double

    ''' <summary>
    ''' 単位エネルギーの出力エネルギー
    ''' </summary>
    Private _OutputEnergy As Double

    ''' <summary>
    ''' 効率
    ''' </summary>
    Private _Efficiency As Double

    ''' <summary>
    ''' Co2排出量
    ''' </summary>
    Private _Co2Emission As Double

    ''' <summary>
    ''' 初期費用
    ''' </summary>
    Private _InitialCost As Double

    ''' <summary>
    ''' 維持管理費用
    ''' </summary>
    Private _MaintenanceCost As Double

    ''' <summary>
    ''' その数値データの単位費用
    ''' </summary>
    Private _OtherCost As Double

    ''' <summary>
    ''' その数値データの年間使用量
    ''' </summary>
    Private _OtherCostYear As Double


#End Region

#Region " プロパティ "

    ''' <summary>
    ''' チェック状態
    ''' </summary>
    <Xml.Serialization.XmlAttribute("Use")> Public Property UseCheck() As Boolean
        Get
            ' XmlAttribute("Use") makes this flag serialize as an attribute named Use rather than
            ' as a child element.
            Return _UseCheck
        End Get
        Set(ByVal value As Boolean)
            _UseCheck = value
        End Set
    End Property

    ''' <summary>
    ''' 単位エネルギーの単価
    ''' </summary>
    <ComponentModel.DefaultValue(0.001)> Public Property Price() As Double
        Get
            ' DefaultValue 0.001 matches the constructor. XmlSerializer omits a value equal to
            ' DefaultValue when writing, and a missing value keeps the constructor's value on
            ' reading, so the attribute and the constructor must stay in step.
            Return _Price
        End Get
        Set(ByVal value As Double)
            _Price = value
        End Set
    End Property

    ''' <summary>
    ''' 単位エネルギーの出力エネルギー
    ''' </summary>
    <ComponentModel.DefaultValue(0)> Public Property OutputEnergy() As Double
        Get
            Return _OutputEnergy
        End Get
        Set(ByVal value As Double)
            _OutputEnergy = value
        End Set
    End Property

    ''' <summary>
    ''' 効率
    ''' </summary>
    <ComponentModel.DefaultValue(0)> Public Property Efficiency() As Double
        Get
            ' Stored as a percentage; the one-argument calculation overloads divide it by 100
            ' before use.
            Return _Efficiency
        End Get
        Set(ByVal value As Double)
            _Efficiency = value
        End Set
    End Property

    ''' <summary>
    ''' Co2排出量
    ''' </summary>
    <ComponentModel.DefaultValue(0)> Public Property Co2Emission() As Double
        Get
            Return _Co2Emission
        End Get
        Set(ByVal value As Double)
            _Co2Emission = value
        End Set
    End Property

    ''' <summary>
    ''' 初期費用
    ''' </summary>
    <ComponentModel.DefaultValue(0)> Public Property InitialCost() As Double
        Get
            Return _InitialCost
        End Get
        Set(ByVal value As Double)
            _InitialCost = value
        End Set
    End Property

    ''' <summary>
    ''' 維持管理費用
    ''' </summary>
    <ComponentModel.DefaultValue(0)> Public Property MaintenanceCost() As Double
        Get
            Return _MaintenanceCost
        End Get
        Set(ByVal value As Double)
            _MaintenanceCost = value
        End Set
    End Property

    ''' <summary>
    ''' その数値データの単位費用
    ''' </summary>
    <ComponentModel.DefaultValue(0)> Public Property OtherCost() As Double
        Get
            Return _OtherCost
        End Get
        Set(ByVal value As Double)
            _OtherCost = value
        End Set
    End Property

    ''' <summary>
    ''' その数値データの年間使用量
    ''' </summary>
    <ComponentModel.DefaultValue(0)> Public Property OtherCostYear() As Double
        Get
            Return _OtherCostYear
        End Get
        Set(ByVal value As Double)
            _OtherCostYear = value
        End Set
    End Property


#End Region

#Region " コンストラクタ "

    ''' <summary>
    ''' Protected, so only subclasses construct. Each value set here equals its property's
    ''' DefaultValue attribute, and Price starts at 0.001 rather than 0.
    ''' </summary>
    Protected Sub New()
        Me.UseCheck = False
        Me.Price = 0.001
        Me.OutputEnergy = 0
        Me.Efficiency = 0
        Me.Co2Emission = 0
        Me.InitialCost = 0
        Me.MaintenanceCost = 0
        Me.OtherCost = 0
        Me.OtherCostYear = 0
    End Sub

#End Region

#Region " メソッド "

    ''' <summary>
    ''' Subclass formula. The efficiency argument is a fraction, and the implementations that divide
    ''' return 0 instead of dividing by zero.
    ''' </summary>
    Public MustOverride Function FuelFeeCalculate(ByVal Ahl As Double, ByVal outputEnergy As Double, _
                                                  ByVal efficiency As Double, ByVal price As Double) As Double

    ''' <summary>
    ''' Subclass emission formula; it receives the efficiency as a fraction, like FuelFeeCalculate.
    ''' </summary>
    Public MustOverride Function Co2EmissionCalculate(ByVal Ahl As Double, ByVal efficiency As Double, _
                                                      ByVal co2Emission As Double) As Double

    ''' <summary>
    ''' Lets a caller copy through a base reference and get the subclass type back; each subclass
    ''' routes this to its ICloneable.Clone.
    ''' </summary>
    Public MustOverride Function Clone() As Object

    Public Function FuelFeeCalculate(ByVal Ahl As Double) As Double
        ' Example: a stored Efficiency of 80 reaches the subclass formula as 0.8, together with
        ' the stored OutputEnergy and Price.
        Return FuelFeeCalculate(Ahl, Me.OutputEnergy, Me.Efficiency / 100, Me.Price)
    End Function


    Public Function Co2EmissionCalculate(ByVal Ahl As Double) As Double
        ' Converts Efficiency in the same way (80 becomes 0.8); output energy and price are not
        ' passed.
        Return Co2EmissionCalculate(Ahl, Me.Efficiency / 100, Me.Co2Emission)
    End Function

    Public Overrides Function Equals(ByVal obj As Object) As Boolean

        ' Any subclass passes this test, so a CoalEnergyEntity and a GasEnergyEntity with
        ' identical fields are equal through this method.
        If TypeOf obj IsNot EnergyTemplateEntity Then

            Return False

        Else

            Return Me.Equals(DirectCast(obj, EnergyTemplateEntity))

        End If

    End Function

    Public Overloads Function Equals(ByVal other As EnergyTemplateEntity) As Boolean _
        Implements IEquatable(Of EnergyTemplateEntity).Equals

        If other Is Nothing Then

            Return False

        Else
            ' Double.Equals is used, so NaN equals NaN here although NaN = NaN is False.
            Return (Me.UseCheck.Equals(other.UseCheck) AndAlso
                    Me.Price.Equals(other.Price) AndAlso
                    Me.OutputEnergy.Equals(other.OutputEnergy) AndAlso
                    Me.Efficiency.Equals(other.Efficiency) AndAlso
                    Me.Co2Emission.Equals(other.Co2Emission) AndAlso
                    Me.InitialCost.Equals(other.InitialCost) AndAlso
                    Me.MaintenanceCost.Equals(other.MaintenanceCost) AndAlso
                    Me.OtherCost.Equals(other.OtherCost) AndAlso
                    Me.OtherCostYear.Equals(other.OtherCostYear))

        End If

    End Function

    Public Overrides Function GetHashCode() As Integer

        ' Covers the same nine fields as Equals, so equal instances get equal hash codes.
        Return Me.UseCheck.GetHashCode Xor Me.Price.GetHashCode Xor Me.OutputEnergy.GetHashCode _
                                       Xor Me.Efficiency.GetHashCode Xor Me.Co2Emission.GetHashCode _
                                       Xor Me.InitialCost.GetHashCode Xor Me.MaintenanceCost.GetHashCode _
                                       Xor Me.OtherCost.GetHashCode Xor Me.OtherCostYear.GetHashCode

    End Function

#End Region

End Class
End Namespace
