' Holds the data of an "other" equipment unit on top of the AbstractUnit fields. It adds two lists
' of combined device and IO names and a type value. Both constructors create the lists, and Clone
' gives a copy with its own lists.
Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace Entity.ProjectGroup
    ''' <summary>
    ''' 其他设备单元数据
    ''' </summary>
    Public Class OtherUnitEntity : Inherits AbstractUnit : Implements ICloneable
        Public Sub New()
            ' String.Empty gives the same UnitID as the base parameterless constructor.
            MyBase.New(String.Empty)
            ' The lists must exist, because CloneableClone enumerates both without a Nothing
            ' check.
            Me.CombineLocalSupplyDevices = New List(Of String)()
            Me.CombineIOs = New List(Of String)()
        End Sub
        Public Sub New(ByVal id As String)
            MyBase.New(id)
            Me.CombineLocalSupplyDevices = New List(Of String)()
            Me.CombineIOs = New List(Of String)()
        End Sub
        ''' <summary>
        ''' 合并的就地供货设备列表
        ''' </summary>
        <DefaultValue(GetType(List(Of String)), Nothing)>
        <XmlArrayItem("Device")>
        Public Property CombineLocalSupplyDevices As List(Of String)
        ''' <summary>
        ''' 合并的IO
        ''' </summary>
        <DefaultValue(GetType(List(Of String)), Nothing)>
        <XmlArrayItem("IO")>
        Public Property CombineIOs As List(Of String)
        ''' <summary>
        ''' 其他设备类型
        ''' </summary>
        <DefaultValue(0)>
        Public Property OtherUnitType As OtherUnitTypes
        ''' <summary>
        ''' 克隆
        ''' </summary>
        Public Function Clone() As OtherUnitEntity
            Return DirectCast(Me.CloneableClone(), OtherUnitEntity)
        End Function
        ''' <summary>
        ''' 克隆
        ''' </summary>
        Protected Function CloneableClone() As Object Implements ICloneable.Clone
            ' MemberwiseClone copies every base field, including the costs and flags. Only the two
            ' lists need to be rebuilt, so that the clone does not share them with the original.
            Dim other As OtherUnitEntity = DirectCast(Me.MemberwiseClone(), OtherUnitEntity)
            Dim work As New List(Of String)()
            For Each subWork As String In Me.CombineLocalSupplyDevices
                work.Add(subWork)
            Next
            other.CombineLocalSupplyDevices = work
            work = New List(Of String)()
            For Each subWork As String In Me.CombineIOs
                work.Add(subWork)
            Next

            other.CombineIOs = work
            Return other
        End Function
    End Class
End Namespace
