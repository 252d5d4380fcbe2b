' Describes one drawable unit: its image path, position, the IDs it stands for and the text labels
' attached to it, all read from and written to XML. Index sets the sort order through both
' CompareTo overloads. Point gives the position, optionally offset. Clone copies the ID and text
' lists, and each label is cloned as well.
Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace Entity.ProjectGroup
    ''' <summary>
    ''' 绘图可变单元
    ''' </summary>
    Public Class DrawUnitEntity : Implements ICloneable, IComparable, IComparable(Of DrawUnitEntity)
        ''' <summary>
        ''' 对应的ID
        ''' </summary>
        <XmlArray("IDs")>
        <XmlArrayItem("ID", GetType(String))>
        Public Property IDs As New List(Of String)
        ''' <summary>
        ''' 名称
        ''' </summary>
        <DefaultValue("")>
        Public Property Name As String
        ''' <summary>
        ''' 对应的图形路径
        ''' </summary>
        <DefaultValue("")>
        Public Property ImageFile As String
        ''' <summary>
        ''' 序号
        ''' </summary>
        <DefaultValue(0), XmlAttribute("Index")>
        Public Property Index As Int32
        ''' <summary>
        ''' 排列位置.x
        ''' </summary>
        <DefaultValue(0), XmlAttribute("X")>
        Public Property PositionX As Int32
        ''' <summary>
        ''' 排列位置.y
        ''' </summary>
        <DefaultValue(0), XmlAttribute("Y")>
        Public Property PositionY As Int32
        ''' <summary>
        ''' 说明文字集合
        ''' </summary>
        <XmlArray("Texts")>
        <XmlArrayItem("Text", GetType(DrawTextEntity))>
        Public Property Texts As New List(Of DrawTextEntity)
        ''' <summary>
        ''' 对象的标识用 
        ''' </summary>
        <DefaultValue(0), XmlIgnore()>
        Public Property ObjectHandle As Int32
        ''' <summary>
        ''' 坐标
        ''' </summary>
        <XmlIgnore()>
        Public ReadOnly Property Point As System.Drawing.Point
            Get
                ' The position as a Point, with no offset.
                Return New System.Drawing.Point(Me.PositionX, Me.PositionY)
            End Get
        End Property
        ''' <summary>
        ''' 指定坐标(加算)
        ''' </summary>
        <XmlIgnore()>
        Public ReadOnly Property Point(ByVal add As System.Drawing.Point) As System.Drawing.Point
            Get
                ' The position shifted by add. For example, X 30, Y 40 and add (5, 5) give (35,
                ' 45).
                Return New System.Drawing.Point(Me.PositionX + add.X, Me.PositionY + add.Y)
            End Get
        End Property
        ''' <summary>
        ''' 克隆
        ''' </summary>
        Public Function Clone() As DrawUnitEntity
            Return DirectCast(Me.CloneableClone(), DrawUnitEntity)
        End Function
        ''' <summary>
        ''' 克隆
        ''' </summary>
        Protected Function CloneableClone() As Object Implements ICloneable.Clone
            ' MemberwiseClone copies the scalar properties. The two lists are then rebuilt, so the
            ' clone shares neither list nor any label with the original.
            Dim draw As DrawUnitEntity = DirectCast(Me.MemberwiseClone(), DrawUnitEntity)
            draw.IDs = New List(Of String)
            For Each id As String In Me._IDs
                draw.IDs.Add(id)
            Next
            draw.Texts = New List(Of DrawTextEntity)
            For Each text As DrawTextEntity In Me._Texts
                ' Each label is cloned too, which also copies its Font and LinkID list.
                draw.Texts.Add(text.Clone())
            Next
            Return draw
        End Function
        ''' <summary>
        ''' 比较
        ''' </summary>
        Public Function CompareTo(ByVal obj As Object) As Int32 Implements IComparable.CompareTo
            If (obj Is Nothing) Then
                Throw New ArgumentNullException("obj")
            End If
            ' A non-Nothing argument of another type makes DirectCast throw InvalidCastException.
            Return Me.CompareTo(DirectCast(obj, DrawUnitEntity))
        End Function
        ''' <summary>
        ''' 比较
        ''' </summary>
        Public Function CompareTo(ByVal other As DrawUnitEntity) As Int32 Implements IComparable(Of DrawUnitEntity).CompareTo
            If other Is Nothing Then
                Throw New ArgumentNullException("other")
            End If
            ' Units compare only by Index. Two units with the same Index compare as 0, and
            ' List.Sort may leave such units in any order.
            Return Me.Index.CompareTo(other.Index)
        End Function
    End Class
End Namespace
