' Declares the controls, constants and starting state of a settings window built on BaseWindow.
' The controls include tab pages and grid sheets for device categories and costs, numeric inputs
' and radio buttons for three account types, a block-charge sheet with add and delete buttons, and
' menu and toolbar items for settings and devices. The constructor builds the controls through
' InitializeComponent, and Dispose releases the components container before handing off to the
' base class. Option Strict Off lets this file use late binding and implicit narrowing conversions
' without compile errors.
Option Strict Off
Imports GrapeCity.Win.ElTabelleSheet
Imports VALRIVIA.Framework.Common.Functions
Imports VALRIVIA.Framework.Common.Functions.ParameterCheck
Imports VALRIVIA.Framework.UI.Forms.Control
Imports Midarel.SSS.Entity.BaseSettingGroup
Imports Midarel.SSS.Entity.SettingGroup
Imports Midarel.SSS.Entity.ProjectGroup
Imports Midarel.SSS.Library.DeviceList
Imports Midarel.SSS.Library.SettingGroup
Imports Midarel.SSS.Library.UnitGroup
Imports Midarel.SSS.Presentation.FileAndSetting
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Setting
    Inherits Global.Midarel.SSS.BaseWindow

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handler methods bind to these controls with a Handles clause. Each field
    ''' stays Nothing until it is assigned, so none can be used before the constructor's
    ''' InitializeComponent call has run.
    ''' </summary>
    Friend WithEvents tpgLocalSupplyDevice As System.Windows.Forms.TabPage
    Friend WithEvents shtHydroUnit As VALRIVIA.Framework.UI.Forms.Control.BasicSheet
    Friend WithEvents shtOutdoorUnit As VALRIVIA.Framework.UI.Forms.Control.BasicSheet
    Friend WithEvents shtHotWaterCylinder As VALRIVIA.Framework.UI.Forms.Control.BasicSheet
    Friend WithEvents shtOther As VALRIVIA.Framework.UI.Forms.Control.BasicSheet
    Friend WithEvents shtLocalSupplyDevice As VALRIVIA.Framework.UI.Forms.Control.BasicSheet
    Friend WithEvents tabChargeType As System.Windows.Forms.TabControl
    Friend WithEvents tpgRateChargeTypeSetting As System.Windows.Forms.TabPage
    ''' <summary>
    ''' The numeric inputs are grouped by their names: type 1 has a single uniform value, type 2 a
    ''' low and high pair, and type 3 low, middle and high values. The labels declared below follow
    ''' the same grouping.
    ''' </summary>
    Friend WithEvents nudAccountType3Low As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudAccountType2Low As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudAccountType3Middle As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudAccountType3High As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudAccountType2High As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudAccountType1Uniform As System.Windows.Forms.NumericUpDown
    Friend WithEvents shtAccountType As VALRIVIA.Framework.UI.Forms.Control.BasicSheet
    Friend WithEvents lblType3Low As System.Windows.Forms.Label
    Friend WithEvents lblType3Middle As System.Windows.Forms.Label
    Friend WithEvents lblType3High As System.Windows.Forms.Label
    Friend WithEvents lblType2Low As System.Windows.Forms.Label
    Friend WithEvents lblType2High As System.Windows.Forms.Label
    ''' <summary>
    ''' One radio button for each of account types 1 to 3, next to the numeric inputs for each type.
    ''' </summary>
    Friend WithEvents rdoAccountType3 As System.Windows.Forms.RadioButton
    Friend WithEvents rdoAccountType2 As System.Windows.Forms.RadioButton
    Friend WithEvents rdoAccountType1 As System.Windows.Forms.RadioButton
    Friend WithEvents tpgBlockChargeTypeSetting As System.Windows.Forms.TabPage
    Friend WithEvents shtQuantityAccountType As VALRIVIA.Framework.UI.Forms.Control.BasicSheet
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    ''' <summary>
    ''' Two radio buttons for whether a block charge type is present or absent, shown with the
    ''' block-charge sheet and its add and delete buttons.
    ''' </summary>
    Friend WithEvents rdoQuantityAccountTypeBeing As System.Windows.Forms.RadioButton
    Friend WithEvents rdoQuantityAccountTypeNothing As System.Windows.Forms.RadioButton
    Friend WithEvents tabOtherFuel As System.Windows.Forms.TabControl
    Friend WithEvents tpgRunningCost As System.Windows.Forms.TabPage
    Friend WithEvents shtRunningCost As VALRIVIA.Framework.UI.Forms.Control.BasicSheet
    Friend WithEvents tpgInitialCost As System.Windows.Forms.TabPage
    Friend WithEvents shtInitialCost As VALRIVIA.Framework.UI.Forms.Control.BasicSheet
    ''' <summary>
    ''' The menu items and toolbar buttons come in parallel pairs: new and delete setting, add and
    ''' delete device, and copy setting. The separators split the setting group from the device
    ''' group on the toolbar.
    ''' </summary>
    Friend WithEvents mnuSetting As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnusubNewSetting As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnusubDeleteSetting As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDevice As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnusubAddDevice As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnusubDeleteDevice As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tlssepSetting As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tlsbtnNewSetting As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' Toolbar combo box next to the new and delete setting buttons. The SettingNo and SettingName
    ''' constants hold the value and display member names used for combo box contents.
    ''' </summary>
    Friend WithEvents tlscboSetting As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tlsbtnDeleteSetting As System.Windows.Forms.ToolStripButton
    Friend WithEvents tlssepDevice As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tlsbtnAddDevice As System.Windows.Forms.ToolStripButton
    Friend WithEvents tlsbtnDeleteDevice As System.Windows.Forms.ToolStripButton
    Friend WithEvents SettingCopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SettingCopyToolStripButton As System.Windows.Forms.ToolStripButton

