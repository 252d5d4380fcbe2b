' Handles the user events of the selection window: menu and toolbar commands, tab switching,
' clicks on the heating and cooling run-time sheets, country and city choice, period and option
' check boxes, unit selection, and drags of the auto-curve points on the chart. Toolbar buttons
' forward to their menu handlers, so each command has a single body. Most edits end by setting
' _isReCalculate, which defers the rebuild of the information sheet until its tab is shown.
' _isCalculateStop is raised around programmatic changes so that code checking it can skip work.
' Each run-time sheet has its own header log, Tag value and header flag, so that a second
' consecutive click on a header or the corner applies to a whole column, row or sheet.
Imports GrapeCity.Win.ElTabelleSheet
Imports valriviaFramework.Common
Imports VALRIVIA.Framework
Imports VALRIVIA.Framework.Util
Imports VALRIVIA.Framework.UI.Forms
Imports Midarel.SSS.Common
Imports Midarel.SSS.Entity
Imports Midarel.SSS.Entity.Library
Imports Midarel.SSS.Entity.ProjectGroup

Partial Public Class SelectionDevice
    Inherits BaseWindow

    ''' <summary>
    ''' 全般：メニュー設定をクリックする。
    ''' </summary>
    ''' <param name="sender">mnusubSetting</param>
    ''' <param name="e">EventArgs</param>
    Private Sub mnusubSetting_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnusubSetting.Click
        Try
            '-------------------------------
            ' アプリケーション設定 フォームを開く
            '-------------------------------
            Using setting As New Setting()
                ' A new entity is filled by GetEquipmentData, so the dialog receives the equipment
                ' data currently gathered from this window.
                Dim projectFileEntity As New ProjectFileEntity()
                GetEquipmentData(projectFileEntity)
                setting.DeviceInformation = projectFileEntity.EquipmentInformationEntity

                setting.ApplicationSetting = Me.ApplicationSetting

                ' Only DialogResult.Yes applies the edited settings. Any other result returns here
                ' and leaves this window's settings and MainForm's settings unchanged.
                If setting.ShowDialog(Me) <> DialogResult.Yes Then
                    Exit Sub
                End If

                ' The dialog's settings are assigned back to this window and then to MainForm, so
                ' both refer to the same settings after the dialog closes.
                Me.ApplicationSetting = setting.ApplicationSetting

                MainForm.ApplicationSetting = Me.ApplicationSetting

                '計算停止
                Me._isCalculateStop = True
                '　設定した内容を反映
                SheetAdjust.MoveSundaySetting(shtHeatingRunTime, Settings.DisplayAndUnitSetting.GetWeekDisplaySetting)
                SheetAdjust.MoveSundaySetting(shtCoolingRunTime, Settings.DisplayAndUnitSetting.GetWeekDisplaySetting)
                ' The Sunday moves and SetUnitSetting run while _isCalculateStop is True, so code
                ' that checks the flag skips its work while the sheets and units are rearranged.
                ' One example is the graph update in cboCity_SelectedIndexChanged.
                SetUnitSetting()
                '計算再開
                Me._isCalculateStop = False

                ' On the information tab the sheet is rebuilt at once and the stale flag is
                ' cleared. On any other tab the rebuild is deferred by setting _isReCalculate,
                ' which tabMain_SelectedIndexChanged acts on when the information tab is next
                ' selected.
                Dim index As Integer = Me.tabMain.SelectedIndex
                Select Case index
                    Case SelectionDeviceTabIndex.Information
                        SetInformationSheet()
                        Me._isReCalculate = False
                    Case Else
                        Me._isReCalculate = True
                End Select
            End Using
        Catch ex As Exception
            ' The stop flag is reset in the Catch as well. Without this, a failure inside
            ' SetUnitSetting would leave it set and silently block later updates that check it.
            Me._isCalculateStop = False
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Debugウインドウを表示する。
    ''' </summary>
    Private Sub mnusubHelp_Click(sender As Object, e As EventArgs) Handles mnusubHelp.Click
        Try
            Me.ShowSplash()
            Me.DisplayDebugWindow()
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 更新メニューと同じ処理を実行する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub tlsbtnUpdate_Click(sender As Object, e As EventArgs) Handles tlsbtnUpdate.Click
        ' The toolbar handlers pass their own sender and arguments to the menu handlers. Those
        ' handlers must therefore not assume that sender is a menu item.
        mnusubUpdate_Click(sender, e)
    End Sub

    ''' <summary>
    ''' ファイル出力メニューと同じ処理を実行する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub tlsbtnFileOutput_Click(sender As Object, e As EventArgs) Handles tlsbtnFileOutput.Click
        mnusubFileOutput_Click(sender, e)
    End Sub


    ''' <summary>
    ''' グラフメニューと同じ処理を実行する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub tlsbtnGraph_Click(sender As Object, e As EventArgs) Handles tlsbtnGraph.Click
        mnusubGraph_Click(sender, e)
    End Sub

    ''' <summary>
    ''' 印刷プレビューメニューと同じ処理を実行する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub tlsbtnPrintPreview_Click(sender As Object, e As EventArgs) Handles tlsbtnPrintPreview.Click
        mnusubPrintPreview_Click(sender, e)
    End Sub

    ''' <summary>
    ''' 印刷メニューと同じ処理を実行する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub tlsbtnPrint_Click(sender As Object, e As EventArgs) Handles tlsbtnPrint.Click
        mnusubPrint_Click(sender, e)
    End Sub

    ''' <summary>
    ''' 設定メニューと同じ処理を実行する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub tlsbtnSetting_Click(sender As Object, e As EventArgs) Handles tlsbtnSetting.Click
        mnusubSetting_Click(sender, e)
    End Sub

    ''' <summary>
    ''' 閉じるメニューと同じ処理を実行する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub tlsbtnClose_Click(sender As Object, e As EventArgs) Handles tlsbtnClose.Click
        mnusubClose_Click(sender, e)
    End Sub

    ''' <summary>
    ''' ステータス欄のサイズを変更する。
    ''' </summary>
    ''' <param name="sender">stsMessage</param>
    ''' <param name="e">EventArgs</param>
    Private Sub stsMessage_SizeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles stsMessage.SizeChanged
        Try
            ' The label gets the strip width minus the progress bar and a 2.5% margin. For
            ' example, an 800-pixel strip with a 200-pixel bar gives 800 - 200 - 20 = 580.
            ' Convert.ToInt32 rounds a fractional Double result to the nearest integer, with ties
            ' going to the even value.
            Me.lblMessage.Width = Convert.ToInt32(Me.stsMessage.Width - Me.StatusProgressBar.Width - Me.stsMessage.Width * 0.025)
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' タブの切り替えを行う。
    ''' </summary>
    ''' <param name="sender">tabMain</param>
    ''' <param name="e">EventArgs</param>
    Private Sub tabMain_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tabMain.SelectedIndexChanged
        ' マウスカーソル
        Dim cursor As Cursor = Cursor.Current

        ' The cursor captured before the Try is restored in Finally, so the wait cursor is cleared
        ' even when a tab refresh throws.
        Try
            Cursor.Current = Cursors.WaitCursor

            ' 選択されたタブ
            Dim index As Integer = Me.tabMain.SelectedIndex
            Select Case index
                Case SelectionDeviceTabIndex.Information
                    ' The information sheet is rebuilt only if an edit marked it stale since the
                    ' last rebuild. Clearing the flag means that switching away and back again
                    ' does not recompute it.
                    If Me._isReCalculate Then
                        Me.SetInformationSheet()
                        Me._isReCalculate = False
                    End If
                ' The system image is redrawn every time its tab is selected, whatever the state
                ' of _isReCalculate.
                Case SelectionDeviceTabIndex.SystemImage
                    ' グラフを復活させる
                    Me._drawImage.Draw()
                ' Cost settings are refreshed on each visit to the cost tab, independently of the
                ' stale flag.
                Case SelectionDeviceTabIndex.Cost
                    Me.SetCostSetting()
            End Select
        Catch ex As Exception
            Me.ShowException(ex)
        Finally
            Cursor.Current = cursor
        End Try
    End Sub

    ''' <summary>
    ''' 拡張項目を表示する。
    ''' </summary>
    ''' <param name="sender">btnExtendedGraph</param>
    ''' <param name="e">EventArgs</param>
    Private Sub btnExtendedGraph_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnExtendedGraph.Click
        Try
            ' A single button toggles _extendGraph: it shows the window when hidden and hides it
            ' when visible.
            If _
                Not Me._extendGraph.Visible Then
                Me._extendGraph.Show()
            Else
                Me._extendGraph.Hide()
            End If
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

#Region "暖房運転時間ヘッダクリック"
    ''' <summary>
    ''' 暖房運転時間シートのセルをクリックする。
    ''' </summary>
    ''' <param name="sender">shtHeatingRunTime</param>
    ''' <param name="e">ElTabelleSheet.ClickEventArgs</param>
    Private Sub shtHeatingRunTime_CellClick(sender As Object, e As ClickEventArgs) Handles shtHeatingRunTime.CellClick
        ' A plain cell click updates only that cell. It then clears the header log and the corner
        ' Tag, so the next header or corner click again counts as a first click.
        Try
            ' 通常のセルの計算処理
            HeatingRunTimeSet(e.Column, e.Row)
            ' ヘッダーのログを初期化
            Me._sheetHeaderLogH = New ClickEventArgs(-1, -1)
            shtHeatingRunTime.Tag = False

            ' 再計算をONにする
            Me._isReCalculate = True
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 暖房運転時間シートのセルブロックを選択する。
    ''' </summary>
    ''' <param name="sender">shtHeatingRunTime</param>
    ''' <param name="e">ElTabelleSheet.BlockSelectedEventArgs</param>
    Private Sub shtHeatingRunTime_BlockSelected(ByVal sender As Object, ByVal e As BlockSelectedEventArgs) Handles shtHeatingRunTime.BlockSelected
        ' Serves both real block selections and the ranges built by the header and corner
        ' handlers. Every cell in the inclusive range passes through HeatingRunTimeSet, and
        ' BeginUpdate/EndUpdate suspends drawing for the batch.
        Try
            ' 描画停止
            Me.shtHeatingRunTime.BeginUpdate()

            ' 通常のセルの計算処理
            For row As Integer = e.Range.TopRow To e.Range.BottomRow
                ' Rows form the outer loop and columns the inner one. For example, Range(1, 2, 3,
                ' 2), given as left, top, right, bottom, calls HeatingRunTimeSet for (1,2), (2,2)
                ' and (3,2).
                For col As Integer = e.Range.LeftColumn To e.Range.RightColumn
                    HeatingRunTimeSet(col, row)
                Next
            Next
            ' Headerクリックじゃない場合
            If Me._isHeaderClickHeat = False Then
                ' ヘッダーのログを初期化
                Me._sheetHeaderLogH = New ClickEventArgs(-1, -1)
                ' The log and Tag are reset when _isHeaderClickHeat was not set. Otherwise the
                ' flag is consumed in the Else branch and the log is kept.
                shtHeatingRunTime.Tag = False
            Else
                ' A first header or corner click sets _isHeaderClickHeat. The next block selection
                ' to arrive clears it here and leaves _sheetHeaderLogH untouched, so a following
                ' click on the same header is still seen as the second one.
                Me._isHeaderClickHeat = False
            End If

            ' 再計算をONにする
            Me._isReCalculate = True
        Catch ex As Exception
            Me.ShowException(ex)
        Finally
            ' 描画再開
            Me.shtHeatingRunTime.EndUpdate()
        End Try
    End Sub

    ''' <summary>
    ''' 暖房運転時間シートの列ヘッダーをクリックする。
    ''' </summary>
    ''' <param name="sender">shtHeatingRunTime</param>
    ''' <param name="e">ElTabelleSheet.ClickEventArgs</param>
    Private Sub shtHeatingRunTime_ColumnHeaderClick(sender As Object, e As ClickEventArgs)
        ' The first click on a column header only records the column. A second consecutive click
        ' on the same column finds it logged with Row -1 and applies HeatingRunTimeSet to every
        ' row. For example, clicking column 3 twice builds Range(3, 0, 3, MaxRows - 1).
        Try
            ' 暖房運転時間の列クリックでONOFFを一括設定する
            If Me._sheetHeaderLogH.Column = e.Column AndAlso Me._sheetHeaderLogH.Row = -1 Then
                Dim range As New GrapeCity.Win.ElTabelleSheet.Range(e.Column, 0, e.Column, Me.shtHeatingRunTime.MaxRows - 1)
                shtHeatingRunTime_BlockSelected(sender, New BlockSelectedEventArgs(range))
            Else
                ' ブロック選択のセルから呼ばれることも考慮するためのフラグ
                Me._isHeaderClickHeat = True
            End If

            ' クリックした列を記録する
            Me._sheetHeaderLogH = New ClickEventArgs(e.Column, -1)
            ' The column is recorded after any block call. The block handler may reset the log to
            ' (-1, -1), and this write restores it, so repeated clicks on the same header keep
            ' applying the whole column.
            shtHeatingRunTime.Tag = False
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 暖房運転時間シートの行ヘッダーをクリックする。
    ''' </summary>
    ''' <param name="sender">shtHeatingRunTime</param>
    ''' <param name="e">ElTabelleSheet.ClickEventArgs</param>
    Private Sub shtHeatingRunTime_RowHeaderClick(sender As Object, e As ClickEventArgs)
        ' Works like the column header, but compares the logged row with Column -1. The second
        ' consecutive click covers columns 0 to MaxColumns - 1 of that row.
        Try
            ' 暖房運転時間の行クリックでONOFFを一括設定する
            If Me._sheetHeaderLogH.Row = e.Row AndAlso Me._sheetHeaderLogH.Column = -1 Then
                Dim range As New GrapeCity.Win.ElTabelleSheet.Range(0, e.Row, Me.shtHeatingRunTime.MaxColumns - 1, e.Row)
                shtHeatingRunTime_BlockSelected(sender, New BlockSelectedEventArgs(range))
            Else
                ' ブロック選択のセルから呼ばれることも考慮するためのフラグ
                Me._isHeaderClickHeat = True
            End If

            ' クリックした列を記録する
            Me._sheetHeaderLogH = New ClickEventArgs(-1, e.Row)
            ' The row is stored with Column -1, which makes it distinguishable from a logged
            ' column. The corner Tag is cleared so that a row click breaks any pending corner
            ' sequence.
            shtHeatingRunTime.Tag = False
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 暖房運転時間シートのコーナーをクリックする。
    ''' </summary>
    ''' <param name="sender">shtHeatingRunTime</param>
    ''' <param name="e">ElTabelleSheet.ClickEventArgs</param>
    Private Sub shtHeatingRunTime_CornerClick(sender As Object, e As ClickEventArgs)
        ' The corner uses the sheet's Tag instead of the log. A first corner click sets Tag to
        ' True. A second consecutive one, with no cell or header click setting Tag back to False
        ' in between, applies to the whole sheet, from (0, 0) to (MaxColumns - 1, MaxRows - 1).
        Try
            ' 全選択の処理
            If Me.shtHeatingRunTime.Tag IsNot Nothing AndAlso CBool(Me.shtHeatingRunTime.Tag) Then
                Dim range As New GrapeCity.Win.ElTabelleSheet.Range(0, 0, Me.shtHeatingRunTime.MaxColumns - 1, Me.shtHeatingRunTime.MaxRows - 1)
                shtHeatingRunTime_BlockSelected(sender, New BlockSelectedEventArgs(range))
            Else
                ' ブロック選択のセルから呼ばれることも考慮するためのフラグ
                Me._isHeaderClickHeat = True
            End If

            ' クリックした列を記録する
            Me._sheetHeaderLogH = New ClickEventArgs(-1, -1)
            ' Tag is set to True after the block call, so a third consecutive corner click again
            ' covers the whole sheet.
            shtHeatingRunTime.Tag = True
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub
#End Region

