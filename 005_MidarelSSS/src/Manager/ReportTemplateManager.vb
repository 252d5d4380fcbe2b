' Loads and saves an ExcelTemplateSetting as plain XML under the shared file-manager contract and
' holds no state. Read returns the object as Object, and Write casts item back before serializing
' it.
Imports VALRIVIA.Framework.Serialization
Imports Midarel.SSS.Entity.OutputFileGroup

Namespace Manager
    ''' <summary>
    ''' Excelテンプレート
    ''' </summary>
    Public Class ReportTemplateManager
        Inherits AbstractFileManager

#Region "コンストラクタ"

        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        ''' <param name="fileName">ファイル名</param>
        Public Sub New(ByVal fileName As String)
            MyBase.New(fileName)
        End Sub
#End Region

#Region "パブリックメソッド"

        ''' <summary>
        ''' ファイルから読み込みます
        ''' </summary>
        ''' <param name="path">ファイルパス</param>
        Public Overrides Function Read(ByVal path As String) As Object
            Dim serializer As New XmlFileSerializer(Of ExcelTemplateSetting)
            ' There is no fallback: whatever the deserializer yields, Nothing included, reaches
            ' the caller, who casts it to ExcelTemplateSetting.
            Return serializer.Deserialize(GetFullPath(path))
        End Function

        ''' <summary>
        ''' ファイルに書き込みます
        ''' </summary>
        ''' <param name="path">ファイルパス</param>
        Public Overrides Sub Write(ByVal item As Object, ByVal path As String)
            Dim serializer As New XmlFileSerializer(Of ExcelTemplateSetting)
            ' A wrongly typed item raises InvalidCastException before any file is written.
            serializer.Serialize(GetFullPath(path), DirectCast(item, ExcelTemplateSetting))
        End Sub

#End Region
    End Class
End Namespace
