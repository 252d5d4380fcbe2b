' Holds a charge calculation type, four flat charge values and a list of AccountInformationEntity
' slots that give the rate step for each day and time. The initializing constructor fills a full
' weekly grid of 7 days by 24 times, all at the Low step. The parameterless constructor leaves the
' list empty. Clone makes a deep copy of the list. Equals compares the list entry by entry in
' order plus the five scalars, while CompareTo orders by the scalars alone.
Option Strict On

Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace Entity.SettingGroup
''' <summary>
''' RateChargeTypeSettingEntityクラス
''' </summary>
    Public Class RateChargeTypeSettingEntity
        Implements ICloneable
        Implements IComparable
        Implements IComparable(Of RateChargeTypeSettingEntity)
        Implements IEquatable(Of RateChargeTypeSettingEntity)

#Region "Constructor"
        ''' <summary>
        ''' The list is left empty here. CloneableClone appends the source's entries to a new
        ''' instance made by this constructor, so starting empty keeps the copy the same length as
        ''' the source.
        ''' </summary>
        Public Sub New()
            Me.New(False)
        End Sub
        Public Sub New(ByVal initial As Boolean)
            If initial = True Then
                ' Sunday (0) through Saturday (6), each with times 0 to 23, gives 7 x 24 = 168
                ' entries. They are added in day-major order, from Sunday 0 to Saturday 23.
                For day As DayOfWeek = DayOfWeek.Sunday To DayOfWeek.Saturday
                    For time As Integer = 0 To 23
                        Dim account As New AccountInformationEntity
                        account.SpecifiedTime = time
                        account.SpecifiedDay = day
                        account.AccountStep = AccountStepTypes.Low
                        ' Equals compares entries by index, so this order is part of the entity's
                        ' identity. The same slots in another order make the entity unequal.
                        _AccountInformationList.Add(account)
                    Next
                Next
            End If
        End Sub
#End Region

#Region "メンバー"
        ' 料金算定区分
        Private _AccountType As AccountTypes = AccountTypes.Uniform
        ' 一律
        Private _UniformAccount As Double = 0.0
        ' 高
        Private _HighAccount As Double = 0.0
        ' 中
        Private _MiddleAccount As Double = 0.0
        ' 低
        Private _LowAccount As Double = 0.0
        ' 料金内訳
        Private _AccountInformationList As New List(Of AccountInformationEntity)
#End Region

#Region "プロパティ"
        ''' <summary><para>
        ''' 料金算定区分あるいは種類を設定あるいは取得します
        ''' </para></summary>
        <XmlAttribute("Type")> _
        Public Property AccountType() As AccountTypes
            Get
                Return _AccountType
            End Get
            Set(ByVal value As AccountTypes)
                _AccountType = value
            End Set
        End Property

        ''' <summary><para>
        ''' 一律を設定あるいは取得します
        ''' </para></summary>
        <DefaultValue(0)> _
        Public Property UniformAccount() As Double
            Get
                Return _UniformAccount
            End Get
            Set(ByVal value As Double)
                _UniformAccount = value
            End Set
        End Property

        ''' <summary><para>
        ''' 高を設定あるいは取得します
        ''' </para></summary>
        <DefaultValue(0)> _
        Public Property HighAccount() As Double
            Get
                Return _HighAccount
            End Get
            Set(ByVal value As Double)
                _HighAccount = value
            End Set
        End Property

        ''' <summary><para>
        ''' 中を設定あるいは取得します
        ''' </para></summary>
        <DefaultValue(0)> _
        Public Property MiddleAccount() As Double
            Get
                Return _MiddleAccount
            End Get
            Set(ByVal value As Double)
                _MiddleAccount = value
            End Set
        End Property

        ''' <summary><para>
        ''' 低を設定あるいは取得します
        ''' </para></summary>
        <DefaultValue(0)> _
        Public Property LowAccount() As Double
            Get
                Return _LowAccount
            End Get
            Set(ByVal value As Double)
                _LowAccount = value
            End Set
        End Property

        ''' <summary><para>
        ''' 料金内訳を設定あるいは取得します
        ''' </para></summary>
        <XmlArray("AccountInformation"),XmlArrayItem("Account")> _
        Public Property AccountInformationList() As List(Of AccountInformationEntity)
            Get
                ' The getter returns the live list, so edits made through it change this entity.
                Return _AccountInformationList
            End Get
            Set(ByVal value As List(Of AccountInformationEntity))
                ' Assigning a list adopts that exact object, so later edits through either
                ' reference affect this entity.
                _AccountInformationList = value
            End Set
        End Property
#End Region

