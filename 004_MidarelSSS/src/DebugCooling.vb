' Lists the cooling calculation log in the debug sheet `shtDebug` and then writes that sheet to a
' timestamped CSV file under the application path. The two public `ShowCalculate` overloads get a
' `CalculateLogCollection`, one from a `CalculationManager` and one from a
' `CalculationCollectionManager` after setting its `CalculateIndex`, and both pass it to the
' private overload. That overload writes one rounded row per log entry and a final totals row. It
' then calls `OutputCsvFile` inside the sheet's update block, so the CSV holds exactly the text
' the sheet has just been given.
Option Strict On
Option Explicit On

Imports VALRIVIA.Framework.Util
Imports System.IO
Imports Midarel.SSS.Manager
Imports Midarel.SSS.Entity.CalculationGroup
Imports VALRIVIA.Framework.UI.Forms.Control

Public Class DebugCooling
    Inherits BaseWindow

    ''' <summary>Columnプロパティ列挙子</summary>
    Private Enum LogColumn As Integer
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
    End Enum

    Public Sub ShowCalculate(ByVal cm As CalculationManager)
        ShowCalculate(cm.GetCoolingLogCollection)
    End Sub

    ''' <summary>
    ''' `CalculateIndex` is assigned before `GetCoolingLogCollection` is called, and it stays set on
    ''' the manager after this method returns.
    ''' </summary>
    Public Sub ShowCalculate(ByVal ccm As CalculationCollectionManager, ByVal index As Integer)
        ccm.CalculateIndex = index
        ShowCalculate(ccm.GetCoolingLogCollection)
    End Sub

    Private Sub ShowCalculate(ByVal calcCollection As CalculateLogCollection)

        With Me.shtDebug
            Try
                .BeginUpdate()
                ' Resetting `MaxRows` to 0 drops the rows of any earlier call, so repeated calls
                ' replace the listing rather than add to it.
                .MaxRows = 0

                For Each log As CalculateLogEntity In calcCollection.Items
                    ' Each entry grows the sheet by one row and writes to the new last row at
                    ' `MaxRows - 1`; with three entries the data fills rows 0 to 2. `Temperature`
                    ' and `WT` are rounded to whole numbers and every other value to three
                    ' decimals.
                    .MaxRows += 1
                    .SetValue(LogColumn.Temperature, .MaxRows - 1, NumberUtils.RoundHarf(log.Temperature, 0))
                    .SetValue(LogColumn.WT, .MaxRows - 1, NumberUtils.RoundHarf(log.WT, 0))
                    .SetValue(LogColumn.BL, .MaxRows - 1, NumberUtils.RoundHarf(log.BL, 3))
                    .SetValue(LogColumn.BalanceLoad, .MaxRows - 1, NumberUtils.RoundHarf(log.BalanceLoad, 3))
                    .SetValue(LogColumn.Heater, .MaxRows - 1, NumberUtils.RoundHarf(log.Heater, 3))
                    .SetValue(LogColumn.HPCapacity, .MaxRows - 1, NumberUtils.RoundHarf(log.HPCapacity, 3))
                    .SetValue(LogColumn.TotalCapacity, .MaxRows - 1, NumberUtils.RoundHarf(log.TotalCapacity, 3))
                    .SetValue(LogColumn.PC, .MaxRows - 1, NumberUtils.RoundHarf(log.PC, 3))
                    .SetValue(LogColumn.Hours, .MaxRows - 1, NumberUtils.RoundHarf(log.Hours, 3))
                    .SetValue(LogColumn.BalanceLoadHours, .MaxRows - 1, NumberUtils.RoundHarf(log.BalanceLoadHours, 3))
                    .SetValue(LogColumn.HeaterHours, .MaxRows - 1, NumberUtils.RoundHarf(log.HeaterHours, 3))
                    .SetValue(LogColumn.TotalCapacityHours, .MaxRows - 1, NumberUtils.RoundHarf(log.TotalCapacityHours, 3))
                    .SetValue(LogColumn.PCHours, .MaxRows - 1, NumberUtils.RoundHarf(log.PCHours, 3))
                Next

                ' The totals row is added even for an empty collection, in which case it becomes
                ' row 0. It has "Total" in the `Temperature` column, blanks in the columns from
                ' `WT` to `PC`, and the collection's sums in the five hour columns.
                .MaxRows += 1
                .SetValue(LogColumn.Temperature, .MaxRows - 1, "Total")
                .SetValue(LogColumn.WT, .MaxRows - 1, String.Empty)
                .SetValue(LogColumn.BL, .MaxRows - 1, String.Empty)
                .SetValue(LogColumn.BalanceLoad, .MaxRows - 1, String.Empty)
                .SetValue(LogColumn.Heater, .MaxRows - 1, String.Empty)
                .SetValue(LogColumn.HPCapacity, .MaxRows - 1, String.Empty)
                .SetValue(LogColumn.TotalCapacity, .MaxRows - 1, String.Empty)
                .SetValue(LogColumn.PC, .MaxRows - 1, String.Empty)
                .SetValue(LogColumn.Hours, .MaxRows - 1, NumberUtils.RoundHarf(calcCollection.HoursSum, 3))
                .SetValue(LogColumn.BalanceLoadHours, .MaxRows - 1, NumberUtils.RoundHarf(calcCollection.BalanceLoadHoursSum, 3))
                .SetValue(LogColumn.HeaterHours, .MaxRows - 1, NumberUtils.RoundHarf(calcCollection.HeaterHoursSum, 3))
                .SetValue(LogColumn.TotalCapacityHours, .MaxRows - 1, NumberUtils.RoundHarf(calcCollection.TotalCapacityHoursSum, 3))
                .SetValue(LogColumn.PCHours, .MaxRows - 1, NumberUtils.RoundHarf(calcCollection.PCHoursSum, 3))

                ' This runs before `EndUpdate`; if the CSV write throws, the `Finally` still ends
                ' the update and the exception reaches the caller.
                OutputCsvFile()
            Finally
                .EndUpdate()
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Writes a header line of the captions in column-header row 0, then one line per sheet row
    ''' built from `GetText`. Fields are joined with commas and every line ends with CR LF.
    ''' </summary>
    Private Sub OutputCsvFile()
        Dim str = New System.Text.StringBuilder()
        For column As Integer = 0 To Me.shtDebug.MaxColumns - 1
            If column <> 0 Then str.Append(",")
            str.Append(Me.shtDebug.ColumnHeaders(column, 0).Caption)
        Next
        str.Append(ControlChars.CrLf)

        For row As Integer = 0 To Me.shtDebug.MaxRows - 1
            For column As Integer = 0 To Me.shtDebug.MaxColumns - 1
                If column <> 0 Then str.Append(",")
                str.Append(Me.shtDebug.GetText(column, row))
            Next
            str.Append(ControlChars.CrLf)
        Next

        ' `DebugOutputDirectory` is taken relative to the application path and created if missing,
        ' while the file path below comes from a separate setting.
        Dim outputDir As String = String.Format("{0}\{1}", AppUtils.GetAppPath(), AppUtils.GetAppSetting("DebugOutputDirectory"))
        If Not Directory.Exists(outputDir) Then
            Directory.CreateDirectory(outputDir)
        End If

        ' The setting is a format string whose {0} takes the timestamp. "HH" is the 24-hour
        ' clock. With append False, an existing file of the same name is
        ' overwritten.
        Dim settingPath As String = String.Format("{0}\{1}", AppUtils.GetAppPath(), AppUtils.GetAppSetting("DebugOutputCoolingFile"))
        ' 出力先ファイル名に日時を設定
        settingPath = String.Format(settingPath, DateTime.Now.ToString("yyyyMMddHHmmss"))

        ' CSV出力ストリーム
        Using fs As StreamWriter = New StreamWriter(settingPath, False)
            ' ファイル出力
            fs.Write(str.ToString())
        End Using
    End Sub
End Class
