<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DebugHeating
    Inherits Midarel.SSS.BaseWindow

    'Form 重写 Dispose，以清理组件列表。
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

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DebugHeating))
        Dim ColumnCompare5 As VALRIVIA.Framework.UI.Forms.Control.ColumnCompare = New VALRIVIA.Framework.UI.Forms.Control.ColumnCompare()
        Me.shtDebug = New VALRIVIA.Framework.UI.Forms.Control.BasicSheet()
        CType(Me.shtDebug, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'shtDebug
        '
        Me.shtDebug.AllowDragDropRange = False
        Me.shtDebug.AllowDropDown = True
        Me.shtDebug.Data = CType(resources.GetObject("shtDebug.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.shtDebug.Dock = System.Windows.Forms.DockStyle.Fill
        Me.shtDebug.Location = New System.Drawing.Point(0, 0)
        Me.shtDebug.Name = "shtDebug"
        Me.shtDebug.Size = New System.Drawing.Size(902, 473)
        Me.shtDebug.SortEnabled = False
        Me.shtDebug.SortKey = -1
        Me.shtDebug.SortKeyCompare = ColumnCompare5
        Me.shtDebug.SortKeyOrder = GrapeCity.Win.ElTabelleSheet.SortOrder.Ascending
        Me.shtDebug.TabIndex = 0
        '
        'DebugHeating
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(902, 473)
        Me.CloseBox = False
        Me.Controls.Add(Me.shtDebug)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "DebugHeating"
        Me.Text = "DebugHeating"
        CType(Me.shtDebug, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents shtDebug As VALRIVIA.Framework.UI.Forms.Control.BasicSheet
End Class
