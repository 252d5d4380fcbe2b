<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GraphLegend
    Inherits Midarel.SSS.BaseWindow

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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GraphLegend))
        Dim ColumnCompare1 As VALRIVIA.Framework.UI.Forms.Control.ColumnCompare = New VALRIVIA.Framework.UI.Forms.Control.ColumnCompare()
        Me.LegendSheet = New VALRIVIA.Framework.UI.Forms.Control.BasicSheet()
        CType(Me.LegendSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LegendSheet
        '
        Me.LegendSheet.AllowDragDropRange = False
        Me.LegendSheet.AllowDropDown = True
        Me.LegendSheet.Data = CType(resources.GetObject("LegendSheet.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.LegendSheet.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LegendSheet.Location = New System.Drawing.Point(0, 0)
        Me.LegendSheet.Name = "LegendSheet"
        Me.LegendSheet.Size = New System.Drawing.Size(241, 108)
        Me.LegendSheet.SortEnabled = False
        Me.LegendSheet.SortKey = -1
        Me.LegendSheet.SortKeyCompare = ColumnCompare1
        Me.LegendSheet.SortKeyOrder = GrapeCity.Win.ElTabelleSheet.SortOrder.None
        Me.LegendSheet.TabIndex = 0
        Me.LegendSheet.TransformEditor = False
        '
        'GraphLegend
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(241, 108)
        Me.CloseBox = False
        Me.ControlBox = False
        Me.Controls.Add(Me.LegendSheet)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "GraphLegend"
        Me.SavePosition = False
        Me.ShowInTaskbar = False
        Me.Text = "GraphLegend"
        CType(Me.LegendSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LegendSheet As VALRIVIA.Framework.UI.Forms.Control.BasicSheet
End Class
