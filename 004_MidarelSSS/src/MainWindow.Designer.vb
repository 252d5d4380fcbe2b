<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainWindow
    Inherits SSS.BaseWindow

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainWindow))
        Dim ColumnCompare1 As VALRIVIA.Framework.UI.Forms.Control.ColumnCompare = New VALRIVIA.Framework.UI.Forms.Control.ColumnCompare()
        Me.tlsStandard = New System.Windows.Forms.ToolStrip()
        Me.tlsbtnNew = New System.Windows.Forms.ToolStripButton()
        Me.tlsbtnOpen = New System.Windows.Forms.ToolStripButton()
        Me.tlssepNew = New System.Windows.Forms.ToolStripSeparator()
        Me.tlsbtnCopy = New System.Windows.Forms.ToolStripButton()
        Me.tlssepCopy = New System.Windows.Forms.ToolStripSeparator()
        Me.tlsbtnDelete = New System.Windows.Forms.ToolStripButton()
        Me.tlssepDelete = New System.Windows.Forms.ToolStripSeparator()
        Me.tlsbtnDisplay = New System.Windows.Forms.ToolStripButton()
        Me.tlsbtnDisplayDetails = New System.Windows.Forms.ToolStripButton()
        Me.tlssepDisplay = New System.Windows.Forms.ToolStripSeparator()
        Me.tlsbtnSetting = New System.Windows.Forms.ToolStripButton()
        Me.tlssepSetting = New System.Windows.Forms.ToolStripSeparator()
        Me.PrintToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.PreviewToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.PrintToolStripSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.tlsbtnClose = New System.Windows.Forms.ToolStripButton()
        Me.mnsStandard = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusubNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusubOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusubDisplay = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusubDisplayDetails = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnssepNew = New System.Windows.Forms.ToolStripSeparator()
        Me.mnusubCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusubDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnssepCopy = New System.Windows.Forms.ToolStripSeparator()
        Me.mnusubProjectOutput = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnssepProjectOutput = New System.Windows.Forms.ToolStripSeparator()
        Me.FilePrintToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FilePreviewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FilePrintToolStripSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.mnusubClose = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTool = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusubSetting = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusubTemperature = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusubOpenTemperatureImport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusubOpenTemperatureExport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusubHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.shtProject = New VALRIVIA.Framework.UI.Forms.Control.BasicSheet()
        Me.dlgOpen = New System.Windows.Forms.OpenFileDialog()
        Me.stsMessage = New System.Windows.Forms.StatusStrip()
        Me.lblMessage = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tlsStandard.SuspendLayout()
        Me.mnsStandard.SuspendLayout()
        CType(Me.shtProject, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.stsMessage.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlsStandard
        '
        Me.tlsStandard.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tlsbtnNew, Me.tlsbtnOpen, Me.tlssepNew, Me.tlsbtnCopy, Me.tlssepCopy, Me.tlsbtnDelete, Me.tlssepDelete, Me.tlsbtnDisplay, Me.tlsbtnDisplayDetails, Me.tlssepDisplay, Me.tlsbtnSetting, Me.tlssepSetting, Me.PrintToolStripButton, Me.PreviewToolStripButton, Me.PrintToolStripSeparator, Me.tlsbtnClose})
        Me.tlsStandard.Location = New System.Drawing.Point(0, 26)
        Me.tlsStandard.Name = "tlsStandard"
        Me.tlsStandard.Size = New System.Drawing.Size(722, 25)
        Me.tlsStandard.TabIndex = 7
        Me.tlsStandard.Text = "ToolStrip1"
        '
        'tlsbtnNew
        '
        Me.tlsbtnNew.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlsbtnNew.Image = My.Resources.Resources.New16
        Me.tlsbtnNew.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlsbtnNew.Name = "tlsbtnNew"
        Me.tlsbtnNew.Size = New System.Drawing.Size(23, 22)
        Me.tlsbtnNew.Text = "新規"
        '
        'tlsbtnOpen
        '
        Me.tlsbtnOpen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlsbtnOpen.Image = My.Resources.Resources.Open16
        Me.tlsbtnOpen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlsbtnOpen.Name = "tlsbtnOpen"
        Me.tlsbtnOpen.Size = New System.Drawing.Size(23, 22)
        Me.tlsbtnOpen.Text = "開く"
        '
        'tlssepNew
        '
        Me.tlssepNew.Name = "tlssepNew"
        Me.tlssepNew.Size = New System.Drawing.Size(6, 25)
        '
        'tlsbtnCopy
        '
        Me.tlsbtnCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlsbtnCopy.Image = My.Resources.Resources.Copy16
        Me.tlsbtnCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlsbtnCopy.Name = "tlsbtnCopy"
        Me.tlsbtnCopy.Size = New System.Drawing.Size(23, 22)
        Me.tlsbtnCopy.Text = "コピー"
        '
        'tlssepCopy
        '
        Me.tlssepCopy.Name = "tlssepCopy"
        Me.tlssepCopy.Size = New System.Drawing.Size(6, 25)
        '
        'tlsbtnDelete
        '
        Me.tlsbtnDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlsbtnDelete.Image = My.Resources.Resources.Delete16
        Me.tlsbtnDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlsbtnDelete.Name = "tlsbtnDelete"
        Me.tlsbtnDelete.Size = New System.Drawing.Size(23, 22)
        Me.tlsbtnDelete.Text = "削除"
        '
        'tlssepDelete
        '
        Me.tlssepDelete.Name = "tlssepDelete"
        Me.tlssepDelete.Size = New System.Drawing.Size(6, 25)
        '
        'tlsbtnDisplay
        '
        Me.tlsbtnDisplay.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlsbtnDisplay.Image = My.Resources.Resources.Edit16
        Me.tlsbtnDisplay.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlsbtnDisplay.Name = "tlsbtnDisplay"
        Me.tlsbtnDisplay.Size = New System.Drawing.Size(23, 22)
        Me.tlsbtnDisplay.Text = "表示"
        '
        'tlsbtnDisplayDetails
        '
        Me.tlsbtnDisplayDetails.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlsbtnDisplayDetails.Image = My.Resources.Resources.Information16
        Me.tlsbtnDisplayDetails.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlsbtnDisplayDetails.Name = "tlsbtnDisplayDetails"
        Me.tlsbtnDisplayDetails.Size = New System.Drawing.Size(23, 22)
        Me.tlsbtnDisplayDetails.Text = "詳細表示"
        '
        'tlssepDisplay
        '
        Me.tlssepDisplay.Name = "tlssepDisplay"
        Me.tlssepDisplay.Size = New System.Drawing.Size(6, 25)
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
        'PrintToolStripButton
        '
        Me.PrintToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PrintToolStripButton.Image = My.Resources.Resources.Printer16
        Me.PrintToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PrintToolStripButton.Name = "PrintToolStripButton"
        Me.PrintToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.PrintToolStripButton.Text = "印刷"
        '
        'PreviewToolStripButton
        '
        Me.PreviewToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PreviewToolStripButton.Image = My.Resources.Resources.PrintPreview16
        Me.PreviewToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PreviewToolStripButton.Name = "PreviewToolStripButton"
        Me.PreviewToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.PreviewToolStripButton.Text = "印刷プレビュー"
        '
        'PrintToolStripSeparator
        '
        Me.PrintToolStripSeparator.Name = "PrintToolStripSeparator"
        Me.PrintToolStripSeparator.Size = New System.Drawing.Size(6, 25)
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
        Me.mnsStandard.Size = New System.Drawing.Size(722, 26)
        Me.mnsStandard.TabIndex = 6
        Me.mnsStandard.Text = "MenuStrip1"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnusubNew, Me.mnusubOpen, Me.mnusubDisplay, Me.mnusubDisplayDetails, Me.mnssepNew, Me.mnusubCopy, Me.mnusubDelete, Me.mnssepCopy, Me.mnusubProjectOutput, Me.mnssepProjectOutput, Me.FilePrintToolStripMenuItem, Me.FilePreviewToolStripMenuItem, Me.FilePrintToolStripSeparator, Me.mnusubClose})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(85, 22)
        Me.mnuFile.Text = "ファイル(&F)"
        '
        'mnusubNew
        '
        Me.mnusubNew.Image = My.Resources.Resources.New16
        Me.mnusubNew.Name = "mnusubNew"
        Me.mnusubNew.Size = New System.Drawing.Size(196, 22)
        Me.mnusubNew.Text = "新規作成(&N)"
        '
        'mnusubOpen
        '
        Me.mnusubOpen.Image = My.Resources.Resources.Open16
        Me.mnusubOpen.Name = "mnusubOpen"
        Me.mnusubOpen.Size = New System.Drawing.Size(196, 22)
        Me.mnusubOpen.Text = "開く(&O)"
        '
        'mnusubDisplay
        '
        Me.mnusubDisplay.Image = My.Resources.Resources.Edit16
        Me.mnusubDisplay.Name = "mnusubDisplay"
        Me.mnusubDisplay.Size = New System.Drawing.Size(196, 22)
        Me.mnusubDisplay.Text = "表示"
        '
        'mnusubDisplayDetails
        '
        Me.mnusubDisplayDetails.Image = My.Resources.Resources.Information16
        Me.mnusubDisplayDetails.Name = "mnusubDisplayDetails"
        Me.mnusubDisplayDetails.Size = New System.Drawing.Size(196, 22)
        Me.mnusubDisplayDetails.Text = "詳細情報表示"
        '
        'mnssepNew
        '
        Me.mnssepNew.Name = "mnssepNew"
        Me.mnssepNew.Size = New System.Drawing.Size(193, 6)
        '
        'mnusubCopy
        '
        Me.mnusubCopy.Image = My.Resources.Resources.Copy16
        Me.mnusubCopy.Name = "mnusubCopy"
        Me.mnusubCopy.Size = New System.Drawing.Size(196, 22)
        Me.mnusubCopy.Text = "コピー(&C)"
        '
        'mnusubDelete
        '
        Me.mnusubDelete.Image = My.Resources.Resources.Delete16
        Me.mnusubDelete.Name = "mnusubDelete"
        Me.mnusubDelete.Size = New System.Drawing.Size(196, 22)
        Me.mnusubDelete.Text = "削除(&D)"
        '
        'mnssepCopy
        '
        Me.mnssepCopy.Name = "mnssepCopy"
        Me.mnssepCopy.Size = New System.Drawing.Size(193, 6)
        '
        'mnusubProjectOutput
        '
        Me.mnusubProjectOutput.Image = My.Resources.Resources.Download16
        Me.mnusubProjectOutput.Name = "mnusubProjectOutput"
        Me.mnusubProjectOutput.Size = New System.Drawing.Size(196, 22)
        Me.mnusubProjectOutput.Text = "プロジェクト情報出力"
        '
        'mnssepProjectOutput
        '
        Me.mnssepProjectOutput.Name = "mnssepProjectOutput"
        Me.mnssepProjectOutput.Size = New System.Drawing.Size(193, 6)
        '
        'FilePrintToolStripMenuItem
        '
        Me.FilePrintToolStripMenuItem.Image = My.Resources.Resources.Printer16
        Me.FilePrintToolStripMenuItem.Name = "FilePrintToolStripMenuItem"
        Me.FilePrintToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.FilePrintToolStripMenuItem.Text = "印刷(&P)"
        '
        'FilePreviewToolStripMenuItem
        '
        Me.FilePreviewToolStripMenuItem.Image = My.Resources.Resources.PrintPreview16
        Me.FilePreviewToolStripMenuItem.Name = "FilePreviewToolStripMenuItem"
        Me.FilePreviewToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.FilePreviewToolStripMenuItem.Text = "印刷プレビュー(&V)"
        '
        'FilePrintToolStripSeparator
        '
        Me.FilePrintToolStripSeparator.Name = "FilePrintToolStripSeparator"
        Me.FilePrintToolStripSeparator.Size = New System.Drawing.Size(193, 6)
        '
        'mnusubClose
        '
        Me.mnusubClose.Image = My.Resources.Resources._Exit
        Me.mnusubClose.Name = "mnusubClose"
        Me.mnusubClose.Size = New System.Drawing.Size(196, 22)
        Me.mnusubClose.Text = "終了(&X)"
        '
        'mnuTool
        '
        Me.mnuTool.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnusubSetting, Me.mnusubTemperature})
        Me.mnuTool.Name = "mnuTool"
        Me.mnuTool.Size = New System.Drawing.Size(74, 22)
        Me.mnuTool.Text = "ツール(&T)"
        '
        'mnusubSetting
        '
        Me.mnusubSetting.Image = My.Resources.Resources.Settings16
        Me.mnusubSetting.Name = "mnusubSetting"
        Me.mnusubSetting.Size = New System.Drawing.Size(154, 22)
        Me.mnusubSetting.Text = "設定(&S)"
        '
        'mnusubTemperature
        '
        Me.mnusubTemperature.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnusubOpenTemperatureImport, Me.mnusubOpenTemperatureExport})
        Me.mnusubTemperature.Name = "mnusubTemperature"
        Me.mnusubTemperature.Size = New System.Drawing.Size(154, 22)
        Me.mnusubTemperature.Text = "気温データ(&T)"
        '
        'mnusubOpenTemperatureImport
        '
        Me.mnusubOpenTemperatureImport.Image = My.Resources.Resources.UploadFile16
        Me.mnusubOpenTemperatureImport.Name = "mnusubOpenTemperatureImport"
        Me.mnusubOpenTemperatureImport.Size = New System.Drawing.Size(165, 22)
        Me.mnusubOpenTemperatureImport.Text = "インポート(&I)"
        '
        'mnusubOpenTemperatureExport
        '
        Me.mnusubOpenTemperatureExport.Image = My.Resources.Resources.DownloadFile16
        Me.mnusubOpenTemperatureExport.Name = "mnusubOpenTemperatureExport"
        Me.mnusubOpenTemperatureExport.Size = New System.Drawing.Size(165, 22)
        Me.mnusubOpenTemperatureExport.Text = "エクスポート(&E)"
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
        'shtProject
        '
        Me.shtProject.AllowDragDropRange = False
        Me.shtProject.AllowDropDown = True
        Me.shtProject.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.shtProject.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.shtProject.Data = CType(resources.GetObject("shtProject.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.shtProject.Location = New System.Drawing.Point(0, 49)
        Me.shtProject.Name = "shtProject"
        Me.shtProject.Size = New System.Drawing.Size(722, 389)
        Me.shtProject.SortEnabled = True
        Me.shtProject.SortKey = -1
        Me.shtProject.SortKeyCompare = ColumnCompare1
        Me.shtProject.SortKeyOrder = GrapeCity.Win.ElTabelleSheet.SortOrder.Ascending
        Me.shtProject.TabIndex = 0
        '
        'stsMessage
        '
        Me.stsMessage.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblMessage})
        Me.stsMessage.Location = New System.Drawing.Point(0, 440)
        Me.stsMessage.Name = "stsMessage"
        Me.stsMessage.Size = New System.Drawing.Size(722, 23)
        Me.stsMessage.TabIndex = 67
        Me.stsMessage.Text = "StatusStrip1"
        '
        'lblMessage
        '
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(320, 18)
        Me.lblMessage.Text = "プロジェクトの新規作成、編集、削除を行う事ができます"
        '
        'MainWindow
        '
        Me.ClientSize = New System.Drawing.Size(722, 463)
        Me.Controls.Add(Me.stsMessage)
        Me.Controls.Add(Me.shtProject)
        Me.Controls.Add(Me.tlsStandard)
        Me.Controls.Add(Me.mnsStandard)
        Me.MinimumSize = New System.Drawing.Size(730, 490)
        Me.Name = "MainWindow"
        Me.Text = "プロジェクトリスト"
        Me.tlsStandard.ResumeLayout(False)
        Me.tlsStandard.PerformLayout()
        Me.mnsStandard.ResumeLayout(False)
        Me.mnsStandard.PerformLayout()
        CType(Me.shtProject, System.ComponentModel.ISupportInitialize).EndInit()
        Me.stsMessage.ResumeLayout(False)
        Me.stsMessage.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tlsStandard As System.Windows.Forms.ToolStrip
    Friend WithEvents tlsbtnNew As System.Windows.Forms.ToolStripButton
    Friend WithEvents tlsbtnOpen As System.Windows.Forms.ToolStripButton
    Friend WithEvents tlssepNew As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tlsbtnCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents tlssepCopy As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tlsbtnDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents tlssepDelete As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tlsbtnDisplay As System.Windows.Forms.ToolStripButton
    Friend WithEvents tlsbtnDisplayDetails As System.Windows.Forms.ToolStripButton
    Friend WithEvents tlssepDisplay As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tlsbtnSetting As System.Windows.Forms.ToolStripButton
    Friend WithEvents tlssepSetting As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tlsbtnClose As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnsStandard As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnusubNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnusubOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnssepNew As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnusubCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnusubDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnssepCopy As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnusubDisplay As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnusubDisplayDetails As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnusubProjectOutput As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnssepProjectOutput As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnusubClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTool As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnusubSetting As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnusubTemperature As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnusubOpenTemperatureImport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnusubOpenTemperatureExport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnusubHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents shtProject As VALRIVIA.Framework.UI.Forms.Control.BasicSheet
    Friend WithEvents dlgOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents stsMessage As System.Windows.Forms.StatusStrip
    Friend WithEvents lblMessage As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents FilePrintToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FilePreviewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FilePrintToolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PrintToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents PreviewToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents PrintToolStripSeparator As System.Windows.Forms.ToolStripSeparator

End Class
