' Holds the unit culture definitions and finds one by name with a binary search.
Imports System.Xml.Serialization

Namespace Entity.ProjectGroup
    ''' <summary>
    ''' 单元文化定义集合
    ''' </summary>
    Public Class UnitCultureCollection
        ''' <summary>
        ''' 初始化
        ''' </summary>
        Public Sub New()
            Me.UnitCultures = New List(Of UnitCultureEntity)()
        End Sub
        ''' <summary>
        ''' 获取单元文化集
        ''' </summary>
        <XmlArray("UnitCultures")>
        <XmlArrayItem("Culture")>
        Public Property UnitCultures() As List(Of UnitCultureEntity)
        ''' <summary>
        ''' 取得指定的单元文化
        ''' </summary>
        Public Function GetUnitCulture(ByVal name As String) As UnitCultureEntity
            ' BinarySearch needs the list in the order UnitCultureEntity.CompareTo defines, so the
            ' stored list is re-sorted in place on every lookup.
            Me.UnitCultures.Sort()
            ' A throwaway entity carrying only the name serves as the search key. If several
            ' entries share a name, any one of them may be returned.
            Dim index As Int32 = Me.UnitCultures.BinarySearch(New UnitCultureEntity(name))
            If index > -1 Then
                Return Me.UnitCultures(index)
            Else
                ' BinarySearch returns a negative value when the name is missing, and that case
                ' gives Nothing.
                Return Nothing
            End If
        End Function
    End Class
End Namespace
