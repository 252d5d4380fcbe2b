' Describes one text label placed on a drawing: its string, position, box size, font and the IDs
' it is linked to. PositionX and PositionY are stored as X and Y attributes. Point and Size are
' computed from the stored values and are not serialized. Clone gives a copy that shares neither
' the Font object nor the LinkID list with the original.
Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace Entity.ProjectGroup
    ''' <summary>
    ''' 文字情况
    ''' </summary>
    Public Class DrawTextEntity : Implements ICloneable
        ''' <summary>
        ''' SetText starts as an empty string here, matching its default value; Point
        ''' needs it to be non-Nothing.
        ''' </summary>
        Public Sub New()
            Me.SetText = ""
            Me.Font = New DrawTextFontEntity()
            ' Font and LinkID are created here because CloneableClone dereferences both without
            ' checking for Nothing.
            Me.LinkID = New List(Of String)()
        End Sub
        ''' <summary>
        ''' 文字列
        ''' </summary>
        <DefaultValue("")>
        Public Property SetText As String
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
        ''' 排列大小
        ''' </summary>
        <DefaultValue(0)>
        Public Property Width() As Int32
        ''' <summary>
        ''' 排列大小
        ''' </summary>
        <DefaultValue(0)>
        Public Property Height As Int32
        ''' <summary>
        ''' 文字字体情况
        ''' </summary>
        <XmlElement("Font")>
        Public Property Font() As DrawTextFontEntity
        ''' <summary>
        ''' 对应的ID集
        ''' </summary>
        <XmlArray("LinkID")>
        <XmlArrayItem("ID", GetType(String))>
        Public Property LinkID As List(Of String)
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
                ' Multi-line text, meaning text containing a CRLF, is anchored at the horizontal
                ' middle of its box. For example, PositionX 100 with Width 50 gives X 125. Width /
                ' 2 is a Double, and Convert.ToInt32 rounds halves to even, so Width 5 adds 2 and
                ' Width 7 adds 4.
                If Me._SetText.Contains(vbCrLf) Then
                    Return New System.Drawing.Point(Me.PositionX + System.Convert.ToInt32(Me._Width / 2), Me.PositionY)
                Else
                    Return New System.Drawing.Point(Me.PositionX, Me.PositionY)
                End If
            End Get
        End Property
        ''' <summary>
        ''' 指定坐标(加算)
        ''' </summary>
        <XmlIgnore()>
        Public ReadOnly Property Point(ByVal add As System.Drawing.Point) As System.Drawing.Point
            Get
                If Me._SetText.Contains(vbCrLf) Then
                    ' Same anchoring as Point, shifted by add. For example, PositionX 100,
                    ' PositionY 40, Width 50 and add (10, 20) give (135, 60) for multi-line text,
                    ' or (110, 60) otherwise.
                    Return New System.Drawing.Point(Me.PositionX + add.X + System.Convert.ToInt32(Me._Width / 2), Me.PositionY + add.Y)
                Else
                    Return New System.Drawing.Point(Me.PositionX + add.X, Me.PositionY + add.Y)
                End If
            End Get
        End Property
        ''' <summary>
        ''' 尺寸
        ''' </summary>
        <XmlIgnore()>
        Public ReadOnly Property Size As System.Drawing.Size
            Get
                Return New System.Drawing.Size(Me.Width, Me.Height)
            End Get
        End Property
        ''' <summary>
        ''' 克隆
        ''' </summary>
        Public Function Clone() As DrawTextEntity
            Return DirectCast(Me.CloneableClone(), DrawTextEntity)
        End Function
        ''' <summary>
        ''' 克隆
        ''' </summary>
        Protected Function CloneableClone() As Object Implements ICloneable.Clone
            ' MemberwiseClone copies the numbers, ObjectHandle and the string reference. Font and
            ' LinkID would still point at the original's objects, so the next lines replace them.
            Dim text As DrawTextEntity = DirectCast(Me.MemberwiseClone(), DrawTextEntity)
            text.Font = Me._Font.Clone()
            text.LinkID = New List(Of String)()
            ' Link IDs are copied into a new list, so adding or removing IDs on the clone leaves
            ' the original's list unchanged.
            For Each linkID As String In Me._LinkID
                text.LinkID.Add(linkID)
            Next
            Return text
        End Function
    End Class
End Namespace