#Region "ICloneable 実装メソッド/関数"
        ' clone
        Public Function Clone() As RateChargeTypeSettingEntity

            ' This is a typed wrapper, and the cast always succeeds because CloneableClone builds
            ' this type.
            Return DirectCast(CloneableClone(), RateChargeTypeSettingEntity)

        End Function

        ''' <summary>
        ''' クローン関数
        ''' </summary>
        Protected Function CloneableClone() As Object

            ' The parameterless constructor gives an empty list, so after the loop the copy holds
            ' exactly one clone per source entry. For example, a grid built with initial True
            ' gives a copy with 168 entries.
            Dim rtnVal As RateChargeTypeSettingEntity = New RateChargeTypeSettingEntity()

            rtnVal.AccountType = _AccountType
            rtnVal.UniformAccount = _UniformAccount
            rtnVal.HighAccount = _HighAccount
            rtnVal.MiddleAccount = _MiddleAccount
            rtnVal.LowAccount = _LowAccount

            For Each a As AccountInformationEntity In Me._AccountInformationList
                ' Each entry is cloned, so later edits to the copy's slots do not reach the
                ' source.
                rtnVal.AccountInformationList.Add(a.Clone())
            Next

            Return rtnVal

        End Function

        ''' <summary>
        ''' ICloneable.Clone routes to the Protected CloneableClone, so both ways of cloning give
        ''' the same deep copy.
        ''' </summary>
        Private Function ICloneableClone() As Object Implements ICloneable.Clone

            Return Me.CloneableClone()

        End Function
#End Region

#Region "IComparable 実装メソッド/関数"
        ''' <summary>
        ''' 比較関数
        ''' </summary>
        ''' <param name="obj">比較対象</param>
        Public Overloads Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
            ' Nothing and other types raise ArgumentException.
            If TypeOf obj Is RateChargeTypeSettingEntity Then
                Return Me.CompareTo(DirectCast(obj, RateChargeTypeSettingEntity))
            End If
            Throw New ArgumentException("obj")
        End Function

        ''' <summary>
        ''' 型指定比較関数
        ''' </summary>
        ''' <param name="other">比較対象</param>
        Public Overloads Function CompareTo(ByVal other As RateChargeTypeSettingEntity) As Integer Implements IComparable(Of RateChargeTypeSettingEntity).CompareTo

            If other Is Nothing Then
                Throw New ArgumentNullException("other")
            End If

            ' The order is type first, then the uniform, high, middle and low charges. The slot
            ' list takes no part in the ordering.
            Dim result As Integer = Me._AccountType.CompareTo(other.AccountType)
            If result = 0 Then result = Me._UniformAccount.CompareTo(other._UniformAccount)
            If result = 0 Then result = Me._HighAccount.CompareTo(other._HighAccount)
            If result = 0 Then result = Me._MiddleAccount.CompareTo(other._MiddleAccount)
            If result = 0 Then result = Me._LowAccount.CompareTo(other._LowAccount)
            Return result
        End Function
#End Region

#Region "IEquatable 実装メソッド/関数"
        ''' <summary>
        ''' 比較関数
        ''' </summary>
        ''' <param name="obj">比較対象</param>
        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            If TypeOf obj Is RateChargeTypeSettingEntity Then
                Return Equals(DirectCast(obj, RateChargeTypeSettingEntity))
            End If
            Return False
        End Function

        ''' <summary>
        ''' 型指定比較関数
        ''' </summary>
        ''' <param name="other">比較対象</param>
        Public Overloads Function Equals(ByVal other As RateChargeTypeSettingEntity) As Boolean Implements IEquatable(Of RateChargeTypeSettingEntity).Equals

            If other Is Nothing Then
                Return False
            End If

            ' The lists must match in length and, index by index, in day, time and step. Only
            ' after that are the type and the four charges compared, stopping at the first
            ' difference.
            If (Me._AccountInformationList.Count = other.AccountInformationList.Count) Then
                For _count As Integer = 0 To Me._AccountInformationList.Count - 1
                    If (Me._AccountInformationList(_count).Equals(other.AccountInformationList(_count)) = False) Then
                        Return False
                    End If
                Next
            Else
                Return False
            End If

            Return _
                Me.AccountType.Equals(other.AccountType) AndAlso _
                Me.UniformAccount.Equals(other.UniformAccount) AndAlso _
                Me.HighAccount.Equals(other.HighAccount) AndAlso _
                Me.MiddleAccount.Equals(other.MiddleAccount) AndAlso _
                Me.LowAccount.Equals(other.LowAccount)
        End Function

        Public Overrides Function GetHashCode() As Integer
            ' Only the list length goes into the hash, not its contents. Equal entities therefore
            ' always hash alike, and every full grid contributes the hash of 168.
            Return _
                Me.AccountType.GetHashCode Xor _
                Me.UniformAccount.GetHashCode Xor _
                Me.HighAccount.GetHashCode Xor _
                Me.MiddleAccount.GetHashCode Xor _
                Me.LowAccount.GetHashCode Xor _
                Me.AccountInformationList.Count.GetHashCode
        End Function

        Public Shared Operator =(ByVal x As RateChargeTypeSettingEntity, ByVal y As RateChargeTypeSettingEntity) As Boolean
            ' Nothing on the left is resolved by reference before Equals is called.
            If Object.ReferenceEquals(x, Nothing) Then
                Return Object.ReferenceEquals(y, Nothing)
            End If
            Return x.Equals(y)
        End Operator

        Public Shared Operator <>(ByVal x As RateChargeTypeSettingEntity, ByVal y As RateChargeTypeSettingEntity) As Boolean
            ' This is the exact negation of =.
            Return Not (x = y)
        End Operator
#End Region

    End Class
End Namespace
