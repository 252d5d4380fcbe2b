' Holds a usage flag, a period type and an ordered list of consumption-range rate rows, and lets
' callers add, update and delete rows in that list. Update and Delete store their argument in the
' targetAccount field and then pass IsSearchAccount as a predicate to List.Find or List.RemoveAll.
' The predicate matches against whatever was last stored there, so the field must be set before
' each search. Clone makes a deep copy of the list row by row. Equals compares the rows in order,
' then the flag and the period.
Option Strict On

Imports System.Xml.Serialization
Imports Midarel.SSS.Entity.SettingGroup

Namespace Entity.SettingGroup
''' <summary>
''' BlockChargeTypeSettingEntityクラス
''' </summary>
    Public Class BlockChargeTypeSettingEntity
        Implements ICloneable
        Implements IComparable
        Implements IComparable(Of BlockChargeTypeSettingEntity)
        Implements IEquatable(Of BlockChargeTypeSettingEntity)

        ''' <summary>
        ''' IsSearchAccount matches against this value. Update and Delete overwrite it on every call
        ''' and never clear it, so it keeps a reference to the last row passed in.
        ''' </summary>
        Private targetAccount As New QuantityConsumedAccountEntity

#Region "プロパティ"
        ' 利用区分
        Private _UseCheck As Boolean = False
        ''' <summary><para>
        ''' 利用区分を設定あるいは取得します
        ''' </para></summary>
        <XmlAttribute("Use")> _
        Public Property UseCheck() As Boolean
            Get
                Return _UseCheck
            End Get
            Set(ByVal value As Boolean)
                _UseCheck = value
            End Set
        End Property

        ' 期間区分
        Private _Period As PeriodTypes = PeriodTypes.Month
        ''' <summary><para>
        ''' 期間区分を設定あるいは取得します
        ''' </para></summary>
        Public Property Period() As PeriodTypes
            Get
                Return _Period
            End Get
            Set(ByVal value As PeriodTypes)
                _Period = value
            End Set
        End Property

        ' 消費量料金リスト
        Private _QuantityConsumedAccountList As New List(Of QuantityConsumedAccountEntity)
        ''' <summary><para>
        ''' 消費量料金リストを設定あるいは取得します
        ''' </para></summary>
        <XmlArray("QuantityConsumedAccount"), XmlArrayItem("AccountCost")>
        Public Property QuantityConsumedAccountList() As List(Of QuantityConsumedAccountEntity)
            Get
                ' The getter returns the live list, so changes made through it by a caller change
                ' this entity directly.
                Return _QuantityConsumedAccountList
            End Get
            Set(ByVal value As List(Of QuantityConsumedAccountEntity))
                ' Assigning a list adopts that exact object. If Nothing is assigned, Add, Update
                ' and Delete raise exceptions that their Try blocks turn into False.
                _QuantityConsumedAccountList = value
            End Set
        End Property
#End Region


        '------------------------------------------------------------------------
        '
        '　機能：消費量料金リストへの追加
        '
        '　引数： [in]account:消費量料金エンティティ
        '　戻値：True-成功
        '　機能：消費量料金エンティティを消費量料金リストに追加する。
        '
        '------------------------------------------------------------------------
        Public Function Add(account As QuantityConsumedAccountEntity) As Boolean

            ' Add appends the caller's object itself, with no check for duplicates or range order.
            ' Only an exception thrown by List.Add gives False.
            Try
                Me.QuantityConsumedAccountList.Add(account)
            Catch ex As Exception
                Return False
            End Try

            Return True

        End Function


        '------------------------------------------------------------------------
        '
        '　機能：消費量料金リストの更新
        '
        '　引数： [in]account:消費量料金エンティティ
        '　戻値：True-成功
        '　機能：あらかじめ消費量料金リストに存在している項目を更新します。
        '
        '------------------------------------------------------------------------
        Public Function Update(account As QuantityConsumedAccountEntity) As Boolean

            Try
                Dim key As New QuantityConsumedAccountEntity
                ' The predicate reads this field, so it must be assigned before Find runs.
                Me.targetAccount = account
                ' Find returns the first row equal by value, across all six fields, to the
                ' argument. If no row matches, Find returns Nothing, the next line throws
                ' NullReferenceException, and the Catch turns that into False.
                Dim beforeAccount As QuantityConsumedAccountEntity = _
                                QuantityConsumedAccountList.Find(AddressOf Me.IsSearchAccount)
                ' The row is changed in place inside the list. Start, End, High, Middle and Low
                ' are copied, while Uniform keeps its current value.
                beforeAccount.QuantityConsumedStart = account.QuantityConsumedStart
                beforeAccount.QuantityConsumedEnd = account.QuantityConsumedEnd
                beforeAccount.High = account.High
                beforeAccount.Middle = account.Middle
                beforeAccount.Low = account.Low

            Catch ex As Exception
                Return False
            End Try

            Return True

        End Function


        '------------------------------------------------------------------------
        '
        '　機能：消費量料金リストの削除
        '
        '　引数： [in]account:消費量料金エンティティ
        '　戻値：True-成功
        '　機能：あらかじめ消費量料金リストに存在している項目を削除します。
        '
        '------------------------------------------------------------------------
        Public Function Delete(account As QuantityConsumedAccountEntity) As Boolean

            Try
                '転記ターゲットとして記憶し、合致するデータを全て削除する
                'この方法が一番ベスト
                Me.targetAccount = account
                ' RemoveAll drops every row equal by value to the argument, not only the first
                ' match or the same reference. It still returns True when nothing matched.
                QuantityConsumedAccountList.RemoveAll(AddressOf Me.IsSearchAccount)

            Catch ex As Exception
                Return False
            End Try

            Return True

        End Function

        '------------------------------------------------------------------------
        '
        '　機能：転記ターゲットと同一内容の協会項目の検索
        '
        '　引数： in:比較対象項目
        '　戻値：True-比較対象項目とターゲット項目と同一
        '　機能：List.RemoveAllの検索用コールバック関数
        '
        '------------------------------------------------------------------------
        Function IsSearchAccount(account As QuantityConsumedAccountEntity) As Boolean
            ' This relies on QuantityConsumedAccountEntity.Equals, which compares all six numeric
            ' fields. If targetAccount is Nothing and the list has rows, this line throws, and the
            ' callers' Try blocks report False.
            If Me.targetAccount.Equals(account) Then
                'ターゲット項目と同一
                Return True
            Else
                Return False
            End If
        End Function

