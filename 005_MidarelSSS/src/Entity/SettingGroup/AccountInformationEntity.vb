' Holds one billing slot: a day of the week, an integer time and a rate step, written to XML as
' the attributes Day, Time and Step. Instances behave as values. Clone copies all three fields,
' and CompareTo orders by day, then time, then step. Equals, GetHashCode and the = and <>
' operators compare the same three fields, so two distinct objects with equal fields count as
' equal. RateChargeTypeSettingEntity keeps lists of these slots and compares them one by one.
Option Strict On

Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace Entity.SettingGroup
''' <summary>
''' AccountInformationEntityクラス
''' </summary>
    Public Class AccountInformationEntity
        Implements ICloneable
        Implements IComparable
        Implements IComparable(Of AccountInformationEntity)
        Implements IEquatable(Of AccountInformationEntity)

        ''' <summary>
        ''' Defaults are Sunday, time 0 and the Low step. XmlSerializer also needs a public
        ''' parameterless constructor like this one to rebuild instances, so slots read from XML
        ''' start from these values.
        ''' </summary>
        Public Sub New()
            _SpecifiedDay = DayOfWeek.Sunday
            _SpecifiedTime = 0
            _AccountStep = AccountStepTypes.Low
        End Sub
        ''' <summary>
        ''' The step always starts at Low here, so callers that need another step must set
        ''' AccountStep afterwards.
        ''' </summary>
        Public Sub New(ByVal day As DayOfWeek, ByVal time As Integer)
            _SpecifiedDay = day
            _SpecifiedTime = time
            _AccountStep = AccountStepTypes.Low
        End Sub

#Region "メンバー"
        ' 曜日
        Private _SpecifiedDay As DayOfWeek
        ' 時間帯
        Private _SpecifiedTime As Integer
        ' 料金区分
        Private _AccountStep As AccountStepTypes

#End Region

#Region "プロパティ"
        ''' <summary><para>
        ''' 曜日を設定あるいは取得します
        ''' </para></summary>
        <XmlAttribute("Day")> _
        Public Property SpecifiedDay() As DayOfWeek
            Get
                Return _SpecifiedDay
            End Get
            Set(ByVal value As DayOfWeek)
                _SpecifiedDay = value
            End Set
        End Property

        ''' <summary><para>
        ''' 時間帯を設定あるいは取得します
        ''' </para></summary>
        <XmlAttribute("Time")> _
        Public Property SpecifiedTime() As Integer
            Get
                Return _SpecifiedTime
            End Get
            Set(ByVal value As Integer)
                _SpecifiedTime = value
            End Set
        End Property

        ''' <summary><para>
        ''' 料金区分を設定あるいは取得します
        ''' </para></summary>
        <DefaultValue(0)> _
        <XmlAttribute("Step")> _
        Public Property AccountStep() As AccountStepTypes
            Get
                Return _AccountStep
            End Get
            Set(ByVal value As AccountStepTypes)
                _AccountStep = value
            End Set
        End Property

#End Region

#Region "ICloneable 実装メソッド/関数"
        ' clone
        Public Function Clone() As AccountInformationEntity
            ' This is a typed wrapper over the ICloneable implementation. The cast cannot fail
            ' because CloneableClone always returns a new AccountInformationEntity.
            Return DirectCast(CloneableClone(), AccountInformationEntity)
        End Function

        Private Function CloneableClone() As Object Implements ICloneable.Clone
            ' All three fields are value types, so the copy shares no state with the source.
            Return New AccountInformationEntity() With { _
                .SpecifiedDay = Me._SpecifiedDay, _
                .SpecifiedTime = Me._SpecifiedTime, _
                .AccountStep = Me._AccountStep
            }
        End Function
#End Region

#Region "IComparable 実装メソッド/関数"
        ''' <summary>
        ''' 比較関数
        ''' </summary>
        ''' <param name="obj">比較対象</param>
        Public Overloads Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
            ' Any other type, and Nothing as well, raises ArgumentException instead of being given
            ' a sort position.
            If TypeOf obj Is AccountInformationEntity Then
                Return Me.CompareTo(DirectCast(obj, AccountInformationEntity))
            End If
            Throw New ArgumentException("obj")
        End Function

        ''' <summary>
        ''' 型指定比較関数
        ''' </summary>
        ''' <param name="other">比較対象</param>
        Public Overloads Function CompareTo(ByVal other As AccountInformationEntity) As Integer Implements IComparable(Of AccountInformationEntity).CompareTo

            If other Is Nothing Then
                Throw New ArgumentNullException("other")
            End If

            ' The order is lexicographic: day first, then time breaks ties, then step breaks what
            ' is left. For example, Monday at 23 sorts before Tuesday at 0, because DayOfWeek
            ' gives Monday 1 and Tuesday 2.
            Dim result As Integer = Me._SpecifiedDay.CompareTo(other._SpecifiedDay)
            If result = 0 Then result = Me._SpecifiedTime.CompareTo(other._SpecifiedTime)
            If result = 0 Then result = Me._AccountStep.CompareTo(other._AccountStep)
            Return result
        End Function
#End Region

#Region "IEquatable 実装メソッド/関数"
        ''' <summary>
        ''' 比較関数
        ''' </summary>
        ''' <param name="obj">比較対象</param>
        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            ' Nothing and other types give False here instead of throwing as CompareTo does.
            If TypeOf obj Is AccountInformationEntity Then
                Return Equals(DirectCast(obj, AccountInformationEntity))
            End If
            Return False
        End Function

        ''' <summary>
        ''' 型指定比較関数
        ''' </summary>
        ''' <param name="other">比較対象</param>
        Public Overloads Function Equals(ByVal other As AccountInformationEntity) As Boolean Implements IEquatable(Of AccountInformationEntity).Equals

            If other Is Nothing Then
                Return False
            End If

            ' And evaluates all three comparisons without short-circuiting, and the result is True
            ' only when day, time and step all match.
            Return _
                Me.SpecifiedDay.Equals(other.SpecifiedDay) And _
                Me.SpecifiedTime.Equals(other.SpecifiedTime) And _
                Me.AccountStep.Equals(other.AccountStep)
        End Function

        Public Overrides Function GetHashCode() As Integer
            ' The three field hashes are XORed together, so equal slots always hash alike. For
            ' example, Monday (1) at time 3 gives 1 Xor 3 = 2 before the step's hash is mixed in,
            ' because Integer.GetHashCode returns the value itself.
            Return _
                Me.SpecifiedDay.GetHashCode Xor _
                Me.SpecifiedTime.GetHashCode Xor _
                Me.AccountStep.GetHashCode
        End Function

        Public Shared Operator =(ByVal x As AccountInformationEntity, ByVal y As AccountInformationEntity) As Boolean
            ' Nothing is checked by reference first, so Nothing = Nothing is True and a Nothing on
            ' the left never has Equals called on it. A Nothing on the right reaches Equals and
            ' gives False.
            If Object.ReferenceEquals(x, Nothing) Then
                Return Object.ReferenceEquals(y, Nothing)
            End If
            Return x.Equals(y)
        End Operator

        Public Shared Operator <>(ByVal x As AccountInformationEntity, ByVal y As AccountInformationEntity) As Boolean
            ' This is the exact negation of =, so it handles Nothing the same way.
            Return Not (x = y)
        End Operator
#End Region

    End Class
End Namespace
