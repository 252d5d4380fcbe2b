<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GraphHelp
    Inherits BaseWindow

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblWaterTemperatureLow = New System.Windows.Forms.Label()
        Me.lblT1WaterTemperature = New System.Windows.Forms.Label()
        Me.lblWaterTemperatureMiddle = New System.Windows.Forms.Label()
        Me.lblT3WaterTemperature = New System.Windows.Forms.Label()
        Me.lblWaterTemperatureHigh = New System.Windows.Forms.Label()
        Me.lblT1AirTemperature = New System.Windows.Forms.Label()
        Me.lblT3AirTemperature = New System.Windows.Forms.Label()
        Me.picT3AirTemperature = New System.Windows.Forms.PictureBox()
        Me.picT1AirTemperature = New System.Windows.Forms.PictureBox()
        Me.picWaterTemperatureHigh = New System.Windows.Forms.PictureBox()
        Me.picT3WaterTemperature = New System.Windows.Forms.PictureBox()
        Me.picWaterTemperatureMiddle = New System.Windows.Forms.PictureBox()
        Me.picT1WaterTemperature = New System.Windows.Forms.PictureBox()
        Me.picWaterTemperatureLow = New System.Windows.Forms.PictureBox()
        CType(Me.picT3AirTemperature, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picT1AirTemperature, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picWaterTemperatureHigh, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picT3WaterTemperature, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picWaterTemperatureMiddle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picT1WaterTemperature, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picWaterTemperatureLow, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblWaterTemperatureLow
        '
        Me.lblWaterTemperatureLow.AutoSize = True
        Me.lblWaterTemperatureLow.Location = New System.Drawing.Point(24, 4)
        Me.lblWaterTemperatureLow.Name = "lblWaterTemperatureLow"
        Me.lblWaterTemperatureLow.Size = New System.Drawing.Size(63, 12)
        Me.lblWaterTemperatureLow.TabIndex = 1
        Me.lblWaterTemperatureLow.Text = "-20℃ 水温"
        Me.lblWaterTemperatureLow.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblT1WaterTemperature
        '
        Me.lblT1WaterTemperature.AutoSize = True
        Me.lblT1WaterTemperature.Location = New System.Drawing.Point(24, 25)
        Me.lblT1WaterTemperature.Name = "lblT1WaterTemperature"
        Me.lblT1WaterTemperature.Size = New System.Drawing.Size(46, 12)
        Me.lblT1WaterTemperature.TabIndex = 3
        Me.lblT1WaterTemperature.Text = "T1 水温"
        Me.lblT1WaterTemperature.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblWaterTemperatureMiddle
        '
        Me.lblWaterTemperatureMiddle.AutoSize = True
        Me.lblWaterTemperatureMiddle.Location = New System.Drawing.Point(24, 46)
        Me.lblWaterTemperatureMiddle.Name = "lblWaterTemperatureMiddle"
        Me.lblWaterTemperatureMiddle.Size = New System.Drawing.Size(51, 12)
        Me.lblWaterTemperatureMiddle.TabIndex = 5
        Me.lblWaterTemperatureMiddle.Text = "0℃ 水温"
        Me.lblWaterTemperatureMiddle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblT3WaterTemperature
        '
        Me.lblT3WaterTemperature.AutoSize = True
        Me.lblT3WaterTemperature.Location = New System.Drawing.Point(24, 67)
        Me.lblT3WaterTemperature.Name = "lblT3WaterTemperature"
        Me.lblT3WaterTemperature.Size = New System.Drawing.Size(46, 12)
        Me.lblT3WaterTemperature.TabIndex = 7
        Me.lblT3WaterTemperature.Text = "T3 水温"
        Me.lblT3WaterTemperature.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblWaterTemperatureHigh
        '
        Me.lblWaterTemperatureHigh.AutoSize = True
        Me.lblWaterTemperatureHigh.Location = New System.Drawing.Point(24, 88)
        Me.lblWaterTemperatureHigh.Name = "lblWaterTemperatureHigh"
        Me.lblWaterTemperatureHigh.Size = New System.Drawing.Size(57, 12)
        Me.lblWaterTemperatureHigh.TabIndex = 9
        Me.lblWaterTemperatureHigh.Text = "20℃ 水温"
        Me.lblWaterTemperatureHigh.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblT1AirTemperature
        '
        Me.lblT1AirTemperature.AutoSize = True
        Me.lblT1AirTemperature.Location = New System.Drawing.Point(24, 120)
        Me.lblT1AirTemperature.Name = "lblT1AirTemperature"
        Me.lblT1AirTemperature.Size = New System.Drawing.Size(46, 12)
        Me.lblT1AirTemperature.TabIndex = 11
        Me.lblT1AirTemperature.Text = "T1 気温"
        Me.lblT1AirTemperature.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblT3AirTemperature
        '
        Me.lblT3AirTemperature.AutoSize = True
        Me.lblT3AirTemperature.Location = New System.Drawing.Point(24, 141)
        Me.lblT3AirTemperature.Name = "lblT3AirTemperature"
        Me.lblT3AirTemperature.Size = New System.Drawing.Size(46, 12)
        Me.lblT3AirTemperature.TabIndex = 13
        Me.lblT3AirTemperature.Text = "T3 気温"
        Me.lblT3AirTemperature.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'picT3AirTemperature
        '
        Me.picT3AirTemperature.BackColor = System.Drawing.Color.Transparent
        Me.picT3AirTemperature.BackgroundImage = My.Resources.Resources.PointT3A
        Me.picT3AirTemperature.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.picT3AirTemperature.Location = New System.Drawing.Point(3, 140)
        Me.picT3AirTemperature.Name = "picT3AirTemperature"
        Me.picT3AirTemperature.Size = New System.Drawing.Size(15, 15)
        Me.picT3AirTemperature.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picT3AirTemperature.TabIndex = 12
        Me.picT3AirTemperature.TabStop = False
        '
        'picT1AirTemperature
        '
        Me.picT1AirTemperature.BackColor = System.Drawing.Color.Transparent
        Me.picT1AirTemperature.BackgroundImage = My.Resources.Resources.PointT1A
        Me.picT1AirTemperature.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.picT1AirTemperature.Location = New System.Drawing.Point(3, 119)
        Me.picT1AirTemperature.Name = "picT1AirTemperature"
        Me.picT1AirTemperature.Size = New System.Drawing.Size(15, 15)
        Me.picT1AirTemperature.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picT1AirTemperature.TabIndex = 10
        Me.picT1AirTemperature.TabStop = False
        '
        'picWaterTemperatureHigh
        '
        Me.picWaterTemperatureHigh.BackColor = System.Drawing.Color.Transparent
        Me.picWaterTemperatureHigh.BackgroundImage = My.Resources.Resources.Point20
        Me.picWaterTemperatureHigh.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.picWaterTemperatureHigh.Location = New System.Drawing.Point(3, 87)
        Me.picWaterTemperatureHigh.Name = "picWaterTemperatureHigh"
        Me.picWaterTemperatureHigh.Size = New System.Drawing.Size(15, 15)
        Me.picWaterTemperatureHigh.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picWaterTemperatureHigh.TabIndex = 8
        Me.picWaterTemperatureHigh.TabStop = False
        '
        'picT3WaterTemperature
        '
        Me.picT3WaterTemperature.BackColor = System.Drawing.Color.Transparent
        Me.picT3WaterTemperature.BackgroundImage = My.Resources.Resources.PointT3W
        Me.picT3WaterTemperature.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.picT3WaterTemperature.Location = New System.Drawing.Point(3, 66)
        Me.picT3WaterTemperature.Name = "picT3WaterTemperature"
        Me.picT3WaterTemperature.Size = New System.Drawing.Size(15, 15)
        Me.picT3WaterTemperature.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picT3WaterTemperature.TabIndex = 6
        Me.picT3WaterTemperature.TabStop = False
        '
        'picWaterTemperatureMiddle
        '
        Me.picWaterTemperatureMiddle.BackColor = System.Drawing.Color.Transparent
        Me.picWaterTemperatureMiddle.BackgroundImage = My.Resources.Resources.Point0
        Me.picWaterTemperatureMiddle.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.picWaterTemperatureMiddle.Location = New System.Drawing.Point(3, 45)
        Me.picWaterTemperatureMiddle.Name = "picWaterTemperatureMiddle"
        Me.picWaterTemperatureMiddle.Size = New System.Drawing.Size(15, 15)
        Me.picWaterTemperatureMiddle.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picWaterTemperatureMiddle.TabIndex = 4
        Me.picWaterTemperatureMiddle.TabStop = False
        '
        'picT1WaterTemperature
        '
        Me.picT1WaterTemperature.BackColor = System.Drawing.Color.Transparent
        Me.picT1WaterTemperature.BackgroundImage = My.Resources.Resources.PointT1W
        Me.picT1WaterTemperature.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.picT1WaterTemperature.Location = New System.Drawing.Point(3, 24)
        Me.picT1WaterTemperature.Name = "picT1WaterTemperature"
        Me.picT1WaterTemperature.Size = New System.Drawing.Size(15, 15)
        Me.picT1WaterTemperature.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picT1WaterTemperature.TabIndex = 2
        Me.picT1WaterTemperature.TabStop = False
        '
        'picWaterTemperatureLow
        '
        Me.picWaterTemperatureLow.BackColor = System.Drawing.Color.Transparent
        Me.picWaterTemperatureLow.BackgroundImage = My.Resources.Resources.PointM20
        Me.picWaterTemperatureLow.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.picWaterTemperatureLow.Location = New System.Drawing.Point(3, 3)
        Me.picWaterTemperatureLow.Name = "picWaterTemperatureLow"
        Me.picWaterTemperatureLow.Size = New System.Drawing.Size(15, 15)
        Me.picWaterTemperatureLow.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picWaterTemperatureLow.TabIndex = 0
        Me.picWaterTemperatureLow.TabStop = False
        '
        'GraphHelp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(114, 158)
        Me.Controls.Add(Me.lblT3AirTemperature)
        Me.Controls.Add(Me.picT3AirTemperature)
        Me.Controls.Add(Me.lblT1AirTemperature)
        Me.Controls.Add(Me.picT1AirTemperature)
        Me.Controls.Add(Me.lblWaterTemperatureHigh)
        Me.Controls.Add(Me.picWaterTemperatureHigh)
        Me.Controls.Add(Me.lblT3WaterTemperature)
        Me.Controls.Add(Me.picT3WaterTemperature)
        Me.Controls.Add(Me.lblWaterTemperatureMiddle)
        Me.Controls.Add(Me.picWaterTemperatureMiddle)
        Me.Controls.Add(Me.lblT1WaterTemperature)
        Me.Controls.Add(Me.picT1WaterTemperature)
        Me.Controls.Add(Me.lblWaterTemperatureLow)
        Me.Controls.Add(Me.picWaterTemperatureLow)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "GraphHelp"
        Me.ShowInTaskbar = False
        Me.Text = "GraphHelp"
        CType(Me.picT3AirTemperature, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picT1AirTemperature, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picWaterTemperatureHigh, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picT3WaterTemperature, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picWaterTemperatureMiddle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picT1WaterTemperature, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picWaterTemperatureLow, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents picWaterTemperatureLow As PictureBox
    Friend WithEvents lblWaterTemperatureLow As Label
    Friend WithEvents lblT1WaterTemperature As Label
    Friend WithEvents picT1WaterTemperature As PictureBox
    Friend WithEvents lblWaterTemperatureMiddle As Label
    Friend WithEvents picWaterTemperatureMiddle As PictureBox
    Friend WithEvents lblT3WaterTemperature As Label
    Friend WithEvents picT3WaterTemperature As PictureBox
    Friend WithEvents lblWaterTemperatureHigh As Label
    Friend WithEvents picWaterTemperatureHigh As PictureBox
    Friend WithEvents lblT1AirTemperature As Label
    Friend WithEvents picT1AirTemperature As PictureBox
    Friend WithEvents lblT3AirTemperature As Label
    Friend WithEvents picT3AirTemperature As PictureBox
End Class
