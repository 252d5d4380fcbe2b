' Declares the designer-side controls and the per-window state of a window that derives from
' BaseWindow. The controls are two sheets, information labels, a TeeChart chart carrying a fast
' line series, seven image point series and seven drag point tools, print preview toolbar and menu
' entries, a remote combo box, a status progress bar and a numeric input for cooling thermo off.
' The private fields keep the current selection and shared helpers, such as the country, city,
' standard and water temperature collections. No methods appear here, so these fields only hold
' state for code elsewhere in the class to read and set.
Option Explicit On
Option Strict On
Imports VALRIVIA.Framework.Common
Imports Midarel.SSS.Entity
Imports Midarel.SSS.Entity.CalculationGroup
Imports Midarel.SSS.Entity.ProjectGroup
Imports Midarel.SSS.Entity.SettingGroup
Imports Midarel.SSS.Manager
Imports Midarel.SSS.Manager.CalculationGroup
Imports Midarel.SSS.UI.Forms.Control
Imports Midarel.SSS.UI.Forms.Control.MetaDraw
Imports Midarel.SSS.Utilities

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class SelectionDevice
    Inherits BaseWindow

    ''' <summary>
    ''' Follows the Windows Forms designer pattern, where one container tracks the components that
    ''' are disposed together with the form.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods of this class attach to the control's events through Handles
    ''' clauses.
    ''' </summary>
    Friend WithEvents shtSelectUnit As VALRIVIA.Framework.UI.Forms.Control.BasicSheet
    Friend WithEvents lblConditionInformation1 As System.Windows.Forms.Label
    ''' <summary>
    ''' Chart that hosts the fast line series, the image point series and the drag point tools
    ''' declared below.
    ''' </summary>
    Friend WithEvents tctMonthy As Steema.TeeChart.TChart
    Friend WithEvents picGraphHelp As System.Windows.Forms.PictureBox
    Friend WithEvents linAutoCurve As Steema.TeeChart.Styles.FastLine
    Friend WithEvents iptWaterTemperatureLow As Steema.TeeChart.Styles.ImagePoint
    Friend WithEvents iptT1WaterTemperature As Steema.TeeChart.Styles.ImagePoint
    Friend WithEvents iptWaterTemperatureMiddle As Steema.TeeChart.Styles.ImagePoint
    Friend WithEvents iptT3WaterTemperature As Steema.TeeChart.Styles.ImagePoint
    Friend WithEvents iptWaterTemperatureHigh As Steema.TeeChart.Styles.ImagePoint
    Friend WithEvents iptT1AirTemperature As Steema.TeeChart.Styles.ImagePoint
    Friend WithEvents iptT3AirTemperature As Steema.TeeChart.Styles.ImagePoint
    ''' <summary>
    ''' TeeChart DragPoint tools let the user move a point of a series with the mouse.
    ''' </summary>
    Friend WithEvents dgpWaterTemperatureLow As Steema.TeeChart.Tools.DragPoint
    Friend WithEvents dgpT1WaterTemperature As Steema.TeeChart.Tools.DragPoint
    Friend WithEvents dgpWaterTemperatureMiddle As Steema.TeeChart.Tools.DragPoint
    Friend WithEvents dgpT3WaterTemperature As Steema.TeeChart.Tools.DragPoint
    Friend WithEvents dgpWaterTemperatureHigh As Steema.TeeChart.Tools.DragPoint
    Friend WithEvents dgpT1AirTemperature As Steema.TeeChart.Tools.DragPoint
    Friend WithEvents dgpT3AirTemperature As Steema.TeeChart.Tools.DragPoint
    Friend WithEvents shtOutputFunction As VALRIVIA.Framework.UI.Forms.Control.BasicSheet
    Friend WithEvents lblUnitInformation As System.Windows.Forms.Label
    Friend WithEvents lblConditionInformation2 As System.Windows.Forms.Label
    ''' <summary>
    ''' The toolbar button and the menu item both carry print preview names, giving two entries for
    ''' the same kind of action.
    ''' </summary>
    Friend WithEvents tlsbtnPrintPreview As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnusubPrintPreview As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SecondRemoteComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents SecondRemoteLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' Sits in a tool strip, since it is a ToolStripProgressBar rather than a stand-alone progress
    ''' bar.
    ''' </summary>
    Friend WithEvents StatusProgressBar As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents CoolingThermoOffNumericUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents CoolingThermoOffUnitLabel As System.Windows.Forms.Label
    Friend WithEvents CoolingThermoOffLabel As System.Windows.Forms.Label

#Region " 定数/変数/列挙体定義 "

    ''' <summary>
    ''' Keyの文字列定義
    ''' </summary>
    ''' <remarks></remarks>
    Private Const GraphItemName As String = "Graph"

    ''' <summary>
    ''' 空文字を定数化
    ''' </summary>
    ''' <remarks></remarks>
    Private Const BlankString As String = "-"

    ''' <summary>
    ''' 標準限界のグループ名（標準の限界）
    ''' </summary>
    ''' <remarks></remarks>
    Private Const StandardChinaName As String = "CHINA"
    ''' <summary>
    ''' 標準限界のグループ名（Powerfulの限界）
    ''' </summary>
    ''' <remarks></remarks>
    Private Const ExtraLimitNamePowerful As String = "Powerful"

    ''' <summary>
    ''' ﾒﾆｭｰ名称集約クラス
    ''' </summary>
    ''' <remarks></remarks>
    Private _standardCollection As StandardCollection

    ''' <summary>
    ''' metaDrawコントロール操作
    ''' </summary>
    ''' <remarks></remarks>
    Private _drawImage As DrawImage

    ''' <summary>
    ''' 選択した国情報
    ''' </summary>
    ''' <remarks></remarks>
    Private _countryInformation As CountryInformationEntity

    ''' <summary>
    ''' 選択した都市情報
    ''' </summary>
    ''' <remarks></remarks>
    Private _cityInformation As CityInformationEntity

    ''' <summary>
    ''' 選択した設定温度
    ''' </summary>
    ''' <remarks></remarks>
    Private _standard As StandardEntity

    ''' <summary>
    ''' Water temperature collection for normal operation.
    ''' </summary>
    Private _waterTemperature As WaterTemperatureCollection

    ''' <summary>
    ''' Has the same type as the collection above but is held apart for the night setback case.
    ''' </summary>
    Private _waterTemperatureNightSetBack As WaterTemperatureCollection

    ''' <summary>
    ''' 冷房制御アサインクラス
    ''' </summary>
    ''' <remarks></remarks>
    Private _debugCooling As DebugCooling

    ''' <summary>
    ''' 暖房制御アサインクラス
    ''' </summary>
    ''' <remarks></remarks>
    Private _debugHeating As DebugHeating


    ''' <summary>
    ''' Graph helper kept next to the chart controls.
    ''' </summary>
    Private _extendGraph As ExtendGraph

    ''' <summary>
    ''' ヘルプ情報
    ''' </summary>
    Private _graphHelp As GraphHelp

    ''' <summary>
    ''' 計算終了時に１インクリメントしていく。
    ''' </summary>
    Private _calculateFinshCount As Integer

#End Region

#Region "フォーム変数"

#End Region

End Class
