' Holds one capacity type and its per-water-temperature constants, shaped for XML, and finds a
' constant set by water temperature with binary search. Instances compare by CapacityType alone,
' through both the generic and the non-generic IComparable.
Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace Entity.CalculationGroup
''' <summary>
''' 水温毎定数のすべてを保持するクラスを表す
''' </summary>
''' <remarks></remarks>
Public Class ConstantCapacity
    Implements IComparable(Of ConstantCapacity)
    Implements IComparable

    ''' <summary>
    ''' CapacityTypesで初期化を行う
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        CapacityType = CapacityTypes.None
        ConstantTemperatures = New List(Of ConstantWaterTemperature)
    End Sub
    ''' <summary>
    ''' CapacityTypesで初期化を行う
    ''' </summary>
    Public Sub New(ByVal capacity As CapacityTypes)
        ' CapacityType is reset to None, and then the field is overwritten with the argument.
        CapacityType = CapacityTypes.None
        ConstantTemperatures = New List(Of ConstantWaterTemperature)
        _CapacityType = capacity
    End Sub

    Private _CapacityType As CapacityTypes
    ''' <summary>
    ''' 容量種別の取得を行う
    ''' </summary>
    ''' <remarks></remarks>
    <XmlAttribute("Type"), DefaultValue(0)> _
    Public Property CapacityType() As CapacityTypes
        Get
            Return _CapacityType
        End Get
        Set(ByVal value As CapacityTypes)
            _CapacityType = value
        End Set
    End Property

    Private _ConstantTemperatures As List(Of ConstantWaterTemperature)
    ''' <summary>
    ''' 水温毎定数の取得を行う
    ''' </summary>
    ''' <remarks></remarks>
    <XmlElement("ConstantWaterTemperature")> _
    Public Property ConstantTemperatures() As List(Of ConstantWaterTemperature)
        Get
            Return _ConstantTemperatures
        End Get
        Set(ByVal value As List(Of ConstantWaterTemperature))
            _ConstantTemperatures = value
        End Set
    End Property

    ''' <summary>
    ''' 水温毎定数を取得する
    ''' </summary>
    ''' <param name="waterTemperature">水温</param>
    ''' <returns>取得結果</returns>
    ''' <remarks></remarks>
    Public Function GetConstantWaterTemperature(ByVal waterTemperature As Integer) As ConstantWaterTemperature

        ' The probe holds only the water temperature, and BinarySearch uses
        ' ConstantWaterTemperature's default comparison, so the list must be sorted in that order.
        ' Unlike the coefficient lookup, a miss here returns Nothing.
        Dim index As Integer = _ConstantTemperatures.BinarySearch(New ConstantWaterTemperature(waterTemperature))
        If index > -1 Then
            Return _ConstantTemperatures(index)
        Else
            Return Nothing
        End If

    End Function

    Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
        ' TypeOf Nothing Is ConstantCapacity is False, so Nothing, like any other type, raises
        ' ArgumentException here rather than ArgumentNullException.
        If Not TypeOf obj Is ConstantCapacity Then
            Throw New ArgumentException("obj")
        End If
        Return CompareTo(DirectCast(obj, ConstantCapacity))
    End Function

    Public Function CompareTo(ByVal other As ConstantCapacity) As Integer Implements IComparable(Of ConstantCapacity).CompareTo

        If other Is Nothing Then
            Throw New ArgumentNullException("other")
        End If

        ' The enum comparison follows the underlying numeric values of CapacityTypes; two
        ' instances with the same type compare as 0, whatever their constant lists hold.
        Return CapacityType.CompareTo(DirectCast(other.CapacityType, System.Enum))

    End Function

End Class
End Namespace
