' Holds one numbered setting as it is stored in XML. The number is a No attribute, and child
' elements hold the display and unit, cost, electricity charge, night set-back and other-fuel
' settings. The name exists only in memory. The constructors always create all five child objects.
' Clone copies the number and name and clones every child. Equals and GetHashCode cover the number
' and the five children but not the name, and CompareTo orders by number alone.
Option Strict On

Imports System.Xml.Serialization

Namespace Entity.SettingGroup
''' <summary>
''' SettingEntityクラス
''' </summary>
''' <remarks>
''' XMLエンティティ setting用
''' </remarks>
    Public Class SettingEntity
        Implements ICloneable
        Implements IComparable
        Implements IComparable(Of SettingEntity)
        Implements IEquatable(Of SettingEntity)

        ''' <summary>
        ''' Marks an entity created without a number. The parameterless constructor assigns it, and
        ''' a No attribute read from XML then replaces it.
        ''' </summary>
        Private Const NO_SET As Integer = -1

#Region "Constuctor"
        Public Sub New()
            ' All constructors go through the three-argument one, so every path creates the same
            ' five child objects.
            Me.New(NO_SET, False)
        End Sub
        Public Sub New(ByVal no As Integer)
            Me.New(no, False)
        End Sub
        ''' <summary>
        ''' The initial flag goes to the display and unit, electricity charge and night set-back
        ''' constructors. The cost and other-fuel children always use their parameterless
        ''' constructors.
        ''' </summary>
        Public Sub New(ByVal no As Integer, ByVal initial As Boolean)
            ' The name starts empty. SettingName is marked XmlIgnore, so entities read from XML
            ' keep this empty name.
            Me.SettingName = String.Empty
            _SettingNo = no
            _DisplayAndUnitSetting = New DisplayAndUnitSettingEntity(initial)
            _CostSetting = New CostSettingEntity
            _ElectricityExpenseSetting = New ElectricityExpenseSettingEntity(initial)
            _NightSetBackSetting = New NightSetBackSettingEntity(initial)
            _OtherFuelSetting = New OtherFuelEntity()
            ' Electricity is switched on in the other-fuel setting for every new entity. A clone,
            ' or XML that contains an OtherFuelSetting element, replaces this child along with
            ' that value.
            _OtherFuelSetting.Electricity.UseCheck = True
        End Sub
#End Region

#Region "メンバー"
        ' SettingNo
        Private _SettingNo As Integer

        ' SettingName
        ' SettingNoに付加する名称
        Private _SettingName As String

        ' 表示／単位区分
        Private _DisplayAndUnitSetting As DisplayAndUnitSettingEntity

        ' 費用選択区分
        Private _CostSetting As CostSettingEntity

        ' 電気料金設定
        Private _ElectricityExpenseSetting As ElectricityExpenseSettingEntity

        ' 夜間設定
        Private _NightSetBackSetting As NightSetBackSettingEntity

        ' 他燃料リスト設定区分
        Private _OtherFuelSetting As OtherFuelEntity

#End Region

#Region "プロパティ"
        ''' <summary><para>
        ''' SettingNoを設定する、あるいはSettingNoを取得します
        ''' </para></summary>
        <XmlAttribute("No")>
        Public Property SettingNo() As Integer
            Get
                Return _SettingNo
            End Get
            Set(ByVal value As Integer)
                _SettingNo = value
            End Set
        End Property

        ''' <summary><para>
        ''' SettingNameを設定する、あるいはSettingNameを取得します
        ''' </para></summary>
        <XmlIgnore()>
        Public Property SettingName() As String
            Get
                Return _SettingName
            End Get
            Set(ByVal value As String)
                _SettingName = value
            End Set
        End Property

        ''' <summary><para>
        ''' 表示／単位区分を設定する、あるいは表示／単位区分を取得します
        ''' </para></summary>
        <XmlElement()>
        Public Property DisplayAndUnitSetting() As DisplayAndUnitSettingEntity
            Get
                Return _DisplayAndUnitSetting
            End Get
            Set(ByVal value As DisplayAndUnitSettingEntity)
                _DisplayAndUnitSetting = value
            End Set
        End Property

        ''' <summary><para>
        ''' 費用選択区分を設定する、あるいは費用選択区分を取得します
        ''' </para></summary>
        <XmlElement()>
        Public Property CostSetting() As CostSettingEntity
            Get
                Return _CostSetting
            End Get
            Set(ByVal value As CostSettingEntity)
                _CostSetting = value
            End Set
        End Property

        ''' <summary><para>
        ''' 電気料金設定を設定する、あるいは電気料金設定を取得します
        ''' </para></summary>
        <XmlElement()>
        Public Property ElectricityExpenseSetting As ElectricityExpenseSettingEntity
            Get
                Return _ElectricityExpenseSetting
            End Get
            Set(ByVal value As ElectricityExpenseSettingEntity)
                _ElectricityExpenseSetting = value
            End Set
        End Property

        ''' <summary><para>
        ''' 夜間設定を設定する、あるいは夜間設定を取得します
        ''' </para></summary>
        <XmlElement()>
        Public Property NightSetBackSetting As NightSetBackSettingEntity
            Get
                Return _NightSetBackSetting
            End Get
            Set(ByVal value As NightSetBackSettingEntity)
                _NightSetBackSetting = value
            End Set
        End Property

        ''' <summary>
        ''' 他燃料設定
        ''' </summary>
        <XmlElement()>
        Public Property OtherFuelSetting() As OtherFuelEntity
            Get
                Return _OtherFuelSetting
            End Get
            Set(ByVal value As OtherFuelEntity)
                _OtherFuelSetting = value
            End Set
        End Property
