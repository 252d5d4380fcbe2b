' Holds the drawable units of a picture. It looks units up by any of their linked IDs and makes
' deep copies. The list is serialized as a DrawUnits element with one Draw element per unit.
Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace Entity.ProjectGroup
    ''' <summary>
    ''' 绘图可变单元集合
    ''' </summary>
    Public Class DrawUnitCollection : Implements ICloneable
        ''' <summary>
        ''' The list exists from construction, and the property has no setter. XmlSerializer
        ''' therefore fills this same list when reading.
        ''' </summary>
        Private _drawUnits As New List(Of DrawUnitEntity)
        ''' <summary>
        ''' 对应的图形集合
        ''' </summary>
        <XmlArray("DrawUnits")>
        <XmlArrayItem("Draw", GetType(DrawUnitEntity))>
        Public ReadOnly Property DrawUnits As List(Of DrawUnitEntity)
            Get
                Return Me._drawUnits
            End Get
        End Property
        ''' <summary>
        ''' 获取指定对象
        ''' </summary>
        Public Function GetDrawUnit(ByVal id As String) As DrawUnitEntity
            ' A linear scan that returns the first unit whose IDs contain id, or Nothing if none
            ' do. The match is exact and case-sensitive.
            For Each unit As DrawUnitEntity In Me._drawUnits
                If unit.IDs.Contains(id) Then
                    Return unit
                End If
            Next
            Return Nothing
        End Function
        ''' <summary>
        ''' 克隆
        ''' </summary>
        Public Function Clone() As DrawUnitCollection
            Return DirectCast(Me.CloneableClone(), DrawUnitCollection)
        End Function
        ''' <summary>
        ''' 克隆
        ''' </summary>
        Protected Function CloneableClone() As Object Implements ICloneable.Clone
            ' Each unit is cloned, so the new collection shares no unit, ID list or text with the
            ' original.
            Dim items As New DrawUnitCollection
            For Each unit As DrawUnitEntity In Me._drawUnits
                items.DrawUnits.Add(unit.Clone())
            Next
            Return items
        End Function
    End Class
End Namespace
