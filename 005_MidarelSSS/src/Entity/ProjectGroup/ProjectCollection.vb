' Wraps the list of recent project entries with an indexer, add, clear, a duplicate-path check and
' trimming to a maximum length.
Option Strict On

Imports System.Collections.Generic

Namespace Entity.ProjectGroup

    Public Class ProjectCollection
        Public Sub New()
        End Sub

        Public Property ProjectItem As New List(Of ProjectHistoryEntity)

        Default Public Property Item(index As Integer) As ProjectHistoryEntity
            Get
                Return _ProjectItem(index)
            End Get
            Set(value As ProjectHistoryEntity)
                _ProjectItem(index) = value
            End Set
        End Property

        Public Sub Add(value As ProjectHistoryEntity)
            _ProjectItem.Add(value)
        End Sub

        Public Sub Clear()
            _ProjectItem.Clear()
        End Sub

        Public Function SameProjectCheck(newPath As String) As Boolean
            For Each v In _ProjectItem
                ' InvariantCulture comparison is case-sensitive, so two paths that differ only in
                ' letter case count as different projects.
                If v.FilePath.Equals(newPath, StringComparison.InvariantCulture) Then
                    Return True
                End If
            Next
            Return False
        End Function

        Public Sub MaxLengthProject(maxLength As Integer)
            ' Keeps the first maxLength entries and drops the rest. For example, with 12 entries
            ' and a maximum of 10, RemoveRange(10, 2) removes the last two. A negative maxLength
            ' makes RemoveRange throw.
            If _ProjectItem.Count > maxLength Then
                _ProjectItem.RemoveRange(maxLength, _ProjectItem.Count - maxLength)
            End If
        End Sub
    End Class
End Namespace
