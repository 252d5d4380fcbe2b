' One slot of a weekly run schedule: a weekday, a time value, and the run type for that slot.
' Entries order by weekday first and time second, so a list of them sorts into week order. The run
' type takes no part in the ordering, and the parameterless constructor leaves every member at its
' type's default.
Option Strict On

Imports Midarel.SSS.Entity.ProjectGroup

Namespace Entity.ProjectGroup

    ''' <summary>
    ''' 稼働情報
    ''' </summary>
    Public Class RunInformationEntity
        Implements IComparable
        Implements IComparable(Of RunInformationEntity)

        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        Public Sub New(specifiedDay As DayOfWeek, specifiedTime As Integer)
            Me.SpecifiedDay = specifiedDay
            Me.SpecifiedTime = specifiedTime
        End Sub

        ''' <summary>
        ''' 時間指定（曜日)
        ''' </summary>
        Public Property SpecifiedDay As DayOfWeek

        ''' <summary>
        ''' 時間設定（時間）
        ''' </summary>
        Public Property SpecifiedTime As Integer

        ''' <summary>
        ''' 運転種別
        ''' </summary>
        <ComponentModel.DefaultValue(0)>
        Public Property Run As RunTypes

        ''' <summary>
        ''' 比較実装
        ''' </summary>
        ''' <param name="obj">比較対象オブジェクト。</param>
        Public Function CompareTo(obj As Object) As Integer Implements System.IComparable.CompareTo
            ' Any argument that is not a RunInformationEntity, Nothing included, raises
            ' ArgumentException; a matching one goes to the typed overload.
            If TypeOf obj Is RunInformationEntity Then
                Return CompareTo(DirectCast(obj, RunInformationEntity))
            Else
                Throw New System.ArgumentException("obj")
            End If
        End Function

        ''' <summary>
        ''' 比較実装
        ''' </summary>
        ''' <param name="other">比較対象オブジェクト</param>
        Public Function CompareTo(other As RunInformationEntity) As Integer Implements System.IComparable(Of RunInformationEntity).CompareTo

            If other Is Nothing Then
                Throw New System.ArgumentNullException("other")
            End If

            '曜日をベースに比較する
            Dim X As Integer = CInt(Me.SpecifiedDay).CompareTo(CInt(other.SpecifiedDay))

            '曜日が等しい場合は時間をベースに比較する
            Dim Y As Integer = Me.SpecifiedTime.CompareTo(other.SpecifiedTime)

            If X <> 0 Then
                Return X
            ElseIf Y <> 0 Then
                ' Reached only when the weekdays are equal; Y then orders by the time value.
                Return Y
            Else
                ' Entries with the same day and time compare equal even when Run differs.
                Return 0
            End If

        End Function

    End Class

End Namespace
