<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Graph
    Inherits Midarel.SSS.BaseWindow

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tlsStandard = New System.Windows.Forms.ToolStrip()
        Me.tlscboGraphSelect = New System.Windows.Forms.ToolStripComboBox()
        Me.ShowToolStripSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.ShowCoolingToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.LegendToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.CloseToolStripSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.tlsbtnClose = New System.Windows.Forms.ToolStripButton()
        Me.mnsStandard = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusubClose = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusubHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.stsMessage = New System.Windows.Forms.StatusStrip()
        Me.lblMessage = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tctMain = New Steema.TeeChart.TChart()
        Me.tlsStandard.SuspendLayout()
        Me.mnsStandard.SuspendLayout()
        Me.stsMessage.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlsStandard
        '
        Me.tlsStandard.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tlscboGraphSelect, Me.ShowToolStripSeparator, Me.ShowCoolingToolStripButton, Me.LegendToolStripButton, Me.CloseToolStripSeparator, Me.tlsbtnClose})
        Me.tlsStandard.Location = New System.Drawing.Point(0, 26)
        Me.tlsStandard.Name = "tlsStandard"
        Me.tlsStandard.Size = New System.Drawing.Size(762, 26)
        Me.tlsStandard.TabIndex = 63
        Me.tlsStandard.Text = "ToolStrip1"
        '
        'tlscboGraphSelect
        '
        Me.tlscboGraphSelect.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tlscboGraphSelect.Name = "tlscboGraphSelect"
        Me.tlscboGraphSelect.Size = New System.Drawing.Size(475, 26)
        '
        'ShowToolStripSeparator
        '
        Me.ShowToolStripSeparator.Name = "ShowToolStripSeparator"
        Me.ShowToolStripSeparator.Size = New System.Drawing.Size(6, 26)
        '
        'ShowCoolingToolStripButton
        '
        Me.ShowCoolingToolStripButton.CheckOnClick = True
        Me.ShowCoolingToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ShowCoolingToolStripButton.Image = My.Resources.Resources.ChartColumnAdd16
        Me.ShowCoolingToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ShowCoolingToolStripButton.Name = "ShowCoolingToolStripButton"
        Me.ShowCoolingToolStripButton.Size = New System.Drawing.Size(23, 23)
        Me.ShowCoolingToolStripButton.Text = "Disp_Cooling"
        Me.ShowCoolingToolStripButton.Visible = False
        '
        'LegendToolStripButton
        '
        Me.LegendToolStripButton.Checked = True
        Me.LegendToolStripButton.CheckOnClick = True
        Me.LegendToolStripButton.CheckState = System.Windows.Forms.CheckState.Checked
        Me.LegendToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.LegendToolStripButton.Image = My.Resources.Resources.WindowLeftPaneRightArrow16
        Me.LegendToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.LegendToolStripButton.Name = "LegendToolStripButton"
        Me.LegendToolStripButton.Size = New System.Drawing.Size(23, 23)
        Me.LegendToolStripButton.Text = "Legend"
        '
        'CloseToolStripSeparator
        '
        Me.CloseToolStripSeparator.Name = "CloseToolStripSeparator"
        Me.CloseToolStripSeparator.Size = New System.Drawing.Size(6, 26)
        '
        'tlsbtnClose
        '
        Me.tlsbtnClose.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlsbtnClose.Image = My.Resources.Resources._Exit
        Me.tlsbtnClose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlsbtnClose.Name = "tlsbtnClose"
        Me.tlsbtnClose.Size = New System.Drawing.Size(23, 23)
        Me.tlsbtnClose.Text = "終了"
        '
        'mnsStandard
        '
        Me.mnsStandard.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuHelp})
        Me.mnsStandard.Location = New System.Drawing.Point(0, 0)
        Me.mnsStandard.Name = "mnsStandard"
        Me.mnsStandard.Size = New System.Drawing.Size(762, 26)
        Me.mnsStandard.TabIndex = 62
        Me.mnsStandard.Text = "MenuStrip1"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnusubClose})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(85, 22)
        Me.mnuFile.Text = "ファイル(&F)"
        '
        'mnusubClose
        '
        Me.mnusubClose.Image = My.Resources.Resources._Exit
        Me.mnusubClose.Name = "mnusubClose"
        Me.mnusubClose.Size = New System.Drawing.Size(118, 22)
        Me.mnusubClose.Text = "終了(&X)"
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
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"AAAAA", "BBBBB", "CCCCC", "DDDDD", "EEEEE"})
        Me.ComboBox1.Location = New System.Drawing.Point(68, 64)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(244, 20)
        Me.ComboBox1.TabIndex = 65
        '
        'stsMessage
        '
        Me.stsMessage.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblMessage})
        Me.stsMessage.Location = New System.Drawing.Point(0, 581)
        Me.stsMessage.Name = "stsMessage"
        Me.stsMessage.Size = New System.Drawing.Size(762, 22)
        Me.stsMessage.TabIndex = 66
        Me.stsMessage.Text = "StatusStrip1"
        '
        'lblMessage
        '
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(0, 17)
        '
        'tctMain
        '
        '
        '
        '
        Me.tctMain.Aspect.Chart3DPercent = 30
        Me.tctMain.Aspect.ColorPaletteIndex = 11
        Me.tctMain.Aspect.Orthogonal = False
        Me.tctMain.Aspect.View3D = False
        Me.tctMain.Aspect.ZOffset = 0R
        Me.tctMain.Aspect.Zoom = 104
        Me.tctMain.Aspect.ZoomFloat = 104R
        '
        '
        '
        Me.tctMain.Axes.Bottom.Labels.DateTimeFormat = "yyyy/MM/dd"
        Me.tctMain.Axes.Bottom.Labels.Font.Name = "ＭＳ Ｐゴシック"
        Me.tctMain.Axes.Bottom.Labels.Separation = 30
        Me.tctMain.Axes.Bottom.TicksInner.Visible = True
        '
        '
        '
        Me.tctMain.Axes.Bottom.Title.Font.Name = "ＭＳ Ｐゴシック"
        Me.tctMain.Axes.Bottom.Title.Transparent = True
        '
        '
        '
        Me.tctMain.Axes.Depth.Labels.Font.Name = "ＭＳ Ｐゴシック"
        Me.tctMain.Axes.Depth.TicksInner.Visible = True
        '
        '
        '
        Me.tctMain.Axes.Depth.Title.Font.Name = "ＭＳ Ｐゴシック"
        Me.tctMain.Axes.Depth.Title.Transparent = True
        '
        '
        '
        Me.tctMain.Axes.DepthTop.Labels.Font.Name = "ＭＳ Ｐゴシック"
        Me.tctMain.Axes.DepthTop.TicksInner.Visible = True
        '
        '
        '
        Me.tctMain.Axes.DepthTop.Title.Font.Name = "ＭＳ Ｐゴシック"
        Me.tctMain.Axes.DepthTop.Title.Transparent = True
        '
        '
        '
        Me.tctMain.Axes.Left.Labels.Font.Name = "ＭＳ Ｐゴシック"
        Me.tctMain.Axes.Left.TicksInner.Visible = True
        '
        '
        '
        Me.tctMain.Axes.Left.Title.Font.Name = "ＭＳ Ｐゴシック"
        Me.tctMain.Axes.Left.Title.Transparent = True
        '
        '
        '
        Me.tctMain.Axes.Right.Labels.Font.Name = "ＭＳ Ｐゴシック"
        Me.tctMain.Axes.Right.TicksInner.Visible = True
        '
        '
        '
        Me.tctMain.Axes.Right.Title.Font.Name = "ＭＳ Ｐゴシック"
        Me.tctMain.Axes.Right.Title.Transparent = True
        Me.tctMain.Axes.Right.Visible = False
        '
        '
        '
        Me.tctMain.Axes.Top.Labels.DateTimeFormat = "yyyy/MM/dd"
        Me.tctMain.Axes.Top.Labels.Font.Name = "ＭＳ Ｐゴシック"
        Me.tctMain.Axes.Top.TicksInner.Visible = True
        '
        '
        '
        Me.tctMain.Axes.Top.Title.Font.Name = "ＭＳ Ｐゴシック"
        Me.tctMain.Axes.Top.Title.Transparent = True
        Me.tctMain.Axes.Top.Visible = False
        Me.tctMain.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.tctMain.Dock = System.Windows.Forms.DockStyle.Fill
        '
        '
        '
        Me.tctMain.Footer.Font.Name = "Tahoma"
        '
        '
        '
        Me.tctMain.Header.Brush.Gradient.EndColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctMain.Header.Brush.Gradient.MiddleColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctMain.Header.Brush.Gradient.SigmaFocus = 0.0!
        Me.tctMain.Header.Brush.Gradient.SigmaScale = 0.0!
        Me.tctMain.Header.Brush.Gradient.StartColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tctMain.Header.Font.Name = "ＭＳ Ｐゴシック"
        Me.tctMain.Header.Lines = New String() {""}
        '
        '
        '
        Me.tctMain.Legend.Brush.Gradient.EndColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctMain.Legend.Brush.Gradient.MiddleColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctMain.Legend.Brush.Gradient.SigmaFocus = 0.0!
        Me.tctMain.Legend.Brush.Gradient.SigmaScale = 0.0!
        Me.tctMain.Legend.Brush.Gradient.StartColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tctMain.Legend.Font.Name = "ＭＳ Ｐゴシック"
        Me.tctMain.Legend.LegendStyle = Steema.TeeChart.LegendStyles.Series
        '
        '
        '
        Me.tctMain.Legend.Title.Font.Name = "Tahoma"
        Me.tctMain.Location = New System.Drawing.Point(0, 52)
        Me.tctMain.Name = "tctMain"
        '
        '
        '
        Me.tctMain.Panel.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctMain.Panel.Brush.Gradient.SigmaFocus = 0.0!
        Me.tctMain.Panel.Brush.Gradient.SigmaScale = 0.0!
        Me.tctMain.Panel.MarginBottom = 1.0R
        Me.tctMain.Panel.MarginLeft = 1.0R
        Me.tctMain.Panel.MarginRight = 1.0R
        Me.tctMain.Panel.MarginTop = 1.0R
        Me.tctMain.Panning.Allow = Steema.TeeChart.ScrollModes.None
        Me.tctMain.Size = New System.Drawing.Size(762, 529)
        '
        '
        '
        Me.tctMain.SubFooter.Font.Name = "Tahoma"
        '
        '
        '
        Me.tctMain.SubHeader.Font.Name = "Tahoma"
        Me.tctMain.TabIndex = 67
        '
        '
        '
        Me.tctMain.Walls.Back.Brush.Gradient.MiddleColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctMain.Walls.Back.Brush.Visible = False
        '
        '
        '
        Me.tctMain.Walls.Bottom.Brush.Gradient.EndColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctMain.Walls.Bottom.Brush.Gradient.MiddleColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctMain.Walls.Bottom.Brush.Gradient.SigmaFocus = 0.0!
        Me.tctMain.Walls.Bottom.Brush.Gradient.SigmaScale = 0.0!
        Me.tctMain.Walls.Bottom.Brush.Gradient.StartColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        '
        '
        '
        Me.tctMain.Walls.Left.Brush.Gradient.EndColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctMain.Walls.Left.Brush.Gradient.MiddleColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctMain.Walls.Left.Brush.Gradient.SigmaFocus = 0.0!
        Me.tctMain.Walls.Left.Brush.Gradient.SigmaScale = 0.0!
        Me.tctMain.Walls.Left.Brush.Gradient.StartColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        '
        '
        '
        Me.tctMain.Walls.Right.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tctMain.Walls.Right.Brush.Gradient.EndColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctMain.Walls.Right.Brush.Gradient.MiddleColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctMain.Walls.Right.Brush.Gradient.SigmaFocus = 0.0!
        Me.tctMain.Walls.Right.Brush.Gradient.SigmaScale = 0.0!
        Me.tctMain.Walls.Right.Brush.Gradient.StartColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        '
        'Graph
        '
        Me.ClientSize = New System.Drawing.Size(762, 603)
        Me.Controls.Add(Me.tctMain)
        Me.Controls.Add(Me.stsMessage)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.tlsStandard)
        Me.Controls.Add(Me.mnsStandard)
        Me.MinimumSize = New System.Drawing.Size(770, 630)
        Me.Name = "Graph"
        Me.Text = "グラフ"
        Me.tlsStandard.ResumeLayout(False)
        Me.tlsStandard.PerformLayout()
        Me.mnsStandard.ResumeLayout(False)
        Me.mnsStandard.PerformLayout()
        Me.stsMessage.ResumeLayout(False)
        Me.stsMessage.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tlsStandard As System.Windows.Forms.ToolStrip
    Friend WithEvents ShowToolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tlsbtnClose As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnsStandard As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnusubClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnusubHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tlscboGraphSelect As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents stsMessage As System.Windows.Forms.StatusStrip
    Friend WithEvents lblMessage As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tctMain As Steema.TeeChart.TChart
    Friend WithEvents CloseToolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ShowCoolingToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents LegendToolStripButton As System.Windows.Forms.ToolStripButton
End Class