#Region "定数"

    ''' <summary>
    ''' コンボボックスのの数値を格納する場所の名前
    ''' </summary>
    Private Const ComboValueName As String = "SettingNo"
    ''' <summary>
    ''' コンボボックスの表示名を格納する場所の名前
    ''' </summary>
    Private Const ComboDisplayName As String = "SettingName"
    ''' <summary>
    ''' 機器番号を表示する場合のテキスト
    ''' </summary>
    Private Const NoDisplayFormat As String = "No.{0}"

    ''' <summary>
    ''' Lの場合
    ''' </summary>
    Private Const AccountLowChar As String = "L"
    ''' <summary>
    ''' Mの場合
    ''' </summary>
    Private Const AccountMiddleChar As String = "M"
    ''' <summary>
    ''' Hの場合
    ''' </summary>
    Private Const AccountHighChar As String = "H"
    ''' <summary>
    ''' Nの場合
    ''' </summary>
    Private Const NightSetBackChar As String = "N"
    ''' <summary>
    ''' シートの行の高さ
    ''' </summary>
    Private Const rowHeight23 As Integer = 23


#End Region

#Region " フィールド "

    ''' <summary>
    ''' 入力された設定値
    ''' </summary>
    Private _newApplicationSetting As New ApplicationSettingEntity()

    ''' <summary>
    ''' 表示している設定内容
    ''' </summary>
    Private _showSetting As New SettingEntity()

    ''' <summary>
    ''' 入力エラーチェックに使用する上限・下限
    ''' </summary>
    Private _inputLimit As New InputLimitCollection()

    ''' <summary>
    ''' コストを編集する際に必要な情報を持っている
    ''' </summary>
    Private _costSetting As New UnitCostSettingEntity()

    ''' <summary>
    ''' Created empty together with the form, so it is never Nothing before other code fills it.
    ''' </summary>
    Private _localUnitNameList As New LocalSupplyUnitSettingEntity()

    ''' <summary>
    ''' Starts as AccountTypes.rate, so until another value is stored, the previous account type
    ''' reads as rate.
    ''' </summary>
    Private _oldAccountType As AccountTypes = AccountTypes.rate

    ''' <summary>
    ''' 料金区分（A)のシートをクリックしたときに計測するイベントを入れる
    ''' </summary>
    Private _sheetHeaderLogA As New ClickEventArgs(-1, -1)
    ''' <summary>
    ''' 料金区分（N)のシートをクリックしたときに計測するイベントを入れる
    ''' </summary>
    Private _sheetHeaderLogN As New ClickEventArgs(-1, -1)
    ''' <summary>
    ''' Both header-click flags start False, next to the click records for sheets A and N, which
    ''' start at row -1 and column -1.
    ''' </summary>
    Private _isHeaderClickA As Boolean = False
    Private _isHeaderClickN As Boolean = False

    ''' <summary>
    ''' ユニット情報
    ''' </summary>
    Private _unitList As UnitListEntity

#End Region
#Region "プロパティ"
    ''' <summary>
    ''' コンボボックスの初期化中かを示すフラグ
    ''' </summary>
    Private _isInitial As Boolean = True

    ''' <summary>
    ''' Starts False, like the cost-clear flag, while the initialisation flag above starts True.
    ''' </summary>
    Private _isUpdate As Boolean = False

    ''' <summary>
    ''' コスト設定のクリアを行う操作中かを示すフラグ
    ''' </summary>
    Private _isCostClear As Boolean = False

    ''' <summary>
    ''' 機器情報
    ''' </summary>
    Private _deviceInformation As EquipmentInformationEntity = Nothing

#End Region

    ''' <summary>
    ''' Creates the controls and their layout through InitializeComponent before any other member
    ''' runs. Event handlers bound with Handles become active once each WithEvents field is
    ''' assigned.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' DebuggerNonUserCode makes the debugger step over this method when only user code is being
    ''' debugged.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only for an explicit Dispose call. Skipping components on the
        ' finalizer path avoids touching managed objects that may already be finalized, and the
        ' Nothing check covers a form with no components in its container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Called on both paths, so the base window releases its own resources whether or not
        ' components existed.
        MyBase.Dispose(disposing)
    End Sub

End Class
