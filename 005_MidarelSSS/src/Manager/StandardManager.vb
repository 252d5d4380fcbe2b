' Reads and writes a StandardCollection as plain XML through the file-manager contract and keeps
' no state between calls. Read returns the object typed as Object, Write takes it back, and both
' pass paths through the base class's GetFullPath.
Imports Midarel.SSS.Entity.CalculationGroup
Imports VALRIVIA.Framework.Serialization

Namespace Manager
    ''' <summary>
    ''' 基準管理クラス
    ''' </summary>
    Public Class StandardManager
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
        ''' <param name="fileName">基準ファイル名</param>
        Public Sub New(ByVal fileName As String)
            MyBase.New(fileName)
        End Sub
#End Region

#Region "パブリックメソッド"
        ''' <summary>
        ''' 基準をファイルから読み込みます
        ''' </summary>
        ''' <param name="path">基準ファイルパス</param>
        ''' <returns>基準コレクション</returns>
        Public Overrides Function Read(ByVal path As String) As Object
            Dim serializer As New XmlFileSerializer(Of StandardCollection)
            ' Any result, Nothing included, is returned unchanged, and callers cast it to
            ' StandardCollection.
            Return serializer.Deserialize(GetFullPath(path))
        End Function

        ''' <summary>
        ''' 基準をファイルに書き込みます
        ''' </summary>
        Public Overrides Sub Write(ByVal item As Object, ByVal path As String)
            Dim serializer As New XmlFileSerializer(Of StandardCollection)
            ' An item of another type makes DirectCast throw before anything is written.
            serializer.Serialize(GetFullPath(path), DirectCast(item, StandardCollection))
        End Sub
#End Region

    End Class
End Namespace
