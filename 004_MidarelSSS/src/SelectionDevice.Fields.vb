' Holds the state of the SelectionDevice form: the project being shown, its change flags, the
' display unit settings, input limits, the current equipment list and item, and the calculation
' managers. It also holds the last header click on the heat and cool manual sheets, each with a
' row/column flag. Every field starts with a non-null default, so the form can read them before
' any project is loaded. The constructor builds the designer controls, and Dispose releases the
' designer components before the base form's cleanup.
Imports BTIS.Log.MetaDraw
Imports GrapeCity.Win.ElTabelleSheet
Imports valriviaUnitConverterLib
Imports valriviaUnitConverterLib.AirConditioningLoadFactorValue
Imports valriviaUnitConverterLib.BoilerEfficiencyValue
Imports valriviaUnitConverterLib.CapacityValue
Imports valriviaUnitConverterLib.CondenserWaterQValue
Imports valriviaUnitConverterLib.ElectricFieldValue
Imports valriviaUnitConverterLib.EnthalpyDifferenceValue
Imports valriviaUnitConverterLib.EnthalpyValue
Imports valriviaUnitConverterLib.FrictionValue
Imports valriviaUnitConverterLib.HeatCapacityValue
Imports valriviaUnitConverterLib.HeatInsulationRValue
Imports valriviaUnitConverterLib.HeatTransferRateValue
Imports valriviaUnitConverterLib.LengthSmallValue
Imports valriviaUnitConverterLib.LengthValue
Imports valriviaUnitConverterLib.LoadUnitValue
Imports valriviaUnitConverterLib.MassValue
Imports valriviaUnitConverterLib.PressureDifferenceValue
Imports valriviaUnitConverterLib.PressureValue
Imports valriviaUnitConverterLib.RefrigerationValue
Imports valriviaUnitConverterLib.SensibleWaterQValue
Imports valriviaUnitConverterLib.TemperatureDifferenceValue
Imports valriviaUnitConverterLib.TemperatureValue
Imports valriviaUnitConverterLib.UnitConversionFunction
Imports valriviaUnitConverterLib.VelocityValue
Imports valriviaUnitConverterLib.VolumeValue
Imports valriviaUnitConverterLib.WaterPipeSizeValue
Imports valriviaUnitConverterLib.WaterVolumeValue
Imports valriviaUnitConverterLib.WeightValue
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Xml.Serialization
Imports Midarel.SSS.Calculation
Imports Midarel.SSS.Entity
Imports Midarel.SSS.Entity.CalculationGroup
Imports Midarel.SSS.Entity.ProjectGroup
Imports Midarel.SSS.Entity.ProjectGroup.ProjectEntity
Imports Midarel.SSS.Entity.SettingGroup
Imports Midarel.SSS.Enum
Imports Midarel.SSS.Helper
Imports Midarel.SSS.Library
Imports Midarel.SSS.Manager
Imports Midarel.SSS.Utilities


Partial Public Class SelectionDevice
    Inherits BaseWindow

    ''' <summary>
    ''' 表示中のプロジェクト情報
    ''' </summary>
    Public Property ShowProject() As New ProjectEntity()
    ''' <summary>
    ''' Defaults to False. Because it is public, code outside the form can set it, like the
    ''' project-change flag below.
    ''' </summary>
    Public Property IsNewProject As Boolean = False

    ''' <summary>
    ''' 表示中のプロジェクト内容変更フラグ
    ''' </summary>
    Public Property IsProjectChange As Boolean = False

    ''' <summary>
    ''' 表示中の単位設定
    ''' </summary>
    Private _displayUnitSetting As New UnitSettingEntity()

    ''' <summary>
    ''' 入力制限
    ''' </summary>
    Private _inputLimit As New InputLimitCollection()

    ''' <summary>
    ''' 表示中の機器リスト
    ''' </summary>
    Private _showUnitList As New UnitListEntity()

    ''' <summary>
    ''' 表示中の機器情報
    ''' </summary>
    Private _currentUnitCost As New EquipmentInformationEntity()


    ''' <summary>
    ''' projectの内容が変わったかの判定フラグ
    ''' </summary>
    Private _isProjectUpdate As Boolean = False

    ''' <summary>
    ''' Heat Manual Sheet Clickデータ一時退避
    ''' </summary>
    Private _sheetHeaderLogH As New ClickEventArgs(-1, -1)

    ''' <summary>
    ''' Heatの行列判定用
    ''' </summary>
    Private _isHeaderClickHeat As Boolean = False

    ''' <summary>
    ''' Cool Manual Sheet Clickデータ一時退避
    ''' </summary>
    Private _sheetHeaderLogC As New ClickEventArgs(-1, -1)

    ''' <summary>
    ''' Coolの行列判定用
    ''' </summary>
    Private _isHeaderClickCool As Boolean = False

    ''' <summary>
    ''' 表示中のプロジェクト情報を取得
    ''' </summary>
    Private _getProjectData As New ProjectFileEntity()

    ''' <summary>
    ''' 計算対象となるマニホールドの計算が完了したか
    ''' </summary>
    Private _isCalculateStop As Boolean = True

    ''' <summary>
    ''' A bound of -1 creates a zero-length array rather than Nothing, so Length checks and loops
    ''' over the managers work before any manager is created.
    ''' </summary>
    Private _calculationManagers As CalculationManager() = New CalculationManager(-1) {}
    ''' <summary>
    ''' Starts False, while _isCalculateStop starts True, so the form begins with no calculation
    ''' flagged as unfinished or due to be repeated.
    ''' </summary>
    Private _isReCalculate As Boolean = False

    'Windows フォーム デザイナーで必要です。

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form'はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The designer components are released only on an explicit Dispose (disposing is True) and
        ' only if the designer created a container. On a finalizer call they are left alone.
        If disposing AndAlso components IsNot Nothing Then
            ' Disposing the container also disposes the components it holds.
            components.Dispose()
        End If
        ' Runs in both cases, so the base form always releases its own resources after the
        ' designer components.
        MyBase.Dispose(disposing)
    End Sub

End Class
