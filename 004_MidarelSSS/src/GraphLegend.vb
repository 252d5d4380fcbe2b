' Shows a legend window for a TeeChart chart: one sheet row per series that has `ShowInLegend`
' set, holding a drawn icon and the series title. After filling the rows, the window resizes to
' fit them. It places itself at its owner's top right edge on initialisation and on every
' visibility change. A close by the user only hides it, so the same instance can be filled again
' with `SetLegend`. `CreateBitmap` draws the icons: a line with an optional circle marker for
' `Line` series and an outlined box for `Bar` series.
Option Strict On
Option Explicit On

Imports Steema.TeeChart
Imports Steema.TeeChart.Styles
Imports Steema.TeeChart.Tools
Imports VALRIVIA.Framework.Common
Imports VALRIVIA.Framework.Util
Imports VALRIVIA.Framework.UI.Forms.Control

Public Class GraphLegend
    Inherits BaseWindow

    ' 凡例アイコンの高さ
    Private Const LegendImageHeight As Integer = 20

    ' アイコンを設定するカラム
    Private Const ColumnImage As Integer = 0
    ' 名称を設定するカラム
    Private Const ColumnName As Integer = 1
    ' 空白を設定するカラム
    Private Const ColumnBlank As Integer = 2

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    ''' <summary>
    ''' A close requested by the user is cancelled, so this form is hidden instead.
    ''' </summary>
    Private Sub GraphLegend_FormClosing(ByVal sender As Object, _
ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' 閉じられそうになったときの処理
        ' フォームを実際には閉じない
        If e.CloseReason = System.Windows.Forms.CloseReason.UserClosing Then
            e.Cancel = True

            ' 非表示にするだけ
            Me.Hide()
        End If
    End Sub

    ''' <summary>
    ''' This runs on hiding as well as showing, so the window is beside its owner again whenever it
    ''' reappears.
    ''' </summary>
    Private Sub GraphLegend_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        AdjustWindowPosition()
    End Sub

    Protected Overrides Sub Initialize()
        MyBase.Initialize()

        LegendSheet.CrossCursor = System.Windows.Forms.Cursors.Default

        AdjustWindowPosition()
    End Sub

    Public Sub SetLegend(ByVal chart As TChart)
        ' Static locals persist between calls on this instance. They hold the form's size outside
        ' the sheet, measured on the first call, and the pair being both zero marks "not yet
        ' measured".
        Static controlHeightAdditional As Integer = 0
        Static controlWidthAdditional As Integer = 0
        Try
            ' 一番初めにフォームのサイズを作るのに必要な領域のサイズを呼び出す
            If controlHeightAdditional = 0 AndAlso controlWidthAdditional = 0 Then
                ' The form is first reduced by the sheet's height. The margins are then the form
                ' size minus the sheet size as they stand after that change, with 2 extra pixels
                ' in height.
                Me.Height -= LegendSheet.Height
                controlHeightAdditional = Me.Height - LegendSheet.Height + 2
                controlWidthAdditional = Me.Width - LegendSheet.Width
            End If
            With Me.LegendSheet

                Dim formHeight As Integer
                Dim formWidth As Integer

                .BeginUpdate()
                .MaxRows = 0

                For Each chartSeries As Series In chart.Series
                    If chartSeries.ShowInLegend Then
                        ' 凡例となる系列をアップデート

                        Dim row As Integer = .MaxRows
                        .MaxRows += 1

                        ' 系列名称を設定
                        .SetValue(ColumnName, row, chartSeries.Title)
                        ' 行の高さを自動調整
                        .AutofitRowHeight(row)
                        ' 凡例アイコンを設定
                        .SetValue(ColumnImage, row, CreateBitmap(chartSeries, .Columns(ColumnImage).Width, LegendImageHeight))
                    End If
                Next

                'フォームのサイズを調整
                formHeight = 0
                ' The form height is the sum of the row heights plus the stored margin; for
                ' example, three rows of 20 with a margin of 40 give 100.
                For row As Integer = 0 To .MaxRows - 1
                    formHeight += .Rows(row).Height()
                Next
                Me.Height = formHeight + controlHeightAdditional
                formWidth = 0
                ' The name column is fitted first so that its new width is counted when the three
                ' column widths are summed into the form width.
                .AutofitColumnWidth(ColumnName)
                For column As Integer = ColumnImage To ColumnBlank
                    formWidth += .Columns(column).Width
                Next
                Me.Width = formWidth + controlWidthAdditional
            End With
        Finally
            Me.LegendSheet.EndUpdate()
        End Try

    End Sub

    ''' <summary>
    ''' Draws a 16 by 16 icon.
    ''' </summary>
    Public Function CreateBitmap(ByVal series As Series) As Bitmap
        Return CreateBitmap(series, 16, 16)
    End Function

    Public Function CreateBitmap(ByVal series As Series, ByVal width As Integer, ByVal height As Integer) As Bitmap
        ' The caller gets the bitmap, and the `Graphics` is disposed before it is returned. A
        ' series that is neither a `Line` nor a `Bar` gets a blank bitmap.
        Dim legendBitmap As New Bitmap(width, height)
        Using g As Graphics = Graphics.FromImage(legendBitmap)

            Select Case True
                Case TypeOf series Is Line

                    ' 線のサンプル描画
                    Dim lineSeries As Line = DirectCast(series, Line)
                    ' For 16 by 16 the line runs from x 3.2 to 12.8 at y 8, with a pen 1.8 times
                    ' the series pen width.
                    Dim lineY As Single = Convert.ToSingle(height / 2)
                    Dim lineFromX As Single = Convert.ToSingle(width * 0.2)
                    Dim lineToX As Single = Convert.ToSingle(width * 0.8)
                    Using linePen As New Pen(series.Color, Convert.ToSingle(lineSeries.LinePen.Width * 1.8))
                        g.DrawLine(linePen, lineFromX, lineY, lineToX, lineY)
                    End Using

                    ' ポインタの描画
                    If lineSeries.Pointer.Visible Then
                        ' The marker is 40% of the height and centred; for 40 by 20 it is 8 across
                        ' at x 16, y 6.
                        Dim pointerSize As Single = Convert.ToSingle(height * 0.4)
                        Dim pointerX As Single = Convert.ToSingle(width * 0.5 - pointerSize / 2)
                        Dim pointerY As Single = Convert.ToSingle(height * 0.5 - pointerSize / 2)
                        Select Case lineSeries.Pointer.Style
                            ' `Square` and `Dot` draw no marker; every style in the next case gets
                            ' a circle filled with the series colour and a black 1-pixel outline.
                            Case PointerStyles.Square
                            Case PointerStyles.Dot
                            Case PointerStyles.Sphere,
                                PointerStyles.RoundRect,
                                PointerStyles.Up,
                                PointerStyles.Rectangle,
                                PointerStyles.Diamond,
                                PointerStyles.Circle,
                                PointerStyles.Cross,
                                PointerStyles.Star,
                                PointerStyles.Down,
                                PointerStyles.Horizontal,
                                PointerStyles.Vertical,
                                PointerStyles.Triangle
                                ' Circleを描画
                                Using pointerBrush As New SolidBrush(series.Color)
                                    g.FillEllipse(pointerBrush, pointerX, pointerY, pointerSize, pointerSize)
                                End Using
                                Using pointerPen As New Pen(Color.Black, Convert.ToSingle(1))
                                    g.DrawEllipse(pointerPen, pointerX, pointerY, pointerSize, pointerSize)
                                End Using
                        End Select
                    End If

                Case TypeOf series Is Bar

                    Dim barSeries As Bar = DirectCast(series, Bar)
                    ' The box covers the middle 60% of the width and half the height; for 16 by 16
                    ' it is 9.6 by 8 at x 3.2, y 4.
                    Dim barX As Single = Convert.ToSingle(width * 0.2)
                    Dim barY As Single = Convert.ToSingle(height * 0.25)
                    Dim barWidth As Single = Convert.ToSingle(width * 0.6)
                    Dim barHeight As Single = Convert.ToSingle(height * 0.5)
                    ' 背景色を描画
                    Using barBrush As New SolidBrush(series.Color)
                        g.FillRectangle(barBrush, barX, barY, barWidth, barHeight)
                    End Using
                    ' 外枠を描画
                    Using barPen As New Pen(Color.Black, Convert.ToSingle(1))
                        g.DrawRectangle(barPen, barX, barY, barWidth, barHeight)
                    End Using

            End Select

        End Using
        Return legendBitmap
    End Function

    Private Sub AdjustWindowPosition()

        ' Without an owner the position is left unchanged; otherwise the window's top aligns with
        ' the owner's top and its left edge sits on the owner's right edge.
        If Me.Owner Is Nothing Then Exit Sub

        Me.Top = Me.Owner.Top
        Me.Left = Me.Owner.Right
    End Sub
End Class
