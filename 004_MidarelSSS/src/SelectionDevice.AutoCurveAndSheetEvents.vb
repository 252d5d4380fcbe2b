' Handles the interactive events of the selection window. Dragging a water-temperature point on
' the automatic curve chart rounds it, clamps it to a range stored in its companion series' Tag,
' and redraws the curve. Releasing the mouse commits one changed point and refreshes the
' information sheet. Combo box and sheet checkbox events copy the user's choices into the UseCheck
' flags of the current unit cost, then redraw the system diagram through _drawImage when it
' exists. Calculation status events count finished calculation managers, and once all have
' reported they fill the selection sheet and re-enable the window.
Imports VALRIVIA.Framework.Util
Imports VALRIVIA.Framework.UI.Forms.Control
Imports VALRIVIA.Framework.UI.Forms
Imports Midarel.SSS.Common
Imports Midarel.SSS.Controller
Imports Midarel.SSS.Entity.ProjectGroup
Imports Midarel.SSS.Entity
Imports Midarel.SSS.Manager
Imports Midarel.SSS.Calculater
Imports Midarel.SSS.UI.Forms.Control.MetaDraw
Imports BTIS.MetaDraw2

Partial Public Class SelectionDevice
    Inherits Midarel.SSS.BaseWindow

#Region "Field"

#End Region

