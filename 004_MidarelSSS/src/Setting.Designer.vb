Partial Class Setting
    Inherits Midarel.SSS.BaseWindow

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Setting))
        Dim ColumnCompare1 As VALRIVIA.Framework.UI.Forms.Control.ColumnCompare = New VALRIVIA.Framework.UI.Forms.Control.ColumnCompare()
        Dim ColumnCompare2 As VALRIVIA.Framework.UI.Forms.Control.ColumnCompare = New VALRIVIA.Framework.UI.Forms.Control.ColumnCompare()
        Dim ColumnCompare3 As VALRIVIA.Framework.UI.Forms.Control.ColumnCompare = New VALRIVIA.Framework.UI.Forms.Control.ColumnCompare()
        Dim ColumnCompare4 As VALRIVIA.Framework.UI.Forms.Control.ColumnCompare = New VALRIVIA.Framework.UI.Forms.Control.ColumnCompare()
        Dim ColumnCompare5 As VALRIVIA.Framework.UI.Forms.Control.ColumnCompare = New VALRIVIA.Framework.UI.Forms.Control.ColumnCompare()
        Dim ColumnCompare6 As VALRIVIA.Framework.UI.Forms.Control.ColumnCompare = New VALRIVIA.Framework.UI.Forms.Control.ColumnCompare()
        Dim ColumnCompare7 As VALRIVIA.Framework.UI.Forms.Control.ColumnCompare = New VALRIVIA.Framework.UI.Forms.Control.ColumnCompare()
        Dim ColumnCompare8 As VALRIVIA.Framework.UI.Forms.Control.ColumnCompare = New VALRIVIA.Framework.UI.Forms.Control.ColumnCompare()
        Dim ColumnCompare9 As VALRIVIA.Framework.UI.Forms.Control.ColumnCompare = New VALRIVIA.Framework.UI.Forms.Control.ColumnCompare()
        Dim ColumnCompare10 As VALRIVIA.Framework.UI.Forms.Control.ColumnCompare = New VALRIVIA.Framework.UI.Forms.Control.ColumnCompare()
        Dim ColumnCompare11 As VALRIVIA.Framework.UI.Forms.Control.ColumnCompare = New VALRIVIA.Framework.UI.Forms.Control.ColumnCompare()
        Me.tabMain = New System.Windows.Forms.TabControl()
        Me.tpgDisplayAndUnitSetting = New System.Windows.Forms.TabPage()
        Me.spcDisplayAndUnit = New System.Windows.Forms.SplitContainer()
        Me.shtDisplayItem = New VALRIVIA.Framework.UI.Forms.Control.BasicSheet()
        Me.lblDisplayItem = New System.Windows.Forms.Label()
        Me.pnlStartWeekday = New System.Windows.Forms.Panel()
        Me.rdoStartWeekday2 = New System.Windows.Forms.RadioButton()
        Me.rdoStartWeekday1 = New System.Windows.Forms.RadioButton()
        Me.pnlCalorie = New System.Windows.Forms.Panel()
        Me.rdoCalorie1 = New System.Windows.Forms.RadioButton()
        Me.rdoCalorie2 = New System.Windows.Forms.RadioButton()
        Me.lblStartWeekday = New System.Windows.Forms.Label()
        Me.pnlAbility = New System.Windows.Forms.Panel()
        Me.rdoAbility1 = New System.Windows.Forms.RadioButton()
        Me.rdoAbility2 = New System.Windows.Forms.RadioButton()
        Me.pnlWeight = New System.Windows.Forms.Panel()
        Me.rdoWeight2 = New System.Windows.Forms.RadioButton()
        Me.rdoWeight1 = New System.Windows.Forms.RadioButton()
        Me.pnlDiameter = New System.Windows.Forms.Panel()
        Me.rdoDiameter2 = New System.Windows.Forms.RadioButton()
        Me.rdoDiameter1 = New System.Windows.Forms.RadioButton()
        Me.pnlTemperature = New System.Windows.Forms.Panel()
        Me.rdoTemperature2 = New System.Windows.Forms.RadioButton()
        Me.rdoTemperature1 = New System.Windows.Forms.RadioButton()
        Me.txtCurrency = New System.Windows.Forms.TextBox()
        Me.cboDigit = New System.Windows.Forms.ComboBox()
        Me.lblCalorie = New System.Windows.Forms.Label()
        Me.lblWeight = New System.Windows.Forms.Label()
        Me.lblAbility = New System.Windows.Forms.Label()
        Me.lblDiameter = New System.Windows.Forms.Label()
        Me.lblTemperature = New System.Windows.Forms.Label()
        Me.lblDigit = New System.Windows.Forms.Label()
        Me.lblCurrency = New System.Windows.Forms.Label()
        Me.tpgCostSetting = New System.Windows.Forms.TabPage()
        Me.tabCost = New System.Windows.Forms.TabControl()
        Me.tpgHydroUnits = New System.Windows.Forms.TabPage()
        Me.shtHydroUnit = New VALRIVIA.Framework.UI.Forms.Control.BasicSheet()
        Me.tpgOutdoorUnits = New System.Windows.Forms.TabPage()
        Me.shtOutdoorUnit = New VALRIVIA.Framework.UI.Forms.Control.BasicSheet()
        Me.tpgHotWaterCylinder = New System.Windows.Forms.TabPage()
        Me.shtHotWaterCylinder = New VALRIVIA.Framework.UI.Forms.Control.BasicSheet()
        Me.tpgOtherUnit = New System.Windows.Forms.TabPage()
        Me.shtOther = New VALRIVIA.Framework.UI.Forms.Control.BasicSheet()
        Me.tpgLocalSupplyDevice = New System.Windows.Forms.TabPage()
        Me.shtLocalSupplyDevice = New VALRIVIA.Framework.UI.Forms.Control.BasicSheet()
        Me.tpgElectricityPaymentSetting = New System.Windows.Forms.TabPage()
        Me.tabChargeType = New System.Windows.Forms.TabControl()
        Me.tpgRateChargeTypeSetting = New System.Windows.Forms.TabPage()
        Me.nudAccountType3Low = New System.Windows.Forms.NumericUpDown()
        Me.nudAccountType2Low = New System.Windows.Forms.NumericUpDown()
        Me.nudAccountType3Middle = New System.Windows.Forms.NumericUpDown()
        Me.nudAccountType3High = New System.Windows.Forms.NumericUpDown()
        Me.nudAccountType2High = New System.Windows.Forms.NumericUpDown()
        Me.nudAccountType1Uniform = New System.Windows.Forms.NumericUpDown()
        Me.shtAccountType = New VALRIVIA.Framework.UI.Forms.Control.BasicSheet()
        Me.lblType3Low = New System.Windows.Forms.Label()
        Me.lblType3Middle = New System.Windows.Forms.Label()
        Me.lblType3High = New System.Windows.Forms.Label()
        Me.lblType2Low = New System.Windows.Forms.Label()
        Me.lblType2High = New System.Windows.Forms.Label()
        Me.rdoAccountType3 = New System.Windows.Forms.RadioButton()
        Me.rdoAccountType2 = New System.Windows.Forms.RadioButton()
        Me.rdoAccountType1 = New System.Windows.Forms.RadioButton()
        Me.tpgBlockChargeTypeSetting = New System.Windows.Forms.TabPage()
        Me.shtQuantityAccountType = New VALRIVIA.Framework.UI.Forms.Control.BasicSheet()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.rdoQuantityAccountTypeBeing = New System.Windows.Forms.RadioButton()
        Me.rdoQuantityAccountTypeNothing = New System.Windows.Forms.RadioButton()
        Me.tpgNightSetBack = New System.Windows.Forms.TabPage()
        Me.shtNightSetBack = New VALRIVIA.Framework.UI.Forms.Control.BasicSheet()
        Me.nudNightSetBackTemperature = New System.Windows.Forms.NumericUpDown()
        Me.lblNightSetBackTemperature = New System.Windows.Forms.Label()
        Me.tpgOtherFuel = New System.Windows.Forms.TabPage()
        Me.tabOtherFuel = New System.Windows.Forms.TabControl()
        Me.tpgRunningCost = New System.Windows.Forms.TabPage()
        Me.shtRunningCost = New VALRIVIA.Framework.UI.Forms.Control.BasicSheet()
        Me.tpgInitialCost = New System.Windows.Forms.TabPage()
        Me.shtInitialCost = New VALRIVIA.Framework.UI.Forms.Control.BasicSheet()
        Me.tlsStandard = New System.Windows.Forms.ToolStrip()
        Me.tlsbtnUpdate = New System.Windows.Forms.ToolStripButton()
        Me.tlssepSetting = New System.Windows.Forms.ToolStripSeparator()
        Me.tlsbtnNewSetting = New System.Windows.Forms.ToolStripButton()
        Me.tlscboSetting = New System.Windows.Forms.ToolStripComboBox()
        Me.SettingCopyToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.tlsbtnDeleteSetting = New System.Windows.Forms.ToolStripButton()
        Me.tlssepDevice = New System.Windows.Forms.ToolStripSeparator()
        Me.tlsbtnAddDevice = New System.Windows.Forms.ToolStripButton()
        Me.tlsbtnDeleteDevice = New System.Windows.Forms.ToolStripButton()
        Me.tlssepFileOutput = New System.Windows.Forms.ToolStripSeparator()
        Me.tlsbtnClose = New System.Windows.Forms.ToolStripButton()
        Me.mnsStandard = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusubUpdate = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnssepUpdate = New System.Windows.Forms.ToolStripSeparator()
        Me.mnusubClose = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSetting = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusubNewSetting = New System.Windows.Forms.ToolStripMenuItem()
        Me.SettingCopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusubDeleteSetting = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDevice = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusubAddDevice = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusubDeleteDevice = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusubHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.stsMessage = New System.Windows.Forms.StatusStrip()
        Me.lblMessage = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tabMain.SuspendLayout()
        Me.tpgDisplayAndUnitSetting.SuspendLayout()
        Me.spcDisplayAndUnit.Panel1.SuspendLayout()
        Me.spcDisplayAndUnit.Panel2.SuspendLayout()
        Me.spcDisplayAndUnit.SuspendLayout()
        CType(Me.shtDisplayItem, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlStartWeekday.SuspendLayout()
        Me.pnlCalorie.SuspendLayout()
        Me.pnlAbility.SuspendLayout()
        Me.pnlWeight.SuspendLayout()
        Me.pnlDiameter.SuspendLayout()
        Me.pnlTemperature.SuspendLayout()
        Me.tpgCostSetting.SuspendLayout()
        Me.tabCost.SuspendLayout()
        Me.tpgHydroUnits.SuspendLayout()
        CType(Me.shtHydroUnit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpgOutdoorUnits.SuspendLayout()
        CType(Me.shtOutdoorUnit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpgHotWaterCylinder.SuspendLayout()
        CType(Me.shtHotWaterCylinder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpgOtherUnit.SuspendLayout()
        CType(Me.shtOther, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpgLocalSupplyDevice.SuspendLayout()
        CType(Me.shtLocalSupplyDevice, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpgElectricityPaymentSetting.SuspendLayout()
        Me.tabChargeType.SuspendLayout()
        Me.tpgRateChargeTypeSetting.SuspendLayout()
        CType(Me.nudAccountType3Low, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudAccountType2Low, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudAccountType3Middle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudAccountType3High, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudAccountType2High, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudAccountType1Uniform, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.shtAccountType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpgBlockChargeTypeSetting.SuspendLayout()
        CType(Me.shtQuantityAccountType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpgNightSetBack.SuspendLayout()
        CType(Me.shtNightSetBack, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudNightSetBackTemperature, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpgOtherFuel.SuspendLayout()
        Me.tabOtherFuel.SuspendLayout()
        Me.tpgRunningCost.SuspendLayout()
        CType(Me.shtRunningCost, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpgInitialCost.SuspendLayout()
        CType(Me.shtInitialCost, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tlsStandard.SuspendLayout()
        Me.mnsStandard.SuspendLayout()
        Me.stsMessage.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabMain
        '
        Me.tabMain.Controls.Add(Me.tpgDisplayAndUnitSetting)
        Me.tabMain.Controls.Add(Me.tpgCostSetting)
        Me.tabMain.Controls.Add(Me.tpgElectricityPaymentSetting)
        Me.tabMain.Controls.Add(Me.tpgNightSetBack)
        Me.tabMain.Controls.Add(Me.tpgOtherFuel)
        Me.tabMain.Location = New System.Drawing.Point(0, 50)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedIndex = 0
        Me.tabMain.Size = New System.Drawing.Size(844, 349)
        Me.tabMain.TabIndex = 0
        '
        'tpgDisplayAndUnitSetting
        '
        Me.tpgDisplayAndUnitSetting.Controls.Add(Me.spcDisplayAndUnit)
        Me.tpgDisplayAndUnitSetting.Location = New System.Drawing.Point(4, 22)
        Me.tpgDisplayAndUnitSetting.Name = "tpgDisplayAndUnitSetting"
        Me.tpgDisplayAndUnitSetting.Size = New System.Drawing.Size(836, 323)
        Me.tpgDisplayAndUnitSetting.TabIndex = 0
        Me.tpgDisplayAndUnitSetting.Text = "表示・単位設定"
        Me.tpgDisplayAndUnitSetting.UseVisualStyleBackColor = True
        '
        'spcDisplayAndUnit
        '
        Me.spcDisplayAndUnit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spcDisplayAndUnit.IsSplitterFixed = True
        Me.spcDisplayAndUnit.Location = New System.Drawing.Point(0, 0)
        Me.spcDisplayAndUnit.Name = "spcDisplayAndUnit"
        '
        'spcDisplayAndUnit.Panel1
        '
        Me.spcDisplayAndUnit.Panel1.Controls.Add(Me.shtDisplayItem)
        Me.spcDisplayAndUnit.Panel1.Controls.Add(Me.lblDisplayItem)
        '
        'spcDisplayAndUnit.Panel2
        '
        Me.spcDisplayAndUnit.Panel2.Controls.Add(Me.pnlStartWeekday)
        Me.spcDisplayAndUnit.Panel2.Controls.Add(Me.pnlCalorie)
        Me.spcDisplayAndUnit.Panel2.Controls.Add(Me.lblStartWeekday)
        Me.spcDisplayAndUnit.Panel2.Controls.Add(Me.pnlAbility)
        Me.spcDisplayAndUnit.Panel2.Controls.Add(Me.pnlWeight)
        Me.spcDisplayAndUnit.Panel2.Controls.Add(Me.pnlDiameter)
        Me.spcDisplayAndUnit.Panel2.Controls.Add(Me.pnlTemperature)
        Me.spcDisplayAndUnit.Panel2.Controls.Add(Me.txtCurrency)
        Me.spcDisplayAndUnit.Panel2.Controls.Add(Me.cboDigit)
        Me.spcDisplayAndUnit.Panel2.Controls.Add(Me.lblCalorie)
        Me.spcDisplayAndUnit.Panel2.Controls.Add(Me.lblWeight)
        Me.spcDisplayAndUnit.Panel2.Controls.Add(Me.lblAbility)
        Me.spcDisplayAndUnit.Panel2.Controls.Add(Me.lblDiameter)
        Me.spcDisplayAndUnit.Panel2.Controls.Add(Me.lblTemperature)
        Me.spcDisplayAndUnit.Panel2.Controls.Add(Me.lblDigit)
        Me.spcDisplayAndUnit.Panel2.Controls.Add(Me.lblCurrency)
        Me.spcDisplayAndUnit.Size = New System.Drawing.Size(836, 323)
        Me.spcDisplayAndUnit.SplitterDistance = 390
        Me.spcDisplayAndUnit.SplitterWidth = 3
        Me.spcDisplayAndUnit.TabIndex = 49
        '
        'shtDisplayItem
        '
        Me.shtDisplayItem.AllowDragDropRange = False
        Me.shtDisplayItem.AllowDropDown = True
        Me.shtDisplayItem.Data = CType(resources.GetObject("shtDisplayItem.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.shtDisplayItem.Location = New System.Drawing.Point(3, 38)
        Me.shtDisplayItem.Name = "shtDisplayItem"
        Me.shtDisplayItem.Size = New System.Drawing.Size(384, 283)
        Me.shtDisplayItem.SortEnabled = True
        Me.shtDisplayItem.SortKey = -1
        Me.shtDisplayItem.SortKeyCompare = ColumnCompare1
        Me.shtDisplayItem.SortKeyOrder = CType(0, GrapeCity.Win.ElTabelleSheet.SortOrder)
        Me.shtDisplayItem.TabIndex = 1
        '
        'lblDisplayItem
        '
        Me.lblDisplayItem.BackColor = System.Drawing.SystemColors.Control
        Me.lblDisplayItem.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDisplayItem.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDisplayItem.Location = New System.Drawing.Point(3, 3)
        Me.lblDisplayItem.Name = "lblDisplayItem"
        Me.lblDisplayItem.Size = New System.Drawing.Size(384, 30)
        Me.lblDisplayItem.TabIndex = 152
        Me.lblDisplayItem.Text = "プロジェクト一覧表示設定"
        Me.lblDisplayItem.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlStartWeekday
        '
        Me.pnlStartWeekday.Controls.Add(Me.rdoStartWeekday2)
        Me.pnlStartWeekday.Controls.Add(Me.rdoStartWeekday1)
        Me.pnlStartWeekday.Enabled = False
        Me.pnlStartWeekday.Location = New System.Drawing.Point(150, 227)
        Me.pnlStartWeekday.Name = "pnlStartWeekday"
        Me.pnlStartWeekday.Size = New System.Drawing.Size(280, 28)
        Me.pnlStartWeekday.TabIndex = 98
        '
        'rdoStartWeekday2
        '
        Me.rdoStartWeekday2.AutoSize = True
        Me.rdoStartWeekday2.Location = New System.Drawing.Point(140, 6)
        Me.rdoStartWeekday2.Name = "rdoStartWeekday2"
        Me.rdoStartWeekday2.Size = New System.Drawing.Size(77, 16)
        Me.rdoStartWeekday2.TabIndex = 17
        Me.rdoStartWeekday2.Text = "日曜日から"
        Me.rdoStartWeekday2.UseVisualStyleBackColor = True
        '
        'rdoStartWeekday1
        '
        Me.rdoStartWeekday1.AutoSize = True
        Me.rdoStartWeekday1.Checked = True
        Me.rdoStartWeekday1.Location = New System.Drawing.Point(1, 6)
        Me.rdoStartWeekday1.Name = "rdoStartWeekday1"
        Me.rdoStartWeekday1.Size = New System.Drawing.Size(77, 16)
        Me.rdoStartWeekday1.TabIndex = 16
        Me.rdoStartWeekday1.TabStop = True
        Me.rdoStartWeekday1.Text = "月曜日から"
        Me.rdoStartWeekday1.UseVisualStyleBackColor = True
        '
        'pnlCalorie
        '
        Me.pnlCalorie.Controls.Add(Me.rdoCalorie1)
        Me.pnlCalorie.Controls.Add(Me.rdoCalorie2)
        Me.pnlCalorie.Enabled = False
        Me.pnlCalorie.Location = New System.Drawing.Point(150, 195)
        Me.pnlCalorie.Name = "pnlCalorie"
        Me.pnlCalorie.Size = New System.Drawing.Size(280, 28)
        Me.pnlCalorie.TabIndex = 97
        '
        'rdoCalorie1
        '
        Me.rdoCalorie1.AutoSize = True
        Me.rdoCalorie1.Checked = True
        Me.rdoCalorie1.Location = New System.Drawing.Point(1, 6)
        Me.rdoCalorie1.Name = "rdoCalorie1"
        Me.rdoCalorie1.Size = New System.Drawing.Size(44, 16)
        Me.rdoCalorie1.TabIndex = 14
        Me.rdoCalorie1.TabStop = True
        Me.rdoCalorie1.Text = "kWh"
        Me.rdoCalorie1.UseVisualStyleBackColor = True
        '
        'rdoCalorie2
        '
        Me.rdoCalorie2.AutoSize = True
        Me.rdoCalorie2.Location = New System.Drawing.Point(140, 6)
        Me.rdoCalorie2.Name = "rdoCalorie2"
        Me.rdoCalorie2.Size = New System.Drawing.Size(58, 16)
        Me.rdoCalorie2.TabIndex = 15
        Me.rdoCalorie2.Text = "BTU/h"
        Me.rdoCalorie2.UseVisualStyleBackColor = True
        '
        'lblStartWeekday
        '
        Me.lblStartWeekday.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblStartWeekday.Enabled = False
        Me.lblStartWeekday.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblStartWeekday.Location = New System.Drawing.Point(3, 227)
        Me.lblStartWeekday.Name = "lblStartWeekday"
        Me.lblStartWeekday.Size = New System.Drawing.Size(140, 28)
        Me.lblStartWeekday.TabIndex = 72
        Me.lblStartWeekday.Text = "曜日表示"
        Me.lblStartWeekday.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlAbility
        '
        Me.pnlAbility.Controls.Add(Me.rdoAbility1)
        Me.pnlAbility.Controls.Add(Me.rdoAbility2)
        Me.pnlAbility.Enabled = False
        Me.pnlAbility.Location = New System.Drawing.Point(150, 163)
        Me.pnlAbility.Name = "pnlAbility"
        Me.pnlAbility.Size = New System.Drawing.Size(280, 28)
        Me.pnlAbility.TabIndex = 96
        '
        'rdoAbility1
        '
        Me.rdoAbility1.AutoSize = True
        Me.rdoAbility1.Checked = True
        Me.rdoAbility1.Location = New System.Drawing.Point(1, 6)
        Me.rdoAbility1.Name = "rdoAbility1"
        Me.rdoAbility1.Size = New System.Drawing.Size(38, 16)
        Me.rdoAbility1.TabIndex = 12
        Me.rdoAbility1.TabStop = True
        Me.rdoAbility1.Text = "kW"
        Me.rdoAbility1.UseVisualStyleBackColor = True
        '
        'rdoAbility2
        '
        Me.rdoAbility2.AutoSize = True
        Me.rdoAbility2.Location = New System.Drawing.Point(140, 6)
        Me.rdoAbility2.Name = "rdoAbility2"
        Me.rdoAbility2.Size = New System.Drawing.Size(46, 16)
        Me.rdoAbility2.TabIndex = 13
        Me.rdoAbility2.Text = "BTU"
        Me.rdoAbility2.UseVisualStyleBackColor = True
        '
        'pnlWeight
        '
        Me.pnlWeight.Controls.Add(Me.rdoWeight2)
        Me.pnlWeight.Controls.Add(Me.rdoWeight1)
        Me.pnlWeight.Enabled = False
        Me.pnlWeight.Location = New System.Drawing.Point(150, 131)
        Me.pnlWeight.Name = "pnlWeight"
        Me.pnlWeight.Size = New System.Drawing.Size(280, 28)
        Me.pnlWeight.TabIndex = 95
        '
        'rdoWeight2
        '
        Me.rdoWeight2.AutoSize = True
        Me.rdoWeight2.Location = New System.Drawing.Point(140, 6)
        Me.rdoWeight2.Name = "rdoWeight2"
        Me.rdoWeight2.Size = New System.Drawing.Size(38, 16)
        Me.rdoWeight2.TabIndex = 11
        Me.rdoWeight2.Text = "lbs"
        Me.rdoWeight2.UseVisualStyleBackColor = True
        '
        'rdoWeight1
        '
        Me.rdoWeight1.AutoSize = True
        Me.rdoWeight1.Checked = True
        Me.rdoWeight1.Location = New System.Drawing.Point(1, 6)
        Me.rdoWeight1.Name = "rdoWeight1"
        Me.rdoWeight1.Size = New System.Drawing.Size(35, 16)
        Me.rdoWeight1.TabIndex = 10
        Me.rdoWeight1.TabStop = True
        Me.rdoWeight1.Text = "kg"
        Me.rdoWeight1.UseVisualStyleBackColor = True
        '
        'pnlDiameter
        '
        Me.pnlDiameter.Controls.Add(Me.rdoDiameter2)
        Me.pnlDiameter.Controls.Add(Me.rdoDiameter1)
        Me.pnlDiameter.Enabled = False
        Me.pnlDiameter.Location = New System.Drawing.Point(150, 99)
        Me.pnlDiameter.Name = "pnlDiameter"
        Me.pnlDiameter.Size = New System.Drawing.Size(280, 28)
        Me.pnlDiameter.TabIndex = 94
        '
        'rdoDiameter2
        '
        Me.rdoDiameter2.AutoSize = True
        Me.rdoDiameter2.Location = New System.Drawing.Point(140, 6)
        Me.rdoDiameter2.Name = "rdoDiameter2"
        Me.rdoDiameter2.Size = New System.Drawing.Size(44, 16)
        Me.rdoDiameter2.TabIndex = 9
        Me.rdoDiameter2.Text = "inch"
        Me.rdoDiameter2.UseVisualStyleBackColor = True
        '
        'rdoDiameter1
        '
        Me.rdoDiameter1.AutoSize = True
        Me.rdoDiameter1.Checked = True
        Me.rdoDiameter1.Location = New System.Drawing.Point(1, 6)
        Me.rdoDiameter1.Name = "rdoDiameter1"
        Me.rdoDiameter1.Size = New System.Drawing.Size(41, 16)
        Me.rdoDiameter1.TabIndex = 8
        Me.rdoDiameter1.TabStop = True
        Me.rdoDiameter1.Text = "mm"
        Me.rdoDiameter1.UseVisualStyleBackColor = True
        '
        'pnlTemperature
        '
        Me.pnlTemperature.Controls.Add(Me.rdoTemperature2)
        Me.pnlTemperature.Controls.Add(Me.rdoTemperature1)
        Me.pnlTemperature.Enabled = False
        Me.pnlTemperature.Location = New System.Drawing.Point(150, 67)
        Me.pnlTemperature.Name = "pnlTemperature"
        Me.pnlTemperature.Size = New System.Drawing.Size(280, 28)
        Me.pnlTemperature.TabIndex = 93
        '
        'rdoTemperature2
        '
        Me.rdoTemperature2.AutoSize = True
        Me.rdoTemperature2.Location = New System.Drawing.Point(140, 6)
        Me.rdoTemperature2.Name = "rdoTemperature2"
        Me.rdoTemperature2.Size = New System.Drawing.Size(30, 16)
        Me.rdoTemperature2.TabIndex = 7
        Me.rdoTemperature2.Text = "F"
        Me.rdoTemperature2.UseVisualStyleBackColor = True
        '
        'rdoTemperature1
        '
        Me.rdoTemperature1.AutoSize = True
        Me.rdoTemperature1.Checked = True
        Me.rdoTemperature1.Location = New System.Drawing.Point(1, 6)
        Me.rdoTemperature1.Name = "rdoTemperature1"
        Me.rdoTemperature1.Size = New System.Drawing.Size(35, 16)
        Me.rdoTemperature1.TabIndex = 6
        Me.rdoTemperature1.TabStop = True
        Me.rdoTemperature1.Text = "℃"
        Me.rdoTemperature1.UseVisualStyleBackColor = True
        '
        'txtCurrency
        '
        Me.txtCurrency.Location = New System.Drawing.Point(150, 8)
        Me.txtCurrency.MaxLength = 7
        Me.txtCurrency.Name = "txtCurrency"
        Me.txtCurrency.Size = New System.Drawing.Size(130, 19)
        Me.txtCurrency.TabIndex = 2
        '
        'cboDigit
        '
        Me.cboDigit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDigit.FormattingEnabled = True
        Me.cboDigit.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboDigit.ItemHeight = 12
        Me.cboDigit.Items.AddRange(New Object() {"0", "1", "2", "3"})
        Me.cboDigit.Location = New System.Drawing.Point(150, 40)
        Me.cboDigit.MaxDropDownItems = 4
        Me.cboDigit.MaxLength = 1
        Me.cboDigit.Name = "cboDigit"
        Me.cboDigit.Size = New System.Drawing.Size(130, 20)
        Me.cboDigit.TabIndex = 92
        '
        'lblCalorie
        '
        Me.lblCalorie.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCalorie.Enabled = False
        Me.lblCalorie.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblCalorie.Location = New System.Drawing.Point(3, 195)
        Me.lblCalorie.Name = "lblCalorie"
        Me.lblCalorie.Size = New System.Drawing.Size(140, 28)
        Me.lblCalorie.TabIndex = 81
        Me.lblCalorie.Text = "熱量"
        Me.lblCalorie.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblWeight
        '
        Me.lblWeight.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblWeight.Enabled = False
        Me.lblWeight.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblWeight.Location = New System.Drawing.Point(3, 131)
        Me.lblWeight.Name = "lblWeight"
        Me.lblWeight.Size = New System.Drawing.Size(140, 28)
        Me.lblWeight.TabIndex = 80
        Me.lblWeight.Text = "重さ"
        Me.lblWeight.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAbility
        '
        Me.lblAbility.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblAbility.Enabled = False
        Me.lblAbility.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblAbility.Location = New System.Drawing.Point(3, 163)
        Me.lblAbility.Name = "lblAbility"
        Me.lblAbility.Size = New System.Drawing.Size(140, 28)
        Me.lblAbility.TabIndex = 79
        Me.lblAbility.Text = "能力"
        Me.lblAbility.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDiameter
        '
        Me.lblDiameter.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDiameter.Enabled = False
        Me.lblDiameter.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblDiameter.Location = New System.Drawing.Point(3, 99)
        Me.lblDiameter.Name = "lblDiameter"
        Me.lblDiameter.Size = New System.Drawing.Size(140, 28)
        Me.lblDiameter.TabIndex = 78
        Me.lblDiameter.Text = "直径"
        Me.lblDiameter.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTemperature
        '
        Me.lblTemperature.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTemperature.Enabled = False
        Me.lblTemperature.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblTemperature.Location = New System.Drawing.Point(3, 67)
        Me.lblTemperature.Name = "lblTemperature"
        Me.lblTemperature.Size = New System.Drawing.Size(140, 28)
        Me.lblTemperature.TabIndex = 77
        Me.lblTemperature.Text = "温度表示"
        Me.lblTemperature.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDigit
        '
        Me.lblDigit.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDigit.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblDigit.Location = New System.Drawing.Point(3, 35)
        Me.lblDigit.Name = "lblDigit"
        Me.lblDigit.Size = New System.Drawing.Size(140, 28)
        Me.lblDigit.TabIndex = 76
        Me.lblDigit.Text = "小数点桁数"
        Me.lblDigit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCurrency
        '
        Me.lblCurrency.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCurrency.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblCurrency.Location = New System.Drawing.Point(3, 3)
        Me.lblCurrency.Name = "lblCurrency"
        Me.lblCurrency.Size = New System.Drawing.Size(140, 28)
        Me.lblCurrency.TabIndex = 75
        Me.lblCurrency.Text = "通貨"
        Me.lblCurrency.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tpgCostSetting
        '
        Me.tpgCostSetting.Controls.Add(Me.tabCost)
        Me.tpgCostSetting.Location = New System.Drawing.Point(4, 22)
        Me.tpgCostSetting.Name = "tpgCostSetting"
        Me.tpgCostSetting.Size = New System.Drawing.Size(836, 323)
        Me.tpgCostSetting.TabIndex = 7
        Me.tpgCostSetting.Text = "コスト設定"
        Me.tpgCostSetting.UseVisualStyleBackColor = True
        '
        'tabCost
        '
        Me.tabCost.Controls.Add(Me.tpgHydroUnits)
        Me.tabCost.Controls.Add(Me.tpgOutdoorUnits)
        Me.tabCost.Controls.Add(Me.tpgHotWaterCylinder)
        Me.tabCost.Controls.Add(Me.tpgOtherUnit)
        Me.tabCost.Controls.Add(Me.tpgLocalSupplyDevice)
        Me.tabCost.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabCost.Location = New System.Drawing.Point(0, 0)
        Me.tabCost.Name = "tabCost"
        Me.tabCost.SelectedIndex = 0
        Me.tabCost.Size = New System.Drawing.Size(836, 323)
        Me.tabCost.TabIndex = 0
        '
        'tpgHydroUnits
        '
        Me.tpgHydroUnits.Controls.Add(Me.shtHydroUnit)
        Me.tpgHydroUnits.Location = New System.Drawing.Point(4, 22)
        Me.tpgHydroUnits.Name = "tpgHydroUnits"
        Me.tpgHydroUnits.Size = New System.Drawing.Size(828, 297)
        Me.tpgHydroUnits.TabIndex = 0
        Me.tpgHydroUnits.Text = "Hydro Units"
        Me.tpgHydroUnits.UseVisualStyleBackColor = True
        '
        'shtHydroUnit
        '
        Me.shtHydroUnit.AllowDragDropRange = False
        Me.shtHydroUnit.AllowDropDown = True
        Me.shtHydroUnit.Data = CType(resources.GetObject("shtHydroUnit.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.shtHydroUnit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.shtHydroUnit.Location = New System.Drawing.Point(0, 0)
        Me.shtHydroUnit.Name = "shtHydroUnit"
        Me.shtHydroUnit.Size = New System.Drawing.Size(828, 297)
        Me.shtHydroUnit.SortEnabled = True
        Me.shtHydroUnit.SortKey = -1
        Me.shtHydroUnit.SortKeyCompare = ColumnCompare2
        Me.shtHydroUnit.SortKeyOrder = CType(0, GrapeCity.Win.ElTabelleSheet.SortOrder)
        Me.shtHydroUnit.TabIndex = 157
        '
        'tpgOutdoorUnits
        '
        Me.tpgOutdoorUnits.Controls.Add(Me.shtOutdoorUnit)
        Me.tpgOutdoorUnits.Location = New System.Drawing.Point(4, 22)
        Me.tpgOutdoorUnits.Name = "tpgOutdoorUnits"
        Me.tpgOutdoorUnits.Size = New System.Drawing.Size(828, 297)
        Me.tpgOutdoorUnits.TabIndex = 1
        Me.tpgOutdoorUnits.Text = "Outdoor Units"
        Me.tpgOutdoorUnits.UseVisualStyleBackColor = True
        '
        'shtOutdoorUnit
        '
        Me.shtOutdoorUnit.AllowDragDropRange = False
        Me.shtOutdoorUnit.AllowDropDown = True
        Me.shtOutdoorUnit.Data = CType(resources.GetObject("shtOutdoorUnit.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.shtOutdoorUnit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.shtOutdoorUnit.Location = New System.Drawing.Point(0, 0)
        Me.shtOutdoorUnit.Name = "shtOutdoorUnit"
        Me.shtOutdoorUnit.Size = New System.Drawing.Size(828, 297)
        Me.shtOutdoorUnit.SortEnabled = True
        Me.shtOutdoorUnit.SortKey = -1
        Me.shtOutdoorUnit.SortKeyCompare = ColumnCompare3
        Me.shtOutdoorUnit.SortKeyOrder = CType(0, GrapeCity.Win.ElTabelleSheet.SortOrder)
        Me.shtOutdoorUnit.TabIndex = 158
        '
        'tpgHotWaterCylinder
        '
        Me.tpgHotWaterCylinder.Controls.Add(Me.shtHotWaterCylinder)
        Me.tpgHotWaterCylinder.Location = New System.Drawing.Point(4, 22)
        Me.tpgHotWaterCylinder.Name = "tpgHotWaterCylinder"
        Me.tpgHotWaterCylinder.Size = New System.Drawing.Size(828, 297)
        Me.tpgHotWaterCylinder.TabIndex = 2
        Me.tpgHotWaterCylinder.Text = "Hot Water Cylinder"
        Me.tpgHotWaterCylinder.UseVisualStyleBackColor = True
        '
        'shtHotWaterCylinder
        '
        Me.shtHotWaterCylinder.AllowDragDropRange = False
        Me.shtHotWaterCylinder.AllowDropDown = True
        Me.shtHotWaterCylinder.Data = CType(resources.GetObject("shtHotWaterCylinder.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.shtHotWaterCylinder.Dock = System.Windows.Forms.DockStyle.Fill
        Me.shtHotWaterCylinder.Location = New System.Drawing.Point(0, 0)
        Me.shtHotWaterCylinder.Name = "shtHotWaterCylinder"
        Me.shtHotWaterCylinder.Size = New System.Drawing.Size(828, 297)
        Me.shtHotWaterCylinder.SortEnabled = True
        Me.shtHotWaterCylinder.SortKey = -1
        Me.shtHotWaterCylinder.SortKeyCompare = ColumnCompare4
        Me.shtHotWaterCylinder.SortKeyOrder = CType(0, GrapeCity.Win.ElTabelleSheet.SortOrder)
        Me.shtHotWaterCylinder.TabIndex = 158
        '
        'tpgOtherUnit
        '
        Me.tpgOtherUnit.Controls.Add(Me.shtOther)
        Me.tpgOtherUnit.Location = New System.Drawing.Point(4, 22)
        Me.tpgOtherUnit.Name = "tpgOtherUnit"
        Me.tpgOtherUnit.Size = New System.Drawing.Size(828, 297)
        Me.tpgOtherUnit.TabIndex = 3
        Me.tpgOtherUnit.Text = "Other"
        Me.tpgOtherUnit.UseVisualStyleBackColor = True
        '
        'shtOther
        '
        Me.shtOther.AllowDragDropRange = False
        Me.shtOther.AllowDropDown = True
        Me.shtOther.Data = CType(resources.GetObject("shtOther.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.shtOther.Dock = System.Windows.Forms.DockStyle.Fill
        Me.shtOther.Location = New System.Drawing.Point(0, 0)
        Me.shtOther.Name = "shtOther"
        Me.shtOther.Size = New System.Drawing.Size(828, 297)
        Me.shtOther.SortEnabled = True
        Me.shtOther.SortKey = -1
        Me.shtOther.SortKeyCompare = ColumnCompare5
        Me.shtOther.SortKeyOrder = CType(0, GrapeCity.Win.ElTabelleSheet.SortOrder)
        Me.shtOther.TabIndex = 159
        '
        'tpgLocalSupplyDevice
        '
        Me.tpgLocalSupplyDevice.Controls.Add(Me.shtLocalSupplyDevice)
        Me.tpgLocalSupplyDevice.Location = New System.Drawing.Point(4, 22)
        Me.tpgLocalSupplyDevice.Name = "tpgLocalSupplyDevice"
        Me.tpgLocalSupplyDevice.Size = New System.Drawing.Size(828, 297)
        Me.tpgLocalSupplyDevice.TabIndex = 4
        Me.tpgLocalSupplyDevice.Text = "Local Supply Device"
        Me.tpgLocalSupplyDevice.UseVisualStyleBackColor = True
        '
        'shtLocalSupplyDevice
        '
        Me.shtLocalSupplyDevice.AllowDragDropRange = False
        Me.shtLocalSupplyDevice.AllowDropDown = True
        Me.shtLocalSupplyDevice.Data = CType(resources.GetObject("shtLocalSupplyDevice.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.shtLocalSupplyDevice.Dock = System.Windows.Forms.DockStyle.Fill
        Me.shtLocalSupplyDevice.Location = New System.Drawing.Point(0, 0)
        Me.shtLocalSupplyDevice.Name = "shtLocalSupplyDevice"
        Me.shtLocalSupplyDevice.Size = New System.Drawing.Size(828, 297)
        Me.shtLocalSupplyDevice.SortEnabled = True
        Me.shtLocalSupplyDevice.SortKey = -1
        Me.shtLocalSupplyDevice.SortKeyCompare = ColumnCompare6
        Me.shtLocalSupplyDevice.SortKeyOrder = CType(0, GrapeCity.Win.ElTabelleSheet.SortOrder)
        Me.shtLocalSupplyDevice.TabIndex = 161
        '
        'tpgElectricityPaymentSetting
        '
        Me.tpgElectricityPaymentSetting.Controls.Add(Me.tabChargeType)
        Me.tpgElectricityPaymentSetting.Location = New System.Drawing.Point(4, 22)
        Me.tpgElectricityPaymentSetting.Name = "tpgElectricityPaymentSetting"
        Me.tpgElectricityPaymentSetting.Size = New System.Drawing.Size(836, 323)
        Me.tpgElectricityPaymentSetting.TabIndex = 8
        Me.tpgElectricityPaymentSetting.Text = "電気代設定"
        Me.tpgElectricityPaymentSetting.UseVisualStyleBackColor = True
        '
        'tabChargeType
        '
        Me.tabChargeType.Controls.Add(Me.tpgRateChargeTypeSetting)
        Me.tabChargeType.Controls.Add(Me.tpgBlockChargeTypeSetting)
        Me.tabChargeType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabChargeType.Location = New System.Drawing.Point(0, 0)
        Me.tabChargeType.Name = "tabChargeType"
        Me.tabChargeType.SelectedIndex = 0
        Me.tabChargeType.Size = New System.Drawing.Size(836, 323)
        Me.tabChargeType.TabIndex = 0
        '
        'tpgRateChargeTypeSetting
        '
        Me.tpgRateChargeTypeSetting.Controls.Add(Me.nudAccountType3Low)
        Me.tpgRateChargeTypeSetting.Controls.Add(Me.nudAccountType2Low)
        Me.tpgRateChargeTypeSetting.Controls.Add(Me.nudAccountType3Middle)
        Me.tpgRateChargeTypeSetting.Controls.Add(Me.nudAccountType3High)
        Me.tpgRateChargeTypeSetting.Controls.Add(Me.nudAccountType2High)
        Me.tpgRateChargeTypeSetting.Controls.Add(Me.nudAccountType1Uniform)
        Me.tpgRateChargeTypeSetting.Controls.Add(Me.shtAccountType)
        Me.tpgRateChargeTypeSetting.Controls.Add(Me.lblType3Low)
        Me.tpgRateChargeTypeSetting.Controls.Add(Me.lblType3Middle)
        Me.tpgRateChargeTypeSetting.Controls.Add(Me.lblType3High)
        Me.tpgRateChargeTypeSetting.Controls.Add(Me.lblType2Low)
        Me.tpgRateChargeTypeSetting.Controls.Add(Me.lblType2High)
        Me.tpgRateChargeTypeSetting.Controls.Add(Me.rdoAccountType3)
        Me.tpgRateChargeTypeSetting.Controls.Add(Me.rdoAccountType2)
        Me.tpgRateChargeTypeSetting.Controls.Add(Me.rdoAccountType1)
        Me.tpgRateChargeTypeSetting.Location = New System.Drawing.Point(4, 22)
        Me.tpgRateChargeTypeSetting.Name = "tpgRateChargeTypeSetting"
        Me.tpgRateChargeTypeSetting.Size = New System.Drawing.Size(828, 297)
        Me.tpgRateChargeTypeSetting.TabIndex = 4
        Me.tpgRateChargeTypeSetting.Text = "課金タイプ設定"
        Me.tpgRateChargeTypeSetting.UseVisualStyleBackColor = True
        '
        'nudAccountType3Low
        '
        Me.nudAccountType3Low.DecimalPlaces = 1
        Me.nudAccountType3Low.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudAccountType3Low.Location = New System.Drawing.Point(699, 67)
        Me.nudAccountType3Low.Maximum = New Decimal(New Integer() {1215752191, 23, 0, 196608})
        Me.nudAccountType3Low.Name = "nudAccountType3Low"
        Me.nudAccountType3Low.Size = New System.Drawing.Size(100, 19)
        Me.nudAccountType3Low.TabIndex = 28
        Me.nudAccountType3Low.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'nudAccountType2Low
        '
        Me.nudAccountType2Low.DecimalPlaces = 1
        Me.nudAccountType2Low.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudAccountType2Low.Location = New System.Drawing.Point(699, 38)
        Me.nudAccountType2Low.Maximum = New Decimal(New Integer() {1215752191, 23, 0, 196608})
        Me.nudAccountType2Low.Name = "nudAccountType2Low"
        Me.nudAccountType2Low.Size = New System.Drawing.Size(100, 19)
        Me.nudAccountType2Low.TabIndex = 24
        Me.nudAccountType2Low.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'nudAccountType3Middle
        '
        Me.nudAccountType3Middle.DecimalPlaces = 1
        Me.nudAccountType3Middle.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudAccountType3Middle.Location = New System.Drawing.Point(494, 67)
        Me.nudAccountType3Middle.Maximum = New Decimal(New Integer() {1215752191, 23, 0, 196608})
        Me.nudAccountType3Middle.Name = "nudAccountType3Middle"
        Me.nudAccountType3Middle.Size = New System.Drawing.Size(100, 19)
        Me.nudAccountType3Middle.TabIndex = 27
        Me.nudAccountType3Middle.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'nudAccountType3High
        '
        Me.nudAccountType3High.DecimalPlaces = 1
        Me.nudAccountType3High.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudAccountType3High.Location = New System.Drawing.Point(289, 67)
        Me.nudAccountType3High.Maximum = New Decimal(New Integer() {1215752191, 23, 0, 196608})
        Me.nudAccountType3High.Name = "nudAccountType3High"
        Me.nudAccountType3High.Size = New System.Drawing.Size(100, 19)
        Me.nudAccountType3High.TabIndex = 26
        Me.nudAccountType3High.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'nudAccountType2High
        '
        Me.nudAccountType2High.DecimalPlaces = 1
        Me.nudAccountType2High.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudAccountType2High.Location = New System.Drawing.Point(289, 38)
        Me.nudAccountType2High.Maximum = New Decimal(New Integer() {1215752191, 23, 0, 196608})
        Me.nudAccountType2High.Name = "nudAccountType2High"
        Me.nudAccountType2High.Size = New System.Drawing.Size(100, 19)
        Me.nudAccountType2High.TabIndex = 23
        Me.nudAccountType2High.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'nudAccountType1Uniform
        '
        Me.nudAccountType1Uniform.DecimalPlaces = 1
        Me.nudAccountType1Uniform.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudAccountType1Uniform.Location = New System.Drawing.Point(289, 9)
        Me.nudAccountType1Uniform.Maximum = New Decimal(New Integer() {1215752191, 23, 0, 196608})
        Me.nudAccountType1Uniform.Name = "nudAccountType1Uniform"
        Me.nudAccountType1Uniform.Size = New System.Drawing.Size(100, 19)
        Me.nudAccountType1Uniform.TabIndex = 21
        Me.nudAccountType1Uniform.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'shtAccountType
        '
        Me.shtAccountType.AllowDragDropRange = False
        Me.shtAccountType.AllowDropDown = True
        Me.shtAccountType.Data = CType(resources.GetObject("shtAccountType.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.shtAccountType.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.shtAccountType.Location = New System.Drawing.Point(0, 91)
        Me.shtAccountType.Name = "shtAccountType"
        Me.shtAccountType.Size = New System.Drawing.Size(828, 206)
        Me.shtAccountType.SortEnabled = True
        Me.shtAccountType.SortKey = -1
        Me.shtAccountType.SortKeyCompare = ColumnCompare7
        Me.shtAccountType.SortKeyOrder = CType(0, GrapeCity.Win.ElTabelleSheet.SortOrder)
        Me.shtAccountType.TabIndex = 29
        '
        'lblType3Low
        '
        Me.lblType3Low.Location = New System.Drawing.Point(603, 70)
        Me.lblType3Low.Name = "lblType3Low"
        Me.lblType3Low.Padding = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.lblType3Low.Size = New System.Drawing.Size(90, 12)
        Me.lblType3Low.TabIndex = 30
        Me.lblType3Low.Text = "Low"
        Me.lblType3Low.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblType3Middle
        '
        Me.lblType3Middle.Location = New System.Drawing.Point(398, 70)
        Me.lblType3Middle.Name = "lblType3Middle"
        Me.lblType3Middle.Padding = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.lblType3Middle.Size = New System.Drawing.Size(90, 12)
        Me.lblType3Middle.TabIndex = 29
        Me.lblType3Middle.Text = "Middle"
        Me.lblType3Middle.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblType3High
        '
        Me.lblType3High.Location = New System.Drawing.Point(193, 70)
        Me.lblType3High.Name = "lblType3High"
        Me.lblType3High.Padding = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.lblType3High.Size = New System.Drawing.Size(90, 12)
        Me.lblType3High.TabIndex = 28
        Me.lblType3High.Text = "High"
        Me.lblType3High.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblType2Low
        '
        Me.lblType2Low.Location = New System.Drawing.Point(603, 41)
        Me.lblType2Low.Name = "lblType2Low"
        Me.lblType2Low.Padding = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.lblType2Low.Size = New System.Drawing.Size(90, 12)
        Me.lblType2Low.TabIndex = 27
        Me.lblType2Low.Text = "Low"
        Me.lblType2Low.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblType2High
        '
        Me.lblType2High.Location = New System.Drawing.Point(193, 41)
        Me.lblType2High.Name = "lblType2High"
        Me.lblType2High.Padding = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.lblType2High.Size = New System.Drawing.Size(90, 12)
        Me.lblType2High.TabIndex = 26
        Me.lblType2High.Text = "High"
        Me.lblType2High.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'rdoAccountType3
        '
        Me.rdoAccountType3.AutoSize = True
        Me.rdoAccountType3.Location = New System.Drawing.Point(4, 68)
        Me.rdoAccountType3.Name = "rdoAccountType3"
        Me.rdoAccountType3.Size = New System.Drawing.Size(77, 16)
        Me.rdoAccountType3.TabIndex = 25
        Me.rdoAccountType3.Text = "3段階設定"
        Me.rdoAccountType3.UseVisualStyleBackColor = True
        '
        'rdoAccountType2
        '
        Me.rdoAccountType2.AutoSize = True
        Me.rdoAccountType2.Location = New System.Drawing.Point(4, 39)
        Me.rdoAccountType2.Name = "rdoAccountType2"
        Me.rdoAccountType2.Size = New System.Drawing.Size(77, 16)
        Me.rdoAccountType2.TabIndex = 22
        Me.rdoAccountType2.Text = "2段階設定"
        Me.rdoAccountType2.UseVisualStyleBackColor = True
        '
        'rdoAccountType1
        '
        Me.rdoAccountType1.AutoSize = True
        Me.rdoAccountType1.Checked = True
        Me.rdoAccountType1.Location = New System.Drawing.Point(4, 10)
        Me.rdoAccountType1.Name = "rdoAccountType1"
        Me.rdoAccountType1.Size = New System.Drawing.Size(98, 16)
        Me.rdoAccountType1.TabIndex = 20
        Me.rdoAccountType1.TabStop = True
        Me.rdoAccountType1.Text = "指定なし(一律)"
        Me.rdoAccountType1.UseVisualStyleBackColor = True
        '
        'tpgBlockChargeTypeSetting
        '
        Me.tpgBlockChargeTypeSetting.Controls.Add(Me.shtQuantityAccountType)
        Me.tpgBlockChargeTypeSetting.Controls.Add(Me.btnDelete)
        Me.tpgBlockChargeTypeSetting.Controls.Add(Me.btnAdd)
        Me.tpgBlockChargeTypeSetting.Controls.Add(Me.rdoQuantityAccountTypeBeing)
        Me.tpgBlockChargeTypeSetting.Controls.Add(Me.rdoQuantityAccountTypeNothing)
        Me.tpgBlockChargeTypeSetting.Location = New System.Drawing.Point(4, 22)
        Me.tpgBlockChargeTypeSetting.Name = "tpgBlockChargeTypeSetting"
        Me.tpgBlockChargeTypeSetting.Size = New System.Drawing.Size(828, 297)
        Me.tpgBlockChargeTypeSetting.TabIndex = 5
        Me.tpgBlockChargeTypeSetting.Text = "使用量別 課金設定"
        Me.tpgBlockChargeTypeSetting.UseVisualStyleBackColor = True
        '
        'shtQuantityAccountType
        '
        Me.shtQuantityAccountType.AllowDragDropRange = False
        Me.shtQuantityAccountType.AllowDropDown = True
        Me.shtQuantityAccountType.Data = CType(resources.GetObject("shtQuantityAccountType.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.shtQuantityAccountType.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.shtQuantityAccountType.Location = New System.Drawing.Point(0, 35)
        Me.shtQuantityAccountType.Name = "shtQuantityAccountType"
        Me.shtQuantityAccountType.Size = New System.Drawing.Size(828, 262)
        Me.shtQuantityAccountType.SortEnabled = True
        Me.shtQuantityAccountType.SortKey = -1
        Me.shtQuantityAccountType.SortKeyCompare = ColumnCompare8
        Me.shtQuantityAccountType.SortKeyOrder = CType(0, GrapeCity.Win.ElTabelleSheet.SortOrder)
        Me.shtQuantityAccountType.TabIndex = 34
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(745, 6)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(80, 25)
        Me.btnDelete.TabIndex = 33
        Me.btnDelete.Text = "削除"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(650, 6)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(80, 25)
        Me.btnAdd.TabIndex = 32
        Me.btnAdd.Text = "追加"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'rdoQuantityAccountTypeBeing
        '
        Me.rdoQuantityAccountTypeBeing.AutoSize = True
        Me.rdoQuantityAccountTypeBeing.Location = New System.Drawing.Point(144, 10)
        Me.rdoQuantityAccountTypeBeing.Name = "rdoQuantityAccountTypeBeing"
        Me.rdoQuantityAccountTypeBeing.Size = New System.Drawing.Size(41, 16)
        Me.rdoQuantityAccountTypeBeing.TabIndex = 31
        Me.rdoQuantityAccountTypeBeing.Text = "あり"
        Me.rdoQuantityAccountTypeBeing.UseVisualStyleBackColor = True
        '
        'rdoQuantityAccountTypeNothing
        '
        Me.rdoQuantityAccountTypeNothing.AutoSize = True
        Me.rdoQuantityAccountTypeNothing.Checked = True
        Me.rdoQuantityAccountTypeNothing.Location = New System.Drawing.Point(4, 10)
        Me.rdoQuantityAccountTypeNothing.Name = "rdoQuantityAccountTypeNothing"
        Me.rdoQuantityAccountTypeNothing.Size = New System.Drawing.Size(42, 16)
        Me.rdoQuantityAccountTypeNothing.TabIndex = 30
        Me.rdoQuantityAccountTypeNothing.TabStop = True
        Me.rdoQuantityAccountTypeNothing.Text = "なし"
        Me.rdoQuantityAccountTypeNothing.UseVisualStyleBackColor = True
        '
        'tpgNightSetBack
        '
        Me.tpgNightSetBack.Controls.Add(Me.shtNightSetBack)
        Me.tpgNightSetBack.Controls.Add(Me.nudNightSetBackTemperature)
        Me.tpgNightSetBack.Controls.Add(Me.lblNightSetBackTemperature)
        Me.tpgNightSetBack.Location = New System.Drawing.Point(4, 22)
        Me.tpgNightSetBack.Name = "tpgNightSetBack"
        Me.tpgNightSetBack.Padding = New System.Windows.Forms.Padding(3)
        Me.tpgNightSetBack.Size = New System.Drawing.Size(836, 323)
        Me.tpgNightSetBack.TabIndex = 5
        Me.tpgNightSetBack.Text = "ナイトセットバック"
        Me.tpgNightSetBack.UseVisualStyleBackColor = True
        '
        'shtNightSetBack
        '
        Me.shtNightSetBack.AllowDragDropRange = False
        Me.shtNightSetBack.AllowDropDown = True
        Me.shtNightSetBack.Data = CType(resources.GetObject("shtNightSetBack.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.shtNightSetBack.Location = New System.Drawing.Point(3, 41)
        Me.shtNightSetBack.Name = "shtNightSetBack"
        Me.shtNightSetBack.Size = New System.Drawing.Size(830, 194)
        Me.shtNightSetBack.SortEnabled = True
        Me.shtNightSetBack.SortKey = -1
        Me.shtNightSetBack.SortKeyCompare = ColumnCompare9
        Me.shtNightSetBack.SortKeyOrder = CType(0, GrapeCity.Win.ElTabelleSheet.SortOrder)
        Me.shtNightSetBack.TabIndex = 30
        '
        'nudNightSetBackTemperature
        '
        Me.nudNightSetBackTemperature.DecimalPlaces = 1
        Me.nudNightSetBackTemperature.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudNightSetBackTemperature.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudNightSetBackTemperature.Location = New System.Drawing.Point(230, 12)
        Me.nudNightSetBackTemperature.Name = "nudNightSetBackTemperature"
        Me.nudNightSetBackTemperature.Size = New System.Drawing.Size(90, 23)
        Me.nudNightSetBackTemperature.TabIndex = 1
        Me.nudNightSetBackTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblNightSetBackTemperature
        '
        Me.lblNightSetBackTemperature.BackColor = System.Drawing.SystemColors.Control
        Me.lblNightSetBackTemperature.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNightSetBackTemperature.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNightSetBackTemperature.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNightSetBackTemperature.Location = New System.Drawing.Point(4, 7)
        Me.lblNightSetBackTemperature.Name = "lblNightSetBackTemperature"
        Me.lblNightSetBackTemperature.Size = New System.Drawing.Size(220, 30)
        Me.lblNightSetBackTemperature.TabIndex = 0
        Me.lblNightSetBackTemperature.Text = "Night Set Back Temperature"
        Me.lblNightSetBackTemperature.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tpgOtherFuel
        '
        Me.tpgOtherFuel.Controls.Add(Me.tabOtherFuel)
        Me.tpgOtherFuel.Location = New System.Drawing.Point(4, 22)
        Me.tpgOtherFuel.Name = "tpgOtherFuel"
        Me.tpgOtherFuel.Size = New System.Drawing.Size(836, 323)
        Me.tpgOtherFuel.TabIndex = 9
        Me.tpgOtherFuel.Text = "他燃料"
        Me.tpgOtherFuel.UseVisualStyleBackColor = True
        '
        'tabOtherFuel
        '
        Me.tabOtherFuel.Controls.Add(Me.tpgRunningCost)
        Me.tabOtherFuel.Controls.Add(Me.tpgInitialCost)
        Me.tabOtherFuel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabOtherFuel.Location = New System.Drawing.Point(0, 0)
        Me.tabOtherFuel.Name = "tabOtherFuel"
        Me.tabOtherFuel.SelectedIndex = 0
        Me.tabOtherFuel.Size = New System.Drawing.Size(836, 323)
        Me.tabOtherFuel.TabIndex = 0
        '
        'tpgRunningCost
        '
        Me.tpgRunningCost.Controls.Add(Me.shtRunningCost)
        Me.tpgRunningCost.Location = New System.Drawing.Point(4, 22)
        Me.tpgRunningCost.Name = "tpgRunningCost"
        Me.tpgRunningCost.Size = New System.Drawing.Size(828, 297)
        Me.tpgRunningCost.TabIndex = 7
        Me.tpgRunningCost.Text = "Running Cost"
        Me.tpgRunningCost.UseVisualStyleBackColor = True
        '
        'shtRunningCost
        '
        Me.shtRunningCost.AllowDragDropRange = False
        Me.shtRunningCost.AllowDropDown = True
        Me.shtRunningCost.Data = CType(resources.GetObject("shtRunningCost.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.shtRunningCost.Dock = System.Windows.Forms.DockStyle.Top
        Me.shtRunningCost.Location = New System.Drawing.Point(0, 0)
        Me.shtRunningCost.Name = "shtRunningCost"
        Me.shtRunningCost.Size = New System.Drawing.Size(828, 185)
        Me.shtRunningCost.SortEnabled = True
        Me.shtRunningCost.SortKey = -1
        Me.shtRunningCost.SortKeyCompare = ColumnCompare10
        Me.shtRunningCost.SortKeyOrder = CType(0, GrapeCity.Win.ElTabelleSheet.SortOrder)
        Me.shtRunningCost.TabIndex = 0
        '
        'tpgInitialCost
        '
        Me.tpgInitialCost.Controls.Add(Me.shtInitialCost)
        Me.tpgInitialCost.Location = New System.Drawing.Point(4, 22)
        Me.tpgInitialCost.Name = "tpgInitialCost"
        Me.tpgInitialCost.Size = New System.Drawing.Size(828, 297)
        Me.tpgInitialCost.TabIndex = 0
        Me.tpgInitialCost.Text = "Initial Cost"
        Me.tpgInitialCost.UseVisualStyleBackColor = True
        '
        'shtInitialCost
        '
        Me.shtInitialCost.AllowDragDropRange = False
        Me.shtInitialCost.AllowDropDown = True
        Me.shtInitialCost.Data = CType(resources.GetObject("shtInitialCost.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.shtInitialCost.Dock = System.Windows.Forms.DockStyle.Top
        Me.shtInitialCost.Location = New System.Drawing.Point(0, 0)
        Me.shtInitialCost.Name = "shtInitialCost"
        Me.shtInitialCost.Size = New System.Drawing.Size(828, 185)
        Me.shtInitialCost.SortEnabled = True
        Me.shtInitialCost.SortKey = -1
        Me.shtInitialCost.SortKeyCompare = ColumnCompare11
        Me.shtInitialCost.SortKeyOrder = CType(0, GrapeCity.Win.ElTabelleSheet.SortOrder)
        Me.shtInitialCost.TabIndex = 2
        '
        'tlsStandard
        '
        Me.tlsStandard.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tlsbtnUpdate, Me.tlssepSetting, Me.tlsbtnNewSetting, Me.tlscboSetting, Me.SettingCopyToolStripButton, Me.tlsbtnDeleteSetting, Me.tlssepDevice, Me.tlsbtnAddDevice, Me.tlsbtnDeleteDevice, Me.tlssepFileOutput, Me.tlsbtnClose})
        Me.tlsStandard.Location = New System.Drawing.Point(0, 26)
        Me.tlsStandard.Name = "tlsStandard"
        Me.tlsStandard.Size = New System.Drawing.Size(844, 26)
        Me.tlsStandard.TabIndex = 8
        Me.tlsStandard.Text = "ToolStrip1"
        '
        'tlsbtnUpdate
        '
        Me.tlsbtnUpdate.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlsbtnUpdate.Image = My.Resources.Save16
        Me.tlsbtnUpdate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlsbtnUpdate.Name = "tlsbtnUpdate"
        Me.tlsbtnUpdate.Size = New System.Drawing.Size(23, 23)
        Me.tlsbtnUpdate.Text = "上書き保存"
        '
        'tlssepSetting
        '
        Me.tlssepSetting.Name = "tlssepSetting"
        Me.tlssepSetting.Size = New System.Drawing.Size(6, 26)
        '
        'tlsbtnNewSetting
        '
        Me.tlsbtnNewSetting.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlsbtnNewSetting.Image = My.Resources.New16
        Me.tlsbtnNewSetting.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlsbtnNewSetting.Name = "tlsbtnNewSetting"
        Me.tlsbtnNewSetting.Size = New System.Drawing.Size(23, 23)
        Me.tlsbtnNewSetting.Text = "新規設定"
        '
        'tlscboSetting
        '
        Me.tlscboSetting.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tlscboSetting.Name = "tlscboSetting"
        Me.tlscboSetting.Size = New System.Drawing.Size(185, 26)
        '
        'SettingCopyToolStripButton
        '
        Me.SettingCopyToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SettingCopyToolStripButton.Image = My.Resources.Copy16
        Me.SettingCopyToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SettingCopyToolStripButton.Name = "SettingCopyToolStripButton"
        Me.SettingCopyToolStripButton.Size = New System.Drawing.Size(23, 23)
        Me.SettingCopyToolStripButton.Text = "設定コピー"
        '
        'tlsbtnDeleteSetting
        '
        Me.tlsbtnDeleteSetting.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlsbtnDeleteSetting.Image = My.Resources.Delete16
        Me.tlsbtnDeleteSetting.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlsbtnDeleteSetting.Name = "tlsbtnDeleteSetting"
        Me.tlsbtnDeleteSetting.Size = New System.Drawing.Size(23, 23)
        Me.tlsbtnDeleteSetting.Text = "設定削除"
        '
        'tlssepDevice
        '
        Me.tlssepDevice.Name = "tlssepDevice"
        Me.tlssepDevice.Size = New System.Drawing.Size(6, 26)
        '
        'tlsbtnAddDevice
        '
        Me.tlsbtnAddDevice.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlsbtnAddDevice.Image = My.Resources.Copy16
        Me.tlsbtnAddDevice.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlsbtnAddDevice.Name = "tlsbtnAddDevice"
        Me.tlsbtnAddDevice.Size = New System.Drawing.Size(23, 23)
        Me.tlsbtnAddDevice.Text = "デバイス追加"
        '
        'tlsbtnDeleteDevice
        '
        Me.tlsbtnDeleteDevice.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlsbtnDeleteDevice.Image = My.Resources.Delete16
        Me.tlsbtnDeleteDevice.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlsbtnDeleteDevice.Name = "tlsbtnDeleteDevice"
        Me.tlsbtnDeleteDevice.Size = New System.Drawing.Size(23, 23)
        Me.tlsbtnDeleteDevice.Text = "デバイス削除"
        '
        'tlssepFileOutput
        '
        Me.tlssepFileOutput.Name = "tlssepFileOutput"
        Me.tlssepFileOutput.Size = New System.Drawing.Size(6, 26)
        '
        'tlsbtnClose
        '
        Me.tlsbtnClose.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlsbtnClose.Image = My.Resources._Exit
        Me.tlsbtnClose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlsbtnClose.Name = "tlsbtnClose"
        Me.tlsbtnClose.Size = New System.Drawing.Size(23, 23)
        Me.tlsbtnClose.Text = "終了"
        '
        'mnsStandard
        '
        Me.mnsStandard.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuSetting, Me.mnuDevice, Me.mnuHelp})
        Me.mnsStandard.Location = New System.Drawing.Point(0, 0)
        Me.mnsStandard.Name = "mnsStandard"
        Me.mnsStandard.Padding = New System.Windows.Forms.Padding(5, 2, 0, 2)
        Me.mnsStandard.Size = New System.Drawing.Size(844, 26)
        Me.mnsStandard.TabIndex = 7
        Me.mnsStandard.Text = "MenuStrip1"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnusubUpdate, Me.mnssepUpdate, Me.mnusubClose})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(85, 22)
        Me.mnuFile.Text = "ファイル(&F)"
        '
        'mnusubUpdate
        '
        Me.mnusubUpdate.Image = My.Resources.Save16
        Me.mnusubUpdate.Name = "mnusubUpdate"
        Me.mnusubUpdate.Size = New System.Drawing.Size(154, 22)
        Me.mnusubUpdate.Text = "上書き保存(&S)"
        '
        'mnssepUpdate
        '
        Me.mnssepUpdate.Name = "mnssepUpdate"
        Me.mnssepUpdate.Size = New System.Drawing.Size(151, 6)
        '
        'mnusubClose
        '
        Me.mnusubClose.Image = My.Resources._Exit
        Me.mnusubClose.Name = "mnusubClose"
        Me.mnusubClose.Size = New System.Drawing.Size(154, 22)
        Me.mnusubClose.Text = "終了(&X)"
        '
        'mnuSetting
        '
        Me.mnuSetting.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnusubNewSetting, Me.SettingCopyToolStripMenuItem, Me.mnusubDeleteSetting})
        Me.mnuSetting.Name = "mnuSetting"
        Me.mnuSetting.Size = New System.Drawing.Size(62, 22)
        Me.mnuSetting.Text = "設定(&S)"
        '
        'mnusubNewSetting
        '
        Me.mnusubNewSetting.Image = My.Resources.New16
        Me.mnusubNewSetting.Name = "mnusubNewSetting"
        Me.mnusubNewSetting.Size = New System.Drawing.Size(130, 22)
        Me.mnusubNewSetting.Text = "新規(&N)"
        '
        'SettingCopyToolStripMenuItem
        '
        Me.SettingCopyToolStripMenuItem.Image = My.Resources.Copy16
        Me.SettingCopyToolStripMenuItem.Name = "SettingCopyToolStripMenuItem"
        Me.SettingCopyToolStripMenuItem.Size = New System.Drawing.Size(130, 22)
        Me.SettingCopyToolStripMenuItem.Text = "コピー(&C)"
        '
        'mnusubDeleteSetting
        '
        Me.mnusubDeleteSetting.Image = My.Resources.Delete16
        Me.mnusubDeleteSetting.Name = "mnusubDeleteSetting"
        Me.mnusubDeleteSetting.Size = New System.Drawing.Size(130, 22)
        Me.mnusubDeleteSetting.Text = "削除(&D)"
        '
        'mnuDevice
        '
        Me.mnuDevice.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnusubAddDevice, Me.mnusubDeleteDevice})
        Me.mnuDevice.Name = "mnuDevice"
        Me.mnuDevice.Size = New System.Drawing.Size(87, 22)
        Me.mnuDevice.Text = "デバイス(&D)"
        '
        'mnusubAddDevice
        '
        Me.mnusubAddDevice.Enabled = False
        Me.mnusubAddDevice.Image = My.Resources.Copy16
        Me.mnusubAddDevice.Name = "mnusubAddDevice"
        Me.mnusubAddDevice.Size = New System.Drawing.Size(119, 22)
        Me.mnusubAddDevice.Text = "追加(&A)"
        '
        'mnusubDeleteDevice
        '
        Me.mnusubDeleteDevice.Enabled = False
        Me.mnusubDeleteDevice.Image = My.Resources.Delete16
        Me.mnusubDeleteDevice.Name = "mnusubDeleteDevice"
        Me.mnusubDeleteDevice.Size = New System.Drawing.Size(119, 22)
        Me.mnusubDeleteDevice.Text = "削除(&D)"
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
        'stsMessage
        '
        Me.stsMessage.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblMessage})
        Me.stsMessage.Location = New System.Drawing.Point(0, 398)
        Me.stsMessage.Name = "stsMessage"
        Me.stsMessage.Padding = New System.Windows.Forms.Padding(1, 0, 12, 0)
        Me.stsMessage.Size = New System.Drawing.Size(844, 23)
        Me.stsMessage.SizingGrip = False
        Me.stsMessage.TabIndex = 69
        Me.stsMessage.Text = "StatusStrip1"
        '
        'lblMessage
        '
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(260, 18)
        Me.lblMessage.Text = "ソフトウェアの各種設定を行うことができます"
        '
        'Setting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(844, 421)
        Me.Controls.Add(Me.stsMessage)
        Me.Controls.Add(Me.tlsStandard)
        Me.Controls.Add(Me.mnsStandard)
        Me.Controls.Add(Me.tabMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Setting"
        Me.SavePosition = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "各種設定"
        Me.tabMain.ResumeLayout(False)
        Me.tpgDisplayAndUnitSetting.ResumeLayout(False)
        Me.spcDisplayAndUnit.Panel1.ResumeLayout(False)
        Me.spcDisplayAndUnit.Panel2.ResumeLayout(False)
        Me.spcDisplayAndUnit.Panel2.PerformLayout()
        Me.spcDisplayAndUnit.ResumeLayout(False)
        CType(Me.shtDisplayItem, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlStartWeekday.ResumeLayout(False)
        Me.pnlStartWeekday.PerformLayout()
        Me.pnlCalorie.ResumeLayout(False)
        Me.pnlCalorie.PerformLayout()
        Me.pnlAbility.ResumeLayout(False)
        Me.pnlAbility.PerformLayout()
        Me.pnlWeight.ResumeLayout(False)
        Me.pnlWeight.PerformLayout()
        Me.pnlDiameter.ResumeLayout(False)
        Me.pnlDiameter.PerformLayout()
        Me.pnlTemperature.ResumeLayout(False)
        Me.pnlTemperature.PerformLayout()
        Me.tpgCostSetting.ResumeLayout(False)
        Me.tabCost.ResumeLayout(False)
        Me.tpgHydroUnits.ResumeLayout(False)
        CType(Me.shtHydroUnit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpgOutdoorUnits.ResumeLayout(False)
        CType(Me.shtOutdoorUnit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpgHotWaterCylinder.ResumeLayout(False)
        CType(Me.shtHotWaterCylinder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpgOtherUnit.ResumeLayout(False)
        CType(Me.shtOther, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpgLocalSupplyDevice.ResumeLayout(False)
        CType(Me.shtLocalSupplyDevice, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpgElectricityPaymentSetting.ResumeLayout(False)
        Me.tabChargeType.ResumeLayout(False)
        Me.tpgRateChargeTypeSetting.ResumeLayout(False)
        Me.tpgRateChargeTypeSetting.PerformLayout()
        CType(Me.nudAccountType3Low, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudAccountType2Low, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudAccountType3Middle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudAccountType3High, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudAccountType2High, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudAccountType1Uniform, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.shtAccountType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpgBlockChargeTypeSetting.ResumeLayout(False)
        Me.tpgBlockChargeTypeSetting.PerformLayout()
        CType(Me.shtQuantityAccountType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpgNightSetBack.ResumeLayout(False)
        CType(Me.shtNightSetBack, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudNightSetBackTemperature, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpgOtherFuel.ResumeLayout(False)
        Me.tabOtherFuel.ResumeLayout(False)
        Me.tpgRunningCost.ResumeLayout(False)
        CType(Me.shtRunningCost, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpgInitialCost.ResumeLayout(False)
        CType(Me.shtInitialCost, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tlsStandard.ResumeLayout(False)
        Me.tlsStandard.PerformLayout()
        Me.mnsStandard.ResumeLayout(False)
        Me.mnsStandard.PerformLayout()
        Me.stsMessage.ResumeLayout(False)
        Me.stsMessage.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
