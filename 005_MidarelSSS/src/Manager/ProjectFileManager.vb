' Reads and writes ProjectFileEntity data as XML at exactly the path it is given, with no
' GetFullPath step and no stored state. The one-argument Write takes a ProjectEntity apart into
' its FilePath and ProjectData and forwards them to the two-argument overload.
Imports VALRIVIA.Framework.Serialization
Imports Midarel.SSS.Entity.ProjectGroup

Namespace Manager
    ''' <summary>
    ''' プロジェクトファイル管理クラス
    ''' </summary>
    Public Class ProjectFileManager

#Region "パブリックメソッド"
        ''' <summary>
        ''' プロジェクトをファイルから読み込みます
        ''' </summary>
        ''' <param name="path">プロジェクトパス</param>
        ''' <returns>プロジェクトデータ</returns>
        Public Function Read(ByVal path As String) As ProjectFileEntity
            Dim result As ProjectFileEntity
            Dim serializer As New XmlFileSerializer(Of ProjectFileEntity)

            Dim project As ProjectFileEntity = serializer.Deserialize(path)
            ' A Nothing result comes back as Nothing, so callers have to check for it; otherwise
            ' the loaded object is returned unchanged.
            If project Is Nothing Then
                result = Nothing
            Else
                result = project
            End If
            Return result
        End Function

        ''' <summary>
        ''' プロジェクトをファイルに書き込みます
        ''' </summary>
        ''' <param name="project">プロジェクト情報</param>
        Public Sub Write(ByVal project As ProjectEntity)
            ' project must not be Nothing, and its FilePath decides where its ProjectData is
            ' saved.
            Write(project.FilePath, project.ProjectData)
        End Sub


        ''' <summary>
        ''' プロジェクトをファイルに書き込みます
        ''' </summary>
        ''' <param name="path">保存先パス</param>
        ''' <param name="project">プロジェクト情報</param>
        Public Sub Write(ByVal path As String, ByVal project As ProjectFileEntity)
            Dim serializer As New XmlFileSerializer(Of ProjectFileEntity)
            ' The path is used exactly as given, unlike the managers that resolve it through
            ' GetFullPath.
            serializer.Serialize(path, project)
        End Sub

#End Region
    End Class
End Namespace
