Partial Class SelectionDevice
    Inherits BaseWindow

    '*****************************************************************************
    ' NAME         : Windowsフォーム デザイナーで必要です。
    ' Description  : コンポーネント デザイナーを使用して変更してください。 
    '              : コード エディターを使って変更しないでください。
    ' *****************************************************************************
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SelectionDevice))
        Dim ColumnCompare1 As VALRIVIA.Framework.UI.Forms.Control.ColumnCompare = New VALRIVIA.Framework.UI.Forms.Control.ColumnCompare
        Dim ColumnCompare2 As VALRIVIA.Framework.UI.Forms.Control.ColumnCompare = New VALRIVIA.Framework.UI.Forms.Control.ColumnCompare
        Dim ColumnCompare3 As VALRIVIA.Framework.UI.Forms.Control.ColumnCompare = New VALRIVIA.Framework.UI.Forms.Control.ColumnCompare
        Dim ColumnCompare4 As VALRIVIA.Framework.UI.Forms.Control.ColumnCompare = New VALRIVIA.Framework.UI.Forms.Control.ColumnCompare
        Dim ColumnCompare5 As VALRIVIA.Framework.UI.Forms.Control.ColumnCompare = New VALRIVIA.Framework.UI.Forms.Control.ColumnCompare
        Dim ColumnCompare6 As VALRIVIA.Framework.UI.Forms.Control.ColumnCompare = New VALRIVIA.Framework.UI.Forms.Control.ColumnCompare
        Dim ColumnCompare7 As VALRIVIA.Framework.UI.Forms.Control.ColumnCompare = New VALRIVIA.Framework.UI.Forms.Control.ColumnCompare
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripDropDownButton
        Me.ToolStripTextBox1 = New System.Windows.Forms.ToolStripMenuItem
        Me.編集ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.情報表示ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.詳細情報表示ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.削除ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.プロジェクト情報出力ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.終了ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripDropDownButton
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.インポートIToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.エクスポートEToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripLabel3 = New System.Windows.Forms.ToolStripDropDownButton
        Me.バージョンVToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.stsMessage = New System.Windows.Forms.StatusStrip
        Me.lblMessage = New System.Windows.Forms.ToolStripStatusLabel
        Me.StatusProgressBar = New System.Windows.Forms.ToolStripProgressBar
        Me.tlsStandard = New System.Windows.Forms.ToolStrip
        Me.tlsbtnUpdate = New System.Windows.Forms.ToolStripButton
        Me.tlsbtnFileOutput = New System.Windows.Forms.ToolStripButton
        Me.tlssepFileOutput = New System.Windows.Forms.ToolStripSeparator
        Me.tlsbtnGraph = New System.Windows.Forms.ToolStripButton
        Me.tlssepGraph = New System.Windows.Forms.ToolStripSeparator
        Me.tlsbtnPrint = New System.Windows.Forms.ToolStripButton
        Me.tlsbtnPrintPreview = New System.Windows.Forms.ToolStripButton
        Me.tlssepPrint = New System.Windows.Forms.ToolStripSeparator
        Me.tlsbtnSetting = New System.Windows.Forms.ToolStripButton
        Me.tlssepSetting = New System.Windows.Forms.ToolStripSeparator
        Me.tlsbtnClose = New System.Windows.Forms.ToolStripButton
        Me.mnsStandard = New System.Windows.Forms.MenuStrip
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem
        Me.mnusubUpdate = New System.Windows.Forms.ToolStripMenuItem
        Me.mnusubFileOutput = New System.Windows.Forms.ToolStripMenuItem
        Me.mnssepUpdate = New System.Windows.Forms.ToolStripSeparator
        Me.mnusubGraph = New System.Windows.Forms.ToolStripMenuItem
        Me.mnssepGraph = New System.Windows.Forms.ToolStripSeparator
        Me.mnusubPrint = New System.Windows.Forms.ToolStripMenuItem
        Me.mnusubPrintPreview = New System.Windows.Forms.ToolStripMenuItem
        Me.mnssepPrint = New System.Windows.Forms.ToolStripSeparator
        Me.mnusubClose = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTool = New System.Windows.Forms.ToolStripMenuItem
        Me.mnusubSetting = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem
        Me.mnusubHelp = New System.Windows.Forms.ToolStripMenuItem
        Me.tabMain = New System.Windows.Forms.TabControl
        Me.tpgConditionSpecification = New System.Windows.Forms.TabPage
        Me.CoolingThermoOffNumericUpDown = New System.Windows.Forms.NumericUpDown
        Me.CoolingThermoOffUnitLabel = New System.Windows.Forms.Label
        Me.CoolingThermoOffLabel = New System.Windows.Forms.Label
        Me.lblCoolingSetTempUnit = New System.Windows.Forms.Label
        Me.nudCoolingSetTemp = New System.Windows.Forms.NumericUpDown
        Me.lblCoolingSetTemp = New System.Windows.Forms.Label
        Me.lblCoolingPeriodP1 = New System.Windows.Forms.Label
        Me.lblHeatingSetTempUnit = New System.Windows.Forms.Label
        Me.nudHeatingSetTemp = New System.Windows.Forms.NumericUpDown
        Me.lblHeatingSetTemp = New System.Windows.Forms.Label
        Me.chkUseAutoCurve = New System.Windows.Forms.CheckBox
        Me.lblHeatingPeriodP2 = New System.Windows.Forms.Label
        Me.lblHeatingPeriodP1 = New System.Windows.Forms.Label
        Me.btnExtendedGraph = New System.Windows.Forms.Button
        Me.dtpHeatPeriodEnd2 = New System.Windows.Forms.DateTimePicker
        Me.dtpHeatPeriodStart2 = New System.Windows.Forms.DateTimePicker
        Me.chkNightSetBack = New System.Windows.Forms.CheckBox
        Me.chkYear = New System.Windows.Forms.CheckBox
        Me.shtHeatingRunTime = New VALRIVIA.Framework.UI.Forms.Control.BasicSheet
        Me.nudOutdoorTemperatureMax = New System.Windows.Forms.NumericUpDown
        Me.nudOutdoorTemperatureMin = New System.Windows.Forms.NumericUpDown
        Me.nudThermoOffTemperature = New System.Windows.Forms.NumericUpDown
        Me.nudRequiredCapacity = New System.Windows.Forms.NumericUpDown
        Me.shtCoolingRunTime = New VALRIVIA.Framework.UI.Forms.Control.BasicSheet
        Me.lblOutdoorTemperatureMaxUnit = New System.Windows.Forms.Label
        Me.lblOutdoorTemperatureMax = New System.Windows.Forms.Label
        Me.lblOutdoorTemperatureMinUnit = New System.Windows.Forms.Label
        Me.lblOutdoorTemperatureMin = New System.Windows.Forms.Label
        Me.lblOutdoorTemperature = New System.Windows.Forms.Label
        Me.lblThermoOffTemperatureUnit = New System.Windows.Forms.Label
        Me.lblThermoOffTemperature = New System.Windows.Forms.Label
        Me.lblRequiredCapacityUnit = New System.Windows.Forms.Label
        Me.lblRequiredCapacity = New System.Windows.Forms.Label
        Me.chkUseCooling = New System.Windows.Forms.CheckBox
        Me.dtpCoolPeriodEnd = New System.Windows.Forms.DateTimePicker
        Me.dtpCoolPeriodStart = New System.Windows.Forms.DateTimePicker
        Me.lblCoolingRunTime = New System.Windows.Forms.Label
        Me.lblCoolingPeriod = New System.Windows.Forms.Label
        Me.dtpHeatPeriodEnd = New System.Windows.Forms.DateTimePicker
        Me.dtpHeatPeriodStart = New System.Windows.Forms.DateTimePicker
        Me.cboCity = New System.Windows.Forms.ComboBox
        Me.cboCountry = New System.Windows.Forms.ComboBox
        Me.lblHeatingRunTime = New System.Windows.Forms.Label
        Me.lblHeatingPeriod = New System.Windows.Forms.Label
        Me.lblCity = New System.Windows.Forms.Label
        Me.lblCountry = New System.Windows.Forms.Label
        Me.lblCoolPeriodBetween = New System.Windows.Forms.Label
        Me.lblHeatPeriodBetween2 = New System.Windows.Forms.Label
        Me.lblHeatPeriodBetween = New System.Windows.Forms.Label
        Me.tpgDeviceInformation = New System.Windows.Forms.TabPage
        Me.picGraphHelp = New System.Windows.Forms.PictureBox
        Me.tctAutoCurve = New Steema.TeeChart.TChart
        Me.linAutoCurve = New Steema.TeeChart.Styles.FastLine
        Me.iptT1AirTemperature = New Steema.TeeChart.Styles.ImagePoint
        Me.iptT3AirTemperature = New Steema.TeeChart.Styles.ImagePoint
        Me.iptWaterTemperatureLow = New Steema.TeeChart.Styles.ImagePoint
        Me.iptT1WaterTemperature = New Steema.TeeChart.Styles.ImagePoint
        Me.iptWaterTemperatureMiddle = New Steema.TeeChart.Styles.ImagePoint
        Me.iptT3WaterTemperature = New Steema.TeeChart.Styles.ImagePoint
        Me.iptWaterTemperatureHigh = New Steema.TeeChart.Styles.ImagePoint
        Me.dgpWaterTemperatureLow = New Steema.TeeChart.Tools.DragPoint
        Me.dgpT1WaterTemperature = New Steema.TeeChart.Tools.DragPoint
        Me.dgpWaterTemperatureMiddle = New Steema.TeeChart.Tools.DragPoint
        Me.dgpT3WaterTemperature = New Steema.TeeChart.Tools.DragPoint
        Me.dgpWaterTemperatureHigh = New Steema.TeeChart.Tools.DragPoint
        Me.dgpT1AirTemperature = New Steema.TeeChart.Tools.DragPoint
        Me.dgpT3AirTemperature = New Steema.TeeChart.Tools.DragPoint
        Me.tctMonthy = New Steema.TeeChart.TChart
        Me.shtSelectUnit = New VALRIVIA.Framework.UI.Forms.Control.BasicSheet
        Me.lblConditionInformation1 = New System.Windows.Forms.Label
        Me.lblSystemLine2 = New System.Windows.Forms.Label
        Me.lblSystemLine1 = New System.Windows.Forms.Label
        Me.lblOtherUnit = New System.Windows.Forms.Label
        Me.tctSystem = New Steema.TeeChart.TChart
        Me.tpgSystemImage = New System.Windows.Forms.TabPage
        Me.SecondRemoteComboBox = New System.Windows.Forms.ComboBox
        Me.SecondRemoteLabel = New System.Windows.Forms.Label
        Me.lblUnitInformation = New System.Windows.Forms.Label
        Me.lblConditionInformation2 = New System.Windows.Forms.Label
        Me.shtOutputFunction = New VALRIVIA.Framework.UI.Forms.Control.BasicSheet
        Me.shtInputFunction = New VALRIVIA.Framework.UI.Forms.Control.BasicSheet
        Me.shtLocalSupplyDevice = New VALRIVIA.Framework.UI.Forms.Control.BasicSheet
        Me.cboHotWaterCylinder = New System.Windows.Forms.ComboBox
        Me.lblHotWaterCylinder = New System.Windows.Forms.Label
        Me.metSystem = New BTIS.MetaDraw.MetaDraw
        Me.tpgCost = New System.Windows.Forms.TabPage
        Me.shtCost = New VALRIVIA.Framework.UI.Forms.Control.BasicSheet
        Me.stsMessage.SuspendLayout()
        Me.tlsStandard.SuspendLayout()
        Me.mnsStandard.SuspendLayout()
        Me.tabMain.SuspendLayout()
        Me.tpgConditionSpecification.SuspendLayout()
        CType(Me.CoolingThermoOffNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudCoolingSetTemp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudHeatingSetTemp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.shtHeatingRunTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudOutdoorTemperatureMax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudOutdoorTemperatureMin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudThermoOffTemperature, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudRequiredCapacity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.shtCoolingRunTime, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpgDeviceInformation.SuspendLayout()
        CType(Me.picGraphHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.shtSelectUnit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpgSystemImage.SuspendLayout()
        CType(Me.shtOutputFunction, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.shtInputFunction, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.shtLocalSupplyDevice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.metSystem, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpgCost.SuspendLayout()
        CType(Me.shtCost, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripTextBox1, Me.編集ToolStripMenuItem, Me.情報表示ToolStripMenuItem, Me.詳細情報表示ToolStripMenuItem, Me.ToolStripSeparator1, Me.ToolStripMenuItem3, Me.削除ToolStripMenuItem, Me.ToolStripSeparator2, Me.プロジェクト情報出力ToolStripMenuItem, Me.ToolStripSeparator6, Me.終了ToolStripMenuItem})
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(67, 22)
        Me.ToolStripLabel1.Text = "ファイル(&F)"
        '
        'ToolStripTextBox1
        '
        Me.ToolStripTextBox1.Name = "ToolStripTextBox1"
        Me.ToolStripTextBox1.Size = New System.Drawing.Size(196, 22)
        Me.ToolStripTextBox1.Text = "新規作成(&N)"
        '
        '編集ToolStripMenuItem
        '
        Me.編集ToolStripMenuItem.Name = "編集ToolStripMenuItem"
        Me.編集ToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.編集ToolStripMenuItem.Text = "開く(&O)"
        '
        '情報表示ToolStripMenuItem
        '
        Me.情報表示ToolStripMenuItem.Name = "情報表示ToolStripMenuItem"
        Me.情報表示ToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.情報表示ToolStripMenuItem.Text = "表示"
        '
        '詳細情報表示ToolStripMenuItem
        '
        Me.詳細情報表示ToolStripMenuItem.Name = "詳細情報表示ToolStripMenuItem"
        Me.詳細情報表示ToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.詳細情報表示ToolStripMenuItem.Text = "詳細情報表示"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(193, 6)
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(196, 22)
        Me.ToolStripMenuItem3.Text = "コピー(&C)"
        '
        '削除ToolStripMenuItem
        '
        Me.削除ToolStripMenuItem.Name = "削除ToolStripMenuItem"
        Me.削除ToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.削除ToolStripMenuItem.Text = "削除(&D)"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(193, 6)
        '
        'プロジェクト情報出力ToolStripMenuItem
        '
        Me.プロジェクト情報出力ToolStripMenuItem.Name = "プロジェクト情報出力ToolStripMenuItem"
        Me.プロジェクト情報出力ToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.プロジェクト情報出力ToolStripMenuItem.Text = "プロジェクト情報出力"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(193, 6)
        '
        '終了ToolStripMenuItem
        '
        Me.終了ToolStripMenuItem.Name = "終了ToolStripMenuItem"
        Me.終了ToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.終了ToolStripMenuItem.Text = "終了(&X)"
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.ToolStripMenuItem2})
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(62, 22)
        Me.ToolStripLabel2.Text = "ツール(&T)"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(154, 22)
        Me.ToolStripMenuItem1.Text = "設定(&S)"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.インポートIToolStripMenuItem, Me.エクスポートEToolStripMenuItem})
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(154, 22)
        Me.ToolStripMenuItem2.Text = "気温データ(&T)"
        '
        'インポートIToolStripMenuItem
        '
        Me.インポートIToolStripMenuItem.Name = "インポートIToolStripMenuItem"
        Me.インポートIToolStripMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.インポートIToolStripMenuItem.Text = "インポート(&I)"
        '
        'エクスポートEToolStripMenuItem
        '
        Me.エクスポートEToolStripMenuItem.Name = "エクスポートEToolStripMenuItem"
        Me.エクスポートEToolStripMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.エクスポートEToolStripMenuItem.Text = "エクスポート(&E)"
        '
        'ToolStripLabel3
        '
        Me.ToolStripLabel3.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.バージョンVToolStripMenuItem})
        Me.ToolStripLabel3.Name = "ToolStripLabel3"
        Me.ToolStripLabel3.Size = New System.Drawing.Size(63, 22)
        Me.ToolStripLabel3.Text = "ヘルプ(&H)"
        '
        'バージョンVToolStripMenuItem
        '
        Me.バージョンVToolStripMenuItem.Name = "バージョンVToolStripMenuItem"
        Me.バージョンVToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.バージョンVToolStripMenuItem.Text = "バージョン(&V)"
        '
        'stsMessage
        '
        Me.stsMessage.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblMessage, Me.StatusProgressBar})
        Me.stsMessage.Location = New System.Drawing.Point(0, 669)
        Me.stsMessage.Name = "stsMessage"
        Me.stsMessage.Padding = New System.Windows.Forms.Padding(1, 0, 12, 0)
        Me.stsMessage.Size = New System.Drawing.Size(1016, 23)
        Me.stsMessage.TabIndex = 70
        Me.stsMessage.Text = "StatusStrip1"
        '
        'lblMessage
        '
        Me.lblMessage.AutoSize = False
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(820, 18)
        Me.lblMessage.Text = "基本条件の指定を行ないます"
        Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'StatusProgressBar
        '
        Me.StatusProgressBar.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.StatusProgressBar.AutoSize = False
        Me.StatusProgressBar.Name = "StatusProgressBar"
        Me.StatusProgressBar.Size = New System.Drawing.Size(150, 17)
        Me.StatusProgressBar.Step = 1
        Me.StatusProgressBar.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.StatusProgressBar.Visible = False
        '
        'tlsStandard
        '
        Me.tlsStandard.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tlsbtnUpdate, Me.tlsbtnFileOutput, Me.tlssepFileOutput, Me.tlsbtnGraph, Me.tlssepGraph, Me.tlsbtnPrint, Me.tlsbtnPrintPreview, Me.tlssepPrint, Me.tlsbtnSetting, Me.tlssepSetting, Me.tlsbtnClose})
        Me.tlsStandard.Location = New System.Drawing.Point(0, 26)
        Me.tlsStandard.Name = "tlsStandard"
        Me.tlsStandard.Size = New System.Drawing.Size(1016, 25)
        Me.tlsStandard.TabIndex = 11
        Me.tlsStandard.Text = "ToolStrip1"
        '
        'tlsbtnUpdate
        '
        Me.tlsbtnUpdate.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlsbtnUpdate.Image = My.Resources.Resources.Save16
        Me.tlsbtnUpdate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlsbtnUpdate.Name = "tlsbtnUpdate"
        Me.tlsbtnUpdate.Size = New System.Drawing.Size(23, 22)
        Me.tlsbtnUpdate.Text = "上書き保存"
        '
        'tlsbtnFileOutput
        '
        Me.tlsbtnFileOutput.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlsbtnFileOutput.Image = My.Resources.Resources.Download16
        Me.tlsbtnFileOutput.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlsbtnFileOutput.Name = "tlsbtnFileOutput"
        Me.tlsbtnFileOutput.Size = New System.Drawing.Size(23, 22)
        Me.tlsbtnFileOutput.Text = "ファイル出力"
        '
        'tlssepFileOutput
        '
        Me.tlssepFileOutput.Name = "tlssepFileOutput"
        Me.tlssepFileOutput.Size = New System.Drawing.Size(6, 25)
        '
        'tlsbtnGraph
        '
        Me.tlsbtnGraph.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlsbtnGraph.Image = My.Resources.Resources.ChartLine16
        Me.tlsbtnGraph.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlsbtnGraph.Name = "tlsbtnGraph"
        Me.tlsbtnGraph.Size = New System.Drawing.Size(23, 22)
        Me.tlsbtnGraph.Text = "グラフ"
        '
        'tlssepGraph
        '
        Me.tlssepGraph.Name = "tlssepGraph"
        Me.tlssepGraph.Size = New System.Drawing.Size(6, 25)
        '
        'tlsbtnPrint
        '
        Me.tlsbtnPrint.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlsbtnPrint.Image = My.Resources.Resources.Printer16
        Me.tlsbtnPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlsbtnPrint.Name = "tlsbtnPrint"
        Me.tlsbtnPrint.Size = New System.Drawing.Size(23, 22)
        Me.tlsbtnPrint.Text = "印刷"
        '
        'tlsbtnPrintPreview
        '
        Me.tlsbtnPrintPreview.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlsbtnPrintPreview.Image = My.Resources.Resources.PrintPreview16
        Me.tlsbtnPrintPreview.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlsbtnPrintPreview.Name = "tlsbtnPrintPreview"
        Me.tlsbtnPrintPreview.Size = New System.Drawing.Size(23, 22)
        Me.tlsbtnPrintPreview.Text = "印刷プレビュー"
        '
        'tlssepPrint
        '
        Me.tlssepPrint.Name = "tlssepPrint"
        Me.tlssepPrint.Size = New System.Drawing.Size(6, 25)
        '
        'tlsbtnSetting
        '
        Me.tlsbtnSetting.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlsbtnSetting.Image = My.Resources.Resources.Settings16
        Me.tlsbtnSetting.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlsbtnSetting.Name = "tlsbtnSetting"
        Me.tlsbtnSetting.Size = New System.Drawing.Size(23, 22)
        Me.tlsbtnSetting.Text = "設定"
        '
        'tlssepSetting
        '
        Me.tlssepSetting.Name = "tlssepSetting"
        Me.tlssepSetting.Size = New System.Drawing.Size(6, 25)
        '
        'tlsbtnClose
        '
        Me.tlsbtnClose.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlsbtnClose.Image = My.Resources.Resources._Exit
        Me.tlsbtnClose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlsbtnClose.Name = "tlsbtnClose"
        Me.tlsbtnClose.Size = New System.Drawing.Size(23, 22)
        Me.tlsbtnClose.Text = "終了"
        '
        'mnsStandard
        '
        Me.mnsStandard.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuTool, Me.mnuHelp})
        Me.mnsStandard.Location = New System.Drawing.Point(0, 0)
        Me.mnsStandard.Name = "mnsStandard"
        Me.mnsStandard.Padding = New System.Windows.Forms.Padding(5, 2, 0, 2)
        Me.mnsStandard.Size = New System.Drawing.Size(1016, 26)
        Me.mnsStandard.TabIndex = 10
        Me.mnsStandard.Text = "MenuStrip1"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnusubUpdate, Me.mnusubFileOutput, Me.mnssepUpdate, Me.mnusubGraph, Me.mnssepGraph, Me.mnusubPrint, Me.mnusubPrintPreview, Me.mnssepPrint, Me.mnusubClose})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(85, 22)
        Me.mnuFile.Text = "ファイル(&F)"
        '
        'mnusubUpdate
        '
        Me.mnusubUpdate.Image = My.Resources.Resources.Save16
        Me.mnusubUpdate.Name = "mnusubUpdate"
        Me.mnusubUpdate.Size = New System.Drawing.Size(179, 22)
        Me.mnusubUpdate.Text = "上書き保存(&S)"
        '
        'mnusubFileOutput
        '
        Me.mnusubFileOutput.Image = My.Resources.Resources.Download16
        Me.mnusubFileOutput.Name = "mnusubFileOutput"
        Me.mnusubFileOutput.Size = New System.Drawing.Size(179, 22)
        Me.mnusubFileOutput.Text = "ファイルへ出力(&O)"
        '
        'mnssepUpdate
        '
        Me.mnssepUpdate.Name = "mnssepUpdate"
        Me.mnssepUpdate.Size = New System.Drawing.Size(176, 6)
        '
        'mnusubGraph
        '
        Me.mnusubGraph.Image = My.Resources.Resources.ChartLine16
        Me.mnusubGraph.Name = "mnusubGraph"
        Me.mnusubGraph.Size = New System.Drawing.Size(179, 22)
        Me.mnusubGraph.Text = "グラフ表示(&G)"
        '
        'mnssepGraph
        '
        Me.mnssepGraph.Name = "mnssepGraph"
        Me.mnssepGraph.Size = New System.Drawing.Size(176, 6)
        '
        'mnusubPrint
        '
        Me.mnusubPrint.Image = My.Resources.Resources.Printer16
        Me.mnusubPrint.Name = "mnusubPrint"
        Me.mnusubPrint.Size = New System.Drawing.Size(179, 22)
        Me.mnusubPrint.Text = "印刷(&P)"
        '
        'mnusubPrintPreview
        '
        Me.mnusubPrintPreview.Image = My.Resources.Resources.PrintPreview16
        Me.mnusubPrintPreview.Name = "mnusubPrintPreview"
        Me.mnusubPrintPreview.Size = New System.Drawing.Size(179, 22)
        Me.mnusubPrintPreview.Text = "印刷プレビュー(&V)"
        '
        'mnssepPrint
        '
        Me.mnssepPrint.Name = "mnssepPrint"
        Me.mnssepPrint.Size = New System.Drawing.Size(176, 6)
        '
        'mnusubClose
        '
        Me.mnusubClose.Image = My.Resources.Resources._Exit
        Me.mnusubClose.Name = "mnusubClose"
        Me.mnusubClose.Size = New System.Drawing.Size(179, 22)
        Me.mnusubClose.Text = "終了(&X)"
        '
        'mnuTool
        '
        Me.mnuTool.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnusubSetting})
        Me.mnuTool.Name = "mnuTool"
        Me.mnuTool.Size = New System.Drawing.Size(74, 22)
        Me.mnuTool.Text = "ツール(&T)"
        '
        'mnusubSetting
        '
        Me.mnusubSetting.Image = My.Resources.Resources.Settings16
        Me.mnusubSetting.Name = "mnusubSetting"
        Me.mnusubSetting.Size = New System.Drawing.Size(118, 22)
        Me.mnusubSetting.Text = "設定(&S)"
        '
        'mnuHelp
        '
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnusubHelp})
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Size = New System.Drawing.Size(75, 22)
        Me.mnuHelp.Text = "ヘルプ(&H)"
        '
        'mnusubHelp
        '
        Me.mnusubHelp.Name = "mnusubHelp"
        Me.mnusubHelp.Size = New System.Drawing.Size(154, 22)
        Me.mnusubHelp.Text = "バージョン(&V)"
        '
        'tabMain
        '
        Me.tabMain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.tabMain.Controls.Add(Me.tpgConditionSpecification)
        Me.tabMain.Controls.Add(Me.tpgDeviceInformation)
        Me.tabMain.Controls.Add(Me.tpgSystemImage)
        Me.tabMain.Controls.Add(Me.tpgCost)
        Me.tabMain.Location = New System.Drawing.Point(0, 49)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedIndex = 0
        Me.tabMain.Size = New System.Drawing.Size(1016, 619)
        Me.tabMain.TabIndex = 9
        '
        'tpgConditionSpecification
        '
        Me.tpgConditionSpecification.Controls.Add(Me.CoolingThermoOffNumericUpDown)
        Me.tpgConditionSpecification.Controls.Add(Me.CoolingThermoOffUnitLabel)
        Me.tpgConditionSpecification.Controls.Add(Me.CoolingThermoOffLabel)
        Me.tpgConditionSpecification.Controls.Add(Me.lblCoolingSetTempUnit)
        Me.tpgConditionSpecification.Controls.Add(Me.nudCoolingSetTemp)
        Me.tpgConditionSpecification.Controls.Add(Me.lblCoolingSetTemp)
        Me.tpgConditionSpecification.Controls.Add(Me.lblCoolingPeriodP1)
        Me.tpgConditionSpecification.Controls.Add(Me.lblHeatingSetTempUnit)
        Me.tpgConditionSpecification.Controls.Add(Me.nudHeatingSetTemp)
        Me.tpgConditionSpecification.Controls.Add(Me.lblHeatingSetTemp)
        Me.tpgConditionSpecification.Controls.Add(Me.chkUseAutoCurve)
        Me.tpgConditionSpecification.Controls.Add(Me.lblHeatingPeriodP2)
        Me.tpgConditionSpecification.Controls.Add(Me.lblHeatingPeriodP1)
        Me.tpgConditionSpecification.Controls.Add(Me.btnExtendedGraph)
        Me.tpgConditionSpecification.Controls.Add(Me.dtpHeatPeriodEnd2)
        Me.tpgConditionSpecification.Controls.Add(Me.dtpHeatPeriodStart2)
        Me.tpgConditionSpecification.Controls.Add(Me.chkNightSetBack)
        Me.tpgConditionSpecification.Controls.Add(Me.chkYear)
        Me.tpgConditionSpecification.Controls.Add(Me.shtHeatingRunTime)
        Me.tpgConditionSpecification.Controls.Add(Me.nudOutdoorTemperatureMax)
        Me.tpgConditionSpecification.Controls.Add(Me.nudOutdoorTemperatureMin)
        Me.tpgConditionSpecification.Controls.Add(Me.nudThermoOffTemperature)
        Me.tpgConditionSpecification.Controls.Add(Me.nudRequiredCapacity)
        Me.tpgConditionSpecification.Controls.Add(Me.shtCoolingRunTime)
        Me.tpgConditionSpecification.Controls.Add(Me.lblOutdoorTemperatureMaxUnit)
        Me.tpgConditionSpecification.Controls.Add(Me.lblOutdoorTemperatureMax)
        Me.tpgConditionSpecification.Controls.Add(Me.lblOutdoorTemperatureMinUnit)
        Me.tpgConditionSpecification.Controls.Add(Me.lblOutdoorTemperatureMin)
        Me.tpgConditionSpecification.Controls.Add(Me.lblOutdoorTemperature)
        Me.tpgConditionSpecification.Controls.Add(Me.lblThermoOffTemperatureUnit)
        Me.tpgConditionSpecification.Controls.Add(Me.lblThermoOffTemperature)
        Me.tpgConditionSpecification.Controls.Add(Me.lblRequiredCapacityUnit)
        Me.tpgConditionSpecification.Controls.Add(Me.lblRequiredCapacity)
        Me.tpgConditionSpecification.Controls.Add(Me.chkUseCooling)
        Me.tpgConditionSpecification.Controls.Add(Me.dtpCoolPeriodEnd)
        Me.tpgConditionSpecification.Controls.Add(Me.dtpCoolPeriodStart)
        Me.tpgConditionSpecification.Controls.Add(Me.lblCoolingRunTime)
        Me.tpgConditionSpecification.Controls.Add(Me.lblCoolingPeriod)
        Me.tpgConditionSpecification.Controls.Add(Me.dtpHeatPeriodEnd)
        Me.tpgConditionSpecification.Controls.Add(Me.dtpHeatPeriodStart)
        Me.tpgConditionSpecification.Controls.Add(Me.cboCity)
        Me.tpgConditionSpecification.Controls.Add(Me.cboCountry)
        Me.tpgConditionSpecification.Controls.Add(Me.lblHeatingRunTime)
        Me.tpgConditionSpecification.Controls.Add(Me.lblHeatingPeriod)
        Me.tpgConditionSpecification.Controls.Add(Me.lblCity)
        Me.tpgConditionSpecification.Controls.Add(Me.lblCountry)
        Me.tpgConditionSpecification.Controls.Add(Me.lblCoolPeriodBetween)
        Me.tpgConditionSpecification.Controls.Add(Me.lblHeatPeriodBetween2)
        Me.tpgConditionSpecification.Controls.Add(Me.lblHeatPeriodBetween)
        Me.tpgConditionSpecification.Location = New System.Drawing.Point(4, 22)
        Me.tpgConditionSpecification.Margin = New System.Windows.Forms.Padding(1)
        Me.tpgConditionSpecification.Name = "tpgConditionSpecification"
        Me.tpgConditionSpecification.Size = New System.Drawing.Size(1008, 593)
        Me.tpgConditionSpecification.TabIndex = 0
        Me.tpgConditionSpecification.Text = "条件指定"
        Me.tpgConditionSpecification.UseVisualStyleBackColor = True
        '
        'CoolingThermoOffNumericUpDown
        '
        Me.CoolingThermoOffNumericUpDown.Enabled = False
        Me.CoolingThermoOffNumericUpDown.Location = New System.Drawing.Point(932, 360)
        Me.CoolingThermoOffNumericUpDown.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.CoolingThermoOffNumericUpDown.Name = "CoolingThermoOffNumericUpDown"
        Me.CoolingThermoOffNumericUpDown.Size = New System.Drawing.Size(50, 21)
        Me.CoolingThermoOffNumericUpDown.TabIndex = 187
        Me.CoolingThermoOffNumericUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.CoolingThermoOffNumericUpDown.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'CoolingThermoOffUnitLabel
        '
        Me.CoolingThermoOffUnitLabel.AutoSize = True
        Me.CoolingThermoOffUnitLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CoolingThermoOffUnitLabel.Enabled = False
        Me.CoolingThermoOffUnitLabel.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.CoolingThermoOffUnitLabel.Location = New System.Drawing.Point(984, 360)
        Me.CoolingThermoOffUnitLabel.Name = "CoolingThermoOffUnitLabel"
        Me.CoolingThermoOffUnitLabel.Size = New System.Drawing.Size(21, 15)
        Me.CoolingThermoOffUnitLabel.TabIndex = 189
        Me.CoolingThermoOffUnitLabel.Text = "℃"
        Me.CoolingThermoOffUnitLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CoolingThermoOffLabel
        '
        Me.CoolingThermoOffLabel.BackColor = System.Drawing.Color.Transparent
        Me.CoolingThermoOffLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CoolingThermoOffLabel.Enabled = False
        Me.CoolingThermoOffLabel.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.CoolingThermoOffLabel.Location = New System.Drawing.Point(768, 356)
        Me.CoolingThermoOffLabel.Name = "CoolingThermoOffLabel"
        Me.CoolingThermoOffLabel.Size = New System.Drawing.Size(160, 28)
        Me.CoolingThermoOffLabel.TabIndex = 188
        Me.CoolingThermoOffLabel.Text = "ThrmoOffTemp"
        Me.CoolingThermoOffLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCoolingSetTempUnit
        '
        Me.lblCoolingSetTempUnit.AutoSize = True
        Me.lblCoolingSetTempUnit.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCoolingSetTempUnit.Enabled = False
        Me.lblCoolingSetTempUnit.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblCoolingSetTempUnit.Location = New System.Drawing.Point(117, 567)
        Me.lblCoolingSetTempUnit.Name = "lblCoolingSetTempUnit"
        Me.lblCoolingSetTempUnit.Size = New System.Drawing.Size(21, 15)
        Me.lblCoolingSetTempUnit.TabIndex = 186
        Me.lblCoolingSetTempUnit.Text = "℃"
        Me.lblCoolingSetTempUnit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'nudCoolingSetTemp
        '
        Me.nudCoolingSetTemp.Enabled = False
        Me.nudCoolingSetTemp.InterceptArrowKeys = False
        Me.nudCoolingSetTemp.Location = New System.Drawing.Point(65, 567)
        Me.nudCoolingSetTemp.Name = "nudCoolingSetTemp"
        Me.nudCoolingSetTemp.Size = New System.Drawing.Size(50, 21)
        Me.nudCoolingSetTemp.TabIndex = 185
        Me.nudCoolingSetTemp.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudCoolingSetTemp.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'lblCoolingSetTemp
        '
        Me.lblCoolingSetTemp.BackColor = System.Drawing.Color.Transparent
        Me.lblCoolingSetTemp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCoolingSetTemp.Enabled = False
        Me.lblCoolingSetTemp.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblCoolingSetTemp.Location = New System.Drawing.Point(23, 536)
        Me.lblCoolingSetTemp.Name = "lblCoolingSetTemp"
        Me.lblCoolingSetTemp.Size = New System.Drawing.Size(115, 28)
        Me.lblCoolingSetTemp.TabIndex = 184
        Me.lblCoolingSetTemp.Text = "Set Temp."
        Me.lblCoolingSetTemp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCoolingPeriodP1
        '
        Me.lblCoolingPeriodP1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCoolingPeriodP1.Enabled = False
        Me.lblCoolingPeriodP1.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblCoolingPeriodP1.Location = New System.Drawing.Point(142, 363)
        Me.lblCoolingPeriodP1.Margin = New System.Windows.Forms.Padding(0)
        Me.lblCoolingPeriodP1.Name = "lblCoolingPeriodP1"
        Me.lblCoolingPeriodP1.Size = New System.Drawing.Size(23, 15)
        Me.lblCoolingPeriodP1.TabIndex = 183
        Me.lblCoolingPeriodP1.Text = "P1"
        Me.lblCoolingPeriodP1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHeatingSetTempUnit
        '
        Me.lblHeatingSetTempUnit.AutoSize = True
        Me.lblHeatingSetTempUnit.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHeatingSetTempUnit.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblHeatingSetTempUnit.Location = New System.Drawing.Point(117, 303)
        Me.lblHeatingSetTempUnit.Name = "lblHeatingSetTempUnit"
        Me.lblHeatingSetTempUnit.Size = New System.Drawing.Size(21, 15)
        Me.lblHeatingSetTempUnit.TabIndex = 182
        Me.lblHeatingSetTempUnit.Text = "℃"
        Me.lblHeatingSetTempUnit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'nudHeatingSetTemp
        '
        Me.nudHeatingSetTemp.InterceptArrowKeys = False
        Me.nudHeatingSetTemp.Location = New System.Drawing.Point(65, 303)
        Me.nudHeatingSetTemp.Name = "nudHeatingSetTemp"
        Me.nudHeatingSetTemp.Size = New System.Drawing.Size(50, 21)
        Me.nudHeatingSetTemp.TabIndex = 181
        Me.nudHeatingSetTemp.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudHeatingSetTemp.Value = New Decimal(New Integer() {28, 0, 0, 0})
        '
        'lblHeatingSetTemp
        '
        Me.lblHeatingSetTemp.BackColor = System.Drawing.Color.Transparent
        Me.lblHeatingSetTemp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHeatingSetTemp.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblHeatingSetTemp.Location = New System.Drawing.Point(23, 272)
        Me.lblHeatingSetTemp.Name = "lblHeatingSetTemp"
        Me.lblHeatingSetTemp.Size = New System.Drawing.Size(115, 28)
        Me.lblHeatingSetTemp.TabIndex = 180
        Me.lblHeatingSetTemp.Text = "Set Temp."
        Me.lblHeatingSetTemp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkUseAutoCurve
        '
        Me.chkUseAutoCurve.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkUseAutoCurve.Location = New System.Drawing.Point(3, 228)
        Me.chkUseAutoCurve.Margin = New System.Windows.Forms.Padding(1)
        Me.chkUseAutoCurve.Name = "chkUseAutoCurve"
        Me.chkUseAutoCurve.Size = New System.Drawing.Size(138, 42)
        Me.chkUseAutoCurve.TabIndex = 179
        Me.chkUseAutoCurve.Text = "AutoCurveを使用"
        Me.chkUseAutoCurve.UseVisualStyleBackColor = True
        '
        'lblHeatingPeriodP2
        '
        Me.lblHeatingPeriodP2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHeatingPeriodP2.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblHeatingPeriodP2.Location = New System.Drawing.Point(581, 98)
        Me.lblHeatingPeriodP2.Margin = New System.Windows.Forms.Padding(0)
        Me.lblHeatingPeriodP2.Name = "lblHeatingPeriodP2"
        Me.lblHeatingPeriodP2.Size = New System.Drawing.Size(23, 15)
        Me.lblHeatingPeriodP2.TabIndex = 178
        Me.lblHeatingPeriodP2.Text = "P2"
        Me.lblHeatingPeriodP2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHeatingPeriodP1
        '
        Me.lblHeatingPeriodP1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHeatingPeriodP1.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblHeatingPeriodP1.Location = New System.Drawing.Point(142, 100)
        Me.lblHeatingPeriodP1.Margin = New System.Windows.Forms.Padding(0)
        Me.lblHeatingPeriodP1.Name = "lblHeatingPeriodP1"
        Me.lblHeatingPeriodP1.Size = New System.Drawing.Size(23, 15)
        Me.lblHeatingPeriodP1.TabIndex = 177
        Me.lblHeatingPeriodP1.Text = "P1"
        Me.lblHeatingPeriodP1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnExtendedGraph
        '
        Me.btnExtendedGraph.BackColor = System.Drawing.Color.Transparent
        Me.btnExtendedGraph.BackgroundImage = CType(resources.GetObject("btnExtendedGraph.BackgroundImage"), System.Drawing.Image)
        Me.btnExtendedGraph.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnExtendedGraph.Location = New System.Drawing.Point(977, 34)
        Me.btnExtendedGraph.Name = "btnExtendedGraph"
        Me.btnExtendedGraph.Size = New System.Drawing.Size(28, 25)
        Me.btnExtendedGraph.TabIndex = 176
        Me.btnExtendedGraph.UseVisualStyleBackColor = False
        '
        'dtpHeatPeriodEnd2
        '
        Me.dtpHeatPeriodEnd2.Location = New System.Drawing.Point(815, 95)
        Me.dtpHeatPeriodEnd2.Name = "dtpHeatPeriodEnd2"
        Me.dtpHeatPeriodEnd2.Size = New System.Drawing.Size(190, 21)
        Me.dtpHeatPeriodEnd2.TabIndex = 163
        '
        'dtpHeatPeriodStart2
        '
        Me.dtpHeatPeriodStart2.Location = New System.Drawing.Point(606, 95)
        Me.dtpHeatPeriodStart2.Name = "dtpHeatPeriodStart2"
        Me.dtpHeatPeriodStart2.Size = New System.Drawing.Size(190, 21)
        Me.dtpHeatPeriodStart2.TabIndex = 162
        '
        'chkNightSetBack
        '
        Me.chkNightSetBack.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkNightSetBack.Location = New System.Drawing.Point(3, 197)
        Me.chkNightSetBack.Margin = New System.Windows.Forms.Padding(1)
        Me.chkNightSetBack.Name = "chkNightSetBack"
        Me.chkNightSetBack.Size = New System.Drawing.Size(138, 28)
        Me.chkNightSetBack.TabIndex = 161
        Me.chkNightSetBack.Text = "ナイトセットバック"
        Me.chkNightSetBack.UseVisualStyleBackColor = True
        '
        'chkYear
        '
        Me.chkYear.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkYear.Location = New System.Drawing.Point(3, 166)
        Me.chkYear.Margin = New System.Windows.Forms.Padding(1)
        Me.chkYear.Name = "chkYear"
        Me.chkYear.Size = New System.Drawing.Size(138, 28)
        Me.chkYear.TabIndex = 160
        Me.chkYear.Text = "通年で使用"
        Me.chkYear.UseVisualStyleBackColor = True
        '
        'shtHeatingRunTime
        '
        Me.shtHeatingRunTime.AllowDragDropRange = False
        Me.shtHeatingRunTime.AllowDropDown = True
        Me.shtHeatingRunTime.Data = CType(resources.GetObject("shtHeatingRunTime.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.shtHeatingRunTime.Location = New System.Drawing.Point(142, 123)
        Me.shtHeatingRunTime.Name = "shtHeatingRunTime"
        Me.shtHeatingRunTime.Size = New System.Drawing.Size(863, 201)
        Me.shtHeatingRunTime.SortEnabled = True
        Me.shtHeatingRunTime.SortKey = -1
        Me.shtHeatingRunTime.SortKeyCompare = ColumnCompare1
        Me.shtHeatingRunTime.SortKeyOrder = GrapeCity.Win.ElTabelleSheet.SortOrder.Ascending
        Me.shtHeatingRunTime.TabIndex = 14
        Me.shtHeatingRunTime.TransformEditor = False
        '
        'nudOutdoorTemperatureMax
        '
        Me.nudOutdoorTemperatureMax.InterceptArrowKeys = False
        Me.nudOutdoorTemperatureMax.Location = New System.Drawing.Point(888, 37)
        Me.nudOutdoorTemperatureMax.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.nudOutdoorTemperatureMax.Name = "nudOutdoorTemperatureMax"
        Me.nudOutdoorTemperatureMax.ReadOnly = True
        Me.nudOutdoorTemperatureMax.Size = New System.Drawing.Size(55, 21)
        Me.nudOutdoorTemperatureMax.TabIndex = 6
        Me.nudOutdoorTemperatureMax.TabStop = False
        Me.nudOutdoorTemperatureMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'nudOutdoorTemperatureMin
        '
        Me.nudOutdoorTemperatureMin.InterceptArrowKeys = False
        Me.nudOutdoorTemperatureMin.Location = New System.Drawing.Point(732, 37)
        Me.nudOutdoorTemperatureMin.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.nudOutdoorTemperatureMin.Name = "nudOutdoorTemperatureMin"
        Me.nudOutdoorTemperatureMin.ReadOnly = True
        Me.nudOutdoorTemperatureMin.Size = New System.Drawing.Size(55, 21)
        Me.nudOutdoorTemperatureMin.TabIndex = 5
        Me.nudOutdoorTemperatureMin.TabStop = False
        Me.nudOutdoorTemperatureMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'nudThermoOffTemperature
        '
        Me.nudThermoOffTemperature.Location = New System.Drawing.Point(393, 67)
        Me.nudThermoOffTemperature.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.nudThermoOffTemperature.Name = "nudThermoOffTemperature"
        Me.nudThermoOffTemperature.Size = New System.Drawing.Size(50, 21)
        Me.nudThermoOffTemperature.TabIndex = 4
        Me.nudThermoOffTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudThermoOffTemperature.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'nudRequiredCapacity
        '
        Me.nudRequiredCapacity.DecimalPlaces = 1
        Me.nudRequiredCapacity.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudRequiredCapacity.Location = New System.Drawing.Point(142, 67)
        Me.nudRequiredCapacity.Maximum = New Decimal(New Integer() {999, 0, 0, 65536})
        Me.nudRequiredCapacity.Name = "nudRequiredCapacity"
        Me.nudRequiredCapacity.Size = New System.Drawing.Size(55, 21)
        Me.nudRequiredCapacity.TabIndex = 2
        Me.nudRequiredCapacity.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'shtCoolingRunTime
        '
        Me.shtCoolingRunTime.AllowDragDropRange = False
        Me.shtCoolingRunTime.AllowDropDown = True
        Me.shtCoolingRunTime.Data = CType(resources.GetObject("shtCoolingRunTime.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.shtCoolingRunTime.Enabled = False
        Me.shtCoolingRunTime.Location = New System.Drawing.Point(142, 387)
        Me.shtCoolingRunTime.Name = "shtCoolingRunTime"
        Me.shtCoolingRunTime.Size = New System.Drawing.Size(863, 201)
        Me.shtCoolingRunTime.SortEnabled = True
        Me.shtCoolingRunTime.SortKey = -1
        Me.shtCoolingRunTime.SortKeyCompare = ColumnCompare2
        Me.shtCoolingRunTime.SortKeyOrder = GrapeCity.Win.ElTabelleSheet.SortOrder.Ascending
        Me.shtCoolingRunTime.TabIndex = 17
        Me.shtCoolingRunTime.TransformEditor = False
        '
        'lblOutdoorTemperatureMaxUnit
        '
        Me.lblOutdoorTemperatureMaxUnit.AutoSize = True
        Me.lblOutdoorTemperatureMaxUnit.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblOutdoorTemperatureMaxUnit.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblOutdoorTemperatureMaxUnit.Location = New System.Drawing.Point(946, 37)
        Me.lblOutdoorTemperatureMaxUnit.Name = "lblOutdoorTemperatureMaxUnit"
        Me.lblOutdoorTemperatureMaxUnit.Size = New System.Drawing.Size(21, 15)
        Me.lblOutdoorTemperatureMaxUnit.TabIndex = 143
        Me.lblOutdoorTemperatureMaxUnit.Text = "℃"
        Me.lblOutdoorTemperatureMaxUnit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblOutdoorTemperatureMax
        '
        Me.lblOutdoorTemperatureMax.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblOutdoorTemperatureMax.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblOutdoorTemperatureMax.Location = New System.Drawing.Point(815, 38)
        Me.lblOutdoorTemperatureMax.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.lblOutdoorTemperatureMax.Name = "lblOutdoorTemperatureMax"
        Me.lblOutdoorTemperatureMax.Size = New System.Drawing.Size(70, 19)
        Me.lblOutdoorTemperatureMax.TabIndex = 142
        Me.lblOutdoorTemperatureMax.Text = "Max"
        Me.lblOutdoorTemperatureMax.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblOutdoorTemperatureMinUnit
        '
        Me.lblOutdoorTemperatureMinUnit.AutoSize = True
        Me.lblOutdoorTemperatureMinUnit.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblOutdoorTemperatureMinUnit.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblOutdoorTemperatureMinUnit.Location = New System.Drawing.Point(789, 37)
        Me.lblOutdoorTemperatureMinUnit.Name = "lblOutdoorTemperatureMinUnit"
        Me.lblOutdoorTemperatureMinUnit.Size = New System.Drawing.Size(21, 15)
        Me.lblOutdoorTemperatureMinUnit.TabIndex = 140
        Me.lblOutdoorTemperatureMinUnit.Text = "℃"
        Me.lblOutdoorTemperatureMinUnit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblOutdoorTemperatureMin
        '
        Me.lblOutdoorTemperatureMin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblOutdoorTemperatureMin.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblOutdoorTemperatureMin.Location = New System.Drawing.Point(659, 38)
        Me.lblOutdoorTemperatureMin.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.lblOutdoorTemperatureMin.Name = "lblOutdoorTemperatureMin"
        Me.lblOutdoorTemperatureMin.Size = New System.Drawing.Size(70, 19)
        Me.lblOutdoorTemperatureMin.TabIndex = 139
        Me.lblOutdoorTemperatureMin.Text = "Min"
        Me.lblOutdoorTemperatureMin.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblOutdoorTemperature
        '
        Me.lblOutdoorTemperature.BackColor = System.Drawing.Color.Transparent
        Me.lblOutdoorTemperature.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblOutdoorTemperature.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblOutdoorTemperature.Location = New System.Drawing.Point(495, 33)
        Me.lblOutdoorTemperature.Name = "lblOutdoorTemperature"
        Me.lblOutdoorTemperature.Size = New System.Drawing.Size(160, 28)
        Me.lblOutdoorTemperature.TabIndex = 137
        Me.lblOutdoorTemperature.Text = "室外気温"
        Me.lblOutdoorTemperature.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblThermoOffTemperatureUnit
        '
        Me.lblThermoOffTemperatureUnit.AutoSize = True
        Me.lblThermoOffTemperatureUnit.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblThermoOffTemperatureUnit.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblThermoOffTemperatureUnit.Location = New System.Drawing.Point(445, 67)
        Me.lblThermoOffTemperatureUnit.Name = "lblThermoOffTemperatureUnit"
        Me.lblThermoOffTemperatureUnit.Size = New System.Drawing.Size(21, 15)
        Me.lblThermoOffTemperatureUnit.TabIndex = 124
        Me.lblThermoOffTemperatureUnit.Text = "℃"
        Me.lblThermoOffTemperatureUnit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblThermoOffTemperature
        '
        Me.lblThermoOffTemperature.BackColor = System.Drawing.Color.Transparent
        Me.lblThermoOffTemperature.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblThermoOffTemperature.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblThermoOffTemperature.Location = New System.Drawing.Point(229, 63)
        Me.lblThermoOffTemperature.Name = "lblThermoOffTemperature"
        Me.lblThermoOffTemperature.Size = New System.Drawing.Size(160, 28)
        Me.lblThermoOffTemperature.TabIndex = 122
        Me.lblThermoOffTemperature.Text = "サーモOFF温度"
        Me.lblThermoOffTemperature.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRequiredCapacityUnit
        '
        Me.lblRequiredCapacityUnit.AutoSize = True
        Me.lblRequiredCapacityUnit.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRequiredCapacityUnit.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblRequiredCapacityUnit.Location = New System.Drawing.Point(199, 67)
        Me.lblRequiredCapacityUnit.Name = "lblRequiredCapacityUnit"
        Me.lblRequiredCapacityUnit.Size = New System.Drawing.Size(24, 15)
        Me.lblRequiredCapacityUnit.TabIndex = 112
        Me.lblRequiredCapacityUnit.Text = "kW"
        Me.lblRequiredCapacityUnit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRequiredCapacity
        '
        Me.lblRequiredCapacity.BackColor = System.Drawing.Color.Transparent
        Me.lblRequiredCapacity.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRequiredCapacity.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblRequiredCapacity.Location = New System.Drawing.Point(3, 63)
        Me.lblRequiredCapacity.Name = "lblRequiredCapacity"
        Me.lblRequiredCapacity.Size = New System.Drawing.Size(135, 28)
        Me.lblRequiredCapacity.TabIndex = 110
        Me.lblRequiredCapacity.Text = "要求能力"
        Me.lblRequiredCapacity.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkUseCooling
        '
        Me.chkUseCooling.AutoSize = True
        Me.chkUseCooling.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkUseCooling.Location = New System.Drawing.Point(3, 336)
        Me.chkUseCooling.Name = "chkUseCooling"
        Me.chkUseCooling.Size = New System.Drawing.Size(102, 17)
        Me.chkUseCooling.TabIndex = 107
        Me.chkUseCooling.Text = "冷房を使用する"
        Me.chkUseCooling.UseVisualStyleBackColor = True
        '
        'dtpCoolPeriodEnd
        '
        Me.dtpCoolPeriodEnd.Enabled = False
        Me.dtpCoolPeriodEnd.Location = New System.Drawing.Point(376, 360)
        Me.dtpCoolPeriodEnd.Name = "dtpCoolPeriodEnd"
        Me.dtpCoolPeriodEnd.Size = New System.Drawing.Size(190, 21)
        Me.dtpCoolPeriodEnd.TabIndex = 16
        '
        'dtpCoolPeriodStart
        '
        Me.dtpCoolPeriodStart.Enabled = False
        Me.dtpCoolPeriodStart.Location = New System.Drawing.Point(167, 360)
        Me.dtpCoolPeriodStart.Name = "dtpCoolPeriodStart"
        Me.dtpCoolPeriodStart.Size = New System.Drawing.Size(190, 21)
        Me.dtpCoolPeriodStart.TabIndex = 15
        '
        'lblCoolingRunTime
        '
        Me.lblCoolingRunTime.BackColor = System.Drawing.Color.Transparent
        Me.lblCoolingRunTime.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCoolingRunTime.Enabled = False
        Me.lblCoolingRunTime.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblCoolingRunTime.Location = New System.Drawing.Point(3, 387)
        Me.lblCoolingRunTime.Name = "lblCoolingRunTime"
        Me.lblCoolingRunTime.Size = New System.Drawing.Size(135, 42)
        Me.lblCoolingRunTime.TabIndex = 79
        Me.lblCoolingRunTime.Text = "冷房運転時間"
        Me.lblCoolingRunTime.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCoolingPeriod
        '
        Me.lblCoolingPeriod.BackColor = System.Drawing.Color.Transparent
        Me.lblCoolingPeriod.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCoolingPeriod.Enabled = False
        Me.lblCoolingPeriod.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblCoolingPeriod.Location = New System.Drawing.Point(3, 356)
        Me.lblCoolingPeriod.Name = "lblCoolingPeriod"
        Me.lblCoolingPeriod.Size = New System.Drawing.Size(135, 28)
        Me.lblCoolingPeriod.TabIndex = 78
        Me.lblCoolingPeriod.Text = "冷房期間"
        Me.lblCoolingPeriod.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dtpHeatPeriodEnd
        '
        Me.dtpHeatPeriodEnd.Location = New System.Drawing.Point(376, 97)
        Me.dtpHeatPeriodEnd.Name = "dtpHeatPeriodEnd"
        Me.dtpHeatPeriodEnd.Size = New System.Drawing.Size(190, 21)
        Me.dtpHeatPeriodEnd.TabIndex = 13
        '
        'dtpHeatPeriodStart
        '
        Me.dtpHeatPeriodStart.Location = New System.Drawing.Point(167, 97)
        Me.dtpHeatPeriodStart.Name = "dtpHeatPeriodStart"
        Me.dtpHeatPeriodStart.Size = New System.Drawing.Size(190, 21)
        Me.dtpHeatPeriodStart.TabIndex = 12
        '
        'cboCity
        '
        Me.cboCity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCity.Enabled = False
        Me.cboCity.FormattingEnabled = True
        Me.cboCity.Location = New System.Drawing.Point(142, 37)
        Me.cboCity.Name = "cboCity"
        Me.cboCity.Size = New System.Drawing.Size(345, 21)
        Me.cboCity.TabIndex = 1
        '
        'cboCountry
        '
        Me.cboCountry.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCountry.FormattingEnabled = True
        Me.cboCountry.Location = New System.Drawing.Point(142, 7)
        Me.cboCountry.Name = "cboCountry"
        Me.cboCountry.Size = New System.Drawing.Size(345, 21)
        Me.cboCountry.TabIndex = 0
        '
        'lblHeatingRunTime
        '
        Me.lblHeatingRunTime.BackColor = System.Drawing.Color.Transparent
        Me.lblHeatingRunTime.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHeatingRunTime.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblHeatingRunTime.Location = New System.Drawing.Point(3, 123)
        Me.lblHeatingRunTime.Name = "lblHeatingRunTime"
        Me.lblHeatingRunTime.Size = New System.Drawing.Size(135, 42)
        Me.lblHeatingRunTime.TabIndex = 33
        Me.lblHeatingRunTime.Text = "暖房運転時間"
        Me.lblHeatingRunTime.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHeatingPeriod
        '
        Me.lblHeatingPeriod.BackColor = System.Drawing.Color.Transparent
        Me.lblHeatingPeriod.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHeatingPeriod.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblHeatingPeriod.Location = New System.Drawing.Point(3, 93)
        Me.lblHeatingPeriod.Name = "lblHeatingPeriod"
        Me.lblHeatingPeriod.Size = New System.Drawing.Size(135, 28)
        Me.lblHeatingPeriod.TabIndex = 32
        Me.lblHeatingPeriod.Text = "暖房期間"
        Me.lblHeatingPeriod.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCity
        '
        Me.lblCity.BackColor = System.Drawing.Color.Transparent
        Me.lblCity.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCity.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblCity.Location = New System.Drawing.Point(3, 33)
        Me.lblCity.Name = "lblCity"
        Me.lblCity.Size = New System.Drawing.Size(135, 28)
        Me.lblCity.TabIndex = 31
        Me.lblCity.Text = "都市"
        Me.lblCity.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCountry
        '
        Me.lblCountry.BackColor = System.Drawing.Color.Transparent
        Me.lblCountry.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCountry.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblCountry.Location = New System.Drawing.Point(3, 3)
        Me.lblCountry.Name = "lblCountry"
        Me.lblCountry.Size = New System.Drawing.Size(135, 28)
        Me.lblCountry.TabIndex = 30
        Me.lblCountry.Text = "国"
        Me.lblCountry.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCoolPeriodBetween
        '
        Me.lblCoolPeriodBetween.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCoolPeriodBetween.Enabled = False
        Me.lblCoolPeriodBetween.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCoolPeriodBetween.Location = New System.Drawing.Point(357, 363)
        Me.lblCoolPeriodBetween.Name = "lblCoolPeriodBetween"
        Me.lblCoolPeriodBetween.Size = New System.Drawing.Size(19, 14)
        Me.lblCoolPeriodBetween.TabIndex = 81
        Me.lblCoolPeriodBetween.Text = "〜"
        Me.lblCoolPeriodBetween.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHeatPeriodBetween2
        '
        Me.lblHeatPeriodBetween2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHeatPeriodBetween2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeatPeriodBetween2.Location = New System.Drawing.Point(796, 98)
        Me.lblHeatPeriodBetween2.Name = "lblHeatPeriodBetween2"
        Me.lblHeatPeriodBetween2.Size = New System.Drawing.Size(19, 14)
        Me.lblHeatPeriodBetween2.TabIndex = 164
        Me.lblHeatPeriodBetween2.Text = "〜"
        Me.lblHeatPeriodBetween2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHeatPeriodBetween
        '
        Me.lblHeatPeriodBetween.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHeatPeriodBetween.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeatPeriodBetween.Location = New System.Drawing.Point(357, 100)
        Me.lblHeatPeriodBetween.Name = "lblHeatPeriodBetween"
        Me.lblHeatPeriodBetween.Size = New System.Drawing.Size(19, 14)
        Me.lblHeatPeriodBetween.TabIndex = 47
        Me.lblHeatPeriodBetween.Text = "〜"
        Me.lblHeatPeriodBetween.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tpgDeviceInformation
        '
        Me.tpgDeviceInformation.Controls.Add(Me.picGraphHelp)
        Me.tpgDeviceInformation.Controls.Add(Me.tctAutoCurve)
        Me.tpgDeviceInformation.Controls.Add(Me.tctMonthy)
        Me.tpgDeviceInformation.Controls.Add(Me.shtSelectUnit)
        Me.tpgDeviceInformation.Controls.Add(Me.lblConditionInformation1)
        Me.tpgDeviceInformation.Controls.Add(Me.lblSystemLine2)
        Me.tpgDeviceInformation.Controls.Add(Me.lblSystemLine1)
        Me.tpgDeviceInformation.Controls.Add(Me.lblOtherUnit)
        Me.tpgDeviceInformation.Controls.Add(Me.tctSystem)
        Me.tpgDeviceInformation.Location = New System.Drawing.Point(4, 22)
        Me.tpgDeviceInformation.Margin = New System.Windows.Forms.Padding(1)
        Me.tpgDeviceInformation.Name = "tpgDeviceInformation"
        Me.tpgDeviceInformation.Size = New System.Drawing.Size(1008, 593)
        Me.tpgDeviceInformation.TabIndex = 1
        Me.tpgDeviceInformation.Text = "機器情報"
        Me.tpgDeviceInformation.UseVisualStyleBackColor = True
        '
        'picGraphHelp
        '
        Me.picGraphHelp.BackColor = System.Drawing.Color.Transparent
        Me.picGraphHelp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.picGraphHelp.Cursor = System.Windows.Forms.Cursors.Help
        Me.picGraphHelp.Image = My.Resources.Resources.HelpUp
        Me.picGraphHelp.Location = New System.Drawing.Point(328, 271)
        Me.picGraphHelp.Name = "picGraphHelp"
        Me.picGraphHelp.Size = New System.Drawing.Size(22, 22)
        Me.picGraphHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picGraphHelp.TabIndex = 169
        Me.picGraphHelp.TabStop = False
        '
        'tctAutoCurve
        '
        Me.tctAutoCurve.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.tctAutoCurve.Aspect.Chart3DPercent = 30
        Me.tctAutoCurve.Aspect.Orthogonal = False
        Me.tctAutoCurve.Aspect.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias
        Me.tctAutoCurve.Aspect.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.tctAutoCurve.Aspect.View3D = False
        Me.tctAutoCurve.Aspect.ZOffset = 0
        Me.tctAutoCurve.Aspect.Zoom = 104
        Me.tctAutoCurve.Aspect.ZoomFloat = 104.0R
        '
        'tctAutoCurve.Axes.Bottom
        '
        Me.tctAutoCurve.Axes.Bottom.Automatic = False
        Me.tctAutoCurve.Axes.Bottom.AutomaticMaximum = False
        Me.tctAutoCurve.Axes.Bottom.AutomaticMinimum = False
        Me.tctAutoCurve.Axes.Bottom.AxisPen.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctAutoCurve.Axes.Bottom.Grid.Color = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.tctAutoCurve.Axes.Bottom.Grid.Style = System.Drawing.Drawing2D.DashStyle.Dot
        Me.tctAutoCurve.Axes.Bottom.Increment = 1
        Me.tctAutoCurve.Axes.Bottom.Labels.DateTimeFormat = "yyyy/mm/dd"
        Me.tctAutoCurve.Axes.Bottom.Labels.Font.Name = "Arial"
        Me.tctAutoCurve.Axes.Bottom.Labels.Separation = 30
        Me.tctAutoCurve.Axes.Bottom.Maximum = 20
        Me.tctAutoCurve.Axes.Bottom.MaximumOffset = 7
        Me.tctAutoCurve.Axes.Bottom.Minimum = -20
        Me.tctAutoCurve.Axes.Bottom.MinimumOffset = 6
        Me.tctAutoCurve.Axes.Bottom.RelativePosition = 5
        Me.tctAutoCurve.Axes.Bottom.Ticks.Length = 10
        Me.tctAutoCurve.Axes.Bottom.TicksInner.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctAutoCurve.Axes.Bottom.TicksInner.Visible = True
        Me.tctAutoCurve.Axes.Bottom.Title.Caption = "気温"
        Me.tctAutoCurve.Axes.Bottom.Title.Font.Name = "Arial"
        Me.tctAutoCurve.Axes.Bottom.Title.Lines = New String() {"気温"}
        Me.tctAutoCurve.Axes.Bottom.Title.Transparent = True
        '
        'tctAutoCurve.Axes.Depth
        '
        Me.tctAutoCurve.Axes.Depth.AxisPen.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctAutoCurve.Axes.Depth.Grid.Color = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.tctAutoCurve.Axes.Depth.Grid.Style = System.Drawing.Drawing2D.DashStyle.Dot
        Me.tctAutoCurve.Axes.Depth.Labels.Font.Name = "Arial"
        Me.tctAutoCurve.Axes.Depth.Ticks.Length = 2
        Me.tctAutoCurve.Axes.Depth.TicksInner.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctAutoCurve.Axes.Depth.TicksInner.Visible = True
        Me.tctAutoCurve.Axes.Depth.Title.Font.Name = "Arial"
        Me.tctAutoCurve.Axes.Depth.Title.Transparent = True
        '
        'tctAutoCurve.Axes.DepthTop
        '
        Me.tctAutoCurve.Axes.DepthTop.AxisPen.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctAutoCurve.Axes.DepthTop.Grid.Color = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.tctAutoCurve.Axes.DepthTop.Grid.Style = System.Drawing.Drawing2D.DashStyle.Dot
        Me.tctAutoCurve.Axes.DepthTop.Labels.Font.Name = "Arial"
        Me.tctAutoCurve.Axes.DepthTop.Ticks.Length = 2
        Me.tctAutoCurve.Axes.DepthTop.TicksInner.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctAutoCurve.Axes.DepthTop.TicksInner.Visible = True
        Me.tctAutoCurve.Axes.DepthTop.Title.Font.Name = "Arial"
        Me.tctAutoCurve.Axes.DepthTop.Title.Transparent = True
        '
        'tctAutoCurve.Axes.Left
        '
        Me.tctAutoCurve.Axes.Left.Automatic = False
        Me.tctAutoCurve.Axes.Left.AutomaticMaximum = False
        Me.tctAutoCurve.Axes.Left.AutomaticMinimum = False
        Me.tctAutoCurve.Axes.Left.AxisPen.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctAutoCurve.Axes.Left.Grid.Color = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.tctAutoCurve.Axes.Left.Grid.Style = System.Drawing.Drawing2D.DashStyle.Dot
        Me.tctAutoCurve.Axes.Left.Increment = 1
        Me.tctAutoCurve.Axes.Left.Labels.Font.Name = "Arial"
        Me.tctAutoCurve.Axes.Left.Maximum = 55
        Me.tctAutoCurve.Axes.Left.MaximumOffset = 5
        Me.tctAutoCurve.Axes.Left.Minimum = 20
        Me.tctAutoCurve.Axes.Left.MinimumOffset = 14
        Me.tctAutoCurve.Axes.Left.RelativePosition = 2
        Me.tctAutoCurve.Axes.Left.Ticks.Length = 2
        Me.tctAutoCurve.Axes.Left.TicksInner.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctAutoCurve.Axes.Left.TicksInner.Visible = True
        Me.tctAutoCurve.Axes.Left.Title.Caption = "水温"
        Me.tctAutoCurve.Axes.Left.Title.Font.Name = "Arial"
        Me.tctAutoCurve.Axes.Left.Title.Lines = New String() {"水温"}
        Me.tctAutoCurve.Axes.Left.Title.Transparent = True
        '
        'tctAutoCurve.Axes.Right
        '
        Me.tctAutoCurve.Axes.Right.AxisPen.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctAutoCurve.Axes.Right.Grid.Color = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.tctAutoCurve.Axes.Right.Grid.Style = System.Drawing.Drawing2D.DashStyle.Dot
        Me.tctAutoCurve.Axes.Right.Labels.Font.Name = "Arial"
        Me.tctAutoCurve.Axes.Right.Ticks.Length = 2
        Me.tctAutoCurve.Axes.Right.TicksInner.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctAutoCurve.Axes.Right.TicksInner.Visible = True
        Me.tctAutoCurve.Axes.Right.Title.Font.Name = "Arial"
        Me.tctAutoCurve.Axes.Right.Title.Transparent = True
        Me.tctAutoCurve.Axes.Right.Visible = False
        '
        'tctAutoCurve.Axes.Top
        '
        Me.tctAutoCurve.Axes.Top.AxisPen.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctAutoCurve.Axes.Top.Grid.Color = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.tctAutoCurve.Axes.Top.Grid.Style = System.Drawing.Drawing2D.DashStyle.Dot
        Me.tctAutoCurve.Axes.Top.Labels.DateTimeFormat = "yyyy/MM/dd"
        Me.tctAutoCurve.Axes.Top.Labels.Font.Name = "Arial"
        Me.tctAutoCurve.Axes.Top.Ticks.Length = 2
        Me.tctAutoCurve.Axes.Top.TicksInner.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctAutoCurve.Axes.Top.TicksInner.Visible = True
        Me.tctAutoCurve.Axes.Top.Title.Font.Name = "Arial"
        Me.tctAutoCurve.Axes.Top.Title.Transparent = True
        Me.tctAutoCurve.Axes.Top.Visible = False
        Me.tctAutoCurve.BackColor = System.Drawing.Color.Transparent
        Me.tctAutoCurve.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.tctAutoCurve.Footer.Font.Name = "Tahoma"
        Me.tctAutoCurve.Header.Brush.Gradient.EndColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctAutoCurve.Header.Brush.Gradient.MiddleColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctAutoCurve.Header.Brush.Gradient.SigmaFocus = 0.0!
        Me.tctAutoCurve.Header.Brush.Gradient.SigmaScale = 0.0!
        Me.tctAutoCurve.Header.Brush.Gradient.StartColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tctAutoCurve.Header.Font.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tctAutoCurve.Header.Font.Name = "Arial"
        Me.tctAutoCurve.Header.Lines = New String() {""}
        Me.tctAutoCurve.Header.Pen.Visible = False
        Me.tctAutoCurve.Legend.Alignment = Steema.TeeChart.LegendAlignments.Bottom
        Me.tctAutoCurve.Legend.Brush.Gradient.EndColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctAutoCurve.Legend.Brush.Gradient.MiddleColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctAutoCurve.Legend.Brush.Gradient.SigmaFocus = 0.0!
        Me.tctAutoCurve.Legend.Brush.Gradient.SigmaScale = 0.0!
        Me.tctAutoCurve.Legend.Brush.Gradient.StartColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tctAutoCurve.Legend.Font.Name = "Arial"
        Me.tctAutoCurve.Legend.LegendStyle = Steema.TeeChart.LegendStyles.Series
        Me.tctAutoCurve.Legend.Title.Font.Name = "Tahoma"
        Me.tctAutoCurve.Location = New System.Drawing.Point(3, 275)
        Me.tctAutoCurve.Name = "tctAutoCurve"
        Me.tctAutoCurve.Panel.Bevel.Outer = Steema.TeeChart.Drawing.BevelStyles.None
        Me.tctAutoCurve.Panel.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tctAutoCurve.Panel.Brush.Gradient.EndColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctAutoCurve.Panel.Brush.Gradient.MiddleColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctAutoCurve.Panel.Brush.Gradient.SigmaFocus = 0.0!
        Me.tctAutoCurve.Panel.Brush.Gradient.SigmaScale = 0.0!
        Me.tctAutoCurve.Panel.Brush.Gradient.StartColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tctAutoCurve.Panel.Brush.Gradient.UseMiddle = False
        Me.tctAutoCurve.Panel.Brush.Gradient.Visible = False
        Me.tctAutoCurve.Panel.MarginBottom = 0
        Me.tctAutoCurve.Panel.MarginLeft = 0
        Me.tctAutoCurve.Panel.MarginTop = 0
        Me.tctAutoCurve.Panel.Pen.Color = System.Drawing.Color.FromArgb(CType(CType(41, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.tctAutoCurve.Panel.Pen.Width = 3
        Me.tctAutoCurve.Panning.Allow = Steema.TeeChart.ScrollModes.None
        Me.tctAutoCurve.Series.Add(Me.linAutoCurve)
        Me.tctAutoCurve.Series.Add(Me.iptT1AirTemperature)
        Me.tctAutoCurve.Series.Add(Me.iptT3AirTemperature)
        Me.tctAutoCurve.Series.Add(Me.iptWaterTemperatureLow)
        Me.tctAutoCurve.Series.Add(Me.iptT1WaterTemperature)
        Me.tctAutoCurve.Series.Add(Me.iptWaterTemperatureMiddle)
        Me.tctAutoCurve.Series.Add(Me.iptT3WaterTemperature)
        Me.tctAutoCurve.Series.Add(Me.iptWaterTemperatureHigh)
        Me.tctAutoCurve.Size = New System.Drawing.Size(330, 325)
        Me.tctAutoCurve.SubFooter.Font.Name = "Tahoma"
        Me.tctAutoCurve.SubHeader.Font.Name = "Tahoma"
        Me.tctAutoCurve.TabIndex = 164
        Me.tctAutoCurve.Tools.Add(Me.dgpWaterTemperatureLow)
        Me.tctAutoCurve.Tools.Add(Me.dgpT1WaterTemperature)
        Me.tctAutoCurve.Tools.Add(Me.dgpWaterTemperatureMiddle)
        Me.tctAutoCurve.Tools.Add(Me.dgpT3WaterTemperature)
        Me.tctAutoCurve.Tools.Add(Me.dgpWaterTemperatureHigh)
        Me.tctAutoCurve.Tools.Add(Me.dgpT1AirTemperature)
        Me.tctAutoCurve.Tools.Add(Me.dgpT3AirTemperature)
        '
        'tctAutoCurve.Walls.Back
        '
        Me.tctAutoCurve.Walls.Back.Brush.Gradient.EndColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctAutoCurve.Walls.Back.Brush.Gradient.MiddleColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctAutoCurve.Walls.Back.Brush.Gradient.SigmaFocus = 0.0!
        Me.tctAutoCurve.Walls.Back.Brush.Gradient.SigmaScale = 0.0!
        Me.tctAutoCurve.Walls.Back.Brush.Gradient.StartColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tctAutoCurve.Walls.Back.Brush.Gradient.Visible = False
        Me.tctAutoCurve.Walls.Back.Brush.Visible = False
        Me.tctAutoCurve.Walls.Back.Transparent = True
        Me.tctAutoCurve.Walls.Back.Visible = False
        '
        'tctAutoCurve.Walls.Bottom
        '
        Me.tctAutoCurve.Walls.Bottom.Brush.Gradient.EndColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctAutoCurve.Walls.Bottom.Brush.Gradient.MiddleColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctAutoCurve.Walls.Bottom.Brush.Gradient.SigmaFocus = 0.0!
        Me.tctAutoCurve.Walls.Bottom.Brush.Gradient.SigmaScale = 0.0!
        Me.tctAutoCurve.Walls.Bottom.Brush.Gradient.StartColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        '
        'tctAutoCurve.Walls.Left
        '
        Me.tctAutoCurve.Walls.Left.Brush.Gradient.EndColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctAutoCurve.Walls.Left.Brush.Gradient.MiddleColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctAutoCurve.Walls.Left.Brush.Gradient.SigmaFocus = 0.0!
        Me.tctAutoCurve.Walls.Left.Brush.Gradient.SigmaScale = 0.0!
        Me.tctAutoCurve.Walls.Left.Brush.Gradient.StartColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        '
        'tctAutoCurve.Walls.Right
        '
        Me.tctAutoCurve.Walls.Right.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tctAutoCurve.Walls.Right.Brush.Gradient.EndColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctAutoCurve.Walls.Right.Brush.Gradient.MiddleColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctAutoCurve.Walls.Right.Brush.Gradient.SigmaFocus = 0.0!
        Me.tctAutoCurve.Walls.Right.Brush.Gradient.SigmaScale = 0.0!
        Me.tctAutoCurve.Walls.Right.Brush.Gradient.StartColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tctAutoCurve.Walls.Right.Visible = True
        Me.tctAutoCurve.Walls.Visible = False
        '
        'linAutoCurve
        '
        Me.linAutoCurve.Color = System.Drawing.Color.FromArgb(CType(CType(68, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.linAutoCurve.ColorEach = False
        Me.linAutoCurve.Depth = 0
        Me.linAutoCurve.LinePen.Color = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.linAutoCurve.LinePen.Width = 2
        Me.linAutoCurve.Marks.Arrow.Visible = False
        Me.linAutoCurve.Marks.ArrowLength = 0
        Me.linAutoCurve.Marks.Callout.ArrowHead = Steema.TeeChart.Styles.ArrowHeadStyles.None
        Me.linAutoCurve.Marks.Callout.ArrowHeadSize = 0
        Me.linAutoCurve.Marks.Callout.Brush.Color = System.Drawing.Color.Black
        Me.linAutoCurve.Marks.Callout.Distance = 8
        Me.linAutoCurve.Marks.Callout.Draw3D = False
        Me.linAutoCurve.Marks.Callout.Length = 0
        Me.linAutoCurve.Marks.Callout.Series = Me.linAutoCurve
        Me.linAutoCurve.Marks.Callout.Style = Steema.TeeChart.Styles.PointerStyles.Rectangle
        Me.linAutoCurve.Marks.Callout.Visible = False
        Me.linAutoCurve.Marks.Font.Name = "Arial"
        Me.linAutoCurve.Marks.Series = Me.linAutoCurve
        Me.linAutoCurve.Marks.ShapeStyle = Steema.TeeChart.Drawing.TextShapeStyle.RoundRectangle
        Me.linAutoCurve.Marks.Style = Steema.TeeChart.Styles.MarksStyles.Value
        Me.linAutoCurve.Marks.Visible = True
        Me.linAutoCurve.SeriesData = resources.GetString("linAutoCurve.SeriesData")
        Me.linAutoCurve.ShowInLegend = False
        Me.linAutoCurve.Title = "linAutoCurve"
        Me.linAutoCurve.TreatNulls = Steema.TeeChart.Styles.TreatNullsStyle.Ignore
        Me.linAutoCurve.XValues.DataMember = "X"
        Me.linAutoCurve.XValues.Order = Steema.TeeChart.Styles.ValueListOrder.Ascending
        Me.linAutoCurve.YValues.DataMember = "Y"
        '
        'iptT1AirTemperature
        '
        Me.iptT1AirTemperature.Color = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.iptT1AirTemperature.ColorEach = False
        Me.iptT1AirTemperature.Marks.Arrow.Visible = False
        Me.iptT1AirTemperature.Marks.ArrowLength = -35
        Me.iptT1AirTemperature.Marks.Callout.ArrowHead = Steema.TeeChart.Styles.ArrowHeadStyles.None
        Me.iptT1AirTemperature.Marks.Callout.ArrowHeadSize = 0
        Me.iptT1AirTemperature.Marks.Callout.Brush.Color = System.Drawing.Color.Black
        Me.iptT1AirTemperature.Marks.Callout.Distance = 0
        Me.iptT1AirTemperature.Marks.Callout.Draw3D = False
        Me.iptT1AirTemperature.Marks.Callout.Length = -35
        Me.iptT1AirTemperature.Marks.Callout.Series = Me.iptT1AirTemperature
        Me.iptT1AirTemperature.Marks.Callout.Style = Steema.TeeChart.Styles.PointerStyles.Rectangle
        Me.iptT1AirTemperature.Marks.Callout.Visible = False
        Me.iptT1AirTemperature.Marks.Font.Name = "Arial"
        Me.iptT1AirTemperature.Marks.Series = Me.iptT1AirTemperature
        Me.iptT1AirTemperature.Marks.Shadow.Visible = False
        Me.iptT1AirTemperature.Marks.Style = Steema.TeeChart.Styles.MarksStyles.XValue
        Me.iptT1AirTemperature.Marks.Visible = True
        Me.iptT1AirTemperature.Pointer.Brush.ForegroundColor = System.Drawing.Color.Empty
        Me.iptT1AirTemperature.Pointer.Brush.Gradient.EndColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.iptT1AirTemperature.Pointer.Brush.Gradient.MiddleColor = System.Drawing.Color.Empty
        Me.iptT1AirTemperature.Pointer.Brush.Gradient.StartColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.iptT1AirTemperature.Pointer.Brush.Gradient.Visible = True
        Me.iptT1AirTemperature.Pointer.Brush.Solid = False
        Me.iptT1AirTemperature.Pointer.Brush.Style = System.Drawing.Drawing2D.HatchStyle.Sphere
        Me.iptT1AirTemperature.Pointer.Dark3D = False
        Me.iptT1AirTemperature.Pointer.Draw3D = False
        Me.iptT1AirTemperature.Pointer.HorizSize = 5
        Me.iptT1AirTemperature.Pointer.Series = Me.iptT1AirTemperature
        Me.iptT1AirTemperature.Pointer.Style = Steema.TeeChart.Styles.PointerStyles.Triangle
        Me.iptT1AirTemperature.Pointer.VertSize = 5
        Me.iptT1AirTemperature.PointImage = Nothing
        Me.iptT1AirTemperature.SeriesData = "PFRlZURhdGFTZXQ+DQogIDxUZWVEYXRhVGFibGU+DQogICAgPFg+LTEwPC9YPg0KICAgIDxZPjE5PC9ZPg0K" & _
            "ICA8L1RlZURhdGFUYWJsZT4NCjwvVGVlRGF0YVNldD4="
        Me.iptT1AirTemperature.ShowInLegend = False
        Me.iptT1AirTemperature.Title = "iptT1AirTemperature"
        Me.iptT1AirTemperature.Transparent = True
        Me.iptT1AirTemperature.XValues.DataMember = "X"
        Me.iptT1AirTemperature.XValues.Order = Steema.TeeChart.Styles.ValueListOrder.Ascending
        Me.iptT1AirTemperature.YValues.DataMember = "Y"
        '
        'iptT3AirTemperature
        '
        Me.iptT3AirTemperature.Color = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.iptT3AirTemperature.ColorEach = False
        Me.iptT3AirTemperature.Marks.Arrow.Visible = False
        Me.iptT3AirTemperature.Marks.ArrowLength = -35
        Me.iptT3AirTemperature.Marks.Callout.ArrowHead = Steema.TeeChart.Styles.ArrowHeadStyles.None
        Me.iptT3AirTemperature.Marks.Callout.ArrowHeadSize = 0
        Me.iptT3AirTemperature.Marks.Callout.Brush.Color = System.Drawing.Color.Black
        Me.iptT3AirTemperature.Marks.Callout.Dark3D = False
        Me.iptT3AirTemperature.Marks.Callout.Distance = 0
        Me.iptT3AirTemperature.Marks.Callout.Draw3D = False
        Me.iptT3AirTemperature.Marks.Callout.Length = -35
        Me.iptT3AirTemperature.Marks.Callout.Series = Me.iptT3AirTemperature
        Me.iptT3AirTemperature.Marks.Callout.Style = Steema.TeeChart.Styles.PointerStyles.Circle
        Me.iptT3AirTemperature.Marks.Callout.Visible = False
        Me.iptT3AirTemperature.Marks.Font.Name = "Arial"
        Me.iptT3AirTemperature.Marks.Series = Me.iptT3AirTemperature
        Me.iptT3AirTemperature.Marks.Shadow.Visible = False
        Me.iptT3AirTemperature.Marks.Style = Steema.TeeChart.Styles.MarksStyles.XValue
        Me.iptT3AirTemperature.Marks.Visible = True
        Me.iptT3AirTemperature.Pointer.Brush.ForegroundColor = System.Drawing.Color.Empty
        Me.iptT3AirTemperature.Pointer.Brush.Gradient.EndColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.iptT3AirTemperature.Pointer.Brush.Gradient.MiddleColor = System.Drawing.Color.Empty
        Me.iptT3AirTemperature.Pointer.Brush.Gradient.StartColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.iptT3AirTemperature.Pointer.Brush.Gradient.Visible = True
        Me.iptT3AirTemperature.Pointer.Brush.Solid = False
        Me.iptT3AirTemperature.Pointer.Brush.Style = System.Drawing.Drawing2D.HatchStyle.Sphere
        Me.iptT3AirTemperature.Pointer.Dark3D = False
        Me.iptT3AirTemperature.Pointer.Draw3D = False
        Me.iptT3AirTemperature.Pointer.HorizSize = 5
        Me.iptT3AirTemperature.Pointer.Series = Me.iptT3AirTemperature
        Me.iptT3AirTemperature.Pointer.Style = Steema.TeeChart.Styles.PointerStyles.Triangle
        Me.iptT3AirTemperature.Pointer.VertSize = 5
        Me.iptT3AirTemperature.PointImage = Nothing
        Me.iptT3AirTemperature.SeriesData = "PFRlZURhdGFTZXQ+DQogIDxUZWVEYXRhVGFibGU+DQogICAgPFg+MTA8L1g+DQogICAgPFk+MTk8L1k+DQo" & _
            "gIDwvVGVlRGF0YVRhYmxlPg0KPC9UZWVEYXRhU2V0Pg=="
        Me.iptT3AirTemperature.ShowInLegend = False
        Me.iptT3AirTemperature.Title = "iptT3AirTemperature"
        Me.iptT3AirTemperature.Transparent = True
        Me.iptT3AirTemperature.XValues.DataMember = "X"
        Me.iptT3AirTemperature.XValues.Order = Steema.TeeChart.Styles.ValueListOrder.Ascending
        Me.iptT3AirTemperature.YValues.DataMember = "Y"
        '
        'iptWaterTemperatureLow
        '
        Me.iptWaterTemperatureLow.Color = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.iptWaterTemperatureLow.ColorEach = False
        Me.iptWaterTemperatureLow.Marks.Callout.ArrowHead = Steema.TeeChart.Styles.ArrowHeadStyles.None
        Me.iptWaterTemperatureLow.Marks.Callout.ArrowHeadSize = 8
        Me.iptWaterTemperatureLow.Marks.Callout.Brush.Color = System.Drawing.Color.Black
        Me.iptWaterTemperatureLow.Marks.Callout.Distance = 0
        Me.iptWaterTemperatureLow.Marks.Callout.Draw3D = False
        Me.iptWaterTemperatureLow.Marks.Callout.Length = 0
        Me.iptWaterTemperatureLow.Marks.Callout.Series = Me.iptWaterTemperatureLow
        Me.iptWaterTemperatureLow.Marks.Callout.Style = Steema.TeeChart.Styles.PointerStyles.Rectangle
        Me.iptWaterTemperatureLow.Marks.Callout.Visible = False
        Me.iptWaterTemperatureLow.Marks.Font.Name = "Arial"
        Me.iptWaterTemperatureLow.Marks.Series = Me.iptWaterTemperatureLow
        Me.iptWaterTemperatureLow.Pointer.Brush.ForegroundColor = System.Drawing.Color.Empty
        Me.iptWaterTemperatureLow.Pointer.Brush.Gradient.EndColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.iptWaterTemperatureLow.Pointer.Brush.Gradient.StartColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.iptWaterTemperatureLow.Pointer.Brush.Gradient.Visible = True
        Me.iptWaterTemperatureLow.Pointer.Brush.Solid = False
        Me.iptWaterTemperatureLow.Pointer.Brush.Style = System.Drawing.Drawing2D.HatchStyle.Sphere
        Me.iptWaterTemperatureLow.Pointer.Dark3D = False
        Me.iptWaterTemperatureLow.Pointer.Draw3D = False
        Me.iptWaterTemperatureLow.Pointer.HorizSize = 5
        Me.iptWaterTemperatureLow.Pointer.Series = Me.iptWaterTemperatureLow
        Me.iptWaterTemperatureLow.Pointer.Style = Steema.TeeChart.Styles.PointerStyles.Circle
        Me.iptWaterTemperatureLow.Pointer.VertSize = 5
        Me.iptWaterTemperatureLow.PointImage = Nothing
        Me.iptWaterTemperatureLow.SeriesData = "PFRlZURhdGFTZXQ+DQogIDxUZWVEYXRhVGFibGU+DQogICAgPFg+LTIwPC9YPg0KICAgIDxZPjQwPC9ZP" & _
            "g0KICA8L1RlZURhdGFUYWJsZT4NCjwvVGVlRGF0YVNldD4="
        Me.iptWaterTemperatureLow.ShowInLegend = False
        Me.iptWaterTemperatureLow.Title = "iptWaterTemperatureLow"
        Me.iptWaterTemperatureLow.Transparent = True
        Me.iptWaterTemperatureLow.XValues.DataMember = "X"
        Me.iptWaterTemperatureLow.XValues.Order = Steema.TeeChart.Styles.ValueListOrder.Ascending
        Me.iptWaterTemperatureLow.YValues.DataMember = "Y"
        '
        'iptT1WaterTemperature
        '
        Me.iptT1WaterTemperature.Color = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.iptT1WaterTemperature.ColorEach = False
        Me.iptT1WaterTemperature.Marks.ArrowLength = 10
        Me.iptT1WaterTemperature.Marks.Callout.ArrowHead = Steema.TeeChart.Styles.ArrowHeadStyles.None
        Me.iptT1WaterTemperature.Marks.Callout.ArrowHeadSize = 8
        Me.iptT1WaterTemperature.Marks.Callout.Brush.Color = System.Drawing.Color.Black
        Me.iptT1WaterTemperature.Marks.Callout.Distance = 0
        Me.iptT1WaterTemperature.Marks.Callout.Draw3D = False
        Me.iptT1WaterTemperature.Marks.Callout.Length = 10
        Me.iptT1WaterTemperature.Marks.Callout.Series = Me.iptT1WaterTemperature
        Me.iptT1WaterTemperature.Marks.Callout.Style = Steema.TeeChart.Styles.PointerStyles.Rectangle
        Me.iptT1WaterTemperature.Marks.Callout.Visible = False
        Me.iptT1WaterTemperature.Marks.Font.Name = "Arial"
        Me.iptT1WaterTemperature.Marks.Series = Me.iptT1WaterTemperature
        Me.iptT1WaterTemperature.Pointer.Brush.ForegroundColor = System.Drawing.Color.Empty
        Me.iptT1WaterTemperature.Pointer.Brush.Gradient.EndColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.iptT1WaterTemperature.Pointer.Brush.Gradient.StartColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.iptT1WaterTemperature.Pointer.Brush.Gradient.Visible = True
        Me.iptT1WaterTemperature.Pointer.Brush.Solid = False
        Me.iptT1WaterTemperature.Pointer.Brush.Style = System.Drawing.Drawing2D.HatchStyle.Sphere
        Me.iptT1WaterTemperature.Pointer.Dark3D = False
        Me.iptT1WaterTemperature.Pointer.HorizSize = 5
        Me.iptT1WaterTemperature.Pointer.Series = Me.iptT1WaterTemperature
        Me.iptT1WaterTemperature.Pointer.Style = Steema.TeeChart.Styles.PointerStyles.Circle
        Me.iptT1WaterTemperature.Pointer.VertSize = 5
        Me.iptT1WaterTemperature.PointImage = Nothing
        Me.iptT1WaterTemperature.SeriesData = "PFRlZURhdGFTZXQ+DQogIDxUZWVEYXRhVGFibGU+DQogICAgPFg+LTEwPC9YPg0KICAgIDxZPjM1PC9Z" & _
            "Pg0KICA8L1RlZURhdGFUYWJsZT4NCjwvVGVlRGF0YVNldD4="
        Me.iptT1WaterTemperature.ShowInLegend = False
        Me.iptT1WaterTemperature.Title = "iptT1WaterTemperature"
        Me.iptT1WaterTemperature.Transparent = True
        Me.iptT1WaterTemperature.XValues.DataMember = "X"
        Me.iptT1WaterTemperature.XValues.Order = Steema.TeeChart.Styles.ValueListOrder.Ascending
        Me.iptT1WaterTemperature.YValues.DataMember = "Y"
        '
        'iptWaterTemperatureMiddle
        '
        Me.iptWaterTemperatureMiddle.Color = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.iptWaterTemperatureMiddle.ColorEach = False
        Me.iptWaterTemperatureMiddle.Marks.ArrowLength = 10
        Me.iptWaterTemperatureMiddle.Marks.Callout.ArrowHead = Steema.TeeChart.Styles.ArrowHeadStyles.None
        Me.iptWaterTemperatureMiddle.Marks.Callout.ArrowHeadSize = 8
        Me.iptWaterTemperatureMiddle.Marks.Callout.Brush.Color = System.Drawing.Color.Black
        Me.iptWaterTemperatureMiddle.Marks.Callout.Distance = 0
        Me.iptWaterTemperatureMiddle.Marks.Callout.Draw3D = False
        Me.iptWaterTemperatureMiddle.Marks.Callout.Length = 10
        Me.iptWaterTemperatureMiddle.Marks.Callout.Series = Me.iptWaterTemperatureMiddle
        Me.iptWaterTemperatureMiddle.Marks.Callout.Style = Steema.TeeChart.Styles.PointerStyles.Rectangle
        Me.iptWaterTemperatureMiddle.Marks.Callout.Visible = False
        Me.iptWaterTemperatureMiddle.Marks.Font.Name = "Arial"
        Me.iptWaterTemperatureMiddle.Marks.Series = Me.iptWaterTemperatureMiddle
        Me.iptWaterTemperatureMiddle.Pointer.Brush.ForegroundColor = System.Drawing.Color.Empty
        Me.iptWaterTemperatureMiddle.Pointer.Brush.Gradient.EndColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.iptWaterTemperatureMiddle.Pointer.Brush.Gradient.MiddleColor = System.Drawing.Color.Empty
        Me.iptWaterTemperatureMiddle.Pointer.Brush.Gradient.StartColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.iptWaterTemperatureMiddle.Pointer.Brush.Gradient.Visible = True
        Me.iptWaterTemperatureMiddle.Pointer.Brush.Solid = False
        Me.iptWaterTemperatureMiddle.Pointer.Brush.Style = System.Drawing.Drawing2D.HatchStyle.Sphere
        Me.iptWaterTemperatureMiddle.Pointer.Dark3D = False
        Me.iptWaterTemperatureMiddle.Pointer.Draw3D = False
        Me.iptWaterTemperatureMiddle.Pointer.HorizSize = 5
        Me.iptWaterTemperatureMiddle.Pointer.Series = Me.iptWaterTemperatureMiddle
        Me.iptWaterTemperatureMiddle.Pointer.Style = Steema.TeeChart.Styles.PointerStyles.Circle
        Me.iptWaterTemperatureMiddle.Pointer.VertSize = 5
        Me.iptWaterTemperatureMiddle.PointImage = Nothing
        Me.iptWaterTemperatureMiddle.SeriesData = "PFRlZURhdGFTZXQ+DQogIDxUZWVEYXRhVGFibGU+DQogICAgPFg+MDwvWD4NCiAgICA8WT4zMDwvWT4NC" & _
            "iAgPC9UZWVEYXRhVGFibGU+DQo8L1RlZURhdGFTZXQ+"
        Me.iptWaterTemperatureMiddle.ShowInLegend = False
        Me.iptWaterTemperatureMiddle.Title = "iptWaterTemperatureMiddle"
        Me.iptWaterTemperatureMiddle.Transparent = True
        Me.iptWaterTemperatureMiddle.XValues.DataMember = "X"
        Me.iptWaterTemperatureMiddle.XValues.Order = Steema.TeeChart.Styles.ValueListOrder.Ascending
        Me.iptWaterTemperatureMiddle.YValues.DataMember = "Y"
        '
        'iptT3WaterTemperature
        '
        Me.iptT3WaterTemperature.Color = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.iptT3WaterTemperature.ColorEach = False
        Me.iptT3WaterTemperature.Marks.ArrowLength = 10
        Me.iptT3WaterTemperature.Marks.Callout.ArrowHead = Steema.TeeChart.Styles.ArrowHeadStyles.None
        Me.iptT3WaterTemperature.Marks.Callout.ArrowHeadSize = 8
        Me.iptT3WaterTemperature.Marks.Callout.Brush.Color = System.Drawing.Color.Black
        Me.iptT3WaterTemperature.Marks.Callout.Distance = 0
        Me.iptT3WaterTemperature.Marks.Callout.Draw3D = False
        Me.iptT3WaterTemperature.Marks.Callout.Length = 10
        Me.iptT3WaterTemperature.Marks.Callout.Series = Me.iptT3WaterTemperature
        Me.iptT3WaterTemperature.Marks.Callout.Style = Steema.TeeChart.Styles.PointerStyles.Rectangle
        Me.iptT3WaterTemperature.Marks.Callout.Visible = False
        Me.iptT3WaterTemperature.Marks.Font.Name = "Arial"
        Me.iptT3WaterTemperature.Marks.Series = Me.iptT3WaterTemperature
        Me.iptT3WaterTemperature.Pointer.Brush.ForegroundColor = System.Drawing.Color.Empty
        Me.iptT3WaterTemperature.Pointer.Brush.Gradient.EndColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.iptT3WaterTemperature.Pointer.Brush.Gradient.StartColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.iptT3WaterTemperature.Pointer.Brush.Gradient.Visible = True
        Me.iptT3WaterTemperature.Pointer.Brush.Solid = False
        Me.iptT3WaterTemperature.Pointer.Brush.Style = System.Drawing.Drawing2D.HatchStyle.Sphere
        Me.iptT3WaterTemperature.Pointer.Dark3D = False
        Me.iptT3WaterTemperature.Pointer.HorizSize = 5
        Me.iptT3WaterTemperature.Pointer.Series = Me.iptT3WaterTemperature
        Me.iptT3WaterTemperature.Pointer.Style = Steema.TeeChart.Styles.PointerStyles.Circle
        Me.iptT3WaterTemperature.Pointer.VertSize = 5
        Me.iptT3WaterTemperature.PointImage = Nothing
        Me.iptT3WaterTemperature.SeriesData = "PFRlZURhdGFTZXQ+DQogIDxUZWVEYXRhVGFibGU+DQogICAgPFg+MTA8L1g+DQogICAgPFk+MjU8L1k+D" & _
            "QogIDwvVGVlRGF0YVRhYmxlPg0KPC9UZWVEYXRhU2V0Pg=="
        Me.iptT3WaterTemperature.ShowInLegend = False
        Me.iptT3WaterTemperature.Title = "iptT3WaterTemperature"
        Me.iptT3WaterTemperature.Transparent = True
        Me.iptT3WaterTemperature.XValues.DataMember = "X"
        Me.iptT3WaterTemperature.XValues.Order = Steema.TeeChart.Styles.ValueListOrder.Ascending
        Me.iptT3WaterTemperature.YValues.DataMember = "Y"
        '
        'iptWaterTemperatureHigh
        '
        Me.iptWaterTemperatureHigh.Color = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.iptWaterTemperatureHigh.ColorEach = False
        Me.iptWaterTemperatureHigh.Marks.ArrowLength = 10
        Me.iptWaterTemperatureHigh.Marks.Callout.ArrowHead = Steema.TeeChart.Styles.ArrowHeadStyles.None
        Me.iptWaterTemperatureHigh.Marks.Callout.ArrowHeadSize = 8
        Me.iptWaterTemperatureHigh.Marks.Callout.Brush.Color = System.Drawing.Color.Black
        Me.iptWaterTemperatureHigh.Marks.Callout.Distance = 0
        Me.iptWaterTemperatureHigh.Marks.Callout.Draw3D = False
        Me.iptWaterTemperatureHigh.Marks.Callout.Length = 10
        Me.iptWaterTemperatureHigh.Marks.Callout.Series = Me.iptWaterTemperatureHigh
        Me.iptWaterTemperatureHigh.Marks.Callout.Style = Steema.TeeChart.Styles.PointerStyles.Rectangle
        Me.iptWaterTemperatureHigh.Marks.Callout.Visible = False
        Me.iptWaterTemperatureHigh.Marks.Font.Name = "Arial"
        Me.iptWaterTemperatureHigh.Marks.Series = Me.iptWaterTemperatureHigh
        Me.iptWaterTemperatureHigh.Pointer.Brush.ForegroundColor = System.Drawing.Color.Empty
        Me.iptWaterTemperatureHigh.Pointer.Brush.Gradient.EndColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.iptWaterTemperatureHigh.Pointer.Brush.Gradient.StartColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.iptWaterTemperatureHigh.Pointer.Brush.Gradient.Visible = True
        Me.iptWaterTemperatureHigh.Pointer.Brush.Solid = False
        Me.iptWaterTemperatureHigh.Pointer.Brush.Style = System.Drawing.Drawing2D.HatchStyle.Sphere
        Me.iptWaterTemperatureHigh.Pointer.Dark3D = False
        Me.iptWaterTemperatureHigh.Pointer.Draw3D = False
        Me.iptWaterTemperatureHigh.Pointer.HorizSize = 5
        Me.iptWaterTemperatureHigh.Pointer.Series = Me.iptWaterTemperatureHigh
        Me.iptWaterTemperatureHigh.Pointer.Style = Steema.TeeChart.Styles.PointerStyles.Circle
        Me.iptWaterTemperatureHigh.Pointer.VertSize = 5
        Me.iptWaterTemperatureHigh.PointImage = Nothing
        Me.iptWaterTemperatureHigh.SeriesData = "PFRlZURhdGFTZXQ+DQogIDxUZWVEYXRhVGFibGU+DQogICAgPFg+MjA8L1g+DQogICAgPFk+MjA8L1k+D" & _
            "QogIDwvVGVlRGF0YVRhYmxlPg0KPC9UZWVEYXRhU2V0Pg=="
        Me.iptWaterTemperatureHigh.ShowInLegend = False
        Me.iptWaterTemperatureHigh.Title = "iptWaterTemperatureHigh"
        Me.iptWaterTemperatureHigh.Transparent = True
        Me.iptWaterTemperatureHigh.XValues.DataMember = "X"
        Me.iptWaterTemperatureHigh.XValues.Order = Steema.TeeChart.Styles.ValueListOrder.Ascending
        Me.iptWaterTemperatureHigh.YValues.DataMember = "Y"
        '
        'dgpWaterTemperatureLow
        '
        Me.dgpWaterTemperatureLow.Cursor = System.Windows.Forms.Cursors.Hand
        Me.dgpWaterTemperatureLow.Series = Me.iptWaterTemperatureLow
        Me.dgpWaterTemperatureLow.Style = Steema.TeeChart.Tools.DragPointStyles.Y
        '
        'dgpT1WaterTemperature
        '
        Me.dgpT1WaterTemperature.Cursor = System.Windows.Forms.Cursors.Hand
        Me.dgpT1WaterTemperature.Series = Me.iptT1WaterTemperature
        Me.dgpT1WaterTemperature.Style = Steema.TeeChart.Tools.DragPointStyles.Y
        '
        'dgpWaterTemperatureMiddle
        '
        Me.dgpWaterTemperatureMiddle.Cursor = System.Windows.Forms.Cursors.Hand
        Me.dgpWaterTemperatureMiddle.Series = Me.iptWaterTemperatureMiddle
        Me.dgpWaterTemperatureMiddle.Style = Steema.TeeChart.Tools.DragPointStyles.Y
        '
        'dgpT3WaterTemperature
        '
        Me.dgpT3WaterTemperature.Cursor = System.Windows.Forms.Cursors.Hand
        Me.dgpT3WaterTemperature.Series = Me.iptT3WaterTemperature
        Me.dgpT3WaterTemperature.Style = Steema.TeeChart.Tools.DragPointStyles.Y
        '
        'dgpWaterTemperatureHigh
        '
        Me.dgpWaterTemperatureHigh.Cursor = System.Windows.Forms.Cursors.Hand
        Me.dgpWaterTemperatureHigh.Series = Me.iptWaterTemperatureHigh
        Me.dgpWaterTemperatureHigh.Style = Steema.TeeChart.Tools.DragPointStyles.Y
        '
        'dgpT1AirTemperature
        '
        Me.dgpT1AirTemperature.Cursor = System.Windows.Forms.Cursors.Hand
        Me.dgpT1AirTemperature.Series = Me.iptT1AirTemperature
        Me.dgpT1AirTemperature.Style = Steema.TeeChart.Tools.DragPointStyles.X
        '
        'dgpT3AirTemperature
        '
        Me.dgpT3AirTemperature.Cursor = System.Windows.Forms.Cursors.Hand
        Me.dgpT3AirTemperature.Series = Me.iptT3AirTemperature
        Me.dgpT3AirTemperature.Style = Steema.TeeChart.Tools.DragPointStyles.X
        '
        'tctMonthy
        '
        Me.tctMonthy.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.tctMonthy.Aspect.Chart3DPercent = 30
        Me.tctMonthy.Aspect.Orthogonal = False
        Me.tctMonthy.Aspect.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias
        Me.tctMonthy.Aspect.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.tctMonthy.Aspect.View3D = False
        Me.tctMonthy.Aspect.ZOffset = 0
        Me.tctMonthy.Aspect.Zoom = 104
        Me.tctMonthy.Aspect.ZoomFloat = 104.0R
        '
        'tctMonthy.Axes.Bottom
        '
        Me.tctMonthy.Axes.Bottom.AxisPen.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctMonthy.Axes.Bottom.Grid.Color = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.tctMonthy.Axes.Bottom.Grid.Style = System.Drawing.Drawing2D.DashStyle.Dot
        Me.tctMonthy.Axes.Bottom.Labels.DateTimeFormat = "yyyy/mm/dd"
        Me.tctMonthy.Axes.Bottom.Labels.Font.Name = "Arial"
        Me.tctMonthy.Axes.Bottom.Labels.Separation = 30
        Me.tctMonthy.Axes.Bottom.Ticks.Length = 2
        Me.tctMonthy.Axes.Bottom.TicksInner.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctMonthy.Axes.Bottom.TicksInner.Visible = True
        Me.tctMonthy.Axes.Bottom.Title.Font.Name = "Arial"
        Me.tctMonthy.Axes.Bottom.Title.Transparent = True
        '
        'tctMonthy.Axes.Depth
        '
        Me.tctMonthy.Axes.Depth.AxisPen.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctMonthy.Axes.Depth.Grid.Color = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.tctMonthy.Axes.Depth.Grid.Style = System.Drawing.Drawing2D.DashStyle.Dot
        Me.tctMonthy.Axes.Depth.Labels.Font.Name = "Arial"
        Me.tctMonthy.Axes.Depth.Ticks.Length = 2
        Me.tctMonthy.Axes.Depth.TicksInner.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctMonthy.Axes.Depth.TicksInner.Visible = True
        Me.tctMonthy.Axes.Depth.Title.Font.Name = "Arial"
        Me.tctMonthy.Axes.Depth.Title.Transparent = True
        '
        'tctMonthy.Axes.DepthTop
        '
        Me.tctMonthy.Axes.DepthTop.AxisPen.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctMonthy.Axes.DepthTop.Grid.Color = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.tctMonthy.Axes.DepthTop.Grid.Style = System.Drawing.Drawing2D.DashStyle.Dot
        Me.tctMonthy.Axes.DepthTop.Labels.Font.Name = "Arial"
        Me.tctMonthy.Axes.DepthTop.Ticks.Length = 2
        Me.tctMonthy.Axes.DepthTop.TicksInner.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctMonthy.Axes.DepthTop.TicksInner.Visible = True
        Me.tctMonthy.Axes.DepthTop.Title.Font.Name = "Arial"
        Me.tctMonthy.Axes.DepthTop.Title.Transparent = True
        '
        'tctMonthy.Axes.Left
        '
        Me.tctMonthy.Axes.Left.AxisPen.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctMonthy.Axes.Left.Grid.Color = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.tctMonthy.Axes.Left.Grid.Style = System.Drawing.Drawing2D.DashStyle.Dot
        Me.tctMonthy.Axes.Left.Labels.Font.Name = "Arial"
        Me.tctMonthy.Axes.Left.Ticks.Length = 2
        Me.tctMonthy.Axes.Left.TicksInner.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctMonthy.Axes.Left.TicksInner.Visible = True
        Me.tctMonthy.Axes.Left.Title.Font.Name = "Arial"
        Me.tctMonthy.Axes.Left.Title.Transparent = True
        '
        'tctMonthy.Axes.Right
        '
        Me.tctMonthy.Axes.Right.AxisPen.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctMonthy.Axes.Right.Grid.Color = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.tctMonthy.Axes.Right.Grid.Style = System.Drawing.Drawing2D.DashStyle.Dot
        Me.tctMonthy.Axes.Right.Labels.Font.Name = "Arial"
        Me.tctMonthy.Axes.Right.Ticks.Length = 2
        Me.tctMonthy.Axes.Right.TicksInner.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctMonthy.Axes.Right.TicksInner.Visible = True
        Me.tctMonthy.Axes.Right.Title.Font.Name = "Arial"
        Me.tctMonthy.Axes.Right.Title.Transparent = True
        Me.tctMonthy.Axes.Right.Visible = False
        '
        'tctMonthy.Axes.Top
        '
        Me.tctMonthy.Axes.Top.AxisPen.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctMonthy.Axes.Top.Grid.Color = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.tctMonthy.Axes.Top.Grid.Style = System.Drawing.Drawing2D.DashStyle.Dot
        Me.tctMonthy.Axes.Top.Labels.DateTimeFormat = "yyyy/MM/dd"
        Me.tctMonthy.Axes.Top.Labels.Font.Name = "Arial"
        Me.tctMonthy.Axes.Top.Ticks.Length = 2
        Me.tctMonthy.Axes.Top.TicksInner.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctMonthy.Axes.Top.TicksInner.Visible = True
        Me.tctMonthy.Axes.Top.Title.Font.Name = "Arial"
        Me.tctMonthy.Axes.Top.Title.Transparent = True
        Me.tctMonthy.Axes.Top.Visible = False
        Me.tctMonthy.BackColor = System.Drawing.Color.Transparent
        Me.tctMonthy.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.tctMonthy.Footer.Font.Name = "Tahoma"
        Me.tctMonthy.Header.Brush.Gradient.EndColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctMonthy.Header.Brush.Gradient.MiddleColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctMonthy.Header.Brush.Gradient.SigmaFocus = 0.0!
        Me.tctMonthy.Header.Brush.Gradient.SigmaScale = 0.0!
        Me.tctMonthy.Header.Brush.Gradient.StartColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tctMonthy.Header.Font.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tctMonthy.Header.Font.Name = "Arial"
        Me.tctMonthy.Header.Lines = New String() {""}
        Me.tctMonthy.Header.Pen.Visible = False
        Me.tctMonthy.Legend.Brush.Gradient.EndColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctMonthy.Legend.Brush.Gradient.MiddleColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctMonthy.Legend.Brush.Gradient.SigmaFocus = 0.0!
        Me.tctMonthy.Legend.Brush.Gradient.SigmaScale = 0.0!
        Me.tctMonthy.Legend.Brush.Gradient.StartColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tctMonthy.Legend.Font.Name = "Arial"
        Me.tctMonthy.Legend.LegendStyle = Steema.TeeChart.LegendStyles.Series
        Me.tctMonthy.Legend.Title.Font.Name = "Tahoma"
        Me.tctMonthy.Location = New System.Drawing.Point(675, 275)
        Me.tctMonthy.Name = "tctMonthy"
        Me.tctMonthy.Panel.Bevel.Outer = Steema.TeeChart.Drawing.BevelStyles.None
        Me.tctMonthy.Panel.Brush.Color = System.Drawing.Color.Transparent
        Me.tctMonthy.Panel.Brush.Gradient.EndColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctMonthy.Panel.Brush.Gradient.MiddleColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctMonthy.Panel.Brush.Gradient.SigmaFocus = 0.0!
        Me.tctMonthy.Panel.Brush.Gradient.SigmaScale = 0.0!
        Me.tctMonthy.Panel.Brush.Gradient.StartColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tctMonthy.Panel.Brush.Gradient.UseMiddle = False
        Me.tctMonthy.Panel.Brush.Gradient.Visible = False
        Me.tctMonthy.Panel.MarginBottom = 5
        Me.tctMonthy.Panel.MarginLeft = 0
        Me.tctMonthy.Panel.MarginRight = 0
        Me.tctMonthy.Panel.MarginTop = 0
        Me.tctMonthy.Panel.Pen.Color = System.Drawing.Color.FromArgb(CType(CType(41, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.tctMonthy.Panel.Pen.Width = 3
        Me.tctMonthy.Panning.Allow = Steema.TeeChart.ScrollModes.None
        Me.tctMonthy.Size = New System.Drawing.Size(330, 325)
        Me.tctMonthy.SubFooter.Font.Name = "Tahoma"
        Me.tctMonthy.SubHeader.Font.Name = "Tahoma"
        Me.tctMonthy.TabIndex = 168
        '
        'tctMonthy.Walls.Back
        '
        Me.tctMonthy.Walls.Back.Brush.Gradient.EndColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctMonthy.Walls.Back.Brush.Gradient.MiddleColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctMonthy.Walls.Back.Brush.Gradient.SigmaFocus = 0.0!
        Me.tctMonthy.Walls.Back.Brush.Gradient.SigmaScale = 0.0!
        Me.tctMonthy.Walls.Back.Brush.Gradient.StartColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tctMonthy.Walls.Back.Brush.Gradient.Visible = False
        Me.tctMonthy.Walls.Back.Brush.Visible = False
        Me.tctMonthy.Walls.Back.Transparent = True
        '
        'tctMonthy.Walls.Bottom
        '
        Me.tctMonthy.Walls.Bottom.Brush.Gradient.EndColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctMonthy.Walls.Bottom.Brush.Gradient.MiddleColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctMonthy.Walls.Bottom.Brush.Gradient.SigmaFocus = 0.0!
        Me.tctMonthy.Walls.Bottom.Brush.Gradient.SigmaScale = 0.0!
        Me.tctMonthy.Walls.Bottom.Brush.Gradient.StartColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        '
        'tctMonthy.Walls.Left
        '
        Me.tctMonthy.Walls.Left.Brush.Gradient.EndColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctMonthy.Walls.Left.Brush.Gradient.MiddleColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctMonthy.Walls.Left.Brush.Gradient.SigmaFocus = 0.0!
        Me.tctMonthy.Walls.Left.Brush.Gradient.SigmaScale = 0.0!
        Me.tctMonthy.Walls.Left.Brush.Gradient.StartColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        '
        'tctMonthy.Walls.Right
        '
        Me.tctMonthy.Walls.Right.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tctMonthy.Walls.Right.Brush.Gradient.EndColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctMonthy.Walls.Right.Brush.Gradient.MiddleColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctMonthy.Walls.Right.Brush.Gradient.SigmaFocus = 0.0!
        Me.tctMonthy.Walls.Right.Brush.Gradient.SigmaScale = 0.0!
        Me.tctMonthy.Walls.Right.Brush.Gradient.StartColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        '
        'shtSelectUnit
        '
        Me.shtSelectUnit.AllowDragDropRange = False
        Me.shtSelectUnit.AllowDropDown = True
        Me.shtSelectUnit.Data = CType(resources.GetObject("shtSelectUnit.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.shtSelectUnit.Location = New System.Drawing.Point(3, 36)
        Me.shtSelectUnit.Name = "shtSelectUnit"
        Me.shtSelectUnit.Size = New System.Drawing.Size(1002, 235)
        Me.shtSelectUnit.SortEnabled = True
        Me.shtSelectUnit.SortKey = -1
        Me.shtSelectUnit.SortKeyCompare = ColumnCompare3
        Me.shtSelectUnit.SortKeyOrder = GrapeCity.Win.ElTabelleSheet.SortOrder.Ascending
        Me.shtSelectUnit.TabIndex = 167
        '
        'lblConditionInformation1
        '
        Me.lblConditionInformation1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblConditionInformation1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblConditionInformation1.Font = New System.Drawing.Font("Tahoma", 8.5!)
        Me.lblConditionInformation1.Location = New System.Drawing.Point(3, 3)
        Me.lblConditionInformation1.Name = "lblConditionInformation1"
        Me.lblConditionInformation1.Padding = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.lblConditionInformation1.Size = New System.Drawing.Size(1002, 32)
        Me.lblConditionInformation1.TabIndex = 166
        Me.lblConditionInformation1.Text = "国・都市・要求能力・暖房期間を表示"
        Me.lblConditionInformation1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSystemLine2
        '
        Me.lblSystemLine2.BackColor = System.Drawing.Color.Transparent
        Me.lblSystemLine2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSystemLine2.Location = New System.Drawing.Point(452, 800)
        Me.lblSystemLine2.Name = "lblSystemLine2"
        Me.lblSystemLine2.Size = New System.Drawing.Size(110, 23)
        Me.lblSystemLine2.TabIndex = 163
        Me.lblSystemLine2.Text = "Capacity"
        Me.lblSystemLine2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblSystemLine2.Visible = False
        '
        'lblSystemLine1
        '
        Me.lblSystemLine1.BackColor = System.Drawing.Color.Transparent
        Me.lblSystemLine1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSystemLine1.Location = New System.Drawing.Point(452, 630)
        Me.lblSystemLine1.Name = "lblSystemLine1"
        Me.lblSystemLine1.Size = New System.Drawing.Size(110, 23)
        Me.lblSystemLine1.TabIndex = 162
        Me.lblSystemLine1.Text = "Capacity load"
        Me.lblSystemLine1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblSystemLine1.Visible = False
        '
        'lblOtherUnit
        '
        Me.lblOtherUnit.BackColor = System.Drawing.Color.Transparent
        Me.lblOtherUnit.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblOtherUnit.Location = New System.Drawing.Point(452, 800)
        Me.lblOtherUnit.Name = "lblOtherUnit"
        Me.lblOtherUnit.Size = New System.Drawing.Size(110, 23)
        Me.lblOtherUnit.TabIndex = 161
        Me.lblOtherUnit.Text = "その他"
        Me.lblOtherUnit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblOtherUnit.Visible = False
        '
        'tctSystem
        '
        Me.tctSystem.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.tctSystem.Aspect.Chart3DPercent = 30
        Me.tctSystem.Aspect.ColorPaletteIndex = 11
        Me.tctSystem.Aspect.Orthogonal = False
        Me.tctSystem.Aspect.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias
        Me.tctSystem.Aspect.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.tctSystem.Aspect.View3D = False
        Me.tctSystem.Aspect.ZOffset = 0
        Me.tctSystem.Aspect.Zoom = 104
        Me.tctSystem.Aspect.ZoomFloat = 104.0R
        '
        'tctSystem.Axes.Bottom
        '
        Me.tctSystem.Axes.Bottom.AxisPen.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctSystem.Axes.Bottom.Grid.Color = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.tctSystem.Axes.Bottom.Grid.Style = System.Drawing.Drawing2D.DashStyle.Dot
        Me.tctSystem.Axes.Bottom.Labels.DateTimeFormat = "yyyy/mm/dd"
        Me.tctSystem.Axes.Bottom.Labels.Font.Name = "Arial"
        Me.tctSystem.Axes.Bottom.Labels.Separation = 30
        Me.tctSystem.Axes.Bottom.Ticks.Length = 2
        Me.tctSystem.Axes.Bottom.TicksInner.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctSystem.Axes.Bottom.TicksInner.Visible = True
        Me.tctSystem.Axes.Bottom.Title.Font.Name = "Arial"
        Me.tctSystem.Axes.Bottom.Title.Transparent = True
        '
        'tctSystem.Axes.Depth
        '
        Me.tctSystem.Axes.Depth.AxisPen.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctSystem.Axes.Depth.Grid.Color = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.tctSystem.Axes.Depth.Grid.Style = System.Drawing.Drawing2D.DashStyle.Dot
        Me.tctSystem.Axes.Depth.Labels.Font.Name = "Arial"
        Me.tctSystem.Axes.Depth.Ticks.Length = 2
        Me.tctSystem.Axes.Depth.TicksInner.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctSystem.Axes.Depth.TicksInner.Visible = True
        Me.tctSystem.Axes.Depth.Title.Font.Name = "Arial"
        Me.tctSystem.Axes.Depth.Title.Transparent = True
        '
        'tctSystem.Axes.DepthTop
        '
        Me.tctSystem.Axes.DepthTop.AxisPen.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctSystem.Axes.DepthTop.Grid.Color = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.tctSystem.Axes.DepthTop.Grid.Style = System.Drawing.Drawing2D.DashStyle.Dot
        Me.tctSystem.Axes.DepthTop.Labels.Font.Name = "Arial"
        Me.tctSystem.Axes.DepthTop.Ticks.Length = 2
        Me.tctSystem.Axes.DepthTop.TicksInner.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctSystem.Axes.DepthTop.TicksInner.Visible = True
        Me.tctSystem.Axes.DepthTop.Title.Font.Name = "Arial"
        Me.tctSystem.Axes.DepthTop.Title.Transparent = True
        '
        'tctSystem.Axes.Left
        '
        Me.tctSystem.Axes.Left.AxisPen.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctSystem.Axes.Left.Grid.Color = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.tctSystem.Axes.Left.Grid.Style = System.Drawing.Drawing2D.DashStyle.Dot
        Me.tctSystem.Axes.Left.Labels.Font.Name = "Arial"
        Me.tctSystem.Axes.Left.Ticks.Length = 2
        Me.tctSystem.Axes.Left.TicksInner.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctSystem.Axes.Left.TicksInner.Visible = True
        Me.tctSystem.Axes.Left.Title.Font.Name = "Arial"
        Me.tctSystem.Axes.Left.Title.Transparent = True
        '
        'tctSystem.Axes.Right
        '
        Me.tctSystem.Axes.Right.AxisPen.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctSystem.Axes.Right.Grid.Color = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.tctSystem.Axes.Right.Grid.Style = System.Drawing.Drawing2D.DashStyle.Dot
        Me.tctSystem.Axes.Right.Labels.Font.Name = "Arial"
        Me.tctSystem.Axes.Right.Ticks.Length = 2
        Me.tctSystem.Axes.Right.TicksInner.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctSystem.Axes.Right.TicksInner.Visible = True
        Me.tctSystem.Axes.Right.Title.Font.Name = "Arial"
        Me.tctSystem.Axes.Right.Title.Transparent = True
        Me.tctSystem.Axes.Right.Visible = False
        '
        'tctSystem.Axes.Top
        '
        Me.tctSystem.Axes.Top.AxisPen.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctSystem.Axes.Top.Grid.Color = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.tctSystem.Axes.Top.Grid.Style = System.Drawing.Drawing2D.DashStyle.Dot
        Me.tctSystem.Axes.Top.Labels.DateTimeFormat = "yyyy/MM/dd"
        Me.tctSystem.Axes.Top.Labels.Font.Name = "Arial"
        Me.tctSystem.Axes.Top.Ticks.Length = 2
        Me.tctSystem.Axes.Top.TicksInner.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctSystem.Axes.Top.TicksInner.Visible = True
        Me.tctSystem.Axes.Top.Title.Font.Name = "Arial"
        Me.tctSystem.Axes.Top.Title.Transparent = True
        Me.tctSystem.Axes.Top.Visible = False
        Me.tctSystem.BackColor = System.Drawing.Color.Transparent
        Me.tctSystem.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.tctSystem.Footer.Font.Name = "Tahoma"
        Me.tctSystem.Header.Brush.Gradient.EndColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctSystem.Header.Brush.Gradient.MiddleColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctSystem.Header.Brush.Gradient.SigmaFocus = 0.0!
        Me.tctSystem.Header.Brush.Gradient.SigmaScale = 0.0!
        Me.tctSystem.Header.Brush.Gradient.StartColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tctSystem.Header.Font.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tctSystem.Header.Font.Name = "Arial"
        Me.tctSystem.Header.Lines = New String() {""}
        Me.tctSystem.Header.Pen.Visible = False
        Me.tctSystem.Legend.Brush.Gradient.EndColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctSystem.Legend.Brush.Gradient.MiddleColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctSystem.Legend.Brush.Gradient.SigmaFocus = 0.0!
        Me.tctSystem.Legend.Brush.Gradient.SigmaScale = 0.0!
        Me.tctSystem.Legend.Brush.Gradient.StartColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tctSystem.Legend.Font.Name = "Arial"
        Me.tctSystem.Legend.LegendStyle = Steema.TeeChart.LegendStyles.Series
        Me.tctSystem.Legend.Title.Font.Name = "Tahoma"
        Me.tctSystem.Location = New System.Drawing.Point(339, 275)
        Me.tctSystem.Name = "tctSystem"
        Me.tctSystem.Panel.Bevel.Outer = Steema.TeeChart.Drawing.BevelStyles.None
        Me.tctSystem.Panel.Brush.Color = System.Drawing.Color.Transparent
        Me.tctSystem.Panel.Brush.Gradient.EndColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctSystem.Panel.Brush.Gradient.MiddleColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctSystem.Panel.Brush.Gradient.SigmaFocus = 0.0!
        Me.tctSystem.Panel.Brush.Gradient.SigmaScale = 0.0!
        Me.tctSystem.Panel.Brush.Gradient.StartColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tctSystem.Panel.Brush.Gradient.UseMiddle = False
        Me.tctSystem.Panel.Brush.Gradient.Visible = False
        Me.tctSystem.Panel.MarginBottom = 5
        Me.tctSystem.Panel.MarginLeft = 0
        Me.tctSystem.Panel.MarginRight = 2
        Me.tctSystem.Panel.MarginTop = 0
        Me.tctSystem.Panel.Pen.Color = System.Drawing.Color.FromArgb(CType(CType(41, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.tctSystem.Panel.Pen.Width = 3
        Me.tctSystem.Panning.Allow = Steema.TeeChart.ScrollModes.None
        Me.tctSystem.Size = New System.Drawing.Size(330, 325)
        Me.tctSystem.SubFooter.Font.Name = "Tahoma"
        Me.tctSystem.SubHeader.Font.Name = "Tahoma"
        Me.tctSystem.TabIndex = 160
        '
        'tctSystem.Walls.Back
        '
        Me.tctSystem.Walls.Back.Brush.Gradient.EndColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctSystem.Walls.Back.Brush.Gradient.MiddleColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctSystem.Walls.Back.Brush.Gradient.SigmaFocus = 0.0!
        Me.tctSystem.Walls.Back.Brush.Gradient.SigmaScale = 0.0!
        Me.tctSystem.Walls.Back.Brush.Gradient.StartColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tctSystem.Walls.Back.Brush.Gradient.Visible = False
        Me.tctSystem.Walls.Back.Brush.Visible = False
        Me.tctSystem.Walls.Back.Transparent = True
        '
        'tctSystem.Walls.Bottom
        '
        Me.tctSystem.Walls.Bottom.Brush.Gradient.EndColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctSystem.Walls.Bottom.Brush.Gradient.MiddleColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctSystem.Walls.Bottom.Brush.Gradient.SigmaFocus = 0.0!
        Me.tctSystem.Walls.Bottom.Brush.Gradient.SigmaScale = 0.0!
        Me.tctSystem.Walls.Bottom.Brush.Gradient.StartColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        '
        'tctSystem.Walls.Left
        '
        Me.tctSystem.Walls.Left.Brush.Gradient.EndColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctSystem.Walls.Left.Brush.Gradient.MiddleColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctSystem.Walls.Left.Brush.Gradient.SigmaFocus = 0.0!
        Me.tctSystem.Walls.Left.Brush.Gradient.SigmaScale = 0.0!
        Me.tctSystem.Walls.Left.Brush.Gradient.StartColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        '
        'tctSystem.Walls.Right
        '
        Me.tctSystem.Walls.Right.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tctSystem.Walls.Right.Brush.Gradient.EndColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctSystem.Walls.Right.Brush.Gradient.MiddleColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctSystem.Walls.Right.Brush.Gradient.SigmaFocus = 0.0!
        Me.tctSystem.Walls.Right.Brush.Gradient.SigmaScale = 0.0!
        Me.tctSystem.Walls.Right.Brush.Gradient.StartColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        '
        'tpgSystemImage
        '
        Me.tpgSystemImage.Controls.Add(Me.SecondRemoteComboBox)
        Me.tpgSystemImage.Controls.Add(Me.SecondRemoteLabel)
        Me.tpgSystemImage.Controls.Add(Me.lblUnitInformation)
        Me.tpgSystemImage.Controls.Add(Me.lblConditionInformation2)
        Me.tpgSystemImage.Controls.Add(Me.shtOutputFunction)
        Me.tpgSystemImage.Controls.Add(Me.shtInputFunction)
        Me.tpgSystemImage.Controls.Add(Me.shtLocalSupplyDevice)
        Me.tpgSystemImage.Controls.Add(Me.cboHotWaterCylinder)
        Me.tpgSystemImage.Controls.Add(Me.lblHotWaterCylinder)
        Me.tpgSystemImage.Controls.Add(Me.metSystem)
        Me.tpgSystemImage.Location = New System.Drawing.Point(4, 22)
        Me.tpgSystemImage.Name = "tpgSystemImage"
        Me.tpgSystemImage.Padding = New System.Windows.Forms.Padding(3)
        Me.tpgSystemImage.Size = New System.Drawing.Size(1008, 593)
        Me.tpgSystemImage.TabIndex = 3
        Me.tpgSystemImage.Text = "システム図"
        Me.tpgSystemImage.UseVisualStyleBackColor = True
        '
        'SecondRemoteComboBox
        '
        Me.SecondRemoteComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SecondRemoteComboBox.FormattingEnabled = True
        Me.SecondRemoteComboBox.Location = New System.Drawing.Point(684, 64)
        Me.SecondRemoteComboBox.Name = "SecondRemoteComboBox"
        Me.SecondRemoteComboBox.Size = New System.Drawing.Size(315, 21)
        Me.SecondRemoteComboBox.TabIndex = 170
        '
        'SecondRemoteLabel
        '
        Me.SecondRemoteLabel.BackColor = System.Drawing.Color.Transparent
        Me.SecondRemoteLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SecondRemoteLabel.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.SecondRemoteLabel.Location = New System.Drawing.Point(508, 60)
        Me.SecondRemoteLabel.Name = "SecondRemoteLabel"
        Me.SecondRemoteLabel.Size = New System.Drawing.Size(170, 28)
        Me.SecondRemoteLabel.TabIndex = 169
        Me.SecondRemoteLabel.Text = "オプションリモコン"
        Me.SecondRemoteLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblUnitInformation
        '
        Me.lblUnitInformation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblUnitInformation.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblUnitInformation.Font = New System.Drawing.Font("Tahoma", 8.5!)
        Me.lblUnitInformation.Location = New System.Drawing.Point(3, 34)
        Me.lblUnitInformation.Name = "lblUnitInformation"
        Me.lblUnitInformation.Padding = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.lblUnitInformation.Size = New System.Drawing.Size(1002, 23)
        Me.lblUnitInformation.TabIndex = 168
        Me.lblUnitInformation.Text = "選択したユニット情報を表示"
        Me.lblUnitInformation.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblConditionInformation2
        '
        Me.lblConditionInformation2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblConditionInformation2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblConditionInformation2.Font = New System.Drawing.Font("Tahoma", 8.5!)
        Me.lblConditionInformation2.Location = New System.Drawing.Point(3, 3)
        Me.lblConditionInformation2.Name = "lblConditionInformation2"
        Me.lblConditionInformation2.Padding = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.lblConditionInformation2.Size = New System.Drawing.Size(1002, 32)
        Me.lblConditionInformation2.TabIndex = 167
        Me.lblConditionInformation2.Text = "国・都市・要求能力・暖房期間を表示"
        Me.lblConditionInformation2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'shtOutputFunction
        '
        Me.shtOutputFunction.AllowDragDropRange = False
        Me.shtOutputFunction.AllowDropDown = True
        Me.shtOutputFunction.Data = CType(resources.GetObject("shtOutputFunction.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.shtOutputFunction.Location = New System.Drawing.Point(675, 92)
        Me.shtOutputFunction.Name = "shtOutputFunction"
        Me.shtOutputFunction.Size = New System.Drawing.Size(330, 103)
        Me.shtOutputFunction.SortEnabled = True
        Me.shtOutputFunction.SortKey = -1
        Me.shtOutputFunction.SortKeyCompare = ColumnCompare4
        Me.shtOutputFunction.SortKeyOrder = GrapeCity.Win.ElTabelleSheet.SortOrder.Ascending
        Me.shtOutputFunction.TabIndex = 157
        '
        'shtInputFunction
        '
        Me.shtInputFunction.AllowDragDropRange = False
        Me.shtInputFunction.AllowDropDown = True
        Me.shtInputFunction.Data = CType(resources.GetObject("shtInputFunction.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.shtInputFunction.Location = New System.Drawing.Point(339, 92)
        Me.shtInputFunction.Name = "shtInputFunction"
        Me.shtInputFunction.Size = New System.Drawing.Size(330, 85)
        Me.shtInputFunction.SortEnabled = True
        Me.shtInputFunction.SortKey = -1
        Me.shtInputFunction.SortKeyCompare = ColumnCompare5
        Me.shtInputFunction.SortKeyOrder = GrapeCity.Win.ElTabelleSheet.SortOrder.Ascending
        Me.shtInputFunction.TabIndex = 154
        '
        'shtLocalSupplyDevice
        '
        Me.shtLocalSupplyDevice.AllowDragDropRange = False
        Me.shtLocalSupplyDevice.AllowDropDown = True
        Me.shtLocalSupplyDevice.Data = CType(resources.GetObject("shtLocalSupplyDevice.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.shtLocalSupplyDevice.Location = New System.Drawing.Point(3, 92)
        Me.shtLocalSupplyDevice.Name = "shtLocalSupplyDevice"
        Me.shtLocalSupplyDevice.Size = New System.Drawing.Size(330, 85)
        Me.shtLocalSupplyDevice.SortEnabled = True
        Me.shtLocalSupplyDevice.SortKey = -1
        Me.shtLocalSupplyDevice.SortKeyCompare = ColumnCompare6
        Me.shtLocalSupplyDevice.SortKeyOrder = GrapeCity.Win.ElTabelleSheet.SortOrder.Ascending
        Me.shtLocalSupplyDevice.TabIndex = 153
        '
        'cboHotWaterCylinder
        '
        Me.cboHotWaterCylinder.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHotWaterCylinder.FormattingEnabled = True
        Me.cboHotWaterCylinder.Location = New System.Drawing.Point(179, 64)
        Me.cboHotWaterCylinder.Name = "cboHotWaterCylinder"
        Me.cboHotWaterCylinder.Size = New System.Drawing.Size(315, 21)
        Me.cboHotWaterCylinder.TabIndex = 151
        '
        'lblHotWaterCylinder
        '
        Me.lblHotWaterCylinder.BackColor = System.Drawing.Color.Transparent
        Me.lblHotWaterCylinder.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHotWaterCylinder.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblHotWaterCylinder.Location = New System.Drawing.Point(3, 60)
        Me.lblHotWaterCylinder.Name = "lblHotWaterCylinder"
        Me.lblHotWaterCylinder.Size = New System.Drawing.Size(170, 28)
        Me.lblHotWaterCylinder.TabIndex = 152
        Me.lblHotWaterCylinder.Text = "タンク容量"
        Me.lblHotWaterCylinder.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'metSystem
        '
        Me.metSystem.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.metSystem.Location = New System.Drawing.Point(3, 198)
        Me.metSystem.Name = "metSystem"
        Me.metSystem.PicBackColor = System.Drawing.Color.White
        Me.metSystem.PicBorderColor = System.Drawing.SystemColors.ScrollBar
        Me.metSystem.ScrollBars = BTIS.MetaDraw.ScrollBarStyle.None
        Me.metSystem.ScrollCheck = False
        Me.metSystem.ScrollKeyboard = True
        Me.metSystem.Size = New System.Drawing.Size(1002, 392)
        Me.metSystem.TabIndex = 150
        Me.metSystem.TextVAlign = BTIS.MetaDraw.TextVAlign.Top
        Me.metSystem.WarningForUnsupportedOperatingSystem = False
        '
        'tpgCost
        '
        Me.tpgCost.Controls.Add(Me.shtCost)
        Me.tpgCost.Location = New System.Drawing.Point(4, 22)
        Me.tpgCost.Margin = New System.Windows.Forms.Padding(1)
        Me.tpgCost.Name = "tpgCost"
        Me.tpgCost.Padding = New System.Windows.Forms.Padding(3)
        Me.tpgCost.Size = New System.Drawing.Size(1008, 593)
        Me.tpgCost.TabIndex = 2
        Me.tpgCost.Text = "コスト"
        Me.tpgCost.UseVisualStyleBackColor = True
        '
        'shtCost
        '
        Me.shtCost.AllowDragDropRange = False
        Me.shtCost.AllowDropDown = True
        Me.shtCost.Data = CType(resources.GetObject("shtCost.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.shtCost.Dock = System.Windows.Forms.DockStyle.Fill
        Me.shtCost.Location = New System.Drawing.Point(3, 3)
        Me.shtCost.Name = "shtCost"
        Me.shtCost.Size = New System.Drawing.Size(1002, 587)
        Me.shtCost.SortEnabled = True
        Me.shtCost.SortKey = -1
        Me.shtCost.SortKeyCompare = ColumnCompare7
        Me.shtCost.SortKeyOrder = GrapeCity.Win.ElTabelleSheet.SortOrder.Ascending
        Me.shtCost.TabIndex = 20
        '
        'SelectionDevice
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(1016, 692)
        Me.Controls.Add(Me.stsMessage)
        Me.Controls.Add(Me.tlsStandard)
        Me.Controls.Add(Me.mnsStandard)
        Me.Controls.Add(Me.tabMain)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MinimumSize = New System.Drawing.Size(1032, 730)
        Me.Name = "SelectionDevice"
        Me.Text = "機器選定メイン"
        Me.stsMessage.ResumeLayout(False)
        Me.stsMessage.PerformLayout()
        Me.tlsStandard.ResumeLayout(False)
        Me.tlsStandard.PerformLayout()
        Me.mnsStandard.ResumeLayout(False)
        Me.mnsStandard.PerformLayout()
        Me.tabMain.ResumeLayout(False)
        Me.tpgConditionSpecification.ResumeLayout(False)
        Me.tpgConditionSpecification.PerformLayout()
        CType(Me.CoolingThermoOffNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudCoolingSetTemp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudHeatingSetTemp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.shtHeatingRunTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudOutdoorTemperatureMax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudOutdoorTemperatureMin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudThermoOffTemperature, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudRequiredCapacity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.shtCoolingRunTime, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpgDeviceInformation.ResumeLayout(False)
        CType(Me.picGraphHelp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.shtSelectUnit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpgSystemImage.ResumeLayout(False)
        CType(Me.shtOutputFunction, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.shtInputFunction, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.shtLocalSupplyDevice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.metSystem, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpgCost.ResumeLayout(False)
        CType(Me.shtCost, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
