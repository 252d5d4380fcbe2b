<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DebugCooling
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DebugCooling))
        Dim ColumnCompare1 As VALRIVIA.Framework.UI.Forms.Control.ColumnCompare = New VALRIVIA.Framework.UI.Forms.Control.ColumnCompare()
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
        Me.shtDebug.SortKeyCompare = ColumnCompare1
        Me.shtDebug.SortKeyOrder = GrapeCity.Win.ElTabelleSheet.SortOrder.None
        Me.shtDebug.TabIndex = 1
        '
        'DebugCooling
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(902, 473)
        Me.CloseBox = False
        Me.Controls.Add(Me.shtDebug)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "DebugCooling"
        Me.Text = "DebugCooling"
        CType(Me.shtDebug, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents shtDebug As VALRIVIA.Framework.UI.Forms.Control.BasicSheet
End Class