#Region "冷房運転時間ヘッダクリック"
    ''' <summary>
    ''' 冷房運転時間シートのセルをクリックする。
    ''' </summary>
    ''' <param name="sender">shtCoolingRunTime</param>
    ''' <param name="e">ElTabelleSheet.ClickEventArgs</param>
    Private Sub shtCoolingRunTime_CellClick(sender As Object, e As ClickEventArgs) Handles shtCoolingRunTime.CellClick
        ' Mirrors the heating cell click, but uses _sheetHeaderLogC and CoolingRunTimeSet, so the
        ' two sheets track their clicks independently.
        Try
            ' 通常のセルの計算処理
            CoolingRunTimeSet(e.Column, e.Row)

            ' ヘッダーのログを初期化
            Me._sheetHeaderLogC = New ClickEventArgs(-1, -1)
            shtCoolingRunTime.Tag = False

            ' 再計算をONにする
            Me._isReCalculate = True
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 冷房運転時間シートのセルブロックを選択する。
    ''' </summary>
    ''' <param name="sender">shtCoolingRunTime</param>
    ''' <param name="e">ElTabelleSheet.BlockSelectedEventArgs</param>
    Private Sub shtCoolingRunTime_BlockSelected(ByVal sender As Object, ByVal e As BlockSelectedEventArgs) Handles shtCoolingRunTime.BlockSelected
        ' Same batching as the heating block handler. Every cell in the inclusive range goes
        ' through CoolingRunTimeSet, with drawing suspended until Finally.
        Try
            ' 描画停止
            Me.shtCoolingRunTime.BeginUpdate()

            ' 通常のセルの計算処理
            For row As Integer = e.Range.TopRow To e.Range.BottomRow
                For col As Integer = e.Range.LeftColumn To e.Range.RightColumn
                    CoolingRunTimeSet(col, row)
                Next
            Next
            ' Headerクリックじゃない場合
            If Me._isHeaderClickCool = False Then
                ' ヘッダーのログを初期化
                Me._sheetHeaderLogC = New ClickEventArgs(-1, -1)
                shtCoolingRunTime.Tag = False
            Else
                ' Consumes the flag set by a first cooling header or corner click and keeps
                ' _sheetHeaderLogC, which preserves the two-click sequence.
                Me._isHeaderClickCool = False
            End If

            ' 再計算をONにする
            Me._isReCalculate = True
        Catch ex As Exception
            Me.ShowException(ex)
        Finally
            ' 描画再開
            Me.shtCoolingRunTime.EndUpdate()
        End Try
    End Sub

    ''' <summary>
    ''' 冷房運転時間シートの列ヘッダーをクリックする。
    ''' </summary>
    ''' <param name="sender">shtCoolingRunTime</param>
    ''' <param name="e">ElTabelleSheet.ClickEventArgs</param>
    Private Sub shtCoolingRunTime_ColumnHeaderClick(sender As Object, e As ClickEventArgs)
        ' Same two-click rule as the heating sheet, based on _sheetHeaderLogC. A second click on
        ' the same column applies to all of its rows.
        Try
            ' 冷房運転時間の列クリックでONOFFを一括設定する
            If Me._sheetHeaderLogC.Column = e.Column AndAlso Me._sheetHeaderLogC.Row = -1 Then
                Dim range As New GrapeCity.Win.ElTabelleSheet.Range(e.Column, 0, e.Column, Me.shtCoolingRunTime.MaxRows - 1)
                shtCoolingRunTime_BlockSelected(sender, New BlockSelectedEventArgs(range))
            Else
                ' ブロック選択のセルから呼ばれることも考慮するためのフラグ
                Me._isHeaderClickCool = True
            End If

            ' クリックした列を記録する
            Me._sheetHeaderLogC = New ClickEventArgs(e.Column, -1)
            ' The column is logged after any block call, which restores the log that the block
            ' handler may have reset.
            shtCoolingRunTime.Tag = False
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 冷房運転時間シートの行ヘッダーをクリックする。
    ''' </summary>
    ''' <param name="sender">shtCoolingRunTime</param>
    ''' <param name="e">ElTabelleSheet.ClickEventArgs</param>
    Private Sub shtCoolingRunTime_RowHeaderClick(sender As Object, e As ClickEventArgs)
        ' A second consecutive click on the same row header applies CoolingRunTimeSet across every
        ' column of that row.
        Try
            ' 冷房運転時間の行クリックでONOFFを一括設定する
            If Me._sheetHeaderLogC.Row = e.Row AndAlso Me._sheetHeaderLogC.Column = -1 Then
                Dim range As New GrapeCity.Win.ElTabelleSheet.Range(0, e.Row, Me.shtCoolingRunTime.MaxColumns - 1, e.Row)
                shtCoolingRunTime_BlockSelected(sender, New BlockSelectedEventArgs(range))
            Else
                ' ブロック選択のセルから呼ばれることも考慮するためのフラグ
                Me._isHeaderClickCool = True
            End If

            ' クリックした列を記録する
            Me._sheetHeaderLogC = New ClickEventArgs(-1, e.Row)
            shtCoolingRunTime.Tag = False
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 冷房運転時間シートのコーナーをクリックする。
    ''' </summary>
    ''' <param name="sender">shtCoolingRunTime</param>
    ''' <param name="e">ElTabelleSheet.ClickEventArgs</param>
    Private Sub shtCoolingRunTime_CornerClick(sender As Object, e As ClickEventArgs)
        ' A whole-sheet update happens only when Tag is already True from the previous corner
        ' click on this sheet.
        Try
            ' 全選択の処理
            If Me.shtCoolingRunTime.Tag IsNot Nothing AndAlso CBool(Me.shtCoolingRunTime.Tag) Then
                Dim range As New GrapeCity.Win.ElTabelleSheet.Range(0, 0, Me.shtCoolingRunTime.MaxColumns - 1, Me.shtCoolingRunTime.MaxRows - 1)
                shtCoolingRunTime_BlockSelected(sender, New BlockSelectedEventArgs(range))
            Else
                ' ブロック選択のセルから呼ばれることも考慮するためのフラグ
                Me._isHeaderClickCool = True
            End If
            ' クリックした列を記録する
            Me._sheetHeaderLogC = New ClickEventArgs(-1, -1)
            ' Tag stays True until a cell or header click on the cooling sheet sets it to False.
            shtCoolingRunTime.Tag = True
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' 国情報のコンボボックスの国をを選択したとき、都市を更新する。
    ''' </summary>
    ''' <param name="sender">cboCountry</param>
    ''' <param name="e">EventArgs</param>
    Private Sub cboCountry_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboCountry.SelectedIndexChanged
        Try
            ' An empty country disables and empties the city list. Otherwise the list is reloaded
            ' for the country, and the first city is selected when one exists. Because Clear
            ' resets the selection, this raises cboCity_SelectedIndexChanged for that city.
            If String.IsNullOrEmpty(Me.cboCountry.Text) Then
                Me.cboCity.Enabled = False
                Me.cboCity.Items.Clear()
            Else
                Me.cboCity.Enabled = True
                Me.cboCity.Items.Clear()
                Me.cboCity.Items.AddRange(Me.CountryInformationCollection.GetCityNames(Me.cboCountry.Text).ToArray())
                If Me.cboCity.Items.Count > 0 Then
                    Me.cboCity.SelectedIndex = 0
                End If
            End If

            ' Runs in both branches. When a city was selected above, the city handler has already
            ' run it once.
            Me.SetConditionInformation()
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub
    ''' <summary>
    ''' 国情報の都市を選択する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub cboCity_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboCity.SelectedIndexChanged
        ' The order matters: the city and condition steps run before the graph, and the stale flag
        ' is set so the information sheet is rebuilt on its next display.
        Try
            Me.SetTemperature(True)
            '   追加処理
            ' ① 選択された地点の空気線図情報を、計算条件-地域の各項目に反映する。
            Me.SetCityInformation()
            ' ② 計算条件の各項目を計算し直す。
            Me.SetConditionInformation()
            ' ③ 計算結果は再計算対象となるので、初期化する。
            Me._isReCalculate = True
            ' The graph is left alone while _isCalculateStop is raised, for example during the
            ' unit rearrangement in mnusubSetting_Click.
            If Not _isCalculateStop Then
                '④ 国、都市が変わった時に気温データがグラフに反映されない
                Me.UpdateTemperatureGraph()
            End If
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 設定情報の項目が変更された場合、設定情報を更新する。
    ''' </summary>
    ''' <param name="sender">SetConditionInformation</param>
    ''' <param name="e">EventArgs</param>
    Private Sub SetConditionInformation_ValueChanged(ByVal sender As Object, e As EventArgs) Handles _
        dtpHeatPeriodEnd.ValueChanged, _
        dtpHeatPeriodEnd2.ValueChanged, _
        dtpHeatPeriodStart.ValueChanged, _
        dtpHeatPeriodStart2.ValueChanged, _
        dtpCoolPeriodStart.ValueChanged, _
        dtpCoolPeriodEnd.ValueChanged, _
        nudRequiredCapacity.ValueChanged

        ' These date pickers and the capacity box only refresh the condition information. Unlike
        ' the check boxes, they do not set _isReCalculate here.
        Try
            Me.SetConditionInformation()
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 通年評価のチェック状態を変更する。
    ''' </summary>
    ''' <param name="sender">chkYear</param>
    ''' <param name="e">EventArgs</param>
    Private Sub chkYear_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkYear.CheckedChanged
        Try
            ' Year-round evaluation disables both heating period pairs and the cooling check box.
            Me.dtpHeatPeriodStart.Enabled = Not Me.chkYear.Checked
            Me.dtpHeatPeriodEnd.Enabled = Not Me.chkYear.Checked

            Me.dtpHeatPeriodStart2.Enabled = Not Me.chkYear.Checked
            Me.dtpHeatPeriodEnd2.Enabled = Not Me.chkYear.Checked

            Me.chkUseCooling.Enabled = Not Me.chkYear.Checked
            '通年評価オン、かつ、計算停止中ではない場合に限り、「冷房運転を行う」チェックを外す
            If Me.chkYear.Checked AndAlso Not Me._isCalculateStop Then
                Me._isCalculateStop = True
                Me.chkUseCooling.Checked = False
                Me._isCalculateStop = False
            End If
            Me.SetConditionInformation()

            Me._isReCalculate = True
        Catch ex As Exception
            ' Resets the stop flag if anything failed after it was raised, so it cannot stay set.
            Me._isCalculateStop = False
            Me.ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 冷房運転を行うのチェック状態を変更する。
    ''' </summary>
    ''' <param name="sender">chkUseCooling</param>
    ''' <param name="e">EventArgs</param>
    Private Sub chkUseCooling_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkUseCooling.CheckedChanged

        Try
            ' Every cooling date, the run-time sheet, the set temperature and thermo-off inputs,
            ' and their labels follow the check box. The sheet's ViewMode is switched below as
            ' well.
            Me.dtpCoolPeriodStart.Enabled = Me.chkUseCooling.Checked
            Me.dtpCoolPeriodEnd.Enabled = Me.chkUseCooling.Checked

            Me.shtCoolingRunTime.Enabled = Me.chkUseCooling.Checked

            Me.nudCoolingSetTemp.Enabled = Me.chkUseCooling.Checked
            Me.lblCoolingSetTemp.Enabled = Me.chkUseCooling.Checked
            Me.lblCoolingSetTempUnit.Enabled = Me.chkUseCooling.Checked

            Me.CoolingThermoOffLabel.Enabled = Me.chkUseCooling.Checked
            Me.CoolingThermoOffNumericUpDown.Enabled = Me.chkUseCooling.Checked
            Me.CoolingThermoOffUnitLabel.Enabled = Me.chkUseCooling.Checked


            Me.lblCoolPeriodBetween.Enabled = Me.chkUseCooling.Checked
            Me.lblCoolingRunTime.Enabled = Me.chkUseCooling.Checked
            Me.lblCoolingPeriod.Enabled = Me.chkUseCooling.Checked
            Me.lblCoolingPeriodP1.Enabled = Me.chkUseCooling.Checked

            ' 冷房運転を行うにチェックが入っている場合
            If Me.chkUseCooling.Checked = True Then
                'シートの設定を行う。
                Me.shtCoolingRunTime.ViewMode = ViewMode.Vacant
            Else
                'シートの設定を行う。
                Me.shtCoolingRunTime.ViewMode = ViewMode.AlwaysEnabled
            End If

            ' The condition information is refreshed and the sheet is marked stale, because the
            ' cooling inputs now count or no longer count.
            Me.SetConditionInformation()

            Me._isReCalculate = True
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 自動カーブを使用するのチェック状態を変更する。
    ''' </summary>
    ''' <param name="sender">chkUseAutoCurve</param>
    ''' <param name="e">EventArgs</param>
    Private Sub chkUseAutoCurve_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkUseAutoCurve.CheckedChanged
        Try
            ' The manual heating set temperature and the auto-curve tab are mutually exclusive:
            ' exactly one of them is enabled at any time.
            Me.lblHeatingSetTemp.Enabled = Not Me.chkUseAutoCurve.Checked
            Me.lblHeatingSetTempUnit.Enabled = Not Me.chkUseAutoCurve.Checked
            Me.nudHeatingSetTemp.Enabled = Not Me.chkUseAutoCurve.Checked

            Me.tctAutoCurve.Enabled = Me.chkUseAutoCurve.Checked

            Me._isReCalculate = True
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Only marks the information sheet as stale. The actual rebuild waits for the information tab
    ''' or for the settings handler.
    ''' </summary>
    Private Sub ChangeInformation_ValueChanged(sender As Object, e As EventArgs)

        Try
            Me._isReCalculate = True
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 選択時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub shtSelectUnit_BlockSelected(sender As Object, e As BlockSelectedEventArgs) Handles shtSelectUnit.BlockSelected
        ' Makes the selected row the single chosen unit. Column 0 is cleared in every row and then
        ' set on the selected row only.
        Try
            ' 選択された列すべてのチェックを外す
            For row As Integer = 0 To Me.shtSelectUnit.MaxRows - 1
                Me.shtSelectUnit(0, row).Value = Nothing
            Next
            ' ここの型が日立などわからないため
            Me.shtSelectUnit(0, e.Range.Position.Row).Value = 0

            ' Columns 2 and 1 carry the hydro and outdoor unit codes in their cell Tag. A row
            ' whose Tag is Nothing throws here, and the handler ends in ShowException before
            ' _currentUnitCost changes.
            Dim hydroUnitCode As String = Me.shtSelectUnit(2, e.Range.Position.Row).Tag.ToString()
            ' 選択した列をUnitの使用可能フラグを有効化する
            Me._currentUnitCost.HydroUnit = _showUnitList.GetHydroUnit(hydroUnitCode)
            ' Each unit looked up from _showUnitList becomes part of _currentUnitCost and is
            ' flagged as usable.
            Me._currentUnitCost.HydroUnit.UseCheck = True

            Dim outdoorUnitCode As String = Me.shtSelectUnit(1, e.Range.Position.Row).Tag.ToString()
            ' 選択した列をUnitの使用可能フラグを有効化する
            Me._currentUnitCost.OutdoorUnit = _showUnitList.GetOutdoorUnit(outdoorUnitCode)
            Me._currentUnitCost.OutdoorUnit.UseCheck = True
            ' 選択した列の情報を表示する
            Me.lblUnitInformation.Text = String.Empty
            ' Builds the label from the column header texts and unit names. For example, headers A
            ' and B with units X and Y give "[A] X  [B] Y", with two spaces because both format
            ' strings add one.
            Me.lblUnitInformation.Text &= String.Format("[{0}] {1} ", Me.shtSelectUnit.ColumnHeaders(SelectUnitColumn.Outdoor, 0).Value.ToString(), _currentUnitCost.OutdoorUnit.UnitName)
            Me.lblUnitInformation.Text &= String.Format(" [{0}] {1}", Me.shtSelectUnit.ColumnHeaders(SelectUnitColumn.Hydro, 0).Value.ToString(), _currentUnitCost.HydroUnit.UnitName)

            ' シートの情報更新
            Me.SetInformationSheet(e.Range.Position.Row)
            '検索された温度の範囲外の場合に適合する計算が行われないため、温度帯を変更した時は範囲外の計算を行っている可能性がある機種のために計算し直す。
            Me.ChangeLimitCoolingTemperature()
            ' Both limit checks run after the sheet has been refreshed for the selected row.
            Me.ChangeLimitAutoCurveTemperature()
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

