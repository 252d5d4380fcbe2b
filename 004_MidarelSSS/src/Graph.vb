' Shows a chart window that draws graphs from one calculation run, with a separate legend window.
' Initialize builds a calculation manager from the entity properties the caller sets beforehand,
' runs it once, and then draws the selected graph. Changing the graph selection, the cooling
' toggle or the legend toggle all go through tlscboGraphSelect_SelectedIndexChanged, which redraws
' through DrawGraph and rebuilds the legend window. The isInitial flag stops the toggle handlers
' from redrawing until Initialize has finished, whether it succeeded or failed.
Imports Midarel.SSS.UI.Forms.Control.TeeChart

Public Class Graph
    Inherits BaseWindow

    'このクラスの表示名
    Private Const DisplayItemName As String = "Graph"
    '計算マネージャ
    Private _calculation As Manager.CalculationManager
    '画面の初期化中か否か
    Private isInitial As Boolean = True
    '凡例画面
    Private _graphLegend As GraphLegend = New GraphLegend()

#Region "プロパティ"

    ''' <summary>
    ''' 国一覧プロパティ
    ''' </summary>
    Public Property CountryInformation As Entity.CalculationGroup.CountryInformationEntity = Nothing
    ''' <summary>
    ''' 都市一覧プロパティ
    ''' </summary>
    Public Property CityInformation As Entity.CalculationGroup.CityInformationEntity = Nothing
    ''' <summary>
    ''' 規格プロパティ
    ''' </summary>
    Public Property Standard As Entity.CalculationGroup.StandardEntity = Nothing
    ''' <summary>
    ''' 機器選定条件設定プロパティ
    ''' </summary>
    Public Property RunInformation As Entity.ProjectGroup.EquipmentSelectionConditionsEntity = Nothing
    ''' <summary>
    ''' 昼間運転プロパティ
    ''' </summary>
    Public Property WaterTemperature As Entity.CalculationGroup.WaterTemperatureCollection = Nothing
    ''' <summary>
    ''' 夜間セットバック運転プロパティ
    ''' </summary>
    Public Property WaterTemperatureNightSetBack As Entity.CalculationGroup.WaterTemperatureCollection = Nothing
    ''' <summary>
    ''' 室内機・室外機プロパティ
    ''' </summary>
    Public Property UnitCost As Entity.ProjectGroup.EquipmentInformationEntity = Nothing
    ''' <summary>
    ''' 単位設定プロパティ
    ''' </summary>
    Public Property UnitSetting As Entity.ProjectGroup.UnitSettingEntity
    ''' <summary>
    ''' グラフの表示設定
    ''' </summary>
    Public Property DisplaySetting As Entity.ProjectGroup.ProjectListEntity = New Entity.ProjectGroup.ProjectListEntity

#End Region

#Region "イベント"

    ''' <summary>
    ''' 画面が閉じられた際の処理
    ''' </summary>
    ''' <param name="sender">イベントが実行されたオブジェクト</param>
    ''' <param name="e">イベントパラメータ</param>
    Private Sub Graph_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' The legend window is created with this form, so it is disposed here whether or not it
        ' was ever shown.
        If _graphLegend IsNot Nothing Then
            _graphLegend.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' [ファイル]-[閉じる]クリック時処理
    ''' </summary>
    ''' <param name="sender">イベントが実行されたオブジェクト</param>
    ''' <param name="e">イベントパラメータ</param>
    Private Sub mnusubClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnusubClose.Click
        Try
            ' Closing raises FormClosed, which disposes the legend window.
            Me.Close()

        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub
    ''' <summary>
    ''' [ヘルプ]-[バージョン]クリック時処理
    ''' </summary>
    ''' <param name="sender">イベントが実行されたオブジェクト</param>
    ''' <param name="e">イベントパラメータ</param>
    Private Sub mnusubHelp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnusubHelp.Click
        Try
            ShowSplash()

        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' [閉じる]クリック時処理
    ''' </summary>
    ''' <param name="sender">イベントが実行されたオブジェクト</param>
    ''' <param name="e">イベントパラメータ</param>
    Private Sub tlsbtnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tlsbtnClose.Click
        ' 終了 PERFORM
        mnusubClose.PerformClick()
    End Sub

    ''' <summary>
    ''' グラフ選択変更時処理
    ''' </summary>
    ''' <param name="sender">イベントが実行されたオブジェクト</param>
    ''' <param name="e">イベントパラメータ</param>
    Private Sub tlscboGraphSelect_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tlscboGraphSelect.SelectedIndexChanged

        ' The current cursor is saved so that the Finally block can restore it even when drawing
        ' throws.
        Dim cur As Cursor = System.Windows.Forms.Cursor.Current

        Try

            ' Any value that is not an Int32, including Nothing, returns without drawing.
            If Not TypeOf tlscboGraphSelect.ComboBox.SelectedValue Is Int32 Then
                Return
            End If

            Cursor.Current = Cursors.WaitCursor

            Dim value As Integer = Convert.ToInt32(tlscboGraphSelect.ComboBox.SelectedValue)

            'グラフ選択が冷暖房合算の場合、冷房時の表示／非表示チェックボックスを表示
            Select Case value
                ' Only these four graph types show the cooling toggle. Other graphs hide it, but
                ' its Checked state is kept and is still written to the chart Tag below.
                Case GraphTypes.AnnualEnergyCost, GraphTypes.Co2EmissionsPerYear, GraphTypes.InitialCostPulsOneYear, GraphTypes.InitialCostPulsFifteenYear
                    ShowCoolingToolStripButton.Visible = True
                Case Else
                    ShowCoolingToolStripButton.Visible = False
            End Select

            ' The cooling setting is stored on the chart before drawing, so it is already in place
            ' when DrawGraph passes tctMain to the factory.
            tctMain.Tag = If(ShowCoolingToolStripButton.Checked, GraphShowSettings.Show, GraphShowSettings.Hide)

            'グラフ作成
            DrawGraph(value)

            '凡例の描画
            If _graphLegend IsNot Nothing Then
                ' The legend is rebuilt from the chart after every draw, so it matches the graph
                ' just drawn even while the legend window is hidden.
                _graphLegend.SetLegend(tctMain)
            End If

        Catch ex As Exception
            ShowApplicationException(ex)
        Finally
            Cursor.Current = cur
        End Try

    End Sub

    ''' <summary>
    ''' 冷房表示／非表示チェック変更イベント
    ''' </summary>
    ''' <param name="sender">イベントが実行されたオブジェクト</param>
    ''' <param name="e">イベントパラメータ</param>
    Private Sub ShowCoolingToolStripButton_CheckedChanged(sender As Object, e As EventArgs) Handles ShowCoolingToolStripButton.CheckedChanged

        Try
            ' When Initialize restores Checked from DisplaySetting, this event fires before the
            ' calculation is ready, so the redraw is skipped. The value is still copied back to
            ' DisplaySetting.
            If Not isInitial Then
                tlscboGraphSelect_SelectedIndexChanged(sender, e)
            End If

            'アプリケーション設定相当の情報を設定
            DisplaySetting.DisplayCooling = ShowCoolingToolStripButton.Checked

        Catch ex As Exception
            ShowApplicationException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 凡例表示／非表示チェック変更イベント
    ''' </summary>
    ''' <param name="sender">イベントが実行されたオブジェクト</param>
    ''' <param name="e">イベントパラメータ</param>
    Private Sub LegendToolStripButton_CheckedChanged(sender As Object, e As EventArgs) Handles LegendToolStripButton.CheckedChanged

        Try
            If isInitial Then
                Return
            End If

            ' DrawGraph passes the inverse of this button's state to DrawGraphArea, so the chart
            ' must be redrawn whenever the button changes.
            tlscboGraphSelect_SelectedIndexChanged(sender, e)

            If LegendToolStripButton.Checked Then
                _graphLegend.Show(Me)
                ' Showing the legend window can take focus, so this form is activated again
                ' afterwards.
                Me.Activate()
            Else
                _graphLegend.Hide()
            End If

        Catch ex As Exception
            ShowApplicationException(ex)
        End Try
    End Sub