#Region "AutoCurve"

    ''' <summary>
    ''' Keeps the low water temperature point whole and inside its allowed range. The Tag of
    ''' iptWaterTemperatureLow must hold "max,min" in that order. For example, with Tag "55,35" a
    ''' drag to 57.6 rounds to 58 and is clamped to 55, and 34.4 rounds to 34 and becomes 35. A
    ''' missing Tag, or one with fewer than two parts or non-numeric parts, throws; ShowException
    ''' reports it and the curve is not redrawn.
    ''' </summary>
    Private Sub dgpWaterTemperatureLow_Drag(ByVal sender As Steema.TeeChart.Tools.DragPoint, ByVal index As Integer) Handles dgpWaterTemperatureLow.Drag
        Try
            Dim max_min() As String = iptWaterTemperatureLow.Tag.ToString().Split(Convert.ToChar(","))
            Dim max_value As Integer = Convert.ToInt32(max_min(0))
            Dim min_value As Integer = Convert.ToInt32(max_min(1))

            ' RoundHarf with zero digits gives a whole number, and the clamp below works on this
            ' integer, so the Tag bounds must also be whole numbers for ToInt32 to parse them.
            Dim value As Integer = Convert.ToInt32(NumberUtils.RoundHarf(sender.Series.YValues(0), 0))
            Select Case value
                Case Is > max_value
                    value = max_value
                Case Is < min_value
                    value = min_value
            End Select

            ' The clamped value goes to the companion series, which the MouseUp handler compares,
            ' and back to the dragged series so the point snaps to the stored value.
            iptWaterTemperatureLow.YValues(0) = value
            sender.Series.YValues(0) = value

            UpdateDrawAutoCurve()
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same rounding and clamping as the low point, with the "max,min" pair in the Tag of
    ''' iptWaterTemperatureMiddle.
    ''' </summary>
    Private Sub dgpWaterTemperatureMiddle_Drag(ByVal sender As Steema.TeeChart.Tools.DragPoint, ByVal index As Integer) Handles dgpWaterTemperatureMiddle.Drag
        Try
            Dim max_min() As String = iptWaterTemperatureMiddle.Tag.ToString().Split(Convert.ToChar(","))
            Dim max_value As Integer = Convert.ToInt32(max_min(0))
            Dim min_value As Integer = Convert.ToInt32(max_min(1))

            Dim value As Integer = Convert.ToInt32(NumberUtils.RoundHarf(sender.Series.YValues(0), 0))
            Select Case value
                Case Is > max_value
                    value = max_value
                Case Is < min_value
                    value = min_value
            End Select

            iptWaterTemperatureMiddle.YValues(0) = value
            sender.Series.YValues(0) = value

            UpdateDrawAutoCurve()
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same rounding and clamping as the low point, with the "max,min" pair in the Tag of
    ''' iptWaterTemperatureHigh.
    ''' </summary>
    Private Sub dgpWaterTemperatureHigh_Drag(ByVal sender As Steema.TeeChart.Tools.DragPoint, ByVal index As Integer) Handles dgpWaterTemperatureHigh.Drag
        Try
            Dim max_min() As String = iptWaterTemperatureHigh.Tag.ToString().Split(Convert.ToChar(","))
            Dim max_value As Integer = Convert.ToInt32(max_min(0))
            Dim min_value As Integer = Convert.ToInt32(max_min(1))

            Dim value As Integer = Convert.ToInt32(NumberUtils.RoundHarf(sender.Series.YValues(0), 0))
            Select Case value
                Case Is > max_value
                    value = max_value
                Case Is < min_value
                    value = min_value
            End Select

            iptWaterTemperatureHigh.YValues(0) = value
            sender.Series.YValues(0) = value

            UpdateDrawAutoCurve()
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Commits a drag when the mouse is released, and only while the automatic curve is enabled.
    ''' Each drag point's Tag holds the last committed value of its companion series: X for the two
    ''' air temperature points and Y for the water temperature points.
    ''' </summary>
    Private Sub tctAutoCurve_MouseUp(sender As Object, e As MouseEventArgs) Handles tctAutoCurve.MouseUp
        Try
            If Not chkUseAutoCurve.Checked Then Exit Sub

            Dim isChange As Boolean = False
            ' Select Case on False picks the first case whose expression is False, that is, the
            ' first point whose stored Tag no longer equals the current series value. Only that
            ' one Tag is updated. For example, if both the T3 air and the high water points
            ' differ, only the T3 air Tag is refreshed on this release. Equals compares boxed
            ' objects, so the Tag must hold a value of the same type as the series value to count
            ' as unchanged.
            Select Case isChange
                Case dgpT1AirTemperature.Tag.Equals(iptT1AirTemperature.XValues(0))
                    dgpT1AirTemperature.Tag = iptT1AirTemperature.XValues(0)

                Case dgpT3AirTemperature.Tag.Equals(iptT3AirTemperature.XValues(0))
                    dgpT3AirTemperature.Tag = iptT3AirTemperature.XValues(0)

                Case dgpWaterTemperatureLow.Tag.Equals(iptWaterTemperatureLow.YValues(0))
                    dgpWaterTemperatureLow.Tag = iptWaterTemperatureLow.YValues(0)

                Case dgpT1WaterTemperature.Tag.Equals(iptT1WaterTemperature.YValues(0))
                    dgpT1WaterTemperature.Tag = iptT1WaterTemperature.YValues(0)

                Case dgpWaterTemperatureMiddle.Tag.Equals(iptWaterTemperatureMiddle.YValues(0))
                    dgpWaterTemperatureMiddle.Tag = iptWaterTemperatureMiddle.YValues(0)

                Case dgpT3WaterTemperature.Tag.Equals(iptT3WaterTemperature.YValues(0))
                    dgpT3WaterTemperature.Tag = iptT3WaterTemperature.YValues(0)

                Case dgpWaterTemperatureHigh.Tag.Equals(iptWaterTemperatureHigh.YValues(0))
                    dgpWaterTemperatureHigh.Tag = iptWaterTemperatureHigh.YValues(0)

                ' No point moved, for example after a plain click on the chart, so the information
                ' sheet is left as it is.
                Case Else
                    Exit Sub
            End Select

            SetInformationSheet()
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Toggles the help window held in _graphHelp. It is hidden rather than closed, so the same
    ''' instance can be shown again.
    ''' </summary>
    Private Sub picGraphHelp_Click(sender As Object, e As EventArgs) Handles picGraphHelp.Click
        Try
            If _graphHelp.Visible = False Then
                _graphHelp.Show()
            Else
                _graphHelp.Hide()
            End If
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the pressed image while the button is held; MouseUp restores the raised image.
    ''' </summary>
    Private Sub picGraphHelp_MouseDown(sender As Object, e As MouseEventArgs) Handles picGraphHelp.MouseDown
        picGraphHelp.Image = My.Resources.HelpDown
    End Sub

    Private Sub picGraphHelp_MouseUp(sender As Object, e As MouseEventArgs) Handles picGraphHelp.MouseUp
        picGraphHelp.Image = My.Resources.HelpUp
    End Sub

#End Region

#Region "Combobox"

    ''' <summary>
    ''' Makes the cylinder named in the combo box the current one and keeps its combined local
    ''' supply device in step. The device tied to the previous cylinder is unchecked first, so
    ''' switching from cylinder A to B moves the check from A's device to B's.
    ''' </summary>
    Private Sub cboHotWaterCylinder_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboHotWaterCylinder.SelectedIndexChanged
        Dim unit As AbstractUnit
        Try
            unit = _currentUnitCost.GetUnitData(_currentUnitCost.HotWaterCylinder.CombineLocalPreparation)
            If Not unit Is Nothing Then unit.UseCheck = False

            Dim setFlag As Boolean = False
            ' The first entity whose UnitName equals the combo text wins; later entries with the
            ' same name are ignored.
            For Each model As HotWaterCylinderEntity In _showUnitList.HotWaterCylinders
                If model.UnitName = cboHotWaterCylinder.Text Then
                    _currentUnitCost.HotWaterCylinder = model
                    _currentUnitCost.HotWaterCylinder.UseCheck = True

                    unit = _currentUnitCost.GetUnitData(model.CombineLocalPreparation)
                    If Not unit Is Nothing Then unit.UseCheck = True

                    setFlag = True

                    Exit For
                End If
            Next

            ' Text with no matching entity, such as a typed name, still gets a new entity that
            ' carries the name but is marked unused.
            If setFlag = False Then
                _currentUnitCost.HotWaterCylinder = New HotWaterCylinderEntity()
                _currentUnitCost.HotWaterCylinder.UnitName = cboHotWaterCylinder.Text
                _currentUnitCost.HotWaterCylinder.UseCheck = False
            End If

            ' Exclusion Operation
            For i As Integer = 0 To shtLocalSupplyDevice.MaxRows - 1
                ' Only disabled checkbox cells in column 0 are driven by the cylinder choice;
                ' enabled rows stay under user control and are skipped.
                If shtLocalSupplyDevice(0, i).Enabled Then Continue For

                ' Each disabled row is reset to 0 and set to 1 only when its Tag names the current
                ' cylinder's combined preparation, so at most matching rows end up checked.
                shtLocalSupplyDevice.SetValue(0, i, 0)
                If _currentUnitCost.HotWaterCylinder.CombineLocalPreparation =
                    DirectCast(shtLocalSupplyDevice(0, i).Tag, String) Then
                    shtLocalSupplyDevice.SetValue(0, i, 1)
                End If
            Next

            ' The diagram can be drawn only after _drawImage has been created, which is why each
            ' redraw in these handlers is guarded.
            If _drawImage Is Nothing = False Then
                _drawImage.Draw()
            End If
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    Private Sub SecondRemoteComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles SecondRemoteComboBox.SelectedIndexChanged
        Try
            ' A negative index means nothing is selected, so the current remote is kept.
            If SecondRemoteComboBox.SelectedIndex < 0 Then Exit Sub

            If TypeOf (SecondRemoteComboBox.SelectedItem) Is OtherUnitEntity Then
                Dim unit As OtherUnitEntity = CType(SecondRemoteComboBox.SelectedItem, OtherUnitEntity)
                _currentUnitCost.SecondRemote = unit
                ' An entry with an empty UnitID can be selected but is marked unused.
                _currentUnitCost.SecondRemote.UseCheck = Not String.IsNullOrEmpty(unit.UnitID)
            End If

            ' Redraws even when the selected item is not an OtherUnitEntity.
            If _drawImage Is Nothing = False Then
                _drawImage.Draw()
            End If
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

