' Bundles a unit-cost setting with the list of local supply units and gives the pair deep copying,
' ordering and value equality by delegating to the two children, unit cost first. The constructor
' creates both children, and CompareTo, Equals and GetHashCode call into them without null checks,
' so both must stay assigned.
Option Strict On

Imports System.Xml.Serialization
Namespace Entity.SettingGroup
''' <summary>
''' 費用設定
''' </summary>
Public Class CostSettingEntity
    Implements ICloneable, IComparable, IComparable(Of CostSettingEntity), IEquatable(Of CostSettingEntity)

#Region "フィールド"

    ''' <summary>
    ''' 單位成本設定
    ''' </summary>
    Private _UnitCostSetting As UnitCostSettingEntity

    ''' <summary>
    ''' 地域供熱設備名称
    ''' </summary>
    Private _LocalSupplySetting As LocalSupplyUnitSettingEntity

#End Region

#Region "プロパティ"

    Public Property UnitCostSetting() As UnitCostSettingEntity
        Get
            Return _UnitCostSetting
        End Get
        Set(ByVal value As UnitCostSettingEntity)
            _UnitCostSetting = value
        End Set
    End Property

    Public Property LocalSupplySetting() As LocalSupplyUnitSettingEntity
        Get
            Return _LocalSupplySetting
        End Get
        Set(ByVal value As LocalSupplyUnitSettingEntity)
            _LocalSupplySetting = value
        End Set
    End Property

#End Region

#Region "コンストラクタ"

    Public Sub New()

        ' Both children exist from construction, so a new instance can be compared and hashed
        ' straight away.
        UnitCostSetting = New UnitCostSettingEntity
        LocalSupplySetting = New LocalSupplyUnitSettingEntity

    End Sub

#End Region

#Region "メソッド"

    Public Function Clone() As CostSettingEntity

        Return CType(CloneableClone, CostSettingEntity)
    End Function

    Protected Function CloneableClone() As Object Implements ICloneable.Clone


        ' New() builds default children first; the With initializer then replaces them with the
        ' Clone results of this instance's children.
        Dim obj As CostSettingEntity = New CostSettingEntity() With {.UnitCostSetting = _UnitCostSetting.Clone,
                                                                     .LocalSupplySetting = _LocalSupplySetting.Clone}
        Return obj
    End Function

    Overloads Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo

        ' A Nothing argument also fails the type test, so it throws ArgumentException here rather
        ' than ArgumentNullException.
        If TypeOf obj IsNot CostSettingEntity Then
            Throw New ArgumentException("obj")
        End If

        Return CompareTo(CType(obj, CostSettingEntity))
    End Function

    Overloads Function CompareTo(ByVal other As CostSettingEntity) As Integer Implements IComparable(Of CostSettingEntity).CompareTo

        If other Is Nothing Then Throw New ArgumentNullException("other")

        ' The unit-cost setting decides the order; the local supply list is consulted only on a
        ' tie, where a shorter list sorts first.
        Dim result As Integer = UnitCostSetting.CompareTo(other.UnitCostSetting)
        If result <> 0 Then Return result
        Return LocalSupplySetting.CompareTo(other.LocalSupplySetting)
    End Function

    Overrides Function Equals(ByVal obj As Object) As Boolean

        If TypeOf obj IsNot CostSettingEntity Then Return False Else Return Equals(CType(obj, CostSettingEntity))
    End Function

    Overloads Function Equals(ByVal other As CostSettingEntity) As Boolean Implements IEquatable(Of CostSettingEntity).Equals

        ' AndAlso stops at the first unequal child, so the local supply list is not compared when
        ' unit costs already differ.
        If other Is Nothing Then Return False Else Return (UnitCostSetting.Equals(other.UnitCostSetting) AndAlso LocalSupplySetting.Equals(other.LocalSupplySetting))
    End Function

    Overrides Function GetHashCode() As Integer

        ' The local supply part contributes only its list count, so settings with lists of the
        ' same length differ in hash only through the unit-cost part.
        Return UnitCostSetting.GetHashCode Xor LocalSupplySetting.GetHashCode
    End Function

    Overloads Shared Operator =(ByVal x As CostSettingEntity, ByVal y As CostSettingEntity) As Boolean

        ' Checking x for Nothing first avoids calling Equals on a null reference: Nothing =
        ' Nothing is True, and Nothing = instance is False.
        If Object.ReferenceEquals(x, Nothing) Then Return Object.ReferenceEquals(y, Nothing) Else Return x.Equals(y)
    End Operator

    Overloads Shared Operator <>(ByVal x As CostSettingEntity, ByVal y As CostSettingEntity) As Boolean

        Return (Not (x = y))
    End Operator

#End Region

End Class


End Namespace
