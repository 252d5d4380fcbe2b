' Keeps the list of project history and stores it as XML in a file under the application path,
' named by the ProjectHistory app setting. Read never lets an exception out: a failure, or a
' Nothing result, leaves an empty list. Write saves the current list to the same place and lets
' exceptions reach the caller.
Imports Midarel.SSS.Entity.ProjectGroup
Imports VALRIVIA.Framework.Serialization
Imports VALRIVIA.Framework.Util.AppUtils

Namespace Manager
    ''' <summary>
    ''' プロジェクト履歴管理クラス
    ''' </summary>
    Public Class ProjectHistoryManager

#Region "プロパティ"
        ''' <summary> 接続履歴 </summary>
        Public Property HistoryList As ProjectListEntity
            Get
                Return _HistoryList
            End Get
            Set(ByVal value As ProjectListEntity)
                _HistoryList = value
            End Set
        End Property
#End Region

#Region "プライベート変数"
        Private _HistoryList As ProjectListEntity
#End Region

#Region "コンストラクタ"
        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        Public Sub New()
            HistoryList = New ProjectListEntity
            ' The field ends up holding an empty list, so HistoryList is non-null before any Read.
            _HistoryList = New ProjectListEntity
        End Sub

        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        ''' <param name="projectHistory">プロジェクト履歴</param>
        Public Sub New(ByVal projectHistory As ProjectListEntity)
            HistoryList = New ProjectListEntity
            ' The given list is kept without a copy, so changes made through either reference are
            ' shared; a Nothing argument is stored as Nothing.
            _HistoryList = projectHistory
        End Sub
#End Region

#Region "パブリックメソッド"
        ''' <summary>
        ''' プロジェクト履歴を読み込みます
        ''' </summary>
        Public Sub Read()
            Try
                ' The path is the application path joined with the ProjectHistory setting; for
                ' example, C:\App and history.xml give C:\App\history.xml.
                Dim path As String = String.Format("{0}\{1}", GetAppPath, GetAppSetting("ProjectHistory"))
                Dim serializer As New XmlFileSerializer(Of ProjectListEntity)
                _HistoryList = serializer.Deserialize(path)

                ' A Nothing from the deserializer is replaced by an empty list, so HistoryList is
                ' non-null after Read.
                If _HistoryList Is Nothing Then
                    _HistoryList = New ProjectListEntity
                End If
            Catch ex As Exception
                ' Any exception while building the path or deserializing resets to an empty list,
                ' so the caller gets no history instead of an error.
                _HistoryList = New ProjectListEntity
            End Try
        End Sub

        ''' <summary>
        ''' プロジェクト履歴を書き込みます
        ''' </summary>
        Public Sub Write()
            ' Uses the same path as Read, but nothing is caught here, so IO and serialization
            ' errors reach the caller.
            Dim path As String = String.Format("{0}\{1}", GetAppPath, GetAppSetting("ProjectHistory"))
            Dim serializer As New XmlFileSerializer(Of ProjectListEntity)
            serializer.Serialize(path, _HistoryList)
        End Sub
#End Region

    End Class
End Namespace
