Option Strict Off

Namespace Entity.ProjectGroup

    ''' <summary>
    ''' プロジェクト情報クラス
    ''' </summary>
    Public Class ProjectHistoryEntity

        ''' <summary>
        ''' プロジェクトのファイルパス
        ''' </summary>
        Public Property FilePath As String

        ''' <summary>
        ''' 作成日
        ''' </summary>
        Public Property InsertDate As Date

        ''' <summary>
        ''' 更新日
        ''' </summary>
        Public Property UpdateDate As Date

        ''' <summary>
        ''' プロジェクト名
        ''' </summary>
        Public Property ProjectName As String

        ''' <summary>
        ''' 作成者
        ''' </summary>
        Public Property UserName As String

        ''' <summary>
        ''' エンドユーザー
        ''' </summary>
        Public Property EndUserName As String

        ''' <summary>
        ''' 建物名、プロジェクトの住所
        ''' </summary>
        Public Property Address As String

        ''' <summary>
        ''' 主施工店
        ''' </summary>
        Public Property InstalledTraderName As String

        ''' <summary>
        ''' 着工予定日
        ''' </summary>
        Public Property InstalledDate As Date

        ''' <summary>
        ''' 試運転予定日
        ''' </summary>
        Public Property TrialDate As Date

        ''' <summary>
        ''' 主担当者
        ''' </summary>
        Public Property PersonInChargeName As String

        ''' <summary>
        ''' 備考
        ''' </summary>
        Public Property Note As String

    End Class

End Namespace
