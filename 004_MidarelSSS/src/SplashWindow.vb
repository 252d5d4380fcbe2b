Imports VALRIVIA.Framework.UI.Forms.Control

''' <summary>
''' スプラッシュスクリーンのフォームクラスです。
''' </summary>
''' <remarks></remarks>
Partial Public Class SplashWindow
    Inherits SplashForm

#Region "コンストラクタ"
    ''' <summary>
    ''' SplashWindow クラスの新しいインスタンスを作成します。
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
#End Region

    ''' <summary>
    ''' コントロールが作成されたときに呼び出されます。
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub OnCreateControl()
        MyBase.OnCreateControl()

        Me.lblCopyright.Text = Me.Copyright.Replace(".", "." & vbCrLf)     ' 著作権表示
        Me.lblVersion.Text = String.Format("Version {0}", Me.Version)      ' バージョン表示
    End Sub

End Class
