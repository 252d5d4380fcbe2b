' Sizes and adjusts ElTabelle sheets. Columns or rows are stretched so the grid fills the control,
' the two Sunday rows of a week sheet are swapped for a Monday or Sunday start, and a
' NumberEditor's separator characters are replaced. The width, height and Sunday-copy routines
' wrap their changes in BeginUpdate and a Finally that calls EndUpdate, so redraw resumes even if
' a step throws. Both Sunday helpers call StartWeekSetting last, after copying row contents, so
' row visibility always matches the chosen start day. All members are shared and keep no state.
Imports GrapeCity.Win.ElTabelleSheet
Imports GrapeCity.Win.ElTabelleSheet.Editors
Imports VALRIVIA.Framework.UI.Forms.Control

Namespace Common
    Public Class SheetAdjust
        ''' <summary>
        ''' Moves the active cell to the first row, then the last row, then back to where it was.
        ''' Column 0 of both end rows is enabled for the moves, and the flags are restored
        ''' afterwards. The flags are read before the Try so the Finally can restore them.
        ''' BeginUpdate is always called, but EndUpdate only when update is True, so a caller
        ''' passing False must end the update itself.
        ''' </summary>
        Public Shared Sub SheetCheck(sheet As BasicSheet, Optional update As Boolean = True)
            Dim enbFirst As Boolean
            Dim enbLast As Boolean
            If sheet.MaxRows > 0 Then
                enbFirst = sheet(0, 0).Enabled
                enbLast = sheet(0, sheet.MaxRows - 1).Enabled
            End If
            Try
                sheet.BeginUpdate()

                ' Exit Sub still runs Finally, which, if update is set, calls EndUpdate.
                If sheet.MaxRows = 0 Then Exit Sub

                ' Position takes column then row. The current cell is saved so the last assignment
                ' returns the user to it.
                Dim pos = New GrapeCity.Win.ElTabelleSheet.Position(sheet.ActivePosition.Column, sheet.ActivePosition.Row)
                sheet(0, 0).Enabled = True
                sheet(0, sheet.MaxRows - 1).Enabled = True
                sheet.ActivePosition = New Position(0, 0)
                sheet.ActivePosition = New Position(0, sheet.MaxRows - 1)
                sheet.ActivePosition = pos

            Finally
                ' With no rows the saved flags stayed False and are not written back.
                If sheet.MaxRows > 0 Then
                    sheet(0, 0).Enabled = enbFirst
                    sheet(0, sheet.MaxRows - 1).Enabled = enbLast
                End If
                If update Then
                    sheet.EndUpdate()
                End If
            End Try
        End Sub

        Public Shared Sub AdjustSheetWidth(sheet As BasicSheet)
            AdjustSheetWidth(sheet, True)
        End Sub
        ''' <summary>
        ''' Sums the column header widths, plus the corner header widths when headerDisplay is set,
        ''' and spreads the free width over the columns. Example: a surplus of 100 over 4 columns
        ''' gives CInt(24.5), which rounds to even 24, so each column grows by 24 and the leftover 4
        ''' goes to the row header column, or to column 0 without headers. Subtracting 0.5 keeps
        ''' expand at or below the exact share, so the leftover is never negative.
        ''' </summary>
        Public Shared Sub AdjustSheetWidth(sheet As BasicSheet, headerDisplay As Boolean)
            Dim taret As Integer = 0, surplus As Integer
            Dim inCount As Integer
            Dim expand As Integer
            For i = 0 To sheet.ColumnHeaders.MaxColumns - 1
                taret += sheet.ColumnHeaders(i).Size.Width
            Next
            If headerDisplay Then
                For z As Integer = 0 To sheet.CornerHeaders.MaxColumns - 1
                    taret += sheet.CornerHeaders(z, 0).Size.Width
                Next
            End If
            surplus = sheet.Width - taret
            ' 22 pixels are reserved when a vertical scroll bar may show, otherwise 4.
            If sheet.ScrollBars = ScrollBars.Both OrElse sheet.ScrollBars = ScrollBars.Vertical Then
                surplus -= 22
            Else
                surplus -= 4
            End If

            ' Nothing changes when the columns already fill or overflow the sheet.
            If surplus > 0 Then
                inCount = sheet.ColumnHeaders.MaxColumns
                expand = CInt(surplus / inCount - 0.5)

                Try
                    sheet.BeginUpdate()

                    For j As Integer = 0 To sheet.ColumnHeaders.MaxColumns - 1
                        With sheet.Columns(j)
                            .Width += expand
                        End With
                    Next
                    If headerDisplay Then
                        With sheet.RowHeaders.GetColumn(0)
                            .Width += surplus - (expand * sheet.ColumnHeaders.MaxColumns)
                        End With
                    Else
                        With sheet.Columns(0)
                            .Width += surplus - (expand * sheet.ColumnHeaders.MaxColumns)
                        End With
                    End If
                Catch ex As Exception
                    Throw
                Finally
                    sheet.EndUpdate()
                End Try

            End If
        End Sub
        Public Shared Sub AdjustSheetHeight(sheet As BasicSheet)
            AdjustSheetHeight(sheet, sheet.MaxRows, True)
        End Sub
        Public Shared Sub AdjustSheetHeight(sheet As BasicSheet, maxDisplayRow As Integer)
            AdjustSheetHeight(sheet, maxDisplayRow, True)
        End Sub
        ''' <summary>
        ''' Uses the same scheme as AdjustSheetWidth on the vertical axis. Only the first
        ''' maxDisplayRow row heights are summed and divided, but every row of the sheet grows by
        ''' expand. The leftover goes to the column header row when headerDisplay is set; otherwise
        ''' it is dropped. The one-argument overload passes MaxRows, and the shorter overloads keep
        ''' headerDisplay True.
        ''' </summary>
        Public Shared Sub AdjustSheetHeight(sheet As BasicSheet, maxDisplayRow As Integer, headerDisplay As Boolean)
            Dim taret As Integer = 0, surplus As Integer
            Dim inCount As Integer
            Dim expand As Integer
            For h As Integer = 0 To maxDisplayRow - 1
                taret += sheet.RowHeaders(h).Size.Height
            Next
            If headerDisplay Then
                For z As Integer = 0 To sheet.CornerHeaders.MaxRows - 1
                    taret += sheet.CornerHeaders(0, z).Size.Height
                Next
            End If
            surplus = sheet.Height - taret
            If sheet.ScrollBars = ScrollBars.Both OrElse sheet.ScrollBars = ScrollBars.Horizontal Then
                surplus -= 22
            Else
                surplus -= 4
            End If

            If surplus > 0 Then
                inCount = maxDisplayRow
                expand = CInt(surplus / inCount - 0.5)

                Try
                    sheet.BeginUpdate()

                    For j As Integer = 0 To sheet.RowHeaders.MaxRows - 1
                        With sheet.Rows(j)
                            .Height += expand
                        End With
                    Next
                    If headerDisplay Then
                        With sheet.ColumnHeaders.GetRow(0)
                            .Height += surplus - (expand * maxDisplayRow)
                        End With
                    End If
                Catch ex As Exception
                    Throw
                Finally
                    sheet.EndUpdate()
                End Try

            End If
        End Sub
        ''' <summary>
        ''' Shows exactly one of the two Sunday rows. With a Monday start Sunday2 is visible and
        ''' Sunday1 hidden; any other setting does the reverse.
        ''' </summary>
        Public Shared Sub StartWeekSetting(sheet As BasicSheet, weekDisplay As WeekDisplaySetting)
            If weekDisplay = WeekDisplaySetting.StartMonday Then
                sheet.Rows(WeekSheetRow.Sunday1).Hidden = True
                sheet.Rows(WeekSheetRow.Sunday2).Hidden = False
            Else
                sheet.Rows(WeekSheetRow.Sunday1).Hidden = False
                sheet.Rows(WeekSheetRow.Sunday2).Hidden = True
            End If
        End Sub
        ''' <summary>
        ''' With a Monday start, Copy is called on the Sunday2 row with Sunday1's index and
        ''' DataTransferMode.All before the visibility switch. Any other start copies nothing and
        ''' only switches visibility.
        ''' </summary>
        Public Shared Sub CopySundaySetting(sheet As BasicSheet, weekDisplay As WeekDisplaySetting)
            Try
                sheet.BeginUpdate()
                If weekDisplay = WeekDisplaySetting.StartMonday Then
                    sheet.Rows(WeekSheetRow.Sunday2).Copy(WeekSheetRow.Sunday1, DataTransferMode.All)
                End If
                StartWeekSetting(sheet, weekDisplay)
            Finally
                sheet.EndUpdate()
            End Try
        End Sub
        ''' <summary>
        ''' Unlike CopySundaySetting, this makes a copy for both start days. Copy is called on the
        ''' row that StartWeekSetting then hides, with the other row's index.
        ''' </summary>
        Public Shared Sub MoveSundaySetting(sheet As BasicSheet, weekDisplay As WeekDisplaySetting)
            Try
                sheet.BeginUpdate()
                If weekDisplay = WeekDisplaySetting.StartMonday Then
                    sheet.Rows(WeekSheetRow.Sunday1).Copy(WeekSheetRow.Sunday2, DataTransferMode.All)
                Else
                    sheet.Rows(WeekSheetRow.Sunday2).Copy(WeekSheetRow.Sunday1, DataTransferMode.All)
                End If
                StartWeekSetting(sheet, weekDisplay)
            Finally
                sheet.EndUpdate()
            End Try
        End Sub
        ''' <summary>
        ''' If the editor's current decimal point equals the new separator, the decimal point is
        ''' first set to a placeholder that differs from it: '@' when the separator is '?', else
        ''' '?'. This keeps the two characters from matching at the moment Separator is assigned.
        ''' The real decimal point is set last.
        ''' </summary>
        Public Shared Sub SetNumberEditSeparator(edit As NumberEditor, separatorChar As Char, decimalChar As Char)
            If edit.DecimalPoint = separatorChar Then
                If separatorChar = Convert.ToChar("?") Then
                    edit.DecimalPoint = Convert.ToChar("@")
                Else
                    edit.DecimalPoint = Convert.ToChar("?")
                End If
            End If

            edit.Separator = separatorChar
            edit.DecimalPoint = decimalChar
        End Sub
    End Class
End Namespace