#End Region

#Region "Sheet Event"

    ''' <summary>
    ''' Reacts only to checkbox toggles; other cell notifications are ignored. The per-unit flag
    ''' itself is updated in the ValueChanged handler below.
    ''' </summary>
    Private Sub shtLocalSupplyDevice_CellNotify(sender As Object, e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles shtLocalSupplyDevice.CellNotify
        Try
            If e.Name <> GrapeCity.Win.ElTabelleSheet.CellNotifyEvents.CheckBoxChanged Then Exit Sub

            SheetAdjust.SheetCheck(shtLocalSupplyDevice, True)

            If _drawImage Is Nothing = False Then _drawImage.Draw()
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    Private Sub shtLocalSupplyDevice_ValueChanged(sender As Object, e As GrapeCity.Win.ElTabelleSheet.ValueChangedEventArgs) Handles shtLocalSupplyDevice.ValueChanged
        Dim check_flag As Boolean
        Dim unit_id As String
        Dim local As LocalSupplyDevice
        Try
            ' Only cells whose Tag holds a unit ID map to a local supply device; other cells are
            ' ignored.
            If shtLocalSupplyDevice(e.Position.Column, e.Position.Row).Tag Is Nothing Then Exit Sub

            ' Values written as 1 or 0, as the cylinder handler does, convert to True or False.
            check_flag = Convert.ToBoolean(shtLocalSupplyDevice.GetValue(e.Position.Column, e.Position.Row))
            unit_id = shtLocalSupplyDevice(e.Position.Column, e.Position.Row).Tag.ToString()

            local = _currentUnitCost.GetLocalSupplyDevice(unit_id)
            ' An ID with no matching device leaves the unit cost unchanged.
            If local Is Nothing Then Exit Sub

            local.UseCheck = check_flag
            ' Runs after UseCheck is set, so it sees the new state.
            ChangeSynchronizeCell(local)
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shared by the input and output function sheets; the sender decides which sheet is passed to
    ''' SheetCheck.
    ''' </summary>
    Private Sub IoFunctionSheet_CellNotify(sender As Object, e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles shtInputFunction.CellNotify,
                                                                                                                                     shtOutputFunction.CellNotify
        Try
            If e.Name <> GrapeCity.Win.ElTabelleSheet.CellNotifyEvents.CheckBoxChanged Then Exit Sub

            SheetAdjust.SheetCheck(CType(sender, BasicSheet), True)
            If _drawImage Is Nothing = False Then _drawImage.Draw()
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Copies a toggled checkbox into the UseCheck flag of the IO entity whose ID is in the cell
    ''' Tag, for either function sheet. Untagged cells and unknown IDs are ignored, and the redraw
    ''' is left to the CellNotify handler.
    ''' </summary>
    Private Sub IoFunctionSheet_ValueChanged(sender As Object, e As GrapeCity.Win.ElTabelleSheet.ValueChangedEventArgs) Handles shtInputFunction.ValueChanged,
                                                                                                                               shtOutputFunction.ValueChanged
        Dim sheet As BasicSheet
        Dim check_flag As Boolean
        Dim io_id As String
        Dim io As IoEntity
        Try
            sheet = CType(sender, BasicSheet)
            If sheet(e.Position.Column, e.Position.Row).Tag Is Nothing Then Exit Sub

            check_flag = Convert.ToBoolean(sheet.GetValue(e.Position.Column, e.Position.Row))
            io_id = sheet(e.Position.Column, e.Position.Row).Tag.ToString()

            io = _currentUnitCost.GetIo(io_id)
            If io Is Nothing Then Exit Sub

            io.UseCheck = check_flag
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

#End Region

#Region "MetaSystem Event"

    ''' <summary>
    ''' Refreshes the drawing to follow the new size of metSystem; nothing happens before _drawImage
    ''' exists.
    ''' </summary>
    Private Sub metSystem_Resize(sender As Object, e As EventArgs) Handles metSystem.Resize
        Try
            If _drawImage Is Nothing = False Then
                _drawImage.Reflesh()
            End If
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

#End Region

#Region "Calculate Status Event"

    ''' <summary>
    ''' Receives one event per calculation manager. Each Finish advances the progress bar, but the
    ''' sheet is filled only on the Finish that brings _calculateFinshCount up to the number of
    ''' managers. With 4 managers, for example, the first three calls return early and the fourth
    ''' fills the rows. A Failure does not add to that count.
    ''' </summary>
    Private Sub CalculateStatusChanged(ByVal sender As Object, ByVal e As CalculateFinishEventArgs)
        Select Case e.EventType
            Case EventTypes.Finish
                Cursor.Current = Cursors.WaitCursor

                _calculateFinshCount += 1
                StatusProgressBar.PerformStep()
                ' Repaints the status strip at once so each step shows while other calculations
                ' are still running.
                stsMessage.Update()

                If _calculateFinshCount <> _calculationManagers.Length Then Exit Sub

                Try
                    ' BeginUpdate suspends repainting while the rows are written; EndUpdate in the
                    ' Finally block resumes it even if a row throws.
                    shtSelectUnit.BeginUpdate()
                    ' The state of chkUseCooling goes to the formatters that take a flag; spare
                    ' capacity and HP-covered capacity are formatted without it.
                    Dim addPriceFlag As Boolean = chkUseCooling.Checked

                    ' Row i shows the results of _calculationManagers(i), so the rows and managers
                    ' must line up in the same order.
                    For i As Integer = 0 To shtSelectUnit.MaxRows - 1
                        Dim unit As New DisplayResultCalculater(Settings, _calculationManagers(i))
                        shtSelectUnit.SetValue(SelectUnitColumn.CapacityRequirement, i, unit.GetCapacityRequirementFormat(addPriceFlag)) '暖房最大負荷
                        shtSelectUnit.SetValue(SelectUnitColumn.PowerConsumption, i, unit.GetPowerConsumptionFormat(addPriceFlag)) '消費電力
                        shtSelectUnit.SetValue(SelectUnitColumn.SeasonalCOP, i, unit.GetSeasonalCopFormat(addPriceFlag)) 'シーズンCOP
                        shtSelectUnit.SetValue(SelectUnitColumn.SpareCapacity, i, unit.GetSpareCapacityFormat) '余力
                        shtSelectUnit.SetValue(SelectUnitColumn.CapacityCoveredByHP, i, unit.GetCapacityCoveredHpFormat) '必要能力
                        shtSelectUnit.SetValue(SelectUnitColumn.EnergyCost, i, unit.GetEnergyCostElectricityFormat(addPriceFlag)) '消費エネルギー

                        ' Units that are not recommended are greyed out; recommended ones keep the
                        ' normal window color.
                        shtSelectUnit.Rows(i).BackColor = If(unit.IsRecommend, SystemColors.Window, Color.LightGray)
                    Next

                    ' Refreshes the information sheet for the selected row now that its results
                    ' are filled.
                    SetInformationSheet(shtSelectUnit.ActivePosition.Row)

                Catch ex As Exception
                    ShowException(ex)

                Finally
                    shtSelectUnit.EndUpdate()
                    ' Restores the window, progress bar and cursor after the last Finish, even if
                    ' filling the sheet failed.
                    Enabled = True
                    StatusProgressBar.Visible = False
                    Cursor.Current = Cursors.Default
                End Try

            ' A failing manager re-enables the window and hides the progress bar at once, without
            ' waiting for the other managers.
            Case EventTypes.Failure
                ShowException(e.Exception)

                Enabled = True
                StatusProgressBar.Visible = False
                Cursor.Current = Cursors.Default
        End Select
    End Sub

#End Region

End Class
