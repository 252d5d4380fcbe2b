<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ExtendGraph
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
        Me.tctTrend = New Steema.TeeChart.TChart()
        Me.tctTemperature = New Steema.TeeChart.TChart()
        Me.SuspendLayout()
        '
        'tctTrend
        '
        Me.tctTrend.Aspect.Chart3DPercent = 30
        Me.tctTrend.Aspect.ColorPaletteIndex = 11
        Me.tctTrend.Aspect.Orthogonal = False
        Me.tctTrend.Aspect.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias
        Me.tctTrend.Aspect.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.tctTrend.Aspect.View3D = False
        Me.tctTrend.Aspect.ZOffset = 0R
        Me.tctTrend.Aspect.Zoom = 104
        Me.tctTrend.Aspect.ZoomFloat = 104R
        Me.tctTrend.Axes.Bottom.AxisPen.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctTrend.Axes.Bottom.Grid.Color = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.tctTrend.Axes.Bottom.Grid.Style = System.Drawing.Drawing2D.DashStyle.Dot
        Me.tctTrend.Axes.Bottom.Labels.DateTimeFormat = "yyyy/MM/dd"
        Me.tctTrend.Axes.Bottom.Labels.Font.Name = "Arial"
        Me.tctTrend.Axes.Bottom.Labels.Separation = 30
        Me.tctTrend.Axes.Bottom.Ticks.Length = 2
        Me.tctTrend.Axes.Bottom.TicksInner.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctTrend.Axes.Bottom.TicksInner.Visible = True
        Me.tctTrend.Axes.Bottom.Title.Font.Name = "Arial"
        Me.tctTrend.Axes.Depth.AxisPen.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctTrend.Axes.Depth.Grid.Color = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.tctTrend.Axes.Depth.Grid.Style = System.Drawing.Drawing2D.DashStyle.Dot
        Me.tctTrend.Axes.Depth.Labels.Font.Name = "Arial"
        Me.tctTrend.Axes.Depth.Ticks.Length = 2
        Me.tctTrend.Axes.Depth.TicksInner.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctTrend.Axes.Depth.TicksInner.Visible = True
        Me.tctTrend.Axes.Depth.Title.Font.Name = "Arial"
        Me.tctTrend.Axes.DepthTop.AxisPen.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctTrend.Axes.DepthTop.Grid.Color = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.tctTrend.Axes.DepthTop.Grid.Style = System.Drawing.Drawing2D.DashStyle.Dot
        Me.tctTrend.Axes.DepthTop.Labels.Font.Name = "Arial"
        Me.tctTrend.Axes.DepthTop.Ticks.Length = 2
        Me.tctTrend.Axes.DepthTop.TicksInner.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctTrend.Axes.DepthTop.TicksInner.Visible = True
        Me.tctTrend.Axes.DepthTop.Title.Font.Name = "Arial"
        Me.tctTrend.Axes.Left.AxisPen.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctTrend.Axes.Left.Grid.Color = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.tctTrend.Axes.Left.Grid.Style = System.Drawing.Drawing2D.DashStyle.Dot
        Me.tctTrend.Axes.Left.Labels.Font.Name = "Arial"
        Me.tctTrend.Axes.Left.Ticks.Length = 2
        Me.tctTrend.Axes.Left.TicksInner.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctTrend.Axes.Left.TicksInner.Visible = True
        Me.tctTrend.Axes.Left.Title.Font.Name = "Arial"
        Me.tctTrend.Axes.Right.AxisPen.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctTrend.Axes.Right.Grid.Color = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.tctTrend.Axes.Right.Grid.Style = System.Drawing.Drawing2D.DashStyle.Dot
        Me.tctTrend.Axes.Right.Labels.Font.Name = "Arial"
        Me.tctTrend.Axes.Right.Ticks.Length = 2
        Me.tctTrend.Axes.Right.TicksInner.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctTrend.Axes.Right.TicksInner.Visible = True
        Me.tctTrend.Axes.Right.Title.Font.Name = "Arial"
        Me.tctTrend.Axes.Right.Visible = False
        Me.tctTrend.Axes.Top.AxisPen.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctTrend.Axes.Top.Grid.Color = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.tctTrend.Axes.Top.Grid.Style = System.Drawing.Drawing2D.DashStyle.Dot
        Me.tctTrend.Axes.Top.Labels.DateTimeFormat = "yyyy/MM/dd"
        Me.tctTrend.Axes.Top.Labels.Font.Name = "Arial"
        Me.tctTrend.Axes.Top.Ticks.Length = 2
        Me.tctTrend.Axes.Top.TicksInner.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctTrend.Axes.Top.TicksInner.Visible = True
        Me.tctTrend.Axes.Top.Title.Font.Name = "Arial"
        Me.tctTrend.Axes.Top.Visible = False
        Me.tctTrend.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.tctTrend.Dock = System.Windows.Forms.DockStyle.Top
        Me.tctTrend.Footer.Font.Name = "Tahoma"
        Me.tctTrend.Header.Brush.Gradient.EndColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctTrend.Header.Brush.Gradient.MiddleColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctTrend.Header.Brush.Gradient.SigmaFocus = 0.0!
        Me.tctTrend.Header.Brush.Gradient.SigmaScale = 0.0!
        Me.tctTrend.Header.Brush.Gradient.StartColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tctTrend.Header.Font.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tctTrend.Header.Font.Name = "Arial"
        Me.tctTrend.Header.Lines = New String() {""}
        Me.tctTrend.Header.Pen.Visible = False
        Me.tctTrend.Legend.Brush.Gradient.EndColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctTrend.Legend.Brush.Gradient.MiddleColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctTrend.Legend.Brush.Gradient.SigmaFocus = 0.0!
        Me.tctTrend.Legend.Brush.Gradient.SigmaScale = 0.0!
        Me.tctTrend.Legend.Brush.Gradient.StartColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tctTrend.Legend.Font.Name = "Arial"
        Me.tctTrend.Legend.LegendStyle = Steema.TeeChart.LegendStyles.Series
        Me.tctTrend.Legend.Title.Font.Name = "Tahoma"
        Me.tctTrend.Location = New System.Drawing.Point(0, 0)
        Me.tctTrend.Name = "tctTrend"
        Me.tctTrend.Panel.Bevel.Outer = Steema.TeeChart.Drawing.BevelStyles.None
        Me.tctTrend.Panel.Brush.Gradient.EndColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctTrend.Panel.Brush.Gradient.MiddleColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctTrend.Panel.Brush.Gradient.SigmaFocus = 0.0!
        Me.tctTrend.Panel.Brush.Gradient.SigmaScale = 0.0!
        Me.tctTrend.Panel.Brush.Gradient.StartColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tctTrend.Panel.Brush.Gradient.UseMiddle = False
        Me.tctTrend.Panel.Brush.Gradient.Visible = False
        Me.tctTrend.Panel.MarginBottom = 1.0R
        Me.tctTrend.Panel.MarginLeft = 1.0R
        Me.tctTrend.Panel.MarginRight = 1.0R
        Me.tctTrend.Panel.MarginTop = 1.0R
        Me.tctTrend.Panel.Pen.Color = System.Drawing.Color.FromArgb(CType(CType(41, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.tctTrend.Panel.Pen.Width = 3
        Me.tctTrend.Panning.Allow = Steema.TeeChart.ScrollModes.None
        Me.tctTrend.Size = New System.Drawing.Size(594, 287)
        Me.tctTrend.SubFooter.Font.Name = "Tahoma"
        Me.tctTrend.SubHeader.Font.Name = "Tahoma"
        Me.tctTrend.TabIndex = 168
        Me.tctTrend.Walls.Back.Brush.Gradient.EndColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctTrend.Walls.Back.Brush.Gradient.MiddleColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctTrend.Walls.Back.Brush.Gradient.SigmaFocus = 0.0!
        Me.tctTrend.Walls.Back.Brush.Gradient.SigmaScale = 0.0!
        Me.tctTrend.Walls.Back.Brush.Gradient.StartColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tctTrend.Walls.Back.Brush.Gradient.Visible = False
        Me.tctTrend.Walls.Back.Brush.Visible = False
        Me.tctTrend.Walls.Back.Transparent = True
        Me.tctTrend.Walls.Bottom.Brush.Gradient.EndColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctTrend.Walls.Bottom.Brush.Gradient.MiddleColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctTrend.Walls.Bottom.Brush.Gradient.SigmaFocus = 0.0!
        Me.tctTrend.Walls.Bottom.Brush.Gradient.SigmaScale = 0.0!
        Me.tctTrend.Walls.Bottom.Brush.Gradient.StartColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tctTrend.Walls.Left.Brush.Gradient.EndColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctTrend.Walls.Left.Brush.Gradient.MiddleColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctTrend.Walls.Left.Brush.Gradient.SigmaFocus = 0.0!
        Me.tctTrend.Walls.Left.Brush.Gradient.SigmaScale = 0.0!
        Me.tctTrend.Walls.Left.Brush.Gradient.StartColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tctTrend.Walls.Right.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tctTrend.Walls.Right.Brush.Gradient.EndColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctTrend.Walls.Right.Brush.Gradient.MiddleColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctTrend.Walls.Right.Brush.Gradient.SigmaFocus = 0.0!
        Me.tctTrend.Walls.Right.Brush.Gradient.SigmaScale = 0.0!
        Me.tctTrend.Walls.Right.Brush.Gradient.StartColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        '
        'tctTemperature
        '
        Me.tctTemperature.Aspect.Chart3DPercent = 30
        Me.tctTemperature.Aspect.Orthogonal = False
        Me.tctTemperature.Aspect.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias
        Me.tctTemperature.Aspect.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Me.tctTemperature.Aspect.View3D = False
        Me.tctTemperature.Aspect.ZOffset = 0R
        Me.tctTemperature.Aspect.Zoom = 104
        Me.tctTemperature.Aspect.ZoomFloat = 104R
        Me.tctTemperature.Axes.Bottom.AxisPen.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctTemperature.Axes.Bottom.Grid.Color = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.tctTemperature.Axes.Bottom.Grid.Style = System.Drawing.Drawing2D.DashStyle.Dot
        Me.tctTemperature.Axes.Bottom.Labels.DateTimeFormat = "yyyy/MM/dd"
        Me.tctTemperature.Axes.Bottom.Labels.Font.Name = "Arial"
        Me.tctTemperature.Axes.Bottom.Labels.Separation = 30
        Me.tctTemperature.Axes.Bottom.Ticks.Length = 2
        Me.tctTemperature.Axes.Bottom.TicksInner.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctTemperature.Axes.Bottom.TicksInner.Visible = True
        Me.tctTemperature.Axes.Bottom.Title.Font.Name = "Arial"
        Me.tctTemperature.Axes.Depth.AxisPen.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctTemperature.Axes.Depth.Grid.Color = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.tctTemperature.Axes.Depth.Grid.Style = System.Drawing.Drawing2D.DashStyle.Dot
        Me.tctTemperature.Axes.Depth.Labels.Font.Name = "Arial"
        Me.tctTemperature.Axes.Depth.Ticks.Length = 2
        Me.tctTemperature.Axes.Depth.TicksInner.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctTemperature.Axes.Depth.TicksInner.Visible = True
        Me.tctTemperature.Axes.Depth.Title.Font.Name = "Arial"
        Me.tctTemperature.Axes.DepthTop.AxisPen.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctTemperature.Axes.DepthTop.Grid.Color = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.tctTemperature.Axes.DepthTop.Grid.Style = System.Drawing.Drawing2D.DashStyle.Dot
        Me.tctTemperature.Axes.DepthTop.Labels.Font.Name = "Arial"
        Me.tctTemperature.Axes.DepthTop.Ticks.Length = 2
        Me.tctTemperature.Axes.DepthTop.TicksInner.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctTemperature.Axes.DepthTop.TicksInner.Visible = True
        Me.tctTemperature.Axes.DepthTop.Title.Font.Name = "Arial"
        Me.tctTemperature.Axes.Left.AxisPen.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctTemperature.Axes.Left.Grid.Color = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.tctTemperature.Axes.Left.Grid.Style = System.Drawing.Drawing2D.DashStyle.Dot
        Me.tctTemperature.Axes.Left.Labels.Font.Name = "Arial"
        Me.tctTemperature.Axes.Left.Ticks.Length = 2
        Me.tctTemperature.Axes.Left.TicksInner.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctTemperature.Axes.Left.TicksInner.Visible = True
        Me.tctTemperature.Axes.Left.Title.Font.Name = "Arial"
        Me.tctTemperature.Axes.Right.AxisPen.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctTemperature.Axes.Right.Grid.Color = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.tctTemperature.Axes.Right.Grid.Style = System.Drawing.Drawing2D.DashStyle.Dot
        Me.tctTemperature.Axes.Right.Labels.Font.Name = "Arial"
        Me.tctTemperature.Axes.Right.Ticks.Length = 2
        Me.tctTemperature.Axes.Right.TicksInner.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctTemperature.Axes.Right.TicksInner.Visible = True
        Me.tctTemperature.Axes.Right.Title.Font.Name = "Arial"
        Me.tctTemperature.Axes.Right.Visible = False
        Me.tctTemperature.Axes.Top.AxisPen.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctTemperature.Axes.Top.Grid.Color = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.tctTemperature.Axes.Top.Grid.Style = System.Drawing.Drawing2D.DashStyle.Dot
        Me.tctTemperature.Axes.Top.Labels.DateTimeFormat = "yyyy/MM/dd"
        Me.tctTemperature.Axes.Top.Labels.Font.Name = "Arial"
        Me.tctTemperature.Axes.Top.Ticks.Length = 2
        Me.tctTemperature.Axes.Top.TicksInner.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctTemperature.Axes.Top.TicksInner.Visible = True
        Me.tctTemperature.Axes.Top.Title.Font.Name = "Arial"
        Me.tctTemperature.Axes.Top.Visible = False
        Me.tctTemperature.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.tctTemperature.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tctTemperature.Footer.Font.Name = "Tahoma"
        Me.tctTemperature.Header.Brush.Gradient.EndColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctTemperature.Header.Brush.Gradient.MiddleColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctTemperature.Header.Brush.Gradient.SigmaFocus = 0.0!
        Me.tctTemperature.Header.Brush.Gradient.SigmaScale = 0.0!
        Me.tctTemperature.Header.Brush.Gradient.StartColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tctTemperature.Header.Font.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tctTemperature.Header.Font.Name = "Arial"
        Me.tctTemperature.Header.Lines = New String() {""}
        Me.tctTemperature.Header.Pen.Visible = False
        Me.tctTemperature.Legend.Brush.Gradient.EndColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctTemperature.Legend.Brush.Gradient.MiddleColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctTemperature.Legend.Brush.Gradient.SigmaFocus = 0.0!
        Me.tctTemperature.Legend.Brush.Gradient.SigmaScale = 0.0!
        Me.tctTemperature.Legend.Brush.Gradient.StartColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tctTemperature.Legend.Font.Name = "Arial"
        Me.tctTemperature.Legend.LegendStyle = Steema.TeeChart.LegendStyles.Series
        Me.tctTemperature.Legend.Title.Font.Name = "Tahoma"
        Me.tctTemperature.Location = New System.Drawing.Point(0, 291)
        Me.tctTemperature.Name = "tctTemperature"
        Me.tctTemperature.Panel.Bevel.Outer = Steema.TeeChart.Drawing.BevelStyles.None
        Me.tctTemperature.Panel.Brush.Gradient.EndColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctTemperature.Panel.Brush.Gradient.MiddleColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctTemperature.Panel.Brush.Gradient.SigmaFocus = 0.0!
        Me.tctTemperature.Panel.Brush.Gradient.SigmaScale = 0.0!
        Me.tctTemperature.Panel.Brush.Gradient.StartColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tctTemperature.Panel.Brush.Gradient.UseMiddle = False
        Me.tctTemperature.Panel.Brush.Gradient.Visible = False
        Me.tctTemperature.Panel.MarginBottom = 1.0R
        Me.tctTemperature.Panel.MarginLeft = 1.0R
        Me.tctTemperature.Panel.MarginRight = 1.0R
        Me.tctTemperature.Panel.MarginTop = 1.0R
        Me.tctTemperature.Panel.Pen.Color = System.Drawing.Color.FromArgb(CType(CType(41, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.tctTemperature.Panel.Pen.Width = 3
        Me.tctTemperature.Panning.Allow = Steema.TeeChart.ScrollModes.None
        Me.tctTemperature.Size = New System.Drawing.Size(594, 287)
        Me.tctTemperature.SubFooter.Font.Name = "Tahoma"
        Me.tctTemperature.SubHeader.Font.Name = "Tahoma"
        Me.tctTemperature.TabIndex = 169
        Me.tctTemperature.Walls.Back.Brush.Gradient.EndColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctTemperature.Walls.Back.Brush.Gradient.MiddleColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctTemperature.Walls.Back.Brush.Gradient.SigmaFocus = 0.0!
        Me.tctTemperature.Walls.Back.Brush.Gradient.SigmaScale = 0.0!
        Me.tctTemperature.Walls.Back.Brush.Gradient.StartColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tctTemperature.Walls.Back.Brush.Gradient.Visible = False
        Me.tctTemperature.Walls.Back.Brush.Visible = False
        Me.tctTemperature.Walls.Back.Transparent = True
        Me.tctTemperature.Walls.Bottom.Brush.Gradient.EndColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctTemperature.Walls.Bottom.Brush.Gradient.MiddleColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctTemperature.Walls.Bottom.Brush.Gradient.SigmaFocus = 0.0!
        Me.tctTemperature.Walls.Bottom.Brush.Gradient.SigmaScale = 0.0!
        Me.tctTemperature.Walls.Bottom.Brush.Gradient.StartColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tctTemperature.Walls.Left.Brush.Gradient.EndColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctTemperature.Walls.Left.Brush.Gradient.MiddleColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctTemperature.Walls.Left.Brush.Gradient.SigmaFocus = 0.0!
        Me.tctTemperature.Walls.Left.Brush.Gradient.SigmaScale = 0.0!
        Me.tctTemperature.Walls.Left.Brush.Gradient.StartColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tctTemperature.Walls.Right.Brush.Color = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tctTemperature.Walls.Right.Brush.Gradient.EndColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctTemperature.Walls.Right.Brush.Gradient.MiddleColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tctTemperature.Walls.Right.Brush.Gradient.SigmaFocus = 0.0!
        Me.tctTemperature.Walls.Right.Brush.Gradient.SigmaScale = 0.0!
        Me.tctTemperature.Walls.Right.Brush.Gradient.StartColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        '
        'ExtendGraph
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(594, 578)
        Me.Controls.Add(Me.tctTemperature)
        Me.Controls.Add(Me.tctTrend)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ExtendGraph"
        Me.ShowInTaskbar = False
        Me.Text = "ExtendGraph"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tctTrend As Steema.TeeChart.TChart
    Friend WithEvents tctTemperature As Steema.TeeChart.TChart
End Class
