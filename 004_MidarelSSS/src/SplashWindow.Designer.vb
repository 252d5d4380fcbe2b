<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SplashWindow
    Inherits VALRIVIA.Framework.UI.Forms.Control.SplashForm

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
        Dim lblCopyrightFormatter As VALRIVIA.Framework.Globalization.Formatter.CustomFormatter = New VALRIVIA.Framework.Globalization.Formatter.CustomFormatter()
        Dim lblVersionFormatter As VALRIVIA.Framework.Globalization.Formatter.CustomFormatter = New VALRIVIA.Framework.Globalization.Formatter.CustomFormatter()
        Me.lblCopyright = New VALRIVIA.Framework.UI.Forms.Control.BasicLabel()
        Me.lblVersion = New VALRIVIA.Framework.UI.Forms.Control.BasicLabel()
        Me.SuspendLayout()
        '
        'lblCopyright
        '
        Me.lblCopyright.BackColor = System.Drawing.Color.Transparent
        lblCopyrightFormatter.FormatPattern = ""
        Me.lblCopyright.CustomFormatter = lblCopyrightFormatter
        Me.lblCopyright.DisabledBackColor = System.Drawing.Color.Empty
        Me.lblCopyright.DisabledForeColor = System.Drawing.Color.Gray
        Me.lblCopyright.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCopyright.Location = New System.Drawing.Point(163, 290)
        Me.lblCopyright.Name = "lblCopyright"
        Me.lblCopyright.NoWrap = False
        Me.lblCopyright.Size = New System.Drawing.Size(305, 42)
        Me.lblCopyright.TabIndex = 9
        Me.lblCopyright.Text = "Copyright 2009 Example Company"
        Me.lblCopyright.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblCopyright.Value = "Copyright 2009 Example Company"
        '
        'lblVersion
        '
        Me.lblVersion.BackColor = System.Drawing.Color.Transparent
        lblVersionFormatter.FormatPattern = ""
        Me.lblVersion.CustomFormatter = lblVersionFormatter
        Me.lblVersion.DisabledBackColor = System.Drawing.Color.Empty
        Me.lblVersion.DisabledForeColor = System.Drawing.Color.Gray
        Me.lblVersion.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersion.Location = New System.Drawing.Point(160, 332)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.NoWrap = False
        Me.lblVersion.Size = New System.Drawing.Size(308, 16)
        Me.lblVersion.TabIndex = 10
        Me.lblVersion.Text = "Version X.X.X"
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblVersion.Value = "Version X.X.X"
        '
        'SplashWindow
        '
        Me.BackgroundImage = My.Resources.Resources.splash
        Me.ClientSize = New System.Drawing.Size(480, 360)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.lblCopyright)
        Me.DropShadow = True
        Me.Name = "SplashWindow"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblCopyright As VALRIVIA.Framework.UI.Forms.Control.BasicLabel
    Friend WithEvents lblVersion As VALRIVIA.Framework.UI.Forms.Control.BasicLabel

End Class
