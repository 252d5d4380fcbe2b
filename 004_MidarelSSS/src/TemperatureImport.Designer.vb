<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TemperatureImport
    'Form は Dispose をオーバーライドして、コンポーネントの一覧をクリーンアップします。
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
        Me.btnFileSelect = New System.Windows.Forms.Button()
        Me.cboCity = New System.Windows.Forms.ComboBox()
        Me.cboCountry = New System.Windows.Forms.ComboBox()
        Me.lblImportFile = New System.Windows.Forms.Label()
        Me.lblCity = New System.Windows.Forms.Label()
        Me.lblCountry = New System.Windows.Forms.Label()
        Me.tlsStandard = New System.Windows.Forms.ToolStrip()
        Me.tlsbtnFileSelect = New System.Windows.Forms.ToolStripButton()
        Me.tlssepFileSelect = New System.Windows.Forms.ToolStripSeparator()
        Me.tlsbtnImport = New System.Windows.Forms.ToolStripButton()
        Me.tlssepImport = New System.Windows.Forms.ToolStripSeparator()
        Me.tlsbtnClose = New System.Windows.Forms.ToolStripButton()
        Me.mnsStandard = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusubFileSelect = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnssepFileSelect = New System.Windows.Forms.ToolStripSeparator()
        Me.mnusubImport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnssepImport = New System.Windows.Forms.ToolStripSeparator()
        Me.mnusubClose = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusubHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.txtImportFile = New System.Windows.Forms.TextBox()
        Me.stsMessage = New System.Windows.Forms.StatusStrip()
        Me.lblMessage = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tlsStandard.SuspendLayout()
        Me.mnsStandard.SuspendLayout()
        Me.stsMessage.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnFileSelect
        '
        Me.btnFileSelect.Location = New System.Drawing.Point(5, 144)
        Me.btnFileSelect.Name = "btnFileSelect"
        Me.btnFileSelect.Size = New System.Drawing.Size(110, 30)
        Me.btnFileSelect.TabIndex = 57
        Me.btnFileSelect.Text = "ファイル指定"
        Me.btnFileSelect.UseVisualStyleBackColor = True
        '
        'cboCity
        '
        Me.cboCity.FormattingEnabled = True
        Me.cboCity.Location = New System.Drawing.Point(120, 87)
        Me.cboCity.Name = "cboCity"
        Me.cboCity.Size = New System.Drawing.Size(225, 20)
        Me.cboCity.TabIndex = 56
        '
        'cboCountry
        '
        Me.cboCountry.FormattingEnabled = True
        Me.cboCountry.Location = New System.Drawing.Point(120, 60)
        Me.cboCountry.Name = "cboCountry"
        Me.cboCountry.Size = New System.Drawing.Size(225, 20)
        Me.cboCountry.TabIndex = 55
        '
        'lblImportFile
        '
        Me.lblImportFile.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblImportFile.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblImportFile.Location = New System.Drawing.Point(5, 114)
        Me.lblImportFile.Name = "lblImportFile"
        Me.lblImportFile.Size = New System.Drawing.Size(110, 25)
        Me.lblImportFile.TabIndex = 50
        Me.lblImportFile.Text = "入力ファイル名"
        Me.lblImportFile.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCity
        '
        Me.lblCity.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCity.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblCity.Location = New System.Drawing.Point(5, 86)
        Me.lblCity.Name = "lblCity"
        Me.lblCity.Size = New System.Drawing.Size(110, 25)
        Me.lblCity.TabIndex = 49
        Me.lblCity.Text = "都市"
        Me.lblCity.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCountry
        '
        Me.lblCountry.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCountry.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblCountry.Location = New System.Drawing.Point(5, 58)
        Me.lblCountry.Name = "lblCountry"
        Me.lblCountry.Size = New System.Drawing.Size(110, 25)
        Me.lblCountry.TabIndex = 48
        Me.lblCountry.Text = "国"
        Me.lblCountry.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tlsStandard
        '
        Me.tlsStandard.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tlsbtnFileSelect, Me.tlssepFileSelect, Me.tlsbtnImport, Me.tlssepImport, Me.tlsbtnClose})
        Me.tlsStandard.Location = New System.Drawing.Point(0, 26)
        Me.tlsStandard.Name = "tlsStandard"
        Me.tlsStandard.Size = New System.Drawing.Size(587, 25)
        Me.tlsStandard.TabIndex = 59
        Me.tlsStandard.Text = "ToolStrip1"
        '
        'tlsbtnFileSelect
        '
        Me.tlsbtnFileSelect.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlsbtnFileSelect.Image = My.Resources.Resources.Open16
        Me.tlsbtnFileSelect.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlsbtnFileSelect.Name = "tlsbtnFileSelect"
        Me.tlsbtnFileSelect.Size = New System.Drawing.Size(23, 22)
        Me.tlsbtnFileSelect.Text = "ファイル指定"
        '
        'tlssepFileSelect
        '
        Me.tlssepFileSelect.Name = "tlssepFileSelect"
        Me.tlssepFileSelect.Size = New System.Drawing.Size(6, 25)
        '
        'tlsbtnImport
        '
        Me.tlsbtnImport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlsbtnImport.Image = My.Resources.Resources.UploadFile16
        Me.tlsbtnImport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlsbtnImport.Name = "tlsbtnImport"
        Me.tlsbtnImport.Size = New System.Drawing.Size(23, 22)
        Me.tlsbtnImport.Text = "インポート"
        '
        'tlssepImport
        '
        Me.tlssepImport.Name = "tlssepImport"
        Me.tlssepImport.Size = New System.Drawing.Size(6, 25)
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
        Me.mnsStandard.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuHelp})
        Me.mnsStandard.Location = New System.Drawing.Point(0, 0)
        Me.mnsStandard.Name = "mnsStandard"
        Me.mnsStandard.Padding = New System.Windows.Forms.Padding(5, 2, 0, 2)
        Me.mnsStandard.Size = New System.Drawing.Size(587, 26)
        Me.mnsStandard.TabIndex = 58
        Me.mnsStandard.Text = "MenuStrip1"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnusubFileSelect, Me.mnssepFileSelect, Me.mnusubImport, Me.mnssepImport, Me.mnusubClose})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(85, 22)
        Me.mnuFile.Text = "ファイル(&F)"
        '
        'mnusubFileSelect
        '
        Me.mnusubFileSelect.Image = My.Resources.Resources.Open16
        Me.mnusubFileSelect.Name = "mnusubFileSelect"
        Me.mnusubFileSelect.Size = New System.Drawing.Size(148, 22)
        Me.mnusubFileSelect.Text = "ファイル指定"
        '
        'mnssepFileSelect
        '
        Me.mnssepFileSelect.Name = "mnssepFileSelect"
        Me.mnssepFileSelect.Size = New System.Drawing.Size(145, 6)
        '
        'mnusubImport
        '
        Me.mnusubImport.Image = My.Resources.Resources.UploadFile16
        Me.mnusubImport.Name = "mnusubImport"
        Me.mnusubImport.Size = New System.Drawing.Size(148, 22)
        Me.mnusubImport.Text = "インポート"
        '
        'mnssepImport
        '
        Me.mnssepImport.Name = "mnssepImport"
        Me.mnssepImport.Size = New System.Drawing.Size(145, 6)
        '
        'mnusubClose
        '
        Me.mnusubClose.Image = My.Resources.Resources._Exit
        Me.mnusubClose.Name = "mnusubClose"
        Me.mnusubClose.Size = New System.Drawing.Size(148, 22)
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
        'txtImportFile
        '
        Me.txtImportFile.Location = New System.Drawing.Point(120, 113)
        Me.txtImportFile.Multiline = True
        Me.txtImportFile.Name = "txtImportFile"
        Me.txtImportFile.ReadOnly = True
        Me.txtImportFile.Size = New System.Drawing.Size(460, 62)
        Me.txtImportFile.TabIndex = 60
        '
        'stsMessage
        '
        Me.stsMessage.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblMessage})
        Me.stsMessage.Location = New System.Drawing.Point(0, 181)
        Me.stsMessage.Name = "stsMessage"
        Me.stsMessage.Padding = New System.Windows.Forms.Padding(1, 0, 12, 0)
        Me.stsMessage.Size = New System.Drawing.Size(587, 23)
        Me.stsMessage.SizingGrip = False
        Me.stsMessage.TabIndex = 75
        Me.stsMessage.Text = "StatusStrip1"
        '
        'lblMessage
        '
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(248, 18)
        Me.lblMessage.Text = "気温データの取り込みを行うことができます"
        '
        'TemperatureImport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(587, 204)
        Me.Controls.Add(Me.stsMessage)
        Me.Controls.Add(Me.txtImportFile)
        Me.Controls.Add(Me.tlsStandard)
        Me.Controls.Add(Me.mnsStandard)
        Me.Controls.Add(Me.btnFileSelect)
        Me.Controls.Add(Me.cboCity)
        Me.Controls.Add(Me.cboCountry)
        Me.Controls.Add(Me.lblImportFile)
        Me.Controls.Add(Me.lblCity)
        Me.Controls.Add(Me.lblCountry)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TemperatureImport"
        Me.SavePosition = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "気温データインポート"
        Me.tlsStandard.ResumeLayout(False)
        Me.tlsStandard.PerformLayout()
        Me.mnsStandard.ResumeLayout(False)
        Me.mnsStandard.PerformLayout()
        Me.stsMessage.ResumeLayout(False)
        Me.stsMessage.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnFileSelect As System.Windows.Forms.Button
    Friend WithEvents cboCity As System.Windows.Forms.ComboBox
    Friend WithEvents cboCountry As System.Windows.Forms.ComboBox
    Friend WithEvents lblImportFile As System.Windows.Forms.Label
    Friend WithEvents lblCity As System.Windows.Forms.Label
    Friend WithEvents lblCountry As System.Windows.Forms.Label
    Friend WithEvents tlsStandard As System.Windows.Forms.ToolStrip
    Friend WithEvents tlsbtnFileSelect As System.Windows.Forms.ToolStripButton
    Friend WithEvents tlssepFileSelect As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tlsbtnImport As System.Windows.Forms.ToolStripButton
    Friend WithEvents tlssepImport As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tlsbtnClose As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnsStandard As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnusubFileSelect As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnssepFileSelect As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnusubImport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnssepImport As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnusubClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnusubHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtImportFile As System.Windows.Forms.TextBox
    Friend WithEvents stsMessage As System.Windows.Forms.StatusStrip
    Friend WithEvents lblMessage As System.Windows.Forms.ToolStripStatusLabel
End Class
