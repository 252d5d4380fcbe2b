' Serializes an InputLimitCollection to and from XML through the file-manager contract, and also
' carries an InputLimitCollection property. Read and Write leave that property alone: Read returns
' a new object, and Write saves whatever item it is given. Keeping the property in step with the
' file is therefore up to the caller.
Imports VALRIVIA.Framework.Serialization
Imports Midarel.SSS.Entity.SettingGroup

Namespace Manager
    ''' <summary>
    ''' 入力制限設定ファイル管理クラス
    ''' </summary>
    Public Class InputLimitManager
        Inherits AbstractFileManager


#Region "フィールド"
        ''' <summary> 入力制限 </summary>
        Private _InputLimitCollection As New InputLimitCollection
#End Region 'フィールド


#Region "プロパティ"

        ''' <summary>
        ''' 入力制限
        ''' </summary>
        ''' <value>入力制限</value>
        ''' <returns>入力制限</returns>
        Public Property InputLimitCollection As InputLimitCollection
            Get
                Return _InputLimitCollection
            End Get
            Set(ByVal value As InputLimitCollection)
                ' Accepts Nothing as well; this value is separate from what Read returns and what
                ' Write is given.
                _InputLimitCollection = value
            End Set
        End Property

#End Region 'プロパティ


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
        ''' <param name="fileName">設定ファイル名</param>
        Public Sub New(ByVal fileName As String)
            MyBase.New(fileName)
        End Sub

#End Region 'コンストラクタ

#Region "パブリックメソッド"
        ''' <summary>
        ''' 入力制限をファイルから読み込みます
        ''' </summary>
        ''' <param name="path">ファイルパス</param>
        ''' <returns>入力制限コレクション</returns>
        Public Overrides Function Read(ByVal path As String) As Object

            Dim serializer As New XmlFileSerializer(Of InputLimitCollection)
            ' The result is not stored in InputLimitCollection, so a caller who wants it there has
            ' to assign it.
            Return serializer.Deserialize(GetFullPath(path))

        End Function

        ''' <summary>
        ''' 入力制限をファイルに書き込みます
        ''' </summary>
        Public Overrides Sub Write(ByVal item As Object, ByVal path As String)
            Dim serializer As New XmlFileSerializer(Of InputLimitCollection)
            ' item has to be an InputLimitCollection or Nothing; any other type makes DirectCast
            ' throw before the file is written.
            serializer.Serialize(GetFullPath(path), DirectCast(item, InputLimitCollection))

        End Sub

#End Region 'パブリックメソッド

    End Class
End Namespace
