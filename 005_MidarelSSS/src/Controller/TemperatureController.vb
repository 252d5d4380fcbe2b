' Moves hourly temperature series between the shared country/city collection and Excel workbooks,
' in both directions. BeginExport and BeginImport start Export and Import through delegate
' BeginInvoke, so they return at once and the work runs on a thread-pool thread. Progress is
' reported with SetProgress, and the outcome is reported only through OnProcessStateChange. Export
' opens a template and has the ExportFile overloads copy its City sheet once per city through the
' shared _excelController field, then saves the workbook. Import checks a workbook's header row,
' builds a new city from its rows, swaps it into the collection and writes the whole collection
' back to the configured file.
Imports VALRIVIA.Framework.UI.Forms.Control
Imports VALRIVIA.Framework.Util
Imports Midarel.SSS.Entity.CalculationGroup
Imports Midarel.SSS.Manager

Namespace Controller
''' <summary>
''' 地域演算コントローラークラス
''' </summary>
''' <remarks></remarks>
Public Class TemperatureController
    Inherits AbstractProgressController

    ''' <summary>
    ''' Same signature as Export, so BeginExport can start Export asynchronously through this
    ''' delegate, as ImportDelegate does for Import.
    ''' </summary>
    Private Delegate Sub ExportDelegate(SelectIndex As Integer, _
                                        Country As String, _
                                        City As String, _
                                        Filepath As String)
    Private Delegate Sub ImportDelegate(Country As String, City As String, Filepath As String)

#Region " Field "

    ''' <summary>空白文字列定数</summary>
    ''' <remarks></remarks>
    Private Const BlankMessage As String = "-"

    ''' <summary>Excel操作クラス</summary>
    ''' <remarks></remarks>
    Private _excelController As ExcelController
    ''' <summary>地域演算リストクラス</summary>
    ''' <remarks></remarks>
    Private _countryCollection As CountryInformationCollection

#End Region

#Region " Constructor "

    ''' <summary>
    ''' The ExportFile overloads read this collection, and Import adds or replaces cities in it
    ''' before writing it out, so imported cities are visible through this field afterwards.
    ''' </summary>
    Public Sub New(countryCollection As CountryInformationCollection, message As VALRIVIA.Framework.UI.Forms.Control.MessageManager)
        MyBase.New(message)
        _countryCollection = countryCollection
    End Sub

#End Region

