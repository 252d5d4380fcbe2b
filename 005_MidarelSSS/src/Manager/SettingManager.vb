' Holds the application settings in the ApplicationSetting auto-property and loads or saves them
' as plain XML at the path GetFullPath returns. Read always leaves a usable object behind. When
' nothing is deserialized, it builds a default object that holds one setting entry.
Imports Midarel.SSS.Entity.SettingGroup
Imports VALRIVIA.Framework.Serialization

Namespace Manager
    ''' <summary>
    ''' 設定ファイル管理クラス
    ''' </summary>
    Public Class SettingManager
        Inherits AbstractManager

#Region "プロパティ"
        ''' <summary> 基本設定 </summary>
        Public Property ApplicationSetting As New ApplicationSettingEntity
#End Region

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
            MyBase.New()
            ' Only the file name is stored here; ApplicationSetting keeps its initial new instance
            ' until Read replaces it.
            Me.FileName = fileName
        End Sub

#End Region

#Region "パブリックメソッド"

        ''' <summary>
        ''' 設定ファイルから読み込みます
        ''' </summary>
        ''' <returns>読み込み成功：True 読込み失敗：False</returns>
        Public Overrides Function Read(ByVal path As String) As Boolean
            Dim serializer As New XmlFileSerializer(Of ApplicationSettingEntity)
            ' Assigning the auto-property's backing field replaces ApplicationSetting directly.
            _ApplicationSetting = serializer.Deserialize(GetFullPath(path))
            If _ApplicationSetting Is Nothing Then
                _ApplicationSetting = New ApplicationSettingEntity()
                ' The default object gets one SettingEntity, built from the new object's
                ' UseSettingNo and True, so its setting list is not empty.
                _ApplicationSetting.SettingCollection.Add(New SettingEntity(_ApplicationSetting.UseSettingNo, True))
            End If
            Return True
        End Function

        ''' <summary>
        ''' 設定ファイルを書き込みます
        ''' </summary>
        ''' <returns>書込み成功：True 書込み失敗：False</returns>
        Public Overrides Function Write(ByVal path As String) As Boolean
            Dim serializer As New XmlFileSerializer(Of ApplicationSettingEntity)
            ' Saves whatever the property holds at the time of the call, including a value a
            ' caller has assigned.
            serializer.Serialize(GetFullPath(path), _ApplicationSetting)
            Return True
        End Function

#End Region

    End Class

End Namespace
