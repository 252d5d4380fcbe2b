' Fills the debug grid shtDebug with one row per heating calculation log entry and a closing total
' row, then saves the whole grid as a CSV file under the application path. Both public
' ShowCalculate overloads only obtain a CalculateLogCollection and pass it to the private
' overload, which does all the filling. Grid column positions come from the LogColumn enum, so the
' enum order must match the grid's column layout. The CSV export runs inside the grid update and
' reads back the text the fill just wrote.
Imports VALRIVIA.Framework.UI.Forms.Control
Imports VALRIVIA.Framework.Util
Imports Midarel.SSS.Entity
Imports Midarel.SSS.Entity.CalculationGroup
Imports Midarel.SSS.Manager

Imports System.IO
Imports System.Text

Public Class DebugHeating
    Inherits BaseWindow

    ''' <summary>
    ''' Members are used directly as zero-based grid column indexes (Temperature is 0,
    ''' BLNightSetBack is 14), and OutputCsvFile compares indexes against BLNightSetBack, so
    ''' reordering or inserting members shifts both the data and the header logic.
    ''' </summary>
    Private Enum LogColumn
        Temperature
        WT
        BL
        BalanceLoad
        Heater
        HPCapacity
        TotalCapacity
        PC
        Hours
        BalanceLoadHours
        HeaterHours
        TotalCapacityHours
        PCHours
        WTNightSetBack
        BLNightSetBack
        BalanceLoadNightSetBack
        HeaterNightSetBack
        HPCapacityNightSetBack
        TotalCapacityNightSetBack
        PCNightSetBack
        HoursNightSetBack
        BalanceLoadHoursNightSetBack
        HeaterHoursNightSetBack
        TotalCapacityHoursNightSetBack
        PCHoursNightSetBack
    End Enum

    Public Sub ShowCalculate(ByVal cm As CalculationManager)
        ShowCalculate(cm.GetCalculateLogCollection)
    End Sub

    Public Sub ShowCalculate(ByVal ccm As CalculationCollectionManager, ByVal index As Integer)
        ' CalculateIndex is assigned before the collection is fetched, so
        ' GetCalculateLogCollection runs with the newly chosen index.
        ccm.CalculateIndex = index
        ShowCalculate(ccm.GetCalculateLogCollection)
    End Sub

    Private Sub ShowCalculate(ByVal calcCollection As CalculateLogCollection)
        Try
            ' EndUpdate sits in the Finally block, so the grid leaves update mode even when
            ' filling or writing the CSV throws; the exception still reaches the caller.
            shtDebug.BeginUpdate()
            ' Resetting the row count drops rows from an earlier call, so each call shows only the
            ' given collection.
            shtDebug.MaxRows = 0
            For Each log As CalculateLogEntity In calcCollection.Items
                With shtDebug
                    ' The grid grows by one row first, so MaxRows - 1 is the new row's index; the
                    ' third entry makes MaxRows 3 and writes row 2.
                    .MaxRows += 1
                    ' Temperature and the two WT columns are rounded to 0 decimals, and every
                    ' other value to 3.
                    .SetValue(LogColumn.Temperature, .MaxRows - 1, RoundHarf(log.Temperature, 0))
                    .SetValue(LogColumn.WT, .MaxRows - 1, RoundHarf(log.WT, 0))
                    .SetValue(LogColumn.BL, .MaxRows - 1, RoundHarf(log.BL, 3))
                    .SetValue(LogColumn.BalanceLoad, .MaxRows - 1, RoundHarf(log.BalanceLoad, 3))
                    .SetValue(LogColumn.Heater, .MaxRows - 1, RoundHarf(log.Heater, 3))
                    .SetValue(LogColumn.HPCapacity, .MaxRows - 1, RoundHarf(log.HPCapacity, 3))
                    .SetValue(LogColumn.TotalCapacity, .MaxRows - 1, RoundHarf(log.TotalCapacity, 3))
                    .SetValue(LogColumn.PC, .MaxRows - 1, RoundHarf(log.PC, 3))
                    .SetValue(LogColumn.Hours, .MaxRows - 1, RoundHarf(log.Hours, 3))
                    .SetValue(LogColumn.BalanceLoadHours, .MaxRows - 1, RoundHarf(log.BalanceLoadHours, 3))
                    .SetValue(LogColumn.HeaterHours, .MaxRows - 1, RoundHarf(log.HeaterHours, 3))
                    .SetValue(LogColumn.TotalCapacityHours, .MaxRows - 1, RoundHarf(log.TotalCapacityHours, 3))
                    .SetValue(LogColumn.PCHours, .MaxRows - 1, RoundHarf(log.PCHours, 3))
                    ' The night set-back columns repeat the normal ones, except for temperature,
                    ' which has a single column shared by both blocks.
                    .SetValue(LogColumn.WTNightSetBack, .MaxRows - 1, RoundHarf(log.WTNightSetBack, 0))
                    .SetValue(LogColumn.BLNightSetBack, .MaxRows - 1, RoundHarf(log.BLNightSetBack, 3))
                    .SetValue(LogColumn.BalanceLoadNightSetBack, .MaxRows - 1, RoundHarf(log.BalanceLoadNightSetBack, 3))
                    .SetValue(LogColumn.HeaterNightSetBack, .MaxRows - 1, RoundHarf(log.HeaterNightSetBack, 3))
                    .SetValue(LogColumn.HPCapacityNightSetBack, .MaxRows - 1, RoundHarf(log.HPCapacityNightSetBack, 3))
                    .SetValue(LogColumn.TotalCapacityNightSetBack, .MaxRows - 1, RoundHarf(log.TotalCapacityNightSetBack, 3))
                    .SetValue(LogColumn.PCNightSetBack, .MaxRows - 1, RoundHarf(log.PCNightSetBack, 3))
                    .SetValue(LogColumn.HoursNightSetBack, .MaxRows - 1, RoundHarf(log.HoursNightSetBack, 3))
                    .SetValue(LogColumn.BalanceLoadHoursNightSetBack, .MaxRows - 1, RoundHarf(log.BalanceLoadHoursNightSetBack, 3))
                    .SetValue(LogColumn.HeaterHoursNightSetBack, .MaxRows - 1, RoundHarf(log.HeaterHoursNightSetBack, 3))
                    .SetValue(LogColumn.TotalCapacityHoursNightSetBack, .MaxRows - 1, RoundHarf(log.TotalCapacityHoursNightSetBack, 3))
                    .SetValue(LogColumn.PCHoursNightSetBack, .MaxRows - 1, RoundHarf(log.PCHoursNightSetBack, 3))
                End With
            Next
            ' The total row always follows the entries, so an empty collection still yields one
            ' row. Only the hour columns get sums from the collection; per-entry value columns are
            ' left blank.
            With shtDebug
                .MaxRows += 1
                .SetValue(LogColumn.Temperature, .MaxRows - 1, "Total")
                .SetValue(LogColumn.WT, .MaxRows - 1, String.Empty)
                .SetValue(LogColumn.BL, .MaxRows - 1, String.Empty)
                .SetValue(LogColumn.BalanceLoad, .MaxRows - 1, String.Empty)
                .SetValue(LogColumn.Heater, .MaxRows - 1, String.Empty)
                .SetValue(LogColumn.HPCapacity, .MaxRows - 1, String.Empty)
                .SetValue(LogColumn.TotalCapacity, .MaxRows - 1, String.Empty)
                .SetValue(LogColumn.PC, .MaxRows - 1, String.Empty)
                .SetValue(LogColumn.Hours, .MaxRows - 1, RoundHarf(calcCollection.HoursSum, 3))
                .SetValue(LogColumn.BalanceLoadHours, .MaxRows - 1, RoundHarf(calcCollection.BalanceLoadHoursSum, 3))
                .SetValue(LogColumn.HeaterHours, .MaxRows - 1, RoundHarf(calcCollection.HeaterHoursSum, 3))
                .SetValue(LogColumn.TotalCapacityHours, .MaxRows - 1, RoundHarf(calcCollection.TotalCapacityHoursSum, 3))
                .SetValue(LogColumn.PCHours, .MaxRows - 1, RoundHarf(calcCollection.PCHoursSum, 3))
                .SetValue(LogColumn.WTNightSetBack, .MaxRows - 1, String.Empty)
                .SetValue(LogColumn.BLNightSetBack, .MaxRows - 1, String.Empty)
                .SetValue(LogColumn.BalanceLoadNightSetBack, .MaxRows - 1, String.Empty)
                .SetValue(LogColumn.HeaterNightSetBack, .MaxRows - 1, String.Empty)
                .SetValue(LogColumn.HPCapacityNightSetBack, .MaxRows - 1, String.Empty)
                .SetValue(LogColumn.TotalCapacityNightSetBack, .MaxRows - 1, String.Empty)
                .SetValue(LogColumn.PCNightSetBack, .MaxRows - 1, String.Empty)
                .SetValue(LogColumn.HoursNightSetBack, .MaxRows - 1, RoundHarf(calcCollection.HoursNightSetBackSum, 3))
                .SetValue(LogColumn.BalanceLoadHoursNightSetBack, .MaxRows - 1, RoundHarf(calcCollection.BalanceHoursNightSetBackSum, 3))
                .SetValue(LogColumn.HeaterHoursNightSetBack, .MaxRows - 1, RoundHarf(calcCollection.HeaterHoursNightSetBackSum, 3))
                .SetValue(LogColumn.TotalCapacityHoursNightSetBack, .MaxRows - 1, RoundHarf(calcCollection.TotalCapacityHoursNightSetBackSum, 3))
                .SetValue(LogColumn.PCHoursNightSetBack, .MaxRows - 1, RoundHarf(calcCollection.PCHoursNightSetBackSum, 3))
            End With
            ' The export runs before EndUpdate and reads the grid text, so it must stay after both
            ' fill steps.
            OutputCsvFile()
        Finally
            shtDebug.EndUpdate()
        End Try
    End Sub

    Private Sub OutputCsvFile()
        Dim sb As New StringBuilder
        Dim outputDirectory As String
        Dim outputFilenamea As String
        ' Two header lines are written. The first holds every column caption. The second writes
        ' captions only from column 14 (BLNightSetBack) onward, leaving columns 0 to 13 as empty
        ' fields. Commas are still added, so every line has MaxColumns fields.
        For i As Integer = 0 To 1
            For j As Integer = 0 To shtDebug.MaxColumns - 1
                If j <> 0 Then
                    sb.Append(",")
                End If
                If i = 0 Or j >= LogColumn.BLNightSetBack Then
                    sb.Append(shtDebug.ColumnHeaders(j, i).Caption)
                End If
            Next
            sb.Append(vbCrLf)
        Next
        ' One CSV line is written per grid row, including the total row, using the displayed text
        ' and not the raw values.
        For i As Integer = 0 To shtDebug.MaxRows - 1
            For j As Integer = 0 To shtDebug.MaxColumns - 1
                If j <> 0 Then
                    sb.Append(",")
                End If
                sb.Append(shtDebug.GetText(j, i))
            Next
            sb.Append(vbCrLf)
        Next
        ' The directory is the app path joined with the DebugOutputDirectory setting, and it is
        ' created when missing.
        outputDirectory = String.Format("{0}\{1}", AppUtils.GetAppPath, AppUtils.GetAppSetting("DebugOutputDirectory"))
        If Not Directory.Exists(outputDirectory) Then
            Directory.CreateDirectory(outputDirectory)
        End If
        ' The file path joins the app path with the DebugOutputHeatingFile setting itself, not
        ' with outputDirectory, so any subfolder must be part of that setting.
        outputFilenamea = String.Format("{0}\{1}", AppUtils.GetAppPath, AppUtils.GetAppSetting("DebugOutputHeatingFile"))
        ' The setting is used as a format string: its {0} is replaced by a timestamp such as
        ' 20240131235959, so runs in different seconds write different files.
        outputFilenamea = String.Format(outputFilenamea, DateTime.Now.ToString("yyyyMMddHHmmss"))
        ' False makes the writer overwrite a file of the same name (a second run in the same
        ' second), and Using closes it even on error.
        Using sw As New StreamWriter(outputFilenamea, False)
            sw.Write(sb.ToString)
        End Using
    End Sub

End Class
