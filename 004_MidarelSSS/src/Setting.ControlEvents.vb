' Handles events for the settings window's sheets, radio buttons and numeric inputs. Header and
' corner clicks on the account type and night setback sheets use a two-click rule. The first click
' on a row header, column header or corner is recorded in a header-click history field and in the
' sheet's Tag. A repeated click on the same target then runs the sheet's BlockSelected handler
' over that whole row, column or sheet. The running cost and initial cost sheets copy their
' column-0 flag into each other's Fuel column and enable or disable the matching row cells. The
' Settings_ValueChanged overloads enable the update commands on the first edit and then detach
' themselves from every watched control.
Imports System.ComponentModel
Imports GrapeCity.Win.ElTabelleSheet
Imports VALRIVIA.Framework.Common.Types.UnitConversion
Imports VALRIVIA.Framework.Common.Types.Enum
Imports VALRIVIA.Framework.UI.Forms.Control
Imports Midarel.SSS.Common
Imports Midarel.SSS.Common.Types.EnumSSS
Imports Midarel.SSS.Common.Types.Struct
Imports Midarel.SSS.Const
Imports Midarel.SSS.Define
Imports Midarel.SSS.ToExcel
Imports Midarel.SSS.Environment

Partial Public Class Setting
    Inherits BaseWindow