#End Region

#Region "ICloneable 実装メソッド/関数"
        ''' <summary>
        ''' 複製を返す、型指定メソッド
        ''' </summary>
        ''' <returns>複製</returns>
        Public Function Clone() As SettingEntity
            ' This is a typed wrapper over the ICloneable implementation, and the cast always
            ' succeeds.
            Return DirectCast(CloneableClone(), SettingEntity)
        End Function

        ''' <summary>
        ''' 複製を返す、インタフェース実装関数
        ''' ただし、型保証なし
        ''' </summary>
        Private Function CloneableClone() As Object Implements ICloneable.Clone

            ' The parameterless constructor first builds default children, which are then replaced
            ' by clones of this entity's children. Every child here must be non-null, because a
            ' Nothing child makes its Clone call throw NullReferenceException.
            Return New SettingEntity() With { _
                .SettingNo = Me._SettingNo, _
                .SettingName = Me._SettingName, _
                .DisplayAndUnitSetting = Me._DisplayAndUnitSetting.Clone(), _
                .CostSetting = Me._CostSetting.Clone(), _
                .ElectricityExpenseSetting = Me._ElectricityExpenseSetting.Clone(), _
                .NightSetBackSetting = Me._NightSetBackSetting.Clone(), _
                .OtherFuelSetting = Me._OtherFuelSetting.Clone()
            }

        End Function
#End Region

#Region "IComparable 実装メソッド/関数"
        ''' <summary>
        ''' 比較関数
        ''' </summary>
        ''' <param name="obj">比較対象</param>
        Public Overloads Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
            ' Nothing and other types raise ArgumentException.
            If TypeOf obj Is SettingEntity Then
                Return Me.CompareTo(DirectCast(obj, SettingEntity))
            End If
            Throw New ArgumentException("obj")
        End Function

        ''' <summary>
        ''' 型指定比較関数
        ''' </summary>
        ''' <param name="other">比較対象</param>
        Public Overloads Function CompareTo(ByVal other As SettingEntity) As Integer Implements IComparable(Of SettingEntity).CompareTo

            If other Is Nothing Then
                Throw New ArgumentNullException("other")
            End If

            ' The number alone decides the order, so 2 sorts before 10 numerically and NO_SET (-1)
            ' sorts before any non-negative number. Entities that share a number compare as 0
            ' whatever their contents.
            Return _
                Me._SettingNo.CompareTo(other._SettingNo)
        End Function
#End Region

#Region "IEquatable 実装メソッド/関数"
        ''' <summary>
        ''' 比較関数
        ''' </summary>
        ''' <param name="obj">比較対象</param>
        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            If TypeOf obj Is SettingEntity Then
                Return Equals(DirectCast(obj, SettingEntity))
            End If
            Return False
        End Function

        ''' <summary>
        ''' 型指定比較関数
        ''' </summary>
        ''' <param name="other">比較対象</param>
        Public Overloads Function Equals(ByVal other As SettingEntity) As Boolean Implements IEquatable(Of SettingEntity).Equals
            If other Is Nothing Then
                Return False
            End If

            ' AndAlso stops at the first part that differs. SettingName is not compared, so an
            ' entity that is only renamed stays equal. Each child's Equals call needs this
            ' entity's child to be non-null.
            Return _
                Me.SettingNo.Equals(other.SettingNo) AndAlso _
                Me.DisplayAndUnitSetting.Equals(other.DisplayAndUnitSetting) AndAlso _
                Me.CostSetting.Equals(other.CostSetting) AndAlso _
                Me.ElectricityExpenseSetting.Equals(other.ElectricityExpenseSetting) AndAlso _
                Me.NightSetBackSetting.Equals(other.NightSetBackSetting) AndAlso _
                Me.OtherFuelSetting.Equals(other.OtherFuelSetting)
        End Function

        Public Overrides Function GetHashCode() As Integer
            ' The number is XORed with each child's hash, and the name is left out, as in Equals.
            ' For example, a number of 3 contributes 3, because Integer.GetHashCode returns the
            ' value itself.
            Return _
                Me.SettingNo.GetHashCode Xor _
                Me.DisplayAndUnitSetting.GetHashCode Xor _
                Me.CostSetting.GetHashCode Xor _
                Me.ElectricityExpenseSetting.GetHashCode Xor _
                Me.NightSetBackSetting.GetHashCode Xor _
                Me.OtherFuelSetting.GetHashCode
        End Function

        Public Shared Operator =(ByVal x As SettingEntity, ByVal y As SettingEntity) As Boolean
            ' Nothing on the left is resolved by reference, so Nothing = Nothing is True and no
            ' Equals call is made on a null reference.
            If Object.ReferenceEquals(x, Nothing) Then
                Return Object.ReferenceEquals(y, Nothing)
            End If

            Return x.Equals(y)

        End Operator
        Public Shared Operator <>(ByVal x As SettingEntity, ByVal y As SettingEntity) As Boolean

            ' This is the exact negation of =, so it handles Nothing the same way.
            Return Not (x = y)

        End Operator

#End Region

    End Class
End Namespace