#Region "外気上点のイベント設定"
    ''' <summary>
    ''' Each drag handler rounds the dragged point with NumberUtils.RoundHarf to zero decimals. It
    ''' then clamps the value to the bounds held in the matching interpolation series' Tag, written
    ''' as "max,min" text, and redraws the auto curve.
    ''' </summary>
    Private Sub dgpT1AirTemperature_Drag(sender As Steema.TeeChart.Tools.DragPoint, index As Integer) Handles dgpT1AirTemperature.Drag
        Try
            ' A Tag without a comma, or with non-numeric parts, makes Split or ToInt32 throw
            ' before any point has moved, so the drag ends in ShowException.
            Dim t1AirTempPointValues As String() = Me.iptT1AirTemperature.Tag.ToString().Split(Convert.ToChar(","))
            Dim t1AirTempPointMaxX As Integer = Convert.ToInt32(t1AirTempPointValues(0))
            Dim t1AirTempPointMinX As Integer = Convert.ToInt32(t1AirTempPointValues(1))

            ' Only index 0 of the series is read and written, whatever the index argument. For
            ' example, a drag ending above a maximum of 20 is set back to 20.
            Dim pointValue As Integer = Convert.ToInt32(NumberUtils.RoundHarf(sender.Series.XValues(0), 0))
            Select Case (pointValue)
                Case Is > t1AirTempPointMaxX
                    pointValue = t1AirTempPointMaxX
                Case Is < t1AirTempPointMinX
                    pointValue = t1AirTempPointMinX
            End Select
            ' The clamped air temperature also becomes the X of iptT1WaterTemperature, so the air
            ' and water points share one outdoor-temperature coordinate. The dragged point is then
            ' overwritten with the clamped value.
            Me.iptT1WaterTemperature.XValues(0) = pointValue
            sender.Series.XValues(0) = pointValue
            '自動カーブ線を更新する。
            Me.UpdateDrawAutoCurve()
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Same as the T1 air drag, but bounded by iptT3AirTemperature's Tag and updating
    ''' iptT3WaterTemperature's X.
    ''' </summary>
    Private Sub dgpT3AirTemperature_Drag(sender As Steema.TeeChart.Tools.DragPoint, index As Integer) Handles dgpT3AirTemperature.Drag
        Try
            Dim t3WaterTempPointValues As String() = Me.iptT3AirTemperature.Tag.ToString().Split(Convert.ToChar(","))
            Dim t3WaterTempPointMaxX As Integer = Convert.ToInt32(t3WaterTempPointValues(0))
            Dim t3WaterTempPointMinX As Integer = Convert.ToInt32(t3WaterTempPointValues(1))
            Dim pointValue As Integer = Convert.ToInt32(NumberUtils.RoundHarf(sender.Series.XValues(0), 0))
            Select Case (pointValue)
                Case Is > t3WaterTempPointMaxX
                    pointValue = t3WaterTempPointMaxX
                Case Is < t3WaterTempPointMinX
                    pointValue = t3WaterTempPointMinX
            End Select
            Me.iptT3WaterTemperature.XValues(0) = pointValue
            sender.Series.XValues(0) = pointValue
            '自動カーブ線を更新する。
            Me.UpdateDrawAutoCurve()
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Water drags move the Y value only. The bounds come from iptT1WaterTemperature's own Tag, as
    ''' a maximum and minimum for Y.
    ''' </summary>
    Private Sub dgpT1WaterTemperature_Drag(sender As Steema.TeeChart.Tools.DragPoint, index As Integer) Handles dgpT1WaterTemperature.Drag
        Try
            Dim t1WaterTempPointValues As String() = Me.iptT1WaterTemperature.Tag.ToString().Split(Convert.ToChar(","))
            Dim t1WaterTempPointMaxY As Integer = Convert.ToInt32(t1WaterTempPointValues(0))
            Dim t1WaterTempPointMinY As Integer = Convert.ToInt32(t1WaterTempPointValues(1))
            Dim pointValue As Integer = Convert.ToInt32(NumberUtils.RoundHarf(sender.Series.YValues(0), 0))
            Select Case (pointValue)
                Case Is > t1WaterTempPointMaxY
                    pointValue = t1WaterTempPointMaxY
                Case Is < t1WaterTempPointMinY
                    pointValue = t1WaterTempPointMinY
            End Select
            ' The clamped Y is written to the interpolation point and to the dragged point. The X,
            ' set by the air drag, is left unchanged.
            Me.iptT1WaterTemperature.YValues(0) = pointValue
            sender.Series.YValues(0) = pointValue
            '自動カーブ線を更新する。
            Me.UpdateDrawAutoCurve()
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Same clamping as the T1 water drag, applied to the T3 point's Y using the T3 water series'
    ''' Tag.
    ''' </summary>
    Private Sub dgpT3WaterTemperature_Drag(sender As Steema.TeeChart.Tools.DragPoint, index As Integer) Handles dgpT3WaterTemperature.Drag
        Try
            Dim t3WaterTempPointValues As String() = Me.iptT3WaterTemperature.Tag.ToString().Split(Convert.ToChar(","))
            Dim t3WaterTempPointMaxY As Integer = Convert.ToInt32(t3WaterTempPointValues(0))
            Dim t3WaterTempPointMinY As Integer = Convert.ToInt32(t3WaterTempPointValues(1))
            Dim pointValue As Integer = Convert.ToInt32(NumberUtils.RoundHarf(sender.Series.YValues(0), 0))
            Select Case (pointValue)
                Case Is > t3WaterTempPointMaxY
                    pointValue = t3WaterTempPointMaxY
                Case Is < t3WaterTempPointMinY
                    pointValue = t3WaterTempPointMinY
            End Select
            Me.iptT3WaterTemperature.YValues(0) = pointValue
            sender.Series.YValues(0) = pointValue
            '自動カーブ線を更新する。
            Me.UpdateDrawAutoCurve()
        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub
#End Region

End Class
