' Holds the size and bold flag of a label's font, both serialized as XML attributes. Clone returns
' an independent copy that DrawTextEntity uses when it clones a label.
Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace Entity.ProjectGroup
    ''' <summary>
    ''' 文字字体情况
    ''' </summary>
    Public Class DrawTextFontEntity : Implements ICloneable
        Public Sub New()
            ' Both values match their DefaultValue attributes, so an unchanged font writes neither
            ' attribute.
            Me.Size = 0
            Me.Bold = False
        End Sub
        ''' <summary>
        ''' 字体大小
        ''' </summary>
        <DefaultValue(0), XmlAttribute("Size")>
        Public Property Size() As Single
        ''' <summary>
        ''' true时粗体
        ''' </summary>
        <DefaultValue(False), XmlAttribute("Bold")>
        Public Property Bold() As Boolean
        ''' <summary>
        ''' 克隆
        ''' </summary>
        Public Function Clone() As DrawTextFontEntity
            Return DirectCast(Me.CloneableClone(), DrawTextFontEntity)
        End Function
        ''' <summary>
        ''' 克隆
        ''' </summary>
        Protected Function CloneableClone() As Object Implements ICloneable.Clone
            ' A memberwise copy is fully independent here, because the only fields are the Single
            ' and Boolean values.
            Return DirectCast(Me.MemberwiseClone(), DrawTextFontEntity)
        End Function
    End Class
End Namespace
