' Pairs a project file path with its ProjectFileEntity data and builds a ProjectHistoryEntity
' summary of it. Constructors that take a ProjectFileEntity store its Clone, so later edits to the
' argument do not reach this object's data, to the depth that Clone copies. Constructors without a
' project start from a new default ProjectFileEntity, and those without a path leave FilePath
' empty.
Option Strict On

Imports System
Imports Midarel.SSS.Entity.ProjectGroup

Namespace Entity.ProjectGroup

    ''' <summary>
    ''' プロジェクト数
    ''' </summary>
    Public Class ProjectEntity

        ''' <summary>
        ''' プロジェクトファイルのパス
        ''' </summary>
        Public Property FilePath As String

        ''' <summary>
        ''' プロジェクトファイルの情報
        ''' </summary>
        Public Property ProjectData As ProjectFileEntity

        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        Public Sub New()
            Me.FilePath = String.Empty
            Me.ProjectData = New ProjectFileEntity
        End Sub

        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        Public Sub New(path As String)
            ' Defaults are set first and then the path, so ProjectData stays a new default
            ' project.
            Me.FilePath = String.Empty
            Me.ProjectData = New ProjectFileEntity
            Me.FilePath = path
        End Sub

        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        Public Sub New(copyProject As ProjectFileEntity)
            Me.FilePath = String.Empty
            Me.ProjectData = New ProjectFileEntity
            ' The default project made just above is replaced by a copy; passing Nothing throws
            ' when Clone is called on it.
            Me.ProjectData = copyProject.Clone
        End Sub

        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        Public Sub New(path As String, copyProject As ProjectFileEntity)
            Me.FilePath = String.Empty
            Me.ProjectData = New ProjectFileEntity
            ' Path and copied project are set after the defaults, as in the two single-argument
            ' constructors combined.
            Me.FilePath = path
            Me.ProjectData = copyProject.Clone
        End Sub

        ''' <summary>
        ''' 履歴情報を返却します。
        ''' </summary>
        Public Function GetHistory() As ProjectHistoryEntity
            Dim value As ProjectHistoryEntity
            ' The summary takes the header fields only, leaving out equipment, schedule and unit
            ' settings. Because the values are copied into a new object, later edits to
            ' ProjectData do not change a summary already returned.
            value = New ProjectHistoryEntity With _
                {
                    .FilePath = Me.FilePath,
                    .ProjectName = Me.ProjectData.ProjectName,
                    .UserName = Me.ProjectData.UserName,
                    .UpdateDate = Me.ProjectData.UpdateDate,
                    .InsertDate = Me.ProjectData.InsertDate,
                    .Note = Me.ProjectData.Note,
                    .EndUserName = Me.ProjectData.EndUserName,
                    .Address = Me.ProjectData.Address,
                    .InstalledTraderName = Me.ProjectData.InstalledTraderName,
                    .InstalledDate = Me.ProjectData.InstalledDate,
                    .TrialDate = Me.ProjectData.TrialDate,
                    .PersonInChargeName = Me.ProjectData.PersonInChargeName
                }
            Return value
        End Function

    End Class

End Namespace
