<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TemperatureExport
    Inherits Midarel.SSS.BaseWindow

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cboExportType = New System.Windows.Forms.ComboBox()
        Me.lblExportFile = New System.Windows.Forms.Label()
        Me.lblCity = New System.Windows.Forms.Label()
        Me.lblCountry = New System.Windows.Forms.Label()
        Me.lblExportType = New System.Windows.Forms.Label()
        Me.cboCountry = New System.Windows.Forms.ComboBox()
        Me.cboCity = New System.Windows.Forms.ComboBox()
        Me.btnFileSelect = New System.Windows.Forms.Button()
        Me.tlsStandard = New System.Windows.Forms.ToolStrip()
        Me.tlsbtnFileSelect = New System.Windows.Forms.ToolStripButton()
        Me.tlssepFileSelect = New System.Windows.Forms.ToolStripSeparator()
        Me.tlsbtnExport = New System.Windows.Forms.ToolStripButton()
        Me.tlssepExport = New System.Windows.Forms.ToolStripSeparator()
        Me.tlsbtnClose = New System.Windows.Forms.ToolStripButton()
        Me.mnsStandard = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusubFileSelect = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnssepFileSelect = New System.Windows.Forms.ToolStripSeparator()
        Me.mnusubExport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnssepExport = New System.Windows.Forms.ToolStripSeparator()
        Me.mnusubClose = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusubHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.txtExportFile = New System.Windows.Forms.TextBox()
        Me.stsMessage = New System.Windows.Forms.StatusStrip()
        Me.lblMessage = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tlsStandard.SuspendLayout()
        Me.mnsStandard.SuspendLayout()
        Me.stsMessage.SuspendLayout()
        Me.SuspendLayout()
        '
        'cboExportType
        '
        Me.cboExportType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboExportType.FormattingEnabled = True
        Me.cboExportType.Items.AddRange(New Object() {"テンプレート出力", "すべてのデータの出力", "国単位での出力", "都市指定出力"})
        Me.cboExportType.Location = New System.Drawing.Point(120, 55)
        Me.cboExportType.Name = "cboExportType"
        Me.cboExportType.Size = New System.Drawing.Size(225, 20)
        Me.cboExportType.TabIndex = 39
        '
        'lblExportFile
        '
        Me.lblExportFile.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblExportFile.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblExportFile.Location = New System.Drawing.Point(5, 137)
        Me.lblExportFile.Name = "lblExportFile"
        Me.lblExportFile.Size = New System.Drawing.Size(110, 25)
        Me.lblExportFile.TabIndex = 33
        Me.lblExportFile.Text = "出力ファイル名"
        Me.lblExportFile.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCity
        '
        Me.lblCity.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCity.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblCity.Location = New System.Drawing.Point(5, 109)
        Me.lblCity.Name = "lblCity"
        Me.lblCity.Size = New System.Drawing.Size(110, 25)
        Me.lblCity.TabIndex = 32
        Me.lblCity.Text = "都市"
        Me.lblCity.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCountry
        '
        Me.lblCountry.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCountry.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblCountry.Location = New System.Drawing.Point(5, 81)
        Me.lblCountry.Name = "lblCountry"
        Me.lblCountry.Size = New System.Drawing.Size(110, 25)
        Me.lblCountry.TabIndex = 31
        Me.lblCountry.Text = "国"
        Me.lblCountry.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblExportType
        '
        Me.lblExportType.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblExportType.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblExportType.Location = New System.Drawing.Point(5, 53)
        Me.lblExportType.Name = "lblExportType"
        Me.lblExportType.Size = New System.Drawing.Size(110, 25)
        Me.lblExportType.TabIndex = 30
        Me.lblExportType.Text = "出力設定"
        Me.lblExportType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboCountry
        '
        Me.cboCountry.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCountry.FormattingEnabled = True
        Me.cboCountry.Location = New System.Drawing.Point(120, 83)
        Me.cboCountry.Name = "cboCountry"
        Me.cboCountry.Size = New System.Drawing.Size(225, 20)
        Me.cboCountry.TabIndex = 44
        '
        'cboCity
        '
        Me.cboCity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCity.FormattingEnabled = True
        Me.cboCity.Location = New System.Drawing.Point(120, 110)
        Me.cboCity.Name = "cboCity"
        Me.cboCity.Size = New System.Drawing.Size(225, 20)
        Me.cboCity.TabIndex = 45
        '
        'btnFileSelect
        '
        Me.btnFileSelect.Location = New System.Drawing.Point(5, 168)
        Me.btnFileSelect.Name = "btnFileSelect"
        Me.btnFileSelect.Size = New System.Drawing.Size(110, 30)
        Me.btnFileSelect.TabIndex = 46
        Me.btnFileSelect.Text = "ファイル指定"
        Me.btnFileSelect.UseVisualStyleBackColor = True
        '
        'tlsStandard
        '
        Me.tlsStandard.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tlsbtnFileSelect, Me.tlssepFileSelect, Me.tlsbtnExport, Me.tlssepExport, Me.tlsbtnClose})
        Me.tlsStandard.Location = New System.Drawing.Point(0, 26)
        Me.tlsStandard.Name = "tlsStandard"
        Me.tlsStandard.Size = New System.Drawing.Size(584, 25)
        Me.tlsStandard.TabIndex = 61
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
        'tlsbtnExport
        '
        Me.tlsbtnExport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlsbtnExport.Image = My.Resources.Resources.DownloadFile16
        Me.tlsbtnExport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlsbtnExport.Name = "tlsbtnExport"
        Me.tlsbtnExport.Size = New System.Drawing.Size(23, 22)
        Me.tlsbtnExport.Text = "エクスポート"
        '
        'tlssepExport
        '
        Me.tlssepExport.Name = "tlssepExport"
        Me.tlssepExport.Size = New System.Drawing.Size(6, 25)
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
        Me.mnsStandard.Size = New System.Drawing.Size(584, 26)
        Me.mnsStandard.TabIndex = 60
        Me.mnsStandard.Text = "MenuStrip1"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnusubFileSelect, Me.mnssepFileSelect, Me.mnusubExport, Me.mnssepExport, Me.mnusubClose})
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
        'mnusubExport
        '
        Me.mnusubExport.Image = My.Resources.Resources.DownloadFile16
        Me.mnusubExport.Name = "mnusubExport"
        Me.mnusubExport.Size = New System.Drawing.Size(148, 22)
        Me.mnusubExport.Text = "エクスポート"
        '
        'mnssepExport
        '
        Me.mnssepExport.Name = "mnssepExport"
        Me.mnssepExport.Size = New System.Drawing.Size(145, 6)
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
        'txtExportFile
        '
        Me.txtExportFile.Location = New System.Drawing.Point(120, 137)
        Me.txtExportFile.Multiline = True
        Me.txtExportFile.Name = "txtExportFile"
        Me.txtExportFile.ReadOnly = True
        Me.txtExportFile.Size = New System.Drawing.Size(460, 62)
        Me.txtExportFile.TabIndex = 62
        '
        'stsMessage
        '
        Me.stsMessage.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblMessage})
        Me.stsMessage.Location = New System.Drawing.Point(0, 202)
        Me.stsMessage.Name = "stsMessage"
        Me.stsMessage.Padding = New System.Windows.Forms.Padding(1, 0, 12, 0)
        Me.stsMessage.Size = New System.Drawing.Size(584, 23)
        Me.stsMessage.SizingGrip = False
        Me.stsMessage.TabIndex = 74
        Me.stsMessage.Text = "StatusStrip1"
        '
        'lblMessage
        '
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(224, 18)
        Me.lblMessage.Text = "気温データの出力を行うことができます"
        '
        'TemperatureExport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 225)
        Me.Controls.Add(Me.stsMessage)
        Me.Controls.Add(Me.txtExportFile)
        Me.Controls.Add(Me.tlsStandard)
        Me.Controls.Add(Me.mnsStandard)
        Me.Controls.Add(Me.btnFileSelect)
        Me.Controls.Add(Me.cboCity)
        Me.Controls.Add(Me.cboCountry)
        Me.Controls.Add(Me.cboExportType)
        Me.Controls.Add(Me.lblExportFile)
        Me.Controls.Add(Me.lblCity)
        Me.Controls.Add(Me.lblCountry)
        Me.Controls.Add(Me.lblExportType)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TemperatureExport"
        Me.SavePosition = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "気温データエクスポート"
        Me.tlsStandard.ResumeLayout(False)
        Me.tlsStandard.PerformLayout()
        Me.mnsStandard.ResumeLayout(False)
        Me.mnsStandard.PerformLayout()
        Me.stsMessage.ResumeLayout(False)
        Me.stsMessage.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents cboExportType As System.Windows.Forms.ComboBox
    Friend WithEvents lblExportFile As System.Windows.Forms.Label
    Friend WithEvents lblCity As System.Windows.Forms.Label
    Friend WithEvents lblCountry As System.Windows.Forms.Label
    Friend WithEvents lblExportType As System.Windows.Forms.Label
    Friend WithEvents cboCountry As System.Windows.Forms.ComboBox
    Friend WithEvents cboCity As System.Windows.Forms.ComboBox
    Friend WithEvents btnFileSelect As System.Windows.Forms.Button
    Friend WithEvents tlsStandard As System.Windows.Forms.ToolStrip
    Friend WithEvents tlsbtnFileSelect As System.Windows.Forms.ToolStripButton
    Friend WithEvents tlssepFileSelect As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tlsbtnExport As System.Windows.Forms.ToolStripButton
    Friend WithEvents tlssepExport As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tlsbtnClose As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnsStandard As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnusubFileSelect As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnssepFileSelect As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnusubExport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnssepExport As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnusubClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnusubHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtExportFile As System.Windows.Forms.TextBox
    Friend WithEvents stsMessage As System.Windows.Forms.StatusStrip
    Friend WithEvents lblMessage As System.Windows.Forms.ToolStripStatusLabel
End Class
