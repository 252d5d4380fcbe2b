' Adds extension methods that run an action over each element of a sequence, with or without its
' zero-based index, and that test a sequence for emptiness.
Imports System.Runtime.CompilerServices
Imports System.Linq

Namespace Extensions
''' <summary>
''' EnumerableExtensionsの拡張メソッド
''' </summary>
Public Module EnumerableExtensions
    <Extension> _
    Public Sub Iterate(Of T)(ByVal source As IEnumerable(Of T), ByVal action As Action(Of T))
        Using e As IEnumerator(Of T) = source.GetEnumerator()
            Do While e.MoveNext()
                action(e.Current)
            Loop
        End Using
    End Sub
 
    ''' <summary>
    ''' インデックス付きのIterateメソッド
    ''' </summary>
    <Extension> _
    Public Sub Iterate(Of T)(ByVal source As IEnumerable(Of T), ByVal action As Action(Of T, Integer))
        ' Select with an index pairs each element with its position from 0, so the action receives
        ' (value, 0), (value, 1), and so on.
        Using e = source.Select(Function(x, i) New With {.Value = x, .Index = i}).GetEnumerator()
            Do While e.MoveNext()
                action(e.Current.Value, e.Current.Index)
            Loop
        End Using
    End Sub
 
    ''' <summary>
    ''' 空であるかどうかを判定するメソッド
    ''' </summary>
    <Extension> _
    Public Function IsEmpty(Of T)(ByVal source As IEnumerable(Of T)) As Boolean
        ' Nothing counts as empty instead of throwing as Any would.
        If source Is Nothing Then
            Return True
        End If
        Return Not source.Any()
    End Function
End Module
End Namespace
