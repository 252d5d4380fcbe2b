Imports System.ComponentModel
Imports System.Globalization
Imports VALRIVIA.Framework.Globalization.Localizer
Imports VALRIVIA.Framework.Serialization
Imports VALRIVIA.Framework.UI.Forms.Control
Imports VALRIVIA.Framework.Util

''' <summary>
''' 各画面の基底フォーム
''' </summary>
''' <remarks>
''' 設定・定数・国情報の受け渡し、メッセージとコントロール文言の読込み、
''' メッセージ表示、ファイル選択、ウィンドウ位置の記憶を行う。
''' </remarks>
Public Class BaseWindow
    Inherits Form

#Region "定数"

    ''' <summary>メッセージ定義ファイル</summary>
    Private Const MessageFile As String = "config\Message.xml"
    ''' <summary>コントロール文言ファイル</summary>
    Private Const ResourceFile As String = "config\Resource.xml"

#End Region

#Region "共有変数"

    ''' <summary>読込み済みのメッセージ</summary>
    Private Shared _messages As MessageManager
    ''' <summary>読込み済みのコントロール文言</summary>
    Private Shared _resource As ResourceCollection
    ''' <summary>画面ごとの表示位置</summary>
    Private Shared ReadOnly _positions As New Dictionary(Of String, Point)

#End Region

#Region "プロパティ"

    ''' <summary>
    ''' None of these are set in this class; the caller assigns them. Settings reads
    ''' ApplicationSetting, so that one must be set before Settings is used.
    ''' </summary>
    <Browsable(False)> Public Property ApplicationSetting As Entity.SettingGroup.ApplicationSettingEntity
    <Browsable(False)> Public Property CountryInformationCollection As Entity.CalculationGroup.CountryInformationCollection
    <Browsable(False)> Public Property Constants As Entity.CalculationGroup.ConstantCollection
    <Browsable(False)> Public Property CoefficientCorrects As Entity.CalculationGroup.CoefficientCorrectCollection

    ''' <summary>
    ''' 使用中の設定
    ''' </summary>
    <Browsable(False)> Public ReadOnly Property Settings As Entity.SettingGroup.SettingEntity
        Get
            ' This is evaluated on each read, not stored, so it follows whatever GetShowSetting
            ' returns at that moment. If ApplicationSetting is unset, this throws
            ' NullReferenceException.
            Return Me.ApplicationSetting.GetShowSetting()
        End Get
    End Property

    <Browsable(False)> Public Property MessageManager As MessageManager
    <Browsable(False)> Public Property ControlManager As ControlManager
    <Browsable(False)> Public Property CultureEntity As CultureEntity

    ''' <summary>
    ''' ウィンドウ位置を記憶するか
    ''' </summary>
    <DefaultValue(True)> Public Property SavePosition As Boolean = True

    ''' <summary>
    ''' 閉じるボタンを有効にするか
    ''' </summary>
    <DefaultValue(True)> Public Property CloseBox As Boolean = True

#End Region

#Region "コンストラクタ"

    Public Sub New()
        ' The culture is taken from the UI culture of the thread that constructs the form.
        Me.CultureEntity = New CultureEntity(CultureInfo.CurrentUICulture.Name)
        ' Only the first window constructed reads the shared messages and control texts from the
        ' application folder. Later windows reuse them, so edits to those files are not seen until
        ' the process restarts.
        If _messages Is Nothing Then
            _messages = New MessageManager()
            _messages.Load(String.Format("{0}\{1}", AppUtils.GetAppPath(), MessageFile))
            _resource = New XmlFileSerializer(Of ResourceCollection)().Deserialize(String.Format("{0}\{1}", AppUtils.GetAppPath(), ResourceFile))
            ' If deserialization returns Nothing, an empty collection takes its place, so the
            ' Clone in Initialize never runs on Nothing.
            If _resource Is Nothing Then _resource = New ResourceCollection()
        End If
        ' Every window's MessageManager refers to the same shared instance.
        Me.MessageManager = _messages
    End Sub

#End Region

#Region "フォーム"

    Protected Overrides ReadOnly Property CreateParams As CreateParams
        Get
            ' CreateParams is read when the window handle is created, so CloseBox must be set
            ' before that. Changing it later has no effect until the handle is recreated.
            Dim cp As CreateParams = MyBase.CreateParams
            ' CS_NOCLOSE
            If Not Me.CloseBox Then cp.ClassStyle = cp.ClassStyle Or &H200
            Return cp
        End Get
    End Property

    Protected Overrides Sub OnLoad(e As EventArgs)
        If Not Me.DesignMode Then
            Dim location As Point
            ' Positions are keyed by form Name, so a window reopens where the last window with
            ' that Name closed. The dictionary lives only in memory for the process.
            If Me.SavePosition AndAlso _positions.TryGetValue(Me.Name, location) Then
                ' Without Manual, the StartPosition setting would override the restored Location.
                Me.StartPosition = FormStartPosition.Manual
                Me.Location = location
            End If
            ' Initialize runs before MyBase.OnLoad raises Load, so Load handlers find
            ' ControlManager already built. In the designer, neither position nor texts are
            ' applied.
            Initialize()
        End If
        MyBase.OnLoad(e)
    End Sub

    Protected Overrides Sub OnFormClosed(e As FormClosedEventArgs)
        ' The position is recorded on every close while enabled, whatever the DialogResult.
        If Me.SavePosition Then _positions(Me.Name) = Me.Location
        MyBase.OnFormClosed(e)
    End Sub

    ''' <summary>
    ''' 画面を初期化する：呼出し元がプロパティを設定した後、表示前に実行される
    ''' </summary>
    Protected Overridable Sub Initialize()
        Dim controls As New ControlMappingCollection()
        AddControls(Me, controls)
        ' Every control in the tree is mapped, and the manager gets its own Clone of the shared
        ' texts rather than the shared collection.
        Me.ControlManager = New ControlManager(controls, _resource.Clone())
        Me.ControlManager.Load()
    End Sub

    Private Shared Sub AddControls(parent As Control, controls As ControlMappingCollection)
        ' This walks depth-first, adding each control before its children. Controls created after
        ' Initialize are not included.
        For Each child As Control In parent.Controls
            controls.Add(New ControlMapping(child))
            AddControls(child, controls)
        Next
    End Sub

