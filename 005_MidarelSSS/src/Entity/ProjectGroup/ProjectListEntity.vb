' Holds what the project creation screen keeps: the projects created so far, the latest input, and
' two display flags.
Option Strict On

Namespace Entity.ProjectGroup

    ''' <summary>
    ''' プロジェクト作成画面情報
    ''' </summary>
    Public Class ProjectListEntity

        ''' <summary>
        ''' 作成開始ボタンによって作成されたプロジェクト一覧
        ''' </summary>
        Public Property ProjectHistory As ProjectCollection

        ''' <summary>
        ''' 最新の入力情報
        ''' </summary>
        Public Property InputHistory As InputHistoryEntity

        ''' <summary>
        ''' このメッセージを今後表示しない
        ''' </summary>
        Public Property AgreeNoDisp As Boolean

        ''' <summary>冷房項目を生成するかどうか。</summary>
        Public Property DisplayCooling As Boolean

        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        Public Sub New()
            ' Both collections start non-null and both flags start off, so the message is not
            ' suppressed and cooling items are not generated until set.
            Me.ProjectHistory = New ProjectCollection
            Me.InputHistory = New InputHistoryEntity
            Me.AgreeNoDisp = False
            Me.DisplayCooling = False
        End Sub

    End Class

End Namespace
