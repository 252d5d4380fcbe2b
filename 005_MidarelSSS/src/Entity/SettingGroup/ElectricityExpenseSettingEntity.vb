' Pairs a rate-charge setting with a block-charge setting and gives the pair deep copying,
' ordering and value equality. Each of these delegates to the two children in a fixed order, rate
' first, then block. The constructors guarantee that both children exist, and CompareTo, Equals
' and GetHashCode call into them without null checks.
Option Strict On

Namespace Entity.SettingGroup
''' <summary>
''' 電気使用料区分設定情報
''' </summary>
Public Class ElectricityExpenseSettingEntity
    Implements ICloneable, IComparable, IComparable(Of ElectricityExpenseSettingEntity), IEquatable(Of ElectricityExpenseSettingEntity)

#Region " フィールド "

    ''' <summary>
    ''' レート課金情報
    ''' </summary>
    Private _RateChargeTypeSetting As RateChargeTypeSettingEntity

    ''' <summary>
    ''' 電気使用料ブロック課金区分情報
    ''' </summary>
    Private _BlockChargeTypeSetting As BlockChargeTypeSettingEntity

#End Region

#Region " プロパティ "

    ''' <summary>
    ''' レート課金情報
    ''' </summary>
    Public Property RateChargeTypeSetting() As RateChargeTypeSettingEntity
        Get
            Return _RateChargeTypeSetting
        End Get
        Set(ByVal value As RateChargeTypeSettingEntity)
            _RateChargeTypeSetting = value
        End Set
    End Property

    ''' <summary>
    ''' 電気使用料ブロック情報
    ''' </summary>
    Public Property BlockChargeTypeSetting() As BlockChargeTypeSettingEntity
        Get
            Return _BlockChargeTypeSetting
        End Get
        Set(ByVal value As BlockChargeTypeSettingEntity)
            _BlockChargeTypeSetting = value
        End Set
    End Property

#End Region

#Region " コンストラクタ "

    Public Sub New()
        ' Forwards False as initial, so the parameterless form is equivalent to New(False).
        Me.New(False)
    End Sub

    Public Sub New(ByVal initial As Boolean)

        ' Only the rate-charge child receives the initial flag; the block-charge child is always
        ' built with its parameterless constructor.
        _RateChargeTypeSetting = New RateChargeTypeSettingEntity(initial)

        _BlockChargeTypeSetting = New BlockChargeTypeSettingEntity

    End Sub

#End Region

#Region " メソッド "

    Public Function Clone() As ElectricityExpenseSettingEntity
        Return CType(Me.CloneableClone, ElectricityExpenseSettingEntity)
    End Function

    Protected Function CloneableClone() As Object Implements ICloneable.Clone
        ' New builds default children, which are immediately replaced by the Clone results of this
        ' instance's children.
        Dim obj As New ElectricityExpenseSettingEntity
        obj.RateChargeTypeSetting = Me._RateChargeTypeSetting.Clone()
        obj.BlockChargeTypeSetting = Me._BlockChargeTypeSetting.Clone()
        Return obj
    End Function

    Public Overloads Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo

        ' Any other type, and also Nothing (TypeOf Nothing Is ... is False), throws
        ' ArgumentException instead of returning a sign.
        If Not (TypeOf obj Is ElectricityExpenseSettingEntity) Then
            Throw New ArgumentException("obj")
        End If

        Return Me.CompareTo(CType(obj, ElectricityExpenseSettingEntity))
    End Function

    Public Overloads Function CompareTo(ByVal other As ElectricityExpenseSettingEntity) As Integer Implements IComparable(Of ElectricityExpenseSettingEntity).CompareTo
        If other Is Nothing Then Throw New ArgumentNullException("other")

        ' The rate setting decides the order; the block setting only breaks ties.
        Dim result As Integer = Me.RateChargeTypeSetting.CompareTo(other.RateChargeTypeSetting)
        If result <> 0 Then Return result
        Return Me.BlockChargeTypeSetting.CompareTo(other.BlockChargeTypeSetting)
    End Function

    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        If Not (TypeOf obj Is ElectricityExpenseSettingEntity) Then
            Return False
        Else
            Return Me.Equals(CType(obj, ElectricityExpenseSettingEntity))
        End If
    End Function

    Public Overloads Function Equals(ByVal other As ElectricityExpenseSettingEntity) As Boolean Implements IEquatable(Of ElectricityExpenseSettingEntity).Equals
        ' Nothing never equals an instance; otherwise both children must report equal, and AndAlso
        ' skips the block check once the rates differ.
        If other Is Nothing Then
            Return False
        Else
            Return (Me.RateChargeTypeSetting.Equals(other.RateChargeTypeSetting) AndAlso _
                    Me.BlockChargeTypeSetting.Equals(other.BlockChargeTypeSetting))
        End If
    End Function

    Public Overrides Function GetHashCode() As Integer
        ' Combines the children's hashes with Xor, so it agrees with Equals as long as each
        ' child's GetHashCode agrees with its own Equals.
        Return Me.RateChargeTypeSetting.GetHashCode Xor Me.BlockChargeTypeSetting.GetHashCode
    End Function

    Public Overloads Shared Operator =(ByVal x As ElectricityExpenseSettingEntity, ByVal y As ElectricityExpenseSettingEntity) As Boolean
        ' Checking x for Nothing first means Nothing = Nothing is True and Nothing = instance is
        ' False without calling a method on a null reference; a Nothing y is handled by Equals.
        If System.Object.ReferenceEquals(x, Nothing) Then
            Return System.Object.ReferenceEquals(y, Nothing)
        Else
            Return x.Equals(y)
        End If
    End Operator

    Public Overloads Shared Operator <>(ByVal x As ElectricityExpenseSettingEntity, ByVal y As ElectricityExpenseSettingEntity) As Boolean
        ' Defined as the negation of =, so the two operators can never disagree.
        Return Not (x = y)
    End Operator

#End Region

End Class

End Namespace