#Region "ICloneable 実装メソッド/関数"
        ''' <summary>
        ''' This is a typed wrapper. The cast always succeeds because CloneableClone builds a
        ''' BlockChargeTypeSettingEntity.
        ''' </summary>
        Public Function Clone() As BlockChargeTypeSettingEntity

            Return DirectCast(CloneableClone(), BlockChargeTypeSettingEntity)

        End Function

        ''' <summary>
        ''' クローン関数
        ''' </summary>
        Protected Function CloneableClone() As Object

            ' The copy starts as a fresh instance with an empty list, and a Clone of each row is
            ' then appended. This keeps the copy's rows independent of the source, and
            ' targetAccount is not carried over.
            Dim rtnVal As BlockChargeTypeSettingEntity = New BlockChargeTypeSettingEntity()

            rtnVal.UseCheck = Me._UseCheck
            rtnVal.Period = Me._Period
            For Each e As QuantityConsumedAccountEntity In Me._QuantityConsumedAccountList
                rtnVal.QuantityConsumedAccountList.Add(e.Clone())
            Next
            Return rtnVal

        End Function

        ''' <summary>
        ''' ICloneable.Clone routes to the Protected CloneableClone, so both ways of cloning build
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
            ' Nothing and other types raise ArgumentException, as in the other setting entities.
            If TypeOf obj Is BlockChargeTypeSettingEntity Then
                Return Me.CompareTo(DirectCast(obj, BlockChargeTypeSettingEntity))
            End If
            Throw New ArgumentException("obj")
        End Function

        ''' <summary>
        ''' 型指定比較関数
        ''' </summary>
        ''' <param name="other">比較対象</param>
        Public Overloads Function CompareTo(ByVal other As BlockChargeTypeSettingEntity) As Integer Implements IComparable(Of BlockChargeTypeSettingEntity).CompareTo

            If other Is Nothing Then
                Throw New ArgumentNullException("other")
            End If

            ' The order is UseCheck first (False before True, following Boolean.CompareTo), then
            ' Period. The rows in the list take no part in the ordering.
            Dim useResult As Integer = Me._UseCheck.CompareTo(other._UseCheck)
            If useResult <> 0 Then
                Return useResult
            End If
            Return Me._Period.CompareTo(other._Period)
        End Function
#End Region

#Region "IEquatable 実装メソッド/関数"
        ''' <summary>
        ''' 比較関数
        ''' </summary>
        ''' <param name="obj">比較対象</param>
        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            If TypeOf obj Is BlockChargeTypeSettingEntity Then
                Return Equals(DirectCast(obj, BlockChargeTypeSettingEntity))
            End If
            Return False
        End Function

        ''' <summary>
        ''' 型指定比較関数
        ''' </summary>
        ''' <param name="other">比較対象</param>
        Public Overloads Function Equals(ByVal other As BlockChargeTypeSettingEntity) As Boolean Implements IEquatable(Of BlockChargeTypeSettingEntity).Equals

            If other Is Nothing Then
                Return False
            End If

            ' Both lists must have the same length and equal rows at every index, so the same rows
            ' in a different order make the entities unequal. The flag and the period are checked
            ' only after the rows pass.
            If (Me._QuantityConsumedAccountList.Count = other.QuantityConsumedAccountList.Count) Then
                For _count As Integer = 0 To Me._QuantityConsumedAccountList.Count - 1
                    If (Me._QuantityConsumedAccountList(_count).Equals(other.QuantityConsumedAccountList(_count)) = False) Then
                        Return False
                    End If
                Next
            Else
                Return False
            End If

            Return _
                Me.UseCheck.Equals(other.UseCheck) AndAlso _
                Me.Period.Equals(other.Period)
        End Function

        Public Overrides Function GetHashCode() As Integer
            ' Only the list length goes into the hash, so entities with equal rows always hash
            ' alike. Entities whose rows differ but have the same count can share a hash.
            Return _
                Me.UseCheck.GetHashCode Xor _
                Me.Period.GetHashCode Xor _
                Me.QuantityConsumedAccountList.Count.GetHashCode
        End Function

        Public Shared Operator =(ByVal x As BlockChargeTypeSettingEntity, ByVal y As BlockChargeTypeSettingEntity) As Boolean
            ' Nothing on the left is handled by reference before Equals is called, so two Nothing
            ' values compare equal.
            If Object.ReferenceEquals(x, Nothing) Then
                Return Object.ReferenceEquals(y, Nothing)
            End If
            Return x.Equals(y)
        End Operator

        Public Shared Operator <>(ByVal x As BlockChargeTypeSettingEntity, ByVal y As BlockChargeTypeSettingEntity) As Boolean
            ' This is the exact negation of =.
            Return Not (x = y)
        End Operator
#End Region

    End Class
End Namespace
