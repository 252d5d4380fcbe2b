' Represents one equipment entry as an ID and a name, serialized as the XML attributes ID and
' Name. It provides copying, ordering by ID then name, and equality, all using invariant-culture
' string comparison. LocalSupplyUnitSettingEntity keeps a list of these entries and finds them by
' EquipmentID.
Option Strict On

Imports System.Xml.Serialization
Namespace Entity.SettingGroup
''' <summary>
''' 地域供給熱設備の単位設定
''' </summary>
Public Class LocalSupplyUnitEntity
    Implements ICloneable, IComparable, IComparable(Of LocalSupplyUnitEntity), IEquatable(Of LocalSupplyUnitEntity)

#Region "フィールド"

    ''' <summary>
    ''' 地域供熱設備ID
    ''' </summary>
    Private _EquipmentID As String

    ''' <summary>
    ''' 地域供熱設備名称
    ''' </summary>
    Private _EquipmentName As String

#End Region

#Region "プロパティ"

    ''' <summary>
    ''' 地域供熱設備ID
    ''' </summary>
    <XmlAttribute("ID")> Public Property EquipmentID() As String
        Get
            Return _EquipmentID
        End Get
        Set(ByVal value As String)
            _EquipmentID = value
        End Set
    End Property

    ''' <summary>
    ''' 地域供熱設備名称
    ''' </summary>
    <XmlAttribute("Name")> Public Property EquipmentName() As String
        Get
            Return _EquipmentName
        End Get
        Set(ByVal value As String)
            _EquipmentName = value
        End Set
    End Property
#End Region

#Region "コンストラクタ"

    ''' <summary>
    ''' Leaves both strings Nothing. Equals and GetHashCode call methods on them, so both must be
    ''' assigned before an instance is compared or hashed.
    ''' </summary>
    Public Sub New()

    End Sub

#End Region

#Region "メソッド"

    Public Function Clone() As LocalSupplyUnitEntity

        Return CType(CloneableClone, LocalSupplyUnitEntity)
    End Function

    Protected Function CloneableClone() As System.Object Implements ICloneable.Clone
        ' Strings are immutable, so copying the references yields an independent copy.
        Dim obj As New LocalSupplyUnitEntity
        obj.EquipmentID = Me._EquipmentID
        obj.EquipmentName = Me._EquipmentName
        Return obj
    End Function

    Overloads Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo

        ' Nothing also fails the type test and throws ArgumentException.
        If TypeOf obj IsNot LocalSupplyUnitEntity Then
            Throw New ArgumentException("obj")
        End If

        Return CompareTo(CType(obj, LocalSupplyUnitEntity))
    End Function

    Overloads Function CompareTo(ByVal other As LocalSupplyUnitEntity) As Integer Implements IComparable(Of LocalSupplyUnitEntity).CompareTo
        If other Is Nothing Then Throw New ArgumentNullException("other")

        ' Invariant culture gives the same linguistic order on every machine. Example: "LD-001"
        ' against "LD-002" is negative, and the name is compared only when the IDs compare equal.
        Dim total As Integer = String.Compare(Me.EquipmentID, other.EquipmentID, StringComparison.InvariantCulture)
        If total = 0 Then total = String.Compare(Me.EquipmentName, other.EquipmentName, StringComparison.InvariantCulture)

        Return total
    End Function

    Public Overrides Function Equals(ByVal obj As System.Object) As Boolean
        If TypeOf obj IsNot LocalSupplyUnitEntity Then
            Return False
        Else
            Return Me.Equals(CType(obj, LocalSupplyUnitEntity))
        End If
    End Function

    Overloads Function Equals(ByVal other As LocalSupplyUnitEntity) As Boolean Implements IEquatable(Of LocalSupplyUnitEntity).Equals
        If other Is Nothing Then
            Return False
        Else
            ' Both the ID and the name must match under invariant culture; a Nothing other was
            ' already handled above.
            Return (Me.EquipmentID.Equals(other.EquipmentID, StringComparison.InvariantCulture) And
                    Me.EquipmentName.Equals(other.EquipmentName, StringComparison.InvariantCulture))
        End If
    End Function

    Public Overrides Function GetHashCode() As Integer
        ' Xor of the two string hashes; equal IDs and names give equal hashes.
        Return Me.EquipmentID.GetHashCode Xor Me.EquipmentName.GetHashCode
    End Function

    Overloads Shared Operator =(ByVal x As LocalSupplyUnitEntity, ByVal y As LocalSupplyUnitEntity) As Boolean
        ' Checking x for Nothing first gives True only when both sides are Nothing, with no call
        ' on a null reference.
        If System.Object.ReferenceEquals(x, Nothing) Then
            Return System.Object.ReferenceEquals(y, Nothing)
        Else
            Return x.Equals(y)
        End If
    End Operator

    Overloads Shared Operator <>(ByVal x As LocalSupplyUnitEntity, ByVal y As LocalSupplyUnitEntity) As Boolean
        Return Not (x = y)
    End Operator


#End Region

End Class

End Namespace