#End Region

#Region "メソッド"

    ''' <summary>
    ''' 初期化処理オーバーライド
    ''' </summary>
    Protected Overrides Sub Initialize()
        'コントロール初期化（共通処理）
        MyBase.Initialize()

        ' The manager takes the heating run start year and the entity properties, so all of them
        ' must be set before the form initializes. If one is Nothing, a NullReferenceException is
        ' reported and _calculation stays unset, so later redraws pass Nothing to the factory.
        Try
            '計算マネージャー作成
            _calculation = New Manager.CalculationManager(RunInformation.HeatingRunTimeStart.Year, Standard, CityInformation.Temperature, UnitCost.HydroUnit, UnitCost.OutdoorUnit, RunInformation, WaterTemperature, WaterTemperatureNightSetBack, Constants.GetConstantCapacity(UnitCost.OutdoorUnit), CoefficientCorrects.GetSeriesCoefficientCorrect(UnitCost.OutdoorUnit.UnitSeries), Settings, True)

            'グラフ用計算実行
            _calculation.Calculate()

            ' Restores the saved cooling choice. If the value changes, its handler skips the
            ' redraw because isInitial is still True.
            ShowCoolingToolStripButton.Checked = DisplaySetting.DisplayCooling

            ' The legend window follows the button's starting state here, because the button's
            ' CheckedChanged handler returns early during initialization.
            If LegendToolStripButton.Checked Then
                _graphLegend.Show(Me)
            Else
                _graphLegend.Hide()
            End If

            ' Binding the combo raised no change with a graph value, so the selected graph is drawn now.
            tlscboGraphSelect_SelectedIndexChanged(Me, EventArgs.Empty)

        Catch ex As Exception
            ShowException(ex)
        Finally
            ' isInitial is cleared in Finally, so the toggle handlers start redrawing even after a
            ' failed initialization.
            isInitial = False
        End Try
    End Sub

    ''' <summary>
    ''' グラフを描画する
    ''' </summary>
    ''' <param name="value">グラフ選択の値</param>
    Private Sub DrawGraph(ByVal value As Integer)
        ' The integer is cast straight to GraphTypes, so a number with no matching member is still
        ' passed on to the factory.
        DrawGraph(CType(value, GraphTypes))
    End Sub

    ''' <summary>
    ''' グラフを描画する
    ''' </summary>
    ''' <param name="type">グラフの種類</param>
    Private Sub DrawGraph(ByVal type As GraphTypes)

        '画面描画
        Dim fact As New UI.Forms.Control.TeeChart.GraphFactory

        Dim graph As UI.Forms.Control.TeeChart.AbstractGraph

        ' The resource key is the display name followed by the graph type's number. For example, a
        ' type with value 3 gives the key "Graph3".
        Dim res As VALRIVIA.Framework.Globalization.Localizer.ResourceEntity = ControlManager.Resource.GetResourceEntity(New VALRIVIA.Framework.Globalization.Localizer.ResourceEntity(DisplayItemName, String.Format("{0}{1}", DisplayItemName, Convert.ToInt32(type))))

        '画面描画
        graph = fact.GetGraphClass(type, tctMain, tlscboGraphSelect.Text, Settings, CountryInformation, CityInformation, Standard, RunInformation, WaterTemperature, UnitCost, _calculation, UnitSetting, res)

        ' When the factory returns Nothing, nothing is drawn and the chart is left as it was.
        If graph IsNot Nothing Then
            graph.DrawGraphArea(Not LegendToolStripButton.Checked)
        End If

    End Sub

#End Region

End Class
