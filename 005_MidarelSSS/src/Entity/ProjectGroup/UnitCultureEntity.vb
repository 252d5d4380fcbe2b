' Describes one named unit culture, holding its local supply devices, IO entries and other units.
' Name is written as an attribute, and each list is written as its own array element. Entities
' compare by name, and UnitCultureCollection relies on that order for its sort and binary search.
Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace Entity.ProjectGroup
    ''' <summary>
    ''' 单元文化定义
    ''' </summary>
    Public Class UnitCultureEntity : Implements IComparable(Of UnitCultureEntity)
        ''' <summary>
        ''' 初始化
        ''' </summary>
        Public Sub New()
            ' All three lists start empty, so code that reads them does not need a Nothing check.
            Me.Name = String.Empty
            Me.LocalSupplyDevices = New List(Of LocalSupplyDevice)()
            Me.IOs = New List(Of IoEntity)()
            Me.OtherUnits = New List(Of OtherUnitEntity)()
        End Sub

        ''' <summary>
        ''' 初始化
        ''' </summary>
        Public Sub New(ByVal name As String)
            Me.Name = String.Empty
            Me.LocalSupplyDevices = New List(Of LocalSupplyDevice)()
            Me.IOs = New List(Of IoEntity)()
            Me.OtherUnits = New List(Of OtherUnitEntity)()
            ' Name is overwritten with the argument. A Nothing name stays Nothing.
            Me.Name = name
        End Sub
        ''' <summary>
        ''' 名称
        ''' </summary>
        <DefaultValue(""), XmlAttribute("Name")>
        Public Property Name() As String
        ''' <summary>
        ''' 就地供货设备列表
        ''' </summary>
        <XmlArray()>
        <XmlArrayItem("Device")>
        Public Property LocalSupplyDevices() As List(Of LocalSupplyDevice)
        ''' <summary>
        ''' IO列表
        ''' </summary>
        <XmlArray()>
        <XmlArrayItem("IO")>
        Public Property IOs() As List(Of IoEntity)
        ''' <summary>
        ''' 其他设备(或系统)
        ''' </summary>
        <XmlArray()>
        <XmlArrayItem("Other")>
        Public Property OtherUnits() As List(Of OtherUnitEntity)
        ''' <summary>
        ''' 比较
        ''' </summary>
        Public Function CompareTo(ByVal other As UnitCultureEntity) As Int32 Implements IComparable(Of UnitCultureEntity).CompareTo
            If other Is Nothing Then
                Throw New ArgumentNullException("other")
            End If
            ' The comparison is by Name under the invariant culture, not ordinal. It is the same
            ' order that UnitCultureCollection sorts by before it searches, and Nothing names sort
            ' first.
            Return String.Compare(Me.Name, other.Name, StringComparison.InvariantCulture)
        End Function
    End Class
End Namespace
