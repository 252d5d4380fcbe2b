' Holds one rate row for a consumption range. The start and end quantities are written to XML as
' the attributes Start and End, and the uniform, high, middle and low charges as child elements.
' All six Double fields together make up the row's identity. Clone copies them, CompareTo orders
' by them in declaration order, and Equals, GetHashCode and the operators compare all six.
' BlockChargeTypeSettingEntity depends on this value identity when it finds and removes rows.
Option Strict On

Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace Entity.SettingGroup
''' <summary>
''' QuantityConsumedAccountEntityクラス
''' </summary>
    Public Class QuantityConsumedAccountEntity
        Implements ICloneable
        Implements IComparable
        Implements IComparable(Of QuantityConsumedAccountEntity)
        Implements IEquatable(Of QuantityConsumedAccountEntity)

        ''' <summary>
        ''' A new row spans 0.0 to 0.1 with all four charges at zero. XmlSerializer also uses this
        ''' constructor, so any attribute or element missing from the XML keeps these values.
        ''' </summary>
        Public Sub New()
            Me.QuantityConsumedStart = 0.0
            Me.QuantityConsumedEnd = 0.1
            Me.Uniform = 0.0
            Me.High = 0.0
            Me.Middle = 0.0
            Me.Low = 0.0
        End Sub

        ' 消費開始量
        Private _QuantityConsumedStart As Double

        ''' <summary><para>
        ''' 消費開始量を設定あるいは取得します
        ''' </para></summary>
        <XmlAttribute("Start")> _
        Public Property QuantityConsumedStart() As Double
            Get
                Return _QuantityConsumedStart
            End Get
            Set(ByVal value As Double)
                _QuantityConsumedStart = value
            End Set
        End Property

        ' 消費終了量
        Private _QuantityConsumedEnd As Double

        ''' <summary><para>
        ''' 消費終了量を設定あるいは取得します
        ''' </para></summary>
        <XmlAttribute("End")> _
        Public Property QuantityConsumedEnd() As Double
            Get
                Return _QuantityConsumedEnd
            End Get
            Set(ByVal value As Double)
                _QuantityConsumedEnd = value
            End Set
        End Property


        ' 一律料金
        Private _Uniform As Double

        ''' <summary><para>
        ''' 一律料金を設定あるいは取得します
        ''' </para></summary>
        <DefaultValue(0)> _
        <XmlElement()> _
        Public Property Uniform() As Double
            Get
                Return _Uniform
            End Get
            Set(ByVal value As Double)
                _Uniform = value
            End Set
        End Property

        ' 高料金
        Private _High As Double

        ''' <summary><para>
        ''' 高料金を設定あるいは取得します
        ''' </para></summary>
        <DefaultValue(0)> _
        <XmlElement()> _
        Public Property High() As Double
            Get
                Return _High
            End Get
            Set(ByVal value As Double)
                _High = value
            End Set
        End Property

        ' 中料金
        Private _Middle As Double

        ''' <summary><para>
        ''' 中料金を設定あるいは取得します
        ''' </para></summary>
        <DefaultValue(0)> _
        <XmlElement()> _
        Public Property Middle() As Double
            Get
                Return _Middle
            End Get
            Set(ByVal value As Double)
                _Middle = value
            End Set
        End Property

        ' 低料金
        Private _Low As Double

        ''' <summary><para>
        ''' 低料金を設定あるいは取得します
        ''' </para></summary>
        <DefaultValue(0)> _
        <XmlElement()> _
        Public Property Low() As Double
            Get
                Return _Low
            End Get
            Set(ByVal value As Double)
                _Low = value
            End Set
        End Property

#Region "ICloneable 実装メソッド/関数"
        Public Function Clone() As QuantityConsumedAccountEntity
            ' This is a typed wrapper over the ICloneable implementation, and the cast always
            ' succeeds.
            Return DirectCast(CloneableClone(), QuantityConsumedAccountEntity)
        End Function

        Private Function CloneableClone() As Object Implements ICloneable.Clone

            ' Every field is a Double, so the copy shares no state with the source.
            Return New QuantityConsumedAccountEntity() With { _
                .QuantityConsumedStart = Me._QuantityConsumedStart, _
                .QuantityConsumedEnd = Me._QuantityConsumedEnd, _
                .Uniform = Me._Uniform, _
                .High = Me._High, _
                .Middle = Me._Middle, _
                .Low = Me._Low
            }
        End Function
#End Region

#Region "IComparable 実装メソッド/関数"
        ''' <summary>
        ''' 比較関数
        ''' </summary>
        ''' <param name="obj">比較対象</param>
        Public Overloads Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
            ' Nothing and other types raise ArgumentException instead of being given a sort
            ' position.
            If TypeOf obj Is QuantityConsumedAccountEntity Then
                Return Me.CompareTo(DirectCast(obj, QuantityConsumedAccountEntity))
            End If
            Throw New ArgumentException("obj")
        End Function

        ''' <summary>
        ''' 型指定比較関数
        ''' </summary>
        ''' <param name="other">比較対象</param>
        Public Overloads Function CompareTo(ByVal other As QuantityConsumedAccountEntity) As Integer Implements IComparable(Of QuantityConsumedAccountEntity).CompareTo

            If other Is Nothing Then
                Throw New ArgumentNullException("other")
            End If

            ' Rows sort by start, then end, then uniform, high, middle and low. For example, rows
            ' starting at 0.0 and 10.0 are ordered by start alone, while two rows that both span
            ' 0.0 to 0.1 are ordered by their charges. Double.CompareTo puts NaN before every
            ' number.
            Dim result As Integer = Me._QuantityConsumedStart.CompareTo(other._QuantityConsumedStart)
            If result = 0 Then result = Me._QuantityConsumedEnd.CompareTo(other._QuantityConsumedEnd)
            If result = 0 Then result = Me._Uniform.CompareTo(other._Uniform)
            If result = 0 Then result = Me._High.CompareTo(other._High)
            If result = 0 Then result = Me._Middle.CompareTo(other._Middle)
            If result = 0 Then result = Me._Low.CompareTo(other._Low)
            Return result
        End Function
#End Region

#Region "IEquatable 実装メソッド/関数"
        ''' <summary>
        ''' 比較関数
        ''' </summary>
        ''' <param name="obj">比較対象</param>
        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            ' Nothing and other types give False.
            If TypeOf obj Is QuantityConsumedAccountEntity Then
                Return Equals(DirectCast(obj, QuantityConsumedAccountEntity))
            End If
            Return False
        End Function

        ''' <summary>
        ''' 型指定比較関数
        ''' </summary>
        ''' <param name="other">比較対象</param>
        Public Overloads Function Equals(ByVal other As QuantityConsumedAccountEntity) As Boolean Implements IEquatable(Of QuantityConsumedAccountEntity).Equals

            If other Is Nothing Then
                Return False
            End If

            ' Double.Equals is exact, so 0.1 + 0.2 does not equal 0.3, and rows built by
            ' arithmetic may fail to match rows read from XML. Double.Equals treats NaN as equal
            ' to NaN, unlike the = operator. And evaluates all six comparisons.
            Return _
                Me.QuantityConsumedStart.Equals(other.QuantityConsumedStart) And _
                Me.QuantityConsumedEnd.Equals(other.QuantityConsumedEnd) And _
                Me.Uniform.Equals(other.Uniform) And _
                Me.High.Equals(other.High) And _
                Me.Middle.Equals(other.Middle) And _
                Me.Low.Equals(other.Low)
        End Function

        Public Overrides Function GetHashCode() As Integer
            ' The six field hashes are XORed together, so rows that Equals treats as equal always
            ' hash alike.
            Return _
                Me.QuantityConsumedStart.GetHashCode Xor _
                Me.QuantityConsumedEnd.GetHashCode Xor _
                Me.Uniform.GetHashCode Xor _
                Me.High.GetHashCode Xor _
                Me.Middle.GetHashCode Xor _
                Me.Low.GetHashCode
        End Function

        Public Shared Operator =(ByVal x As QuantityConsumedAccountEntity, ByVal y As QuantityConsumedAccountEntity) As Boolean
            ' Nothing on the left is resolved by reference, so Nothing = Nothing is True and no
            ' Equals call is made on a null reference.
            If Object.ReferenceEquals(x, Nothing) Then
                Return Object.ReferenceEquals(y, Nothing)
            End If
            Return x.Equals(y)
        End Operator

        Public Shared Operator <>(ByVal x As QuantityConsumedAccountEntity, ByVal y As QuantityConsumedAccountEntity) As Boolean
            ' This is the exact negation of =.
            Return Not (x = y)
        End Operator
#End Region

    End Class
End Namespace
