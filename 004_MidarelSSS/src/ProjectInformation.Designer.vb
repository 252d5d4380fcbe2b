<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProjectInformation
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
        Me.lblInsertDate = New System.Windows.Forms.Label()
        Me.lblUpdateDate = New System.Windows.Forms.Label()
        Me.lblProjectName = New System.Windows.Forms.Label()
        Me.lblUserName = New System.Windows.Forms.Label()
        Me.lblAddress = New System.Windows.Forms.Label()
        Me.lblEndUserName = New System.Windows.Forms.Label()
        Me.lblInstalledTraderName = New System.Windows.Forms.Label()
        Me.lblInstalledDate = New System.Windows.Forms.Label()
        Me.lblTrialDate = New System.Windows.Forms.Label()
        Me.lblPersonInChargeName = New System.Windows.Forms.Label()
        Me.lblNote = New System.Windows.Forms.Label()
        Me.dtpInsertDate = New System.Windows.Forms.DateTimePicker()
        Me.dtpUpdateDate = New System.Windows.Forms.DateTimePicker()
        Me.cboUserName = New System.Windows.Forms.ComboBox()
        Me.cboEndUserName = New System.Windows.Forms.ComboBox()
        Me.cboInstalledTraderName = New System.Windows.Forms.ComboBox()
        Me.dtpInstalledDate = New System.Windows.Forms.DateTimePicker()
        Me.dtpTrialDate = New System.Windows.Forms.DateTimePicker()
        Me.cboPersonInChargeName = New System.Windows.Forms.ComboBox()
        Me.tlsStandard = New System.Windows.Forms.ToolStrip()
        Me.tlsbtnUpdate = New System.Windows.Forms.ToolStripButton()
        Me.tlssepUpdate = New System.Windows.Forms.ToolStripSeparator()
        Me.tlsbtnDisplay = New System.Windows.Forms.ToolStripButton()
        Me.tlssepDisplay = New System.Windows.Forms.ToolStripSeparator()
        Me.tlsbtnClose = New System.Windows.Forms.ToolStripButton()
        Me.mnsStandard = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusubUpdate = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnssepUpdate = New System.Windows.Forms.ToolStripSeparator()
        Me.mnusubDisplay = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusepDisplay = New System.Windows.Forms.ToolStripSeparator()
        Me.mnusubClose = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusubHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.txtProjectName = New System.Windows.Forms.TextBox()
        Me.txtAddress = New System.Windows.Forms.TextBox()
        Me.txtNote = New System.Windows.Forms.TextBox()
        Me.stsMessage = New System.Windows.Forms.StatusStrip()
        Me.lblMessage = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tlsStandard.SuspendLayout()
        Me.mnsStandard.SuspendLayout()
        Me.stsMessage.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblInsertDate
        '
        Me.lblInsertDate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblInsertDate.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblInsertDate.Location = New System.Drawing.Point(5, 50)
        Me.lblInsertDate.Margin = New System.Windows.Forms.Padding(0)
        Me.lblInsertDate.Name = "lblInsertDate"
        Me.lblInsertDate.Size = New System.Drawing.Size(140, 27)
        Me.lblInsertDate.TabIndex = 6
        Me.lblInsertDate.Text = "作成日"
        Me.lblInsertDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblUpdateDate
        '
        Me.lblUpdateDate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblUpdateDate.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblUpdateDate.Location = New System.Drawing.Point(5, 81)
        Me.lblUpdateDate.Margin = New System.Windows.Forms.Padding(0)
        Me.lblUpdateDate.Name = "lblUpdateDate"
        Me.lblUpdateDate.Size = New System.Drawing.Size(140, 27)
        Me.lblUpdateDate.TabIndex = 7
        Me.lblUpdateDate.Text = "更新日"
        Me.lblUpdateDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblProjectName
        '
        Me.lblProjectName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblProjectName.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblProjectName.Location = New System.Drawing.Point(5, 112)
        Me.lblProjectName.Margin = New System.Windows.Forms.Padding(0)
        Me.lblProjectName.Name = "lblProjectName"
        Me.lblProjectName.Size = New System.Drawing.Size(140, 27)
        Me.lblProjectName.TabIndex = 8
        Me.lblProjectName.Text = "プロジェクト名"
        Me.lblProjectName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblUserName
        '
        Me.lblUserName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblUserName.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblUserName.Location = New System.Drawing.Point(5, 143)
        Me.lblUserName.Margin = New System.Windows.Forms.Padding(0)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(140, 27)
        Me.lblUserName.TabIndex = 9
        Me.lblUserName.Text = "ユーザ名"
        Me.lblUserName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAddress
        '
        Me.lblAddress.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblAddress.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblAddress.Location = New System.Drawing.Point(5, 205)
        Me.lblAddress.Margin = New System.Windows.Forms.Padding(0)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.Size = New System.Drawing.Size(140, 27)
        Me.lblAddress.TabIndex = 10
        Me.lblAddress.Text = "住所"
        Me.lblAddress.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblEndUserName
        '
        Me.lblEndUserName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblEndUserName.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblEndUserName.Location = New System.Drawing.Point(5, 174)
        Me.lblEndUserName.Margin = New System.Windows.Forms.Padding(0)
        Me.lblEndUserName.Name = "lblEndUserName"
        Me.lblEndUserName.Size = New System.Drawing.Size(140, 27)
        Me.lblEndUserName.TabIndex = 11
        Me.lblEndUserName.Text = "エンドユーザ名"
        Me.lblEndUserName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblInstalledTraderName
        '
        Me.lblInstalledTraderName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblInstalledTraderName.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblInstalledTraderName.Location = New System.Drawing.Point(5, 265)
        Me.lblInstalledTraderName.Margin = New System.Windows.Forms.Padding(0)
        Me.lblInstalledTraderName.Name = "lblInstalledTraderName"
        Me.lblInstalledTraderName.Size = New System.Drawing.Size(140, 27)
        Me.lblInstalledTraderName.TabIndex = 12
        Me.lblInstalledTraderName.Text = "据付業者名"
        Me.lblInstalledTraderName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblInstalledDate
        '
        Me.lblInstalledDate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblInstalledDate.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblInstalledDate.Location = New System.Drawing.Point(5, 296)
        Me.lblInstalledDate.Margin = New System.Windows.Forms.Padding(0)
        Me.lblInstalledDate.Name = "lblInstalledDate"
        Me.lblInstalledDate.Size = New System.Drawing.Size(140, 27)
        Me.lblInstalledDate.TabIndex = 13
        Me.lblInstalledDate.Text = "据付(予定)日"
        Me.lblInstalledDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTrialDate
        '
        Me.lblTrialDate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTrialDate.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblTrialDate.Location = New System.Drawing.Point(5, 327)
        Me.lblTrialDate.Margin = New System.Windows.Forms.Padding(0)
        Me.lblTrialDate.Name = "lblTrialDate"
        Me.lblTrialDate.Size = New System.Drawing.Size(140, 27)
        Me.lblTrialDate.TabIndex = 14
        Me.lblTrialDate.Text = "試運転(予定)日"
        Me.lblTrialDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPersonInChargeName
        '
        Me.lblPersonInChargeName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPersonInChargeName.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblPersonInChargeName.Location = New System.Drawing.Point(5, 358)
        Me.lblPersonInChargeName.Margin = New System.Windows.Forms.Padding(0)
        Me.lblPersonInChargeName.Name = "lblPersonInChargeName"
        Me.lblPersonInChargeName.Size = New System.Drawing.Size(140, 27)
        Me.lblPersonInChargeName.TabIndex = 15
        Me.lblPersonInChargeName.Text = "担当者"
        Me.lblPersonInChargeName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNote
        '
        Me.lblNote.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNote.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblNote.Location = New System.Drawing.Point(5, 389)
        Me.lblNote.Margin = New System.Windows.Forms.Padding(0)
        Me.lblNote.Name = "lblNote"
        Me.lblNote.Size = New System.Drawing.Size(140, 27)
        Me.lblNote.TabIndex = 16
        Me.lblNote.Text = "備考"
        Me.lblNote.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dtpInsertDate
        '
        Me.dtpInsertDate.Enabled = False
        Me.dtpInsertDate.Location = New System.Drawing.Point(150, 54)
        Me.dtpInsertDate.Name = "dtpInsertDate"
        Me.dtpInsertDate.Size = New System.Drawing.Size(235, 19)
        Me.dtpInsertDate.TabIndex = 0
        '
        'dtpUpdateDate
        '
        Me.dtpUpdateDate.Enabled = False
        Me.dtpUpdateDate.Location = New System.Drawing.Point(150, 85)
        Me.dtpUpdateDate.Name = "dtpUpdateDate"
        Me.dtpUpdateDate.Size = New System.Drawing.Size(235, 19)
        Me.dtpUpdateDate.TabIndex = 1
        '
        'cboUserName
        '
        Me.cboUserName.FormattingEnabled = True
        Me.cboUserName.Location = New System.Drawing.Point(150, 146)
        Me.cboUserName.MaxLength = 100
        Me.cboUserName.Name = "cboUserName"
        Me.cboUserName.Size = New System.Drawing.Size(335, 20)
        Me.cboUserName.TabIndex = 3
        '
        'cboEndUserName
        '
        Me.cboEndUserName.FormattingEnabled = True
        Me.cboEndUserName.Location = New System.Drawing.Point(150, 177)
        Me.cboEndUserName.MaxLength = 100
        Me.cboEndUserName.Name = "cboEndUserName"
        Me.cboEndUserName.Size = New System.Drawing.Size(335, 20)
        Me.cboEndUserName.TabIndex = 4
        '
        'cboInstalledTraderName
        '
        Me.cboInstalledTraderName.FormattingEnabled = True
        Me.cboInstalledTraderName.Location = New System.Drawing.Point(150, 268)
        Me.cboInstalledTraderName.MaxLength = 100
        Me.cboInstalledTraderName.Name = "cboInstalledTraderName"
        Me.cboInstalledTraderName.Size = New System.Drawing.Size(335, 20)
        Me.cboInstalledTraderName.TabIndex = 6
        '
        'dtpInstalledDate
        '
        Me.dtpInstalledDate.Location = New System.Drawing.Point(150, 300)
        Me.dtpInstalledDate.Name = "dtpInstalledDate"
        Me.dtpInstalledDate.Size = New System.Drawing.Size(235, 19)
        Me.dtpInstalledDate.TabIndex = 7
        '
        'dtpTrialDate
        '
        Me.dtpTrialDate.Location = New System.Drawing.Point(150, 331)
        Me.dtpTrialDate.Name = "dtpTrialDate"
        Me.dtpTrialDate.Size = New System.Drawing.Size(235, 19)
        Me.dtpTrialDate.TabIndex = 8
        '
        'cboPersonInChargeName
        '
        Me.cboPersonInChargeName.FormattingEnabled = True
        Me.cboPersonInChargeName.Location = New System.Drawing.Point(150, 361)
        Me.cboPersonInChargeName.MaxLength = 100
        Me.cboPersonInChargeName.Name = "cboPersonInChargeName"
        Me.cboPersonInChargeName.Size = New System.Drawing.Size(335, 20)
        Me.cboPersonInChargeName.TabIndex = 9
        '
        'tlsStandard
        '
        Me.tlsStandard.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tlsbtnUpdate, Me.tlssepUpdate, Me.tlsbtnDisplay, Me.tlssepDisplay, Me.tlsbtnClose})
        Me.tlsStandard.Location = New System.Drawing.Point(0, 26)
        Me.tlsStandard.Name = "tlsStandard"
        Me.tlsStandard.Size = New System.Drawing.Size(489, 25)
        Me.tlsStandard.TabIndex = 29
        Me.tlsStandard.Text = "ToolStrip1"
        '
        'tlsbtnUpdate
        '
        Me.tlsbtnUpdate.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlsbtnUpdate.Image = My.Resources.Resources.Save16
        Me.tlsbtnUpdate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlsbtnUpdate.Name = "tlsbtnUpdate"
        Me.tlsbtnUpdate.Size = New System.Drawing.Size(23, 22)
        Me.tlsbtnUpdate.Text = "上書き"
        '
        'tlssepUpdate
        '
        Me.tlssepUpdate.Name = "tlssepUpdate"
        Me.tlssepUpdate.Size = New System.Drawing.Size(6, 25)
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
        'tlssepDisplay
        '
        Me.tlssepDisplay.Name = "tlssepDisplay"
        Me.tlssepDisplay.Size = New System.Drawing.Size(6, 25)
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
        Me.mnsStandard.Size = New System.Drawing.Size(489, 26)
        Me.mnsStandard.TabIndex = 28
        Me.mnsStandard.Text = "MenuStrip1"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnusubUpdate, Me.mnssepUpdate, Me.mnusubDisplay, Me.mnusepDisplay, Me.mnusubClose})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(85, 22)
        Me.mnuFile.Text = "ファイル(&F)"
        '
        'mnusubUpdate
        '
        Me.mnusubUpdate.Image = My.Resources.Resources.Save16
        Me.mnusubUpdate.Name = "mnusubUpdate"
        Me.mnusubUpdate.Size = New System.Drawing.Size(130, 22)
        Me.mnusubUpdate.Text = "上書き(&S)"
        '
        'mnssepUpdate
        '
        Me.mnssepUpdate.Name = "mnssepUpdate"
        Me.mnssepUpdate.Size = New System.Drawing.Size(127, 6)
        '
        'mnusubDisplay
        '
        Me.mnusubDisplay.Image = My.Resources.Resources.Edit16
        Me.mnusubDisplay.Name = "mnusubDisplay"
        Me.mnusubDisplay.Size = New System.Drawing.Size(130, 22)
        Me.mnusubDisplay.Text = "表示"
        '
        'mnusepDisplay
        '
        Me.mnusepDisplay.Name = "mnusepDisplay"
        Me.mnusepDisplay.Size = New System.Drawing.Size(127, 6)
        '
        'mnusubClose
        '
        Me.mnusubClose.Image = My.Resources.Resources._Exit
        Me.mnusubClose.Name = "mnusubClose"
        Me.mnusubClose.Size = New System.Drawing.Size(130, 22)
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
        'txtProjectName
        '
        Me.txtProjectName.Location = New System.Drawing.Point(150, 116)
        Me.txtProjectName.MaxLength = 100
        Me.txtProjectName.Name = "txtProjectName"
        Me.txtProjectName.Size = New System.Drawing.Size(335, 19)
        Me.txtProjectName.TabIndex = 2
        '
        'txtAddress
        '
        Me.txtAddress.Location = New System.Drawing.Point(150, 205)
        Me.txtAddress.MaxLength = 300
        Me.txtAddress.Multiline = True
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtAddress.Size = New System.Drawing.Size(335, 55)
        Me.txtAddress.TabIndex = 5
        '
        'txtNote
        '
        Me.txtNote.Location = New System.Drawing.Point(150, 389)
        Me.txtNote.MaxLength = 500
        Me.txtNote.Multiline = True
        Me.txtNote.Name = "txtNote"
        Me.txtNote.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtNote.Size = New System.Drawing.Size(335, 68)
        Me.txtNote.TabIndex = 10
        '
        'stsMessage
        '
        Me.stsMessage.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblMessage})
        Me.stsMessage.Location = New System.Drawing.Point(0, 462)
        Me.stsMessage.Name = "stsMessage"
        Me.stsMessage.Padding = New System.Windows.Forms.Padding(1, 0, 12, 0)
        Me.stsMessage.Size = New System.Drawing.Size(489, 23)
        Me.stsMessage.SizingGrip = False
        Me.stsMessage.TabIndex = 68
        Me.stsMessage.Text = "StatusStrip1"
        '
        'lblMessage
        '
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(224, 18)
        Me.lblMessage.Text = "プロジェクトの情報を入力してください"
        '
        'ProjectInformation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(489, 485)
        Me.Controls.Add(Me.stsMessage)
        Me.Controls.Add(Me.txtNote)
        Me.Controls.Add(Me.txtAddress)
        Me.Controls.Add(Me.txtProjectName)
        Me.Controls.Add(Me.tlsStandard)
        Me.Controls.Add(Me.mnsStandard)
        Me.Controls.Add(Me.cboPersonInChargeName)
        Me.Controls.Add(Me.dtpTrialDate)
        Me.Controls.Add(Me.dtpInstalledDate)
        Me.Controls.Add(Me.cboInstalledTraderName)
        Me.Controls.Add(Me.cboEndUserName)
        Me.Controls.Add(Me.cboUserName)
        Me.Controls.Add(Me.dtpUpdateDate)
        Me.Controls.Add(Me.dtpInsertDate)
        Me.Controls.Add(Me.lblNote)
        Me.Controls.Add(Me.lblPersonInChargeName)
        Me.Controls.Add(Me.lblTrialDate)
        Me.Controls.Add(Me.lblInstalledDate)
        Me.Controls.Add(Me.lblInstalledTraderName)
        Me.Controls.Add(Me.lblEndUserName)
        Me.Controls.Add(Me.lblAddress)
        Me.Controls.Add(Me.lblUserName)
        Me.Controls.Add(Me.lblProjectName)
        Me.Controls.Add(Me.lblUpdateDate)
        Me.Controls.Add(Me.lblInsertDate)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ProjectInformation"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "プロジェクト情報"
        Me.tlsStandard.ResumeLayout(False)
        Me.tlsStandard.PerformLayout()
        Me.mnsStandard.ResumeLayout(False)
        Me.mnsStandard.PerformLayout()
        Me.stsMessage.ResumeLayout(False)
        Me.stsMessage.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblInsertDate As System.Windows.Forms.Label
    Friend WithEvents lblUpdateDate As System.Windows.Forms.Label
    Friend WithEvents lblProjectName As System.Windows.Forms.Label
    Friend WithEvents lblUserName As System.Windows.Forms.Label
    Friend WithEvents lblAddress As System.Windows.Forms.Label
    Friend WithEvents lblEndUserName As System.Windows.Forms.Label
    Friend WithEvents lblInstalledTraderName As System.Windows.Forms.Label
    Friend WithEvents lblInstalledDate As System.Windows.Forms.Label
    Friend WithEvents lblTrialDate As System.Windows.Forms.Label
    Friend WithEvents lblPersonInChargeName As System.Windows.Forms.Label
    Friend WithEvents lblNote As System.Windows.Forms.Label
    Friend WithEvents dtpInsertDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpUpdateDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents cboUserName As System.Windows.Forms.ComboBox
    Friend WithEvents cboEndUserName As System.Windows.Forms.ComboBox
    Friend WithEvents cboInstalledTraderName As System.Windows.Forms.ComboBox
    Friend WithEvents dtpInstalledDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpTrialDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents cboPersonInChargeName As System.Windows.Forms.ComboBox
    Friend WithEvents tlsStandard As System.Windows.Forms.ToolStrip
    Friend WithEvents tlssepDisplay As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tlsbtnUpdate As System.Windows.Forms.ToolStripButton
    Friend WithEvents tlssepUpdate As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tlsbtnClose As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnsStandard As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnusubHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tlsbtnDisplay As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnusubUpdate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnssepUpdate As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnusubDisplay As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnusepDisplay As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnusubClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtProjectName As System.Windows.Forms.TextBox
    Friend WithEvents txtAddress As System.Windows.Forms.TextBox
    Friend WithEvents txtNote As System.Windows.Forms.TextBox
    Friend WithEvents stsMessage As System.Windows.Forms.StatusStrip
    Friend WithEvents lblMessage As System.Windows.Forms.ToolStripStatusLabel
End Class