#Region " Methods "

    ''' <summary>
    ''' Run only one export per instance at a time: Export and the ExportFile overloads share
    ''' _excelController, which Export's Finally disposes and clears.
    ''' </summary>
    Public Sub BeginExport(SelectIndex As Integer, _
                           Country As String, _
                           City As String, _
                           Filepath As String)
        Dim InvokerDelegate As New ExportDelegate(AddressOf Export)
        ' No callback or state object is passed, so the caller learns of success or failure only
        ' from the OnProcessStateChange events that Export raises; BeginImport works the same way.
        InvokerDelegate.BeginInvoke(SelectIndex, Country, City, Filepath, Nothing, Nothing)
    End Sub

    Private Sub Export(SelectIndex As Integer, _
                       Country As String, _
                       City As String, _
                       Filepath As String)
        Try
            SetProgress(BlankMessage)
            _excelController = New ExcelController()

            'テンプレートを開く
            _excelController.ExcelOpen(String.Format("{0}\{1}", AppUtils.GetAppPath(), AppUtils.GetAppSetting("XlsTemplateTemperature")))
            SetProgress()

            'テンプレート
            _excelController.GetBaseSheet("City")

            ' SelectIndex picks the scope: every country, every city of Country, or the single
            ' Country/City pair. A value matching none of the three cases writes no city sheet and
            ' leaves the City sheet in place, yet the workbook is still saved and success is
            ' reported.
            Select Case SelectIndex
                Case ExportSetting.AllData
                    ExportFile()
                    ' The City sheet is deleted only after ExportFile has made its copies, so it
                    ' does not remain in the saved workbook.
                    _excelController.DeleteSheet("City")
                Case ExportSetting.Country
                    ExportFile(Country)
                    _excelController.DeleteSheet("City")
                Case ExportSetting.City
                    ExportFile(Country, City)
                    _excelController.DeleteSheet("City")
            End Select

            '保存処理
            SetProgress(Message.GetMessage(MessageNoTemperatureExport.NormalMessageExportSave))
            _excelController.ExcelSave(Filepath)
            SetProgress()

            '成功イベント
            OnProcessStateChange(ProcessState.Successful, Message.GetMessage(MessageNoTemperatureExport.NormalMessageExportFinish))
        Catch ex As Exception
            '例外イベント
            OnProcessStateChange(ProcessState.Exception, Message.GetMessage(MessageNoTemperatureExport.ErrorMessageExport), ex)
        Finally
            ' Runs on success and on failure, so the Excel instance is always disposed; clearing
            ' the field leaves no disposed controller for a later export to reuse.
            If _excelController IsNot Nothing Then
                _excelController.Dispose()
                _excelController = Nothing
            End If
        End Try
    End Sub

    Private Sub ExportFile()
        For Each item As CountryInformationEntity In _countryCollection.Country
            ExportFile(item.CountryName)
        Next
    End Sub

    ''' <summary>
    ''' Import treats Nothing from GetCountryInformation as "country not found", so an unknown
    ''' countryName makes .City fail here, and Export's Catch reports that as an export error.
    ''' </summary>
    Private Sub ExportFile(countryName As String)
        For Each item As CityInformationEntity In _countryCollection.GetCountryInformation(countryName).City
            ExportFile(countryName, item.CityName)
        Next
    End Sub

    Private Sub ExportFile(countryName As String, cityName As String)
        Dim cityInformationEntity As CityInformationEntity

        '地域情報
        cityInformationEntity = _countryCollection.GetCountryInformation(countryName).GetCityInformation(cityName)

        ' Reached when the country exists but lacks this city; Export catches the bare Exception
        ' and reports it with the generic export error message.
        If cityInformationEntity Is Nothing Then
            Throw New Exception
        End If

        ' The sheet name joins country and city with an underscore, for example country "A" and
        ' city "B" give "A_B", and the same text is shown as progress.
        Dim sheetName As String = String.Format("{0}_{1}", countryName, cityName)

        SetProgress(sheetName)
        _excelController.BaseSheetCopy(sheetName)

        '値がないとExcelにエラーが発生する為
        'Month / Day / Hout / DBT
        Dim temperatures As List(Of String) = New List(Of String)

        ' Only the Temperature of each entry is written, as text, in list order; Month, Day and
        ' Hour are not written, so sheet rows follow list order rather than date order.
        For Each temperature As TemperatureEntity In cityInformationEntity.Temperature
            temperatures.Add(temperature.Temperature.ToString)
        Next

        ' Writes the whole array in one call, starting at StartDataRow in the Temperature column;
        ' an empty Temperature list passes an empty array.
        _excelController.SetValues(TemperatureExcelRow.StartDataRow, TemperatureExcelColumn.Temperature, temperatures.ToArray())
        SetProgress()
    End Sub

    Public Sub BeginImport(Country As String, City As String, Filepath As String)
        Dim InvokerDelegate As New ImportDelegate(AddressOf Import)
        InvokerDelegate.BeginInvoke(Country, City, Filepath, Nothing, Nothing)
    End Sub

    Private Sub Import(Country As String, City As String, Filepath As String)
        Try
            SetProgress(String.Format("{0} / {1}", Country, City))

            ' Using disposes the workbook controller on every exit, including the
            ' ApplicationException thrown by the header check.
            Using Excel As ExcelController = New ExcelController()
                Excel.ExcelOpen(Filepath)

                SetProgress()

                ' ヘッダーの内容を確認する
                If Not (Convert.ToString(Excel.GetValue(TemperatureExcelColumn.Month, TemperatureExcelRow.Header)).Equals("Month", StringComparison.InvariantCulture) _
                        AndAlso Convert.ToString(Excel.GetValue(TemperatureExcelColumn.Day, TemperatureExcelRow.Header)).Equals("Day", StringComparison.InvariantCulture) _
                        AndAlso Convert.ToString(Excel.GetValue(TemperatureExcelColumn.Hour, TemperatureExcelRow.Header)).Equals("Hour", StringComparison.InvariantCulture) _
                        AndAlso Convert.ToString(Excel.GetValue(TemperatureExcelColumn.Temperature, TemperatureExcelRow.Header)).Equals("DBT (C)", StringComparison.InvariantCulture)) Then
                    ' The headers must equal Month, Day, Hour and DBT (C) exactly, case included.
                    ' Throwing ApplicationException routes this case to the Warning branch with
                    ' the "not a temperature file" message instead of the generic import error.
                    Throw New ApplicationException()
                End If

                ' The city is built apart from the collection first, so a read or conversion
                ' failure below leaves the shared collection untouched.
                Dim cityInformationEntity As New CityInformationEntity()
                cityInformationEntity.CityName = City

                SetProgress()

                'Month(8760) / Day(366) / Hour(8784) / DBT(8784)
                Dim values As Array = Excel.GetValues(TemperatureExcelRow.StartDataRow, TemperatureExcelRow.RowCount, TemperatureExcelColumn.Month, 4)
                ' The column enum values serve directly as the second array index, so they must
                ' fit the array GetValues returns for four columns from Month. Convert turns an
                ' empty cell (Nothing) into 0, while non-numeric text throws and is reported as an
                ' import error.
                For i As Integer = 0 To values.GetLength(0) - 1
                    Dim temperature As New TemperatureEntity()
                    temperature.Month = Convert.ToInt32(values.GetValue(i, TemperatureExcelColumn.Month))
                    temperature.Day = Convert.ToInt32(values.GetValue(i, TemperatureExcelColumn.Day))
                    temperature.Hour = Convert.ToInt32(values.GetValue(i, TemperatureExcelColumn.Hour))
                    temperature.Temperature = Convert.ToDouble(values.GetValue(i, TemperatureExcelColumn.Temperature))

                    cityInformationEntity.Temperature.Add(temperature)
                Next

                SetProgress()

                ' Creates the country when none has this name; otherwise it first removes any city
                ' of the same name, so a re-import replaces that city instead of duplicating it.
                ' The new city is added at the end of the list.
                If (_countryCollection.GetCountryInformation(Country) Is Nothing) Then
                    _countryCollection.Country.Add(New CountryInformationEntity(Country))
                Else

                    '存在する場合は、都市情報のみを削除する
                    _countryCollection.GetCountryInformation(Country).RemoveCityInformation(City)
                End If

                '追加する
                _countryCollection.GetCountryInformation(Country).City.Add(cityInformationEntity)

                SetProgress()

                Dim countryInformationManager As CountryInformationManager = _
                    New CountryInformationManager(AppUtils.GetAppSetting("CountryInformation"))

                ' Saves the whole collection, not just this city. The in-memory collection has
                ' already changed at this point, so if Write fails, the error is reported while
                ' the imported city stays in memory.
                countryInformationManager.Write(_countryCollection)

                SetProgress()
            End Using

            '成功イベント
            OnProcessStateChange(ProcessState.Successful, Message.GetMessage(MessageNoTemperatureImport.NormalMessageImportFinish))

        Catch ex As ApplicationException
            '例外イベント
            OnProcessStateChange(ProcessState.Warning, Message.GetMessage(MessageNoTemperatureImport.ErrorMessageNotTemperatureFile), ex)
        Catch ex As Exception
            '例外イベント
            OnProcessStateChange(ProcessState.Exception, Message.GetMessage(MessageNoTemperatureImport.ErrorMessageImport), ex)
        End Try
    End Sub

#End Region

End Class
End Namespace