#End Region

#Region "メッセージ"

    ''' <summary>
    ''' The exception is traced and shown with an error icon. ShowApplicationException below skips
    ''' the trace and uses a warning icon.
    ''' </summary>
    Public Sub ShowException(ex As Exception)
        Common.Trace.Write(ex)
        MessageBox.Show(Me, ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    Public Sub ShowApplicationException(ex As Exception)
        MessageBox.Show(Me, ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub

    ''' <summary>
    ''' The text shown comes from the message number; ex is only traced, never displayed.
    ''' </summary>
    Public Sub ShowErrorMessage(no As Integer, ex As Exception)
        Common.Trace.Write(ex)
        MessageBox.Show(Me, Me.MessageManager.GetMessage(no), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    Public Sub ShowWarningMessage(no As Integer)
        MessageBox.Show(Me, Me.MessageManager.GetMessage(no), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub

    ''' <summary>
    ''' Every message helper here makes this form the owner of the box and uses the form's Text as
    ''' the caption.
    ''' </summary>
    Public Function ShowMessage(text As String, buttons As MessageBoxButtons, icon As MessageBoxIcon) As DialogResult
        Return MessageBox.Show(Me, text, Me.Text, buttons, icon)
    End Function

    Public Function ShowConfirmMessage(no As Integer) As DialogResult
        ' Defaults to OK and Cancel buttons.
        Return ShowConfirmMessage(no, MessageBoxButtons.OKCancel)
    End Function

    Public Function ShowConfirmMessage(no As Integer, arg As String) As DialogResult
        ' arg fills the {0} placeholder of message no. A message without a placeholder simply
        ' drops arg.
        Return MessageBox.Show(Me, String.Format(Me.MessageManager.GetMessage(no), arg), Me.Text, MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
    End Function

    Public Function ShowConfirmMessage(no As Integer, buttons As MessageBoxButtons) As DialogResult
        Return MessageBox.Show(Me, Me.MessageManager.GetMessage(no), Me.Text, buttons, MessageBoxIcon.Question)
    End Function

#End Region

#Region "ダイアログ"

    ''' <summary>
    ''' 開くファイルを選択する（キャンセル時は空文字）
    ''' </summary>
    Public Function GetOpenFileName(initialPath As String, filter As String) As String
        Using dlg As New OpenFileDialog() With {.FileName = initialPath, .Filter = filter}
            ' Any result other than OK returns String.Empty, so callers test for an empty string
            ' rather than Nothing.
            Return If(dlg.ShowDialog(Me) = DialogResult.OK, dlg.FileName, String.Empty)
        End Using
    End Function

    ''' <summary>
    ''' 保存するファイルを選択する（キャンセル時は空文字）
    ''' </summary>
    Public Function GetSaveFileName(initialPath As String, filter As String) As String
        Using dlg As New SaveFileDialog() With {.FileName = initialPath, .Filter = filter}
            ' Same contract as GetOpenFileName: String.Empty unless the user confirms with OK.
            Return If(dlg.ShowDialog(Me) = DialogResult.OK, dlg.FileName, String.Empty)
        End Using
    End Function

    ''' <summary>
    ''' バージョン情報としてスプラッシュを表示する（クリックで閉じる）
    ''' </summary>
    Public Sub ShowSplash()
        Using splash As New SplashWindow()
            ' Clicks on the splash itself or on any of its direct child controls close it.
            ' Controls nested deeper are not hooked.
            AddHandler splash.Click, Sub() splash.Close()
            For Each c As Control In splash.Controls
                AddHandler c.Click, Sub() splash.Close()
            Next
            ' The splash is shown modally, and Using disposes it after it closes.
            splash.ShowDialog(Me)
        End Using
    End Sub

#End Region

End Class