#Region "Methods"

    ''' <summary>
    ''' 「全選択」
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub shtAccountType_CornerClick(sender As Object, e As ClickEventArgs)
        ' Tag holds True only when the last action on this sheet was a corner click, so a second
        ' corner click in a row selects every cell. A first click only raises _isHeaderClickA,
        ' which the sheet's BlockSelected handler can read.
        Try
            If shtAccountType.Tag IsNot Nothing AndAlso CType(shtAccountType.Tag, Boolean) Then
                Dim tRange As Range
                ' Range takes left column, top row, right column, bottom row. A sheet with 5
                ' columns and 3 rows gives Range(0, 0, 4, 2).
                tRange = New Range(0, 0, shtAccountType.MaxColumns - 1, shtAccountType.MaxRows - 1)
                ' The handler is called directly with a built event argument, so the whole-sheet
                ' block is processed without going through the control's own selection.
                shtAccountType_BlockSelected(sender, New BlockSelectedEventArgs(tRange))
            Else
                ' フラグの更新
                _isHeaderClickA = True
            End If

            ' 行列ヘッダークリック履歴のクリア
            _sheetHeaderLogA = New ClickEventArgs(-1, -1)

            ' 前回の処理形式の更新(全選択に設定)
            shtAccountType.Tag = True

        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 変動費計算方式「変動費計算なし」クリックイベント
    ''' </summary>
    ''' <param name="sender">呼び出し元</param>
    ''' <param name="e">イベント引数</param>
    ''' <remarks></remarks>
    Private Sub rdoQuantityAccountTypeNothing_CheckedChanged(sender As Object, e As EventArgs) Handles rdoQuantityAccountTypeNothing.CheckedChanged
        Try
            ' CheckedChanged fires both when a radio gains its check and when it loses it, so work
            ' is done only on gaining it. The "Being" handler below sets the opposite state.
            If rdoQuantityAccountTypeNothing.Checked Then
                ' ボタンコントロール
                If rdoAccountType1.Checked Then
                    nudAccountType1Uniform.Enabled = True
                    nudAccountType2High.Enabled = False
                    nudAccountType2Low.Enabled = False
                    nudAccountType3High.Enabled = False
                    nudAccountType3Middle.Enabled = False
                    nudAccountType3Low.Enabled = False

                ElseIf rdoAccountType2.Checked Then
                    nudAccountType1Uniform.Enabled = False
                    nudAccountType2High.Enabled = True
                    nudAccountType2Low.Enabled = True
                    nudAccountType3High.Enabled = False
                    nudAccountType3Middle.Enabled = False
                    nudAccountType3Low.Enabled = False

                ElseIf rdoAccountType3.Checked Then
                    nudAccountType1Uniform.Enabled = False
                    nudAccountType2High.Enabled = False
                    nudAccountType2Low.Enabled = False
                    nudAccountType3High.Enabled = True
                    nudAccountType3Middle.Enabled = True
                    nudAccountType3Low.Enabled = True

                End If

                ' With no variable-cost calculation, the quantity sheet is made read-only and its
                ' add and delete buttons are turned off.
                btnAdd.Enabled = False
                btnDelete.Enabled = False
                shtQuantityAccountType.Enabled = False
                shtQuantityAccountType.ViewMode = ViewMode.ReadOnly
            End If

        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 変動費計算方式「営業所で設定する」クリックイベント
    ''' </summary>
    ''' <param name="sender">呼び出し元</param>
    ''' <param name="e">イベント引数</param>
    ''' <remarks></remarks>
    Private Sub rdoQuantityAccountTypeBeing_CheckedChanged(sender As Object, e As EventArgs) Handles rdoQuantityAccountTypeBeing.CheckedChanged
        Try
            ' Per-office setting disables every fixed-rate input and opens the quantity sheet for
            ' row editing.
            If rdoQuantityAccountTypeBeing.Checked Then
                ' ボタンコントロール
                nudAccountType1Uniform.Enabled = False
                nudAccountType2High.Enabled = False
                nudAccountType2Low.Enabled = False
                nudAccountType3High.Enabled = False
                nudAccountType3Middle.Enabled = False
                nudAccountType3Low.Enabled = False

                btnAdd.Enabled = True
                shtQuantityAccountType.Enabled = True
                shtQuantityAccountType.ViewMode = ViewMode.Normal
                ' Delete is offered only when at least one row exists, which is the same rule that
                ' btnAdd_Click and btnDelete_Click keep.
                If shtQuantityAccountType.MaxRows = 0 Then
                    btnDelete.Enabled = False
                Else
                    btnDelete.Enabled = True
                End If

            End If

        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 変動費計算方式「追加」ボタンクリック
    ''' </summary>
    ''' <param name="sender">呼び出し元</param>
    ''' <param name="e">イベント引数</param>
    ''' <remarks></remarks>
    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        Try
            ' BeginUpdate holds back redrawing while the row is built. The Finally block always
            ' runs EndUpdate, even if a step below throws.
            shtQuantityAccountType.BeginUpdate()

            ' 行を追加
            shtQuantityAccountType.InsertRow(shtQuantityAccountType.MaxRows, False)
            ' The new row's rental end starts at the column editor's own minimum, so the default
            ' passes that editor's lower bound. If the column's editor is not a NumberEditor, the
            ' cast throws and the Catch block reports it.
            Dim minValue = CType(shtQuantityAccountType.Columns(QuantityColumn.RentalEnd).Editor, Editors.NumberEditor).MinValue

            ' 項目値のセット
            shtQuantityAccountType.SetValue(QuantityColumn.RentalStart, shtQuantityAccountType.MaxRows - 1, 0.0R)
            shtQuantityAccountType.SetValue(QuantityColumn.RentalEnd, shtQuantityAccountType.MaxRows - 1, minValue)
            shtQuantityAccountType.SetValue(QuantityColumn.Uniform, shtQuantityAccountType.MaxRows - 1, 0.0R)
            shtQuantityAccountType.SetValue(QuantityColumn.High, shtQuantityAccountType.MaxRows - 1, 0.0R)
            shtQuantityAccountType.SetValue(QuantityColumn.Middle, shtQuantityAccountType.MaxRows - 1, 0.0R)
            shtQuantityAccountType.SetValue(QuantityColumn.Low, shtQuantityAccountType.MaxRows - 1, 0.0R)

            ' A row now exists, so deleting is possible.
            btnDelete.Enabled = True

        Catch ex As Exception
            Me.ShowException(ex)

        Finally
            shtQuantityAccountType.EndUpdate()

        End Try
    End Sub

    ''' <summary>
    ''' 変動費計算方式「削除」ボタンクリック
    ''' </summary>
    ''' <param name="sender">呼び出し元</param>
    ''' <param name="e">イベント引数</param>
    ''' <remarks></remarks>
    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        ' The user must confirm first, and any answer other than OK leaves the sheet unchanged.
        ' The row removed is the one holding the active cell.
        Try
            ' 確認メッセージから「OK」が押された場合
            If Me.ShowConfirmMessage(MessageNoSettings.MessageChargeDeleteCheck) <> Windows.Forms.DialogResult.OK Then Exit Sub

            ' 変動費計算方式の行をアクティブセルから削除
            shtQuantityAccountType.RemoveRow(shtQuantityAccountType.ActivePosition.Row, False)

            ' Removing the last row turns Delete off again.
            If shtQuantityAccountType.MaxRows = 0 Then
                btnDelete.Enabled = False
            End If

        Catch ex As Exception
            Me.ShowException(ex)

        End Try
    End Sub

    ''' <summary>
    ''' セットバック温度設定クリックイベント
    ''' </summary>
    ''' <param name="sender">呼び出し元</param>
    ''' <param name="e">イベント引数</param>
    ''' <remarks></remarks>
    Private Sub shtNightSetBack_CellClick(sender As Object, e As ClickEventArgs) Handles shtNightSetBack.CellClick
        ' A plain cell click applies the setback setting to that one cell. It then clears the
        ' header history and sets Tag to False, so the next header or corner click counts as a
        ' first click.
        Try
            ' セットバック温度設定
            NightSetBackTypeSet(e.Column, e.Row)

            ' 行列ヘッダークリック履歴のクリア
            _sheetHeaderLogN = New ClickEventArgs(-1, -1)

            ' 前回の処理形式の更新(全選択・行選択・列選択と異なる)
            shtNightSetBack.Tag = False

        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' ブロック選択
    ''' </summary>
    ''' <param name="sender">呼び出し元</param>
    ''' <param name="e">イベント引数</param>
    ''' <remarks></remarks>
    Private Sub shtNightSetBack_BlockSelected(sender As Object, e As BlockSelectedEventArgs) Handles shtNightSetBack.BlockSelected
        Try
            shtNightSetBack.BeginUpdate()

            ' Both bounds are inclusive, and every cell in the block is visited row by row. For
            ' example, Range(2, 0, 2, 4) sets column 2 in rows 0 through 4.
            For iRow As Integer = e.Range.TopRow To e.Range.BottomRow
                For iColumn As Integer = e.Range.LeftColumn To e.Range.RightColumn
                    ' セットバック温度設定
                    NightSetBackTypeSet(iColumn, iRow)

                Next
            Next

            ' When the flag is set, a header or corner handler has just recorded its click, so the
            ' history and Tag are kept and only the flag is reset. Any other block selection
            ' counts as a plain selection and resets both.
            If Not _isHeaderClickN Then
                ' 行列ヘッダークリック履歴のクリア
                _sheetHeaderLogN = New ClickEventArgs(-1, -1)

                ' 前回の処理形式の更新(全選択・行選択・列選択と異なる)
                shtNightSetBack.Tag = False

            Else
                ' フラグの更新
                _isHeaderClickN = False

            End If

        Catch ex As Exception
            Me.ShowException(ex)

        Finally
            ' EndUpdate runs even when a cell update throws, so it always matches the BeginUpdate
            ' above.
            shtNightSetBack.EndUpdate()

        End Try
    End Sub

    ''' <summary>
    ''' 列ヘッダークリック
    ''' </summary>
    ''' <param name="sender">呼び出し元</param>
    ''' <param name="e">イベント引数</param>
    ''' <remarks></remarks>
    Private Sub shtNightSetBack_ColumnHeaderClick(sender As Object, e As ClickEventArgs)
        Try
            ' The history holds (column, -1) only after a click on this same column header. A
            ' repeated click applies the setting to every row of the column. For example, history
            ' (3, -1) and a click on column 3 give Range(3, 0, 3, MaxRows - 1). A click on column
            ' 4 would instead only set the flag and record (4, -1).
            If _sheetHeaderLogN.Column = e.Column AndAlso _sheetHeaderLogN.Row = -1 Then
                Dim tRange As Range
                tRange = New Range(e.Column, 0, e.Column, shtNightSetBack.MaxRows - 1)
                shtNightSetBack_BlockSelected(sender, New BlockSelectedEventArgs(tRange))
            Else
                ' フラグの更新
                _isHeaderClickN = True
            End If

            ' 行列ヘッダークリック履歴の保持
            _sheetHeaderLogN = New ClickEventArgs(e.Column, -1)

            ' 前回の処理形式の更新(全選択・行選択・列選択と異なる)
            shtNightSetBack.Tag = False

        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 行ヘッダークリック
    ''' </summary>
    ''' <param name="sender">呼び出し元</param>
    ''' <param name="e">イベント引数</param>
    ''' <remarks></remarks>
    Private Sub shtNightSetBack_RowHeaderClick(sender As Object, e As ClickEventArgs)
        Try
            ' This mirrors the column rule with the history (-1, row). A repeated click on the
            ' same row header covers columns 0 through MaxColumns - 1 of that row.
            If _sheetHeaderLogN.Row = e.Row AndAlso _sheetHeaderLogN.Column = -1 Then
                Dim tRange As Range
                tRange = New Range(0, e.Row, shtNightSetBack.MaxColumns - 1, e.Row)
                shtNightSetBack_BlockSelected(sender, New BlockSelectedEventArgs(tRange))
            Else
                ' フラグの更新
                _isHeaderClickN = True
            End If

            ' 行列ヘッダークリック履歴の保持
            _sheetHeaderLogN = New ClickEventArgs(-1, e.Row)

            ' 前回の処理形式の更新(全選択・行選択・列選択と異なる)
            shtNightSetBack.Tag = False

        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 一覧クリック
    ''' </summary>
    ''' <param name="sender">呼び出し元</param>
    ''' <param name="e">イベント引数</param>
    Private Sub shtNightSetBack_CornerClick(sender As Object, e As ClickEventArgs)
        Try
            ' Tag is True only if the previous action on this sheet was also a corner click. A
            ' cell, header or plain block selection resets it to False. So only a repeated corner
            ' click applies the setting to the whole sheet.
            If shtNightSetBack.Tag IsNot Nothing AndAlso CType(shtNightSetBack.Tag, Boolean) Then
                Dim tRange As Range
                tRange = New Range(0, 0, shtNightSetBack.MaxColumns - 1, shtNightSetBack.MaxRows - 1)
                shtNightSetBack_BlockSelected(sender, New BlockSelectedEventArgs(tRange))

            Else
                ' フラグの更新
                _isHeaderClickN = True

            End If

            ' 行列ヘッダークリック履歴のクリア
            _sheetHeaderLogN = New ClickEventArgs(-1, -1)

            ' 前回の処理形式の更新(全選択に設定)
            shtNightSetBack.Tag = True

        Catch ex As Exception
            Me.ShowException(ex)

        End Try
    End Sub

    ''' <summary>
    ''' 運転コスト 行ヘッダーセル通知
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub shtRunningCost_CellNotify(sender As System.Object, e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles shtRunningCost.CellNotify
        Try
            ' Only ValueChanged notifications trigger the sheet check, and every other
            ' notification kind is ignored.
            Select Case e.Name
                Case GrapeCity.Win.ElTabelleSheet.CellNotifyEvents.ValueChanged
                    SheetAdjust.SheetCheck(shtRunningCost, False)
            End Select

        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 運転コスト 行ヘッダーセル値変更
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub shtRunningCost_ValueChanged(sender As System.Object, e As GrapeCity.Win.ElTabelleSheet.ValueChangedEventArgs) Handles shtRunningCost.ValueChanged
        ' Drawing is suspended only outside initial loading. The Finally block uses the same test,
        ' so BeginUpdate and EndUpdate stay paired as long as _isInitial does not change during
        ' the handler.
        If Not _isInitial Then
            shtRunningCost.BeginUpdate()
        End If
        Try
            ' Only column 0, the row's on/off value, drives the changes below. Edits in other
            ' columns need no action here.
            Select Case e.Position.Column
                Case 0
                    ' Convert.ToBoolean turns an empty cell (Nothing) into False, which disables
                    ' the row's cells.
                    Dim isActive As Boolean = Convert.ToBoolean(shtRunningCost.GetValue(e.Position))

                    ' The same row's flag is copied into the initial cost sheet's Fuel column.
                    ' shtInitialCost_ValueChanged does the reverse copy.
                    shtInitialCost.SetValue(InitialCostColumn.Fuel, e.Position.Row, isActive)

                    ' Row 0 toggles no cells. Row 1 toggles columns 1–4, 7 and 8 and leaves 5 and
                    ' 6 as they are. Every later row toggles columns 1 through 8.
                    Select Case e.Position.Row
                        Case 0
                        Case 1
                            shtRunningCost(1, e.Position.Row).Enabled = isActive
                            shtRunningCost(2, e.Position.Row).Enabled = isActive
                            shtRunningCost(3, e.Position.Row).Enabled = isActive
                            shtRunningCost(4, e.Position.Row).Enabled = isActive
                            shtRunningCost(7, e.Position.Row).Enabled = isActive
                            shtRunningCost(8, e.Position.Row).Enabled = isActive
                        Case Else
                            shtRunningCost(1, e.Position.Row).Enabled = isActive
                            shtRunningCost(2, e.Position.Row).Enabled = isActive
                            shtRunningCost(3, e.Position.Row).Enabled = isActive
                            shtRunningCost(4, e.Position.Row).Enabled = isActive
                            shtRunningCost(5, e.Position.Row).Enabled = isActive
                            shtRunningCost(6, e.Position.Row).Enabled = isActive
                            shtRunningCost(7, e.Position.Row).Enabled = isActive
                            shtRunningCost(8, e.Position.Row).Enabled = isActive
                    End Select
                    Exit Select
            End Select

        Catch ex As Exception
            Me.ShowException(ex)

        Finally
            If Not _isInitial Then
                shtRunningCost.EndUpdate()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 初期コスト 行ヘッダーセル通知
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub shtInitialCost_CellNotify(sender As System.Object, e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles shtInitialCost.CellNotify
        Try
            Select Case e.Name
                Case GrapeCity.Win.ElTabelleSheet.CellNotifyEvents.ValueChanged
                    ' As with the running cost sheet, the check runs only for ValueChanged
                    ' notifications.
                    SheetAdjust.SheetCheck(shtInitialCost, False)
            End Select

        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 初期コスト 行ヘッダーセル値変更
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub shtInitialCost_ValueChanged(sender As System.Object, e As GrapeCity.Win.ElTabelleSheet.ValueChangedEventArgs) Handles shtInitialCost.ValueChanged
        Try
            shtInitialCost.BeginUpdate()
            ' Edits outside column 0 return at once, and the Finally block still runs.
            If e.Position.Column <> 0 Then
                Return
            End If

            Dim isActive As Boolean = Convert.ToBoolean(shtInitialCost.GetValue(e.Position))

            ' The on/off flag is copied into the running cost sheet's Fuel column for the same
            ' row. This keeps the two sheets in step from either side.
            shtRunningCost.SetValue(RunningCostColumn.Fuel, e.Position.Row, isActive)

            ' Unlike the running cost sheet, every row here toggles all of columns 1 through 8,
            ' with no special rows.
            shtInitialCost(1, e.Position.Row).Enabled = isActive
            shtInitialCost(2, e.Position.Row).Enabled = isActive
            shtInitialCost(3, e.Position.Row).Enabled = isActive
            shtInitialCost(4, e.Position.Row).Enabled = isActive
            shtInitialCost(5, e.Position.Row).Enabled = isActive
            shtInitialCost(6, e.Position.Row).Enabled = isActive
            shtInitialCost(7, e.Position.Row).Enabled = isActive
            shtInitialCost(8, e.Position.Row).Enabled = isActive

        Catch ex As Exception
            Me.ShowException(ex)

        Finally
            If Not _isInitial Then
                shtInitialCost.EndUpdate()
            End If
        End Try
    End Sub
#End Region

#Region "Methods(Event)"
    ''' <summary>
    ''' There is one overload per event signature, so the same name can be attached to plain, key,
    ''' cell-notify and value-changed events. Each overload passes control to the parameterless
    ''' version inside its own Try.
    ''' </summary>
    Private Sub Settings_ValueChanged(sender As Object, e As EventArgs)
        Try
            Settings_ValueChanged()

        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    Private Sub Settings_ValueChanged(sender As Object, e As KeyEventArgs)
        Try
            Settings_ValueChanged()

        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Only ValueChanged notifications count as an edit, and other cell notifications leave the
    ''' update commands unchanged.
    ''' </summary>
    Private Sub Settings_ValueChanged(sender As Object, e As CellNotifyEventArgs)
        Try
            Select Case e.Name
                Case GrapeCity.Win.ElTabelleSheet.CellNotifyEvents.ValueChanged
                    Settings_ValueChanged()
            End Select

        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub


    Private Sub Settings_ValueChanged(sender As Object, e As ValueChangedEventArgs)
        Try
            Settings_ValueChanged()

        Catch ex As Exception
            Me.ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The first edit from any watched control enables the update menu item and toolbar button. The
    ''' handlers are then detached, so later edits do no further work here.
    ''' </summary>
    Private Sub Settings_ValueChanged()
        mnusubUpdate.Enabled = True
        tlsbtnUpdate.Enabled = True

        ' イベントの削除
        RemoveHandler tlscboSetting.SelectedIndexChanged, AddressOf Settings_ValueChanged
        ' AddressOf resolves to the overload that matches each event's delegate, so this removes
        ' the CellNotifyEventArgs version.
        RemoveHandler shtDisplayItem.CellNotify, AddressOf Settings_ValueChanged

        RemoveHandler txtCurrency.TextChanged, AddressOf Settings_ValueChanged
        RemoveHandler cboDigit.SelectedIndexChanged, AddressOf Settings_ValueChanged

        ' Both radios of each pair are detached, because either one can raise CheckedChanged.
        RemoveHandler rdoTemperature1.CheckedChanged, AddressOf Settings_ValueChanged
        RemoveHandler rdoTemperature2.CheckedChanged, AddressOf Settings_ValueChanged

        RemoveHandler rdoDiameter1.CheckedChanged, AddressOf Settings_ValueChanged
        RemoveHandler rdoDiameter2.CheckedChanged, AddressOf Settings_ValueChanged

        RemoveHandler rdoWeight1.CheckedChanged, AddressOf Settings_ValueChanged
        RemoveHandler rdoWeight2.CheckedChanged, AddressOf Settings_ValueChanged

        RemoveHandler rdoAbility1.CheckedChanged, AddressOf Settings_ValueChanged
        RemoveHandler rdoAbility2.CheckedChanged, AddressOf Settings_ValueChanged

        RemoveHandler rdoCalorie1.CheckedChanged, AddressOf Settings_ValueChanged
        RemoveHandler rdoCalorie2.CheckedChanged, AddressOf Settings_ValueChanged

        RemoveHandler rdoStartWeekday1.CheckedChanged, AddressOf Settings_ValueChanged
        RemoveHandler rdoStartWeekday2.CheckedChanged, AddressOf Settings_ValueChanged

        ' The sheets' ValueChanged events use the ValueChangedEventArgs overload.
        RemoveHandler shtHydroUnit.ValueChanged, AddressOf Settings_ValueChanged
        RemoveHandler shtOutdoorUnit.ValueChanged, AddressOf Settings_ValueChanged
        RemoveHandler shtHotWaterCylinder.ValueChanged, AddressOf Settings_ValueChanged
        RemoveHandler shtOther.ValueChanged, AddressOf Settings_ValueChanged
        RemoveHandler shtLocalSupplyDevice.ValueChanged, AddressOf Settings_ValueChanged

        RemoveHandler rdoAccountType1.CheckedChanged, AddressOf Settings_ValueChanged
        RemoveHandler rdoAccountType2.CheckedChanged, AddressOf Settings_ValueChanged
        RemoveHandler rdoAccountType3.CheckedChanged, AddressOf Settings_ValueChanged

        RemoveHandler nudAccountType1Uniform.ValueChanged, AddressOf Settings_ValueChanged
        ' Each numeric input is watched through both ValueChanged and KeyUp, so both handlers are
        ' removed.
        RemoveHandler nudAccountType1Uniform.KeyUp, AddressOf Settings_ValueChanged
        RemoveHandler nudAccountType2High.ValueChanged, AddressOf Settings_ValueChanged
        RemoveHandler nudAccountType2High.KeyUp, AddressOf Settings_ValueChanged
        RemoveHandler nudAccountType2Low.ValueChanged, AddressOf Settings_ValueChanged
        RemoveHandler nudAccountType2Low.KeyUp, AddressOf Settings_ValueChanged
        RemoveHandler nudAccountType3High.ValueChanged, AddressOf Settings_ValueChanged
        RemoveHandler nudAccountType3High.KeyUp, AddressOf Settings_ValueChanged
        RemoveHandler nudAccountType3Middle.ValueChanged, AddressOf Settings_ValueChanged
        RemoveHandler nudAccountType3Middle.KeyUp, AddressOf Settings_ValueChanged
        RemoveHandler nudAccountType3Low.ValueChanged, AddressOf Settings_ValueChanged
        RemoveHandler nudAccountType3Low.KeyUp, AddressOf Settings_ValueChanged
        RemoveHandler shtAccountType.ValueChanged, AddressOf Settings_ValueChanged

        RemoveHandler rdoQuantityAccountTypeNothing.CheckedChanged, AddressOf Settings_ValueChanged
        RemoveHandler rdoQuantityAccountTypeBeing.CheckedChanged, AddressOf Settings_ValueChanged
        RemoveHandler shtQuantityAccountType.ValueChanged, AddressOf Settings_ValueChanged

        ' The setback temperature input is also watched through both KeyUp and ValueChanged, so
        ' both handlers are removed.
        RemoveHandler nudNightSetBackTemperature.KeyUp, AddressOf Settings_ValueChanged
        RemoveHandler nudNightSetBackTemperature.ValueChanged, AddressOf Settings_ValueChanged
        RemoveHandler shtNightSetBack.ValueChanged, AddressOf Settings_ValueChanged

        ' Both cost sheets are detached as well, after which no watched control calls this method
        ' again.
        RemoveHandler shtRunningCost.ValueChanged, AddressOf Settings_ValueChanged
        RemoveHandler shtInitialCost.ValueChanged, AddressOf Settings_ValueChanged
    End Sub

#End Region


End Class
