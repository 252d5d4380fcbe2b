' Fills Excel workbook templates with a project's data, costs and calculated results, then saves
' them as files or prints them. The constructor prepares everything in one pass: it loads the unit
' catalogue, resolves country, city, standard, constants and coefficients, computes water
' temperatures, runs the calculation, reads the layout and template settings, caches localized
' labels and copies configured costs onto the project's units. BeginOutputReport and
' BeginPrintReport run OutputReport or PrintReport on a pool thread. Each selected workbook then
' has its five sheets activated and headed by SetReportTemplate, and every configured cell written
' by SetReportData.
Option Strict On
Option Explicit On

Imports Midarel.SSS.Calculater
Imports Midarel.SSS.Common
Imports Midarel.SSS.Entity.CalculationGroup
Imports Midarel.SSS.Entity.OutputFileGroup
Imports Midarel.SSS.Entity.ProjectGroup
Imports Midarel.SSS.Entity.SettingGroup
Imports Midarel.SSS.Manager
Imports Midarel.SSS.UI.Forms.Control

Namespace Controller

    ''' <summary>
    ''' The class to process of output or print report.
    ''' </summary>
    Public Class ReportController
        Inherits AbstractProgressController

#Region " Declarations "

        ' /// <summary> The string to blank. </summary>
        Private Const BlankString As String = "-"

        ' /// <summary> The string to checked. </summary>
        Private Const CheckString As String = "*"

        ' /// <summary> The format string for a header. </summary>
        Private Const HeaderFormat As String = "{0} : {1}"

        ' /// <summary> The format string for separate a two values. </summary>
        Private Const SeparateFormat As String = "{0} / {1}"

        ' /// <summary> The file name template of output projrct file. </summary>
        Private Const OutputProjectReportFileName As String = "Project_{0}.xls"

        ' /// <summary> The file name template of output summary file. </summary>
        Private Const OutputSummaryReportFileName As String = "Summary_{0}.xls"

        ' /// <summary> The display digit number.  </summary>
        Private Const NumberDigit As Integer = 1

        ' /// <summary> The display digit number.  </summary>
        Private Const AutoCurveDigit As Integer = 0

        ' /// <summary> The string to account low letter. </summary>
        Private Const AccountLowChar As String = "L"

        ' /// <summary> The string to account middle letter. </summary>
        Private Const AccountMiddleChar As String = "M"

        ' /// <summary> The string to account high letter. </summary>
        Private Const AccountHighChar As String = "H"

        ' /// <summary> The maximum counter of output processing. </summary>
        Private Const OutputProcess As Integer = 7

        ' /// <summary> The maximum counter of output processing. </summary>
        Private Const OutputProcessBoth As Integer = 14

        ' /// <summary> The maximum counter of print processing. </summary>
        Private Const PrintProcess As Integer = 6

        ' /// <summary> The maximum counter of print processing. </summary>
        Private Const PrintProcessBoth As Integer = 12

        'Report Setting
        Private _outputReport As ExcelReportTypes = ExcelReportTypes.Both
        ''' <summary>
        ''' Display-level results, built in InitialCalculateData only after Calculation.Calculate
        ''' has run, so every getter that SetReportData calls on it reads finished numbers.
        ''' </summary>
        Private _resultCalculate As DisplayResultCalculater
        ''' <summary>
        ''' Localized resource lookup used by both GetCultureText overloads and by SetGraphImage. It
        ''' must be assigned before InitialExcelSettings runs, because that method reads all the
        ''' cost-list labels through it.
        ''' </summary>
        Private _cultureCollection As VALRIVIA.Framework.Globalization.Localizer.ResourceCollection
        ''' <summary>
        ''' Per-book and per-sheet cell layout read from the file named by the "ReportSetting"
        ''' application setting. Its cell settings are also changed in place by the "estiacost" and
        ''' "account" cases of SetReportData, so those changes stay in place for any later run on
        ''' the same controller.
        ''' </summary>
        Private _reportSetting As ExcelReportSetting
        ''' <summary>
        ''' Template definitions read from the file named by the "ReportTemplate" application
        ''' setting. They supply the book names shown in progress text, the sheet names and the
        ''' header cells that SetReportTemplate writes.
        ''' </summary>
        Private _templateSetting As ExcelTemplateSetting
        ''' <summary>
        ''' These label fields are read once in InitialExcelSettings and written onto units as
        ''' UnitTypeName by GetCostList. A missing resource leaves an empty label rather than
        ''' Nothing.
        ''' </summary>
        Private _hydroUnitLabelName As String
        Private _outdoorUnitLabelName As String
        Private _tankUnitLabelName As String
        Private _secondRemoteLabelName As String
        Private _deviceLabelName As String
        ''' <summary>
        ''' The input-function label is the type name for every IO listed in the cost table. Other
        ''' units of input or output kind look their labels up again inside GetCostList.
        ''' </summary>
        Private _iOsLabelName As String
        ''' <summary>
        ''' Unit catalogue for the culture passed to the constructor. It refreshes the outdoor unit,
        ''' feeds the initial cost total, resolves local device names in SetDevicesName and provides
        ''' the other units counted in GetCostList.
        ''' </summary>
        Private _unitList As UnitListEntity

#End Region

#Region " Properties "

        ''' <summary>
        ''' Gets or sets the Project in report controller class that uses some methods
        ''' in order to process the file of Output. 
        ''' </summary>		
        ''' <returns>Property for storage project information.</returns>
        Public Property ProjectInformation() As ProjectFileEntity

        ''' <summary>
        ''' Gets or sets the Setting in report controller class that uses some methods
        ''' in order to process the file of Output. 
        ''' </summary>		
        ''' <returns>Property for storage setting information.</returns>
        Public Property Settings() As SettingEntity

        ''' <summary>
        ''' Gets or sets the CountryInformation in report controller class that uses some methods
        ''' in order to process the file of Output. 
        ''' </summary>		
        ''' <returns>Property for storage country information.</returns>
        Public Property CountryInformation() As CountryInformationEntity

        ''' <summary>
        ''' Gets or sets the CityInformation in report controller class that uses some methods
        ''' in order to process the file of Output. 
        ''' </summary>		
        ''' <returns>Property for storage city information.</returns>
        Public Property CityInformation() As CityInformationEntity

        ''' <summary>
        ''' Gets or sets the Standard in report controller class that uses some methods
        ''' in order to process the file of Output. 
        ''' </summary>		
        ''' <returns>Property for storage standard information.</returns>
        Public Property Standard() As StandardEntity

        ''' <summary>
        ''' Gets or sets the WaterTemperature in report controller class that uses some methods
        ''' in order to process the file of Output. 
        ''' </summary>		
        ''' <returns>Property for storage water temperature collection information.</returns>
        Public Property WaterTemperature() As WaterTemperatureCollection

        ''' <summary>
        ''' Gets or sets the WaterTemperatureNightSetBack in report controller class that uses some methods
        ''' in order to process the file of Output. 
        ''' </summary>		
        ''' <returns>Property for storage water temperature night set back collection information.</returns>
        Public Property WaterTemperatureNightSetBack() As WaterTemperatureCollection

        ''' <summary>
        ''' Gets or sets the Constants in report controller class that uses some methods
        ''' in order to process the file of Output. 
        ''' </summary>		
        ''' <returns>Property for storage constants information.</returns>
        Public Property ConstantCapacity() As ConstantCapacity

        ''' <summary>
        ''' Gets or sets the Coefficient in report controller class that uses some methods
        ''' in order to process the file of Output. 
        ''' </summary>		
        ''' <returns>Property for storage coefficient information.</returns>
        Public Property CoefficientCorrect() As CoefficientCorrect

        ''' <summary>
        ''' Gets or sets the CalculationManager in report controller class that uses some methods
        ''' in order to process the file of Output. 
        ''' </summary>		
        ''' <returns>Property for storage calculation information.</returns>
        Public Property Calculation() As CalculationManager

        ''' <summary>
        ''' Gets or sets the StatusMessages in report controller class that uses some methods
        ''' in order to process the file of Output. 
        ''' </summary>		
        ''' <returns>Property for storage status message information.</returns>
        Public Property StatusMessages() As Dictionary(Of VALRIVIA.Framework.UI.Forms.Control.ProcessState, Integer)

        ''' <summary>
        ''' Gets the report processing values of progressbar.
        ''' </summary>		
        ''' <returns>Return the progress value.</returns>
        Public ReadOnly Property MaxOutputProcess() As Integer
            Get
                ' Both reports run one after the other, so the maximum doubles. Each saved
                ' workbook makes seven parameterless SetProgress calls: one after opening the
                ' template, one for each of its five sheets and one after saving.
                If _outputReport = ExcelReportTypes.Both Then
                    Return OutputProcessBoth
                End If
                ' A single report, project or summary, counts one workbook's seven parameterless
                ' progress steps.
                Return OutputProcess
            End Get
        End Property

        ''' <summary>
        ''' Gets the report printing values of progressbar.
        ''' </summary>		
        ''' <returns>Return the progress value.</returns>
        Public ReadOnly Property MaxPrintProcess() As Integer
            Get
                ' Printing makes one SetProgress call fewer per workbook than saving, because
                ' nothing follows excel.Print. One call after opening plus five sheets gives six,
                ' or twelve when both books are printed.
                If _outputReport = ExcelReportTypes.Both Then
                    Return PrintProcessBoth
                End If
                ' A single printed workbook counts its six steps.
                Return PrintProcess
            End Get
        End Property

        ''' <summary>
        ''' Gets the file name of project report.
        ''' </summary>
        ''' <value>The file name of project report.</value>
        ''' <returns>A string of project file name.</returns>
        ''' <remarks></remarks>
        Private ReadOnly Property OutputProjectFile() As String
            Get
                ' The name is built from the project name alone. For example, a project named "A1"
                ' gives "Project_A1.xls", and OutputReport joins that to the chosen folder with a
                ' backslash.
                Return String.Format(OutputProjectReportFileName, ProjectInformation.ProjectName)
            End Get
        End Property

        ''' <summary>
        ''' Gets the file name of summay report.
        ''' </summary>
        ''' <value>The file name of summary report.</value>
        ''' <returns>A string of summary file name.</returns>
        ''' <remarks></remarks>
        Private ReadOnly Property OutputSummaryFile() As String
            Get
                ' Same pattern for the summary workbook, e.g. "Summary_A1.xls" for that project.
                Return String.Format(OutputSummaryReportFileName, ProjectInformation.ProjectName)
            End Get
        End Property

#End Region

        ''' <summary>
        ''' Initializes a new instance of the ReportController.
        ''' </summary>
        ''' <param name="cultureName">The name of culture.</param>
        ''' <param name="project">The ProjectInformation of report target.</param>
        ''' <param name="settings">The SettingEntity information.</param>
        ''' <param name="message">The ResourceCollection information.</param>
        ''' <param name="reportType">The type of output or print report.</param>
        ''' <remarks></remarks>
        Public Sub New(cultureName As String, project As ProjectFileEntity, settings As SettingEntity, _
                       message As VALRIVIA.Framework.UI.Forms.Control.MessageManager,
                       reportType As Integer,
                       countryCollection As CountryInformationCollection, constants As ConstantCollection,
                       coefficientCorrects As CoefficientCorrectCollection, cultureCollection As VALRIVIA.Framework.Globalization.Localizer.ResourceCollection)
            ' The base controller receives the message manager, which OutputReport and the report
            ' methods later use through Message.GetMessage to turn status keys into text.
            MyBase.New(message)

            ' The catalogue is read first because the outdoor-unit refresh, the constant lookup
            ' and the initial cost computed below all depend on it.
            Dim unitMana As New UnitManager(cultureName)
            unitMana.Read()
            _unitList = unitMana.UnitList

            'Update Capacity Data
            project.EquipmentInformationEntity.OutdoorUnit.UpdateUnitData(_unitList.GetOutdoorUnit(project.EquipmentInformationEntity.OutdoorUnit.UnitID))

            ' These assignments go straight to the auto-property backing fields, which VB names
            ' with a leading underscore. The lines that follow can then read the values through
            ' the properties.
            _ProjectInformation = project
            _Settings = settings
            ' The country is resolved from the project's selection conditions, and the city is
            ' then looked up inside that country's information, so a city is found only within its
            ' own country.
            _CountryInformation = countryCollection.GetCountryInformation(project.EquipmentSelectionConditionsEntity.Country)
            _CityInformation = _CountryInformation.GetCityInformation(project.EquipmentSelectionConditionsEntity.City)
            ' This runs after the outdoor unit was refreshed from the catalogue above, so the
            ' constant capacity is picked from current unit data. The coefficients on the next
            ' line are picked by the unit's series.
            _ConstantCapacity = constants.GetConstantCapacity(project.EquipmentInformationEntity.OutdoorUnit)
            _CoefficientCorrect = coefficientCorrects.GetSeriesCoefficientCorrect(project.EquipmentInformationEntity.OutdoorUnit.UnitSeries)
            _cultureCollection = cultureCollection
            ' The path of the standards file comes from the "Standard" application setting.
            Dim standardMana As New StandardManager(VALRIVIA.Framework.Util.AppUtils.GetAppSetting("Standard"))
            Dim standardColl As StandardCollection = DirectCast(standardMana.Read(), StandardCollection)
            ' Only a country equal to "china" under a case-insensitive invariant comparison gets a
            ' country-specific standard. "China" and "CHINA" both match, and every other country
            ' falls to the base standard.
            If project.EquipmentSelectionConditionsEntity.Country.Equals("china", StringComparison.InvariantCultureIgnoreCase) Then
                _Standard = standardColl.GetStandard(project.EquipmentSelectionConditionsEntity.Country)
            Else
                _Standard = standardColl.GetBaseStandard()
            End If
            ' Both collections start empty and are filled in place by WaterTemperatureCalculate in
            ' the project's temperature unit type. InitialCalculateData and SetGraphImage read
            ' them afterwards, so this step must come before those calls.
            _WaterTemperature = New WaterTemperatureCollection
            _WaterTemperatureNightSetBack = New WaterTemperatureCollection
            ' The temperature calculator reads ProjectInformation and Settings, so both backing
            ' fields must already be assigned above.
            Dim calcTemp As New TemperatureCalculater(ProjectInformation, Me.Settings)
            calcTemp.WaterTemperatureCalculate(_WaterTemperature, _WaterTemperatureNightSetBack, ProjectInformation.UnitSetting.TemperatureUnitType)

            ' The electricity initial cost is computed from the equipment, the unit cost settings
            ' and the catalogue. This happens before UpdateUnitCost, which later writes the
            ' configured costs onto the project's own unit objects.
            Me.Settings.OtherFuelSetting.Electricity.InitialCost = CostCalculate.GetTotalCost(ProjectInformation.EquipmentInformationEntity, Me.Settings.CostSetting.UnitCostSetting, _unitList)

            ' The calculation needs Standard, CityInformation, both water temperature collections,
            ' ConstantCapacity and CoefficientCorrect, all of which are set above, so this call
            ' cannot move earlier.
            InitialCalculateData()

            ' Runs last because it reads labels through _cultureCollection and ends with
            ' UpdateUnitCost on the project's equipment.
            InitialExcelSettings(reportType)
        End Sub

#Region " Initial "

        ''' <summary>
        ''' Initial calculate class and run calculation.
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub InitialCalculateData()
            With ProjectInformation
                ' The calculation year is taken from the heating run-time start date. The other
                ' arguments hand over the standard, the city's temperature data, both units, the
                ' conditions, both water temperature sets, the constants, the coefficients and the
                ' settings.
                _Calculation = New CalculationManager(.EquipmentSelectionConditionsEntity.HeatingRunTimeStart.Year,
                                                     Standard, CityInformation.Temperature,
                                                     ProjectInformation.EquipmentInformationEntity.HydroUnit,
                                                     ProjectInformation.EquipmentInformationEntity.OutdoorUnit,
                                                     .EquipmentSelectionConditionsEntity, WaterTemperature, WaterTemperatureNightSetBack,
                                                      ConstantCapacity, CoefficientCorrect, Settings, True)
            End With

            ' All results are computed here, once, in the constructor. Reports written later only
            ' read them, so the project data should not change between construction and a run.
            Calculation.Calculate()

            ' Wrapping the finished calculation with the settings gives the formatted values used
            ' by the Custom cases in SetReportData.
            _resultCalculate = New DisplayResultCalculater(Settings, Calculation)
        End Sub

        ''' <summary>
        ''' Initial all height class that uses in output process.
        ''' </summary>
        ''' <param name="reportType">The setting of what want to output report. </param>
        ''' <remarks></remarks>
        Private Sub InitialExcelSettings(reportType As Integer)
            '設定ファイル読み込み
            Dim settingManager As New ExcelSettingManager(VALRIVIA.Framework.Util.AppUtils.GetAppSetting("ReportSetting"))
            ' Reads the cell layout from the file named by the "ReportSetting" application
            ' setting. The template definitions follow from the "ReportTemplate" setting.
            _reportSetting = DirectCast(settingManager.Read(), ExcelReportSetting)
            Dim templateManager As New ReportTemplateManager(VALRIVIA.Framework.Util.AppUtils.GetAppSetting("ReportTemplate"))
            _templateSetting = DirectCast(templateManager.Read(), ExcelTemplateSetting)

            ' Maps the caller's integer onto the report kind: 1 selects the project report and 2
            ' the summary. Any other value, such as 0 or 3, selects both.
            Select Case reportType
                Case 1
                    _outputReport = ExcelReportTypes.Project
                Case 2
                    _outputReport = ExcelReportTypes.Summary
                Case Else
                    _outputReport = ExcelReportTypes.Both
            End Select

            ' The grid-style labels pass a column and a row part, e.g. "H1" and "0", to the
            ' four-argument GetCultureText. The others use only window and control.
            _outdoorUnitLabelName = GetCultureText("SelectionDevice", "shtSelectUnit", "H1", "0")
            _hydroUnitLabelName = GetCultureText("SelectionDevice", "shtSelectUnit", "H2", "0")
            _tankUnitLabelName = GetCultureText("SelectionDevice", "lblHotWaterCylinder")
            _deviceLabelName = GetCultureText("SelectionDevice", "shtLocalSupplyDevice", "H0", "0")
            _iOsLabelName = GetCultureText("SelectionDevice", "shtInputFunction", "H0", "0")
            _secondRemoteLabelName = GetCultureText("SelectionDevice", "SecondRemoteLabel")

            ' Copies configured costs onto the project's units now, so SetCostList later shows the
            ' configured figures.
            UpdateUnitCost()
        End Sub

#End Region

#Region " Action "

        ''' <summary>
        ''' Occurred to launch the thread strings output.
        ''' </summary>
        ''' <param name="outputPath">The file path in which the report is output.</param>
        ''' <remarks></remarks>
        Public Sub BeginOutputReport(outputPath As String)
            ' BeginInvoke runs OutputReport on a thread-pool thread and returns at once. No
            ' callback is given, so the caller learns that the run has ended only through the
            ' CompleteReport or ErrorReport state change raised inside OutputReport.
            Dim handler As New OutputReportDelegate(AddressOf OutputReport)
            handler.BeginInvoke(outputPath, Nothing, Nothing)
        End Sub

        ''' <summary>
        ''' Occurred to launch the thread strings printing.
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub BeginPrintReport(preview As Boolean)
            ' Same asynchronous pattern for printing. The preview flag is passed on to every
            ' excel.Print call.
            Dim handler As New PrintReportDelegate(AddressOf PrintReport)
            handler.BeginInvoke(preview, Nothing, Nothing)
        End Sub

        ''' <summary>
        ''' Report processing.
        ''' </summary>
        ''' <param name="path">The output file path.</param>
        ''' <remarks></remarks>
        Public Sub OutputReport(path As String)
            ' Any exception from either workbook ends the whole run and is reported as ErrorReport
            ' with the exception attached. This includes the ApplicationException thrown for a
            ' missing sheet.
            Try
                ' Sets the progress text to "-" before the first workbook is opened.
                SetProgress(BlankString)

                ' The project report runs for Project and Both, and the summary runs for Summary
                ' and Both. In Both mode the project workbook is saved before the summary starts,
                ' so a failure in the summary still leaves the project file written.
                If _outputReport <> ExcelReportTypes.Summary Then
                    'Output Project Report
                    OutputProjectReport(String.Format("{0}\{1}", path, OutputProjectFile))
                End If

                If _outputReport <> ExcelReportTypes.Project Then
                    'Output Summary Report
                    OutputSummaryReport(String.Format("{0}\{1}", path, OutputSummaryFile))
                End If

                ' StatusMessages must hold CompleteReport, ErrorReport and Writing keys before a
                ' run starts, because the dictionary lookups here and in the report methods throw
                ' for an absent key.
                OnProcessStateChange(VALRIVIA.Framework.UI.Forms.Control.ProcessState.CompleteReport, Message.GetMessage(StatusMessages(VALRIVIA.Framework.UI.Forms.Control.ProcessState.CompleteReport)))
            Catch ex As Exception
                ' The error text is looked up in the same dictionary, and the caught exception is
                ' passed along with it.
                OnProcessStateChange(VALRIVIA.Framework.UI.Forms.Control.ProcessState.ErrorReport, Message.GetMessage(StatusMessages(VALRIVIA.Framework.UI.Forms.Control.ProcessState.ErrorReport)), ex)
            End Try
        End Sub

        ''' <summary>
        ''' Print report processing.
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub PrintReport(preview As Boolean)
            ' Mirrors OutputReport but prints instead of saving. Unlike the output path,
            ' completion here is raised without any message text.
            Try
                SetProgress(BlankString)

                If _outputReport <> ExcelReportTypes.Summary Then
                    'Print Project Report
                    PrintProjectReport(preview)
                End If

                If _outputReport <> ExcelReportTypes.Project Then
                    'Print Summary Report
                    PrintSummaryReport(preview)
                End If

                ' Completion is signalled only after every selected workbook has been sent to
                ' print.
                OnProcessStateChange(VALRIVIA.Framework.UI.Forms.Control.ProcessState.CompleteReport)
            Catch ex As Exception
                OnProcessStateChange(VALRIVIA.Framework.UI.Forms.Control.ProcessState.ErrorReport, Message.GetMessage(StatusMessages(VALRIVIA.Framework.UI.Forms.Control.ProcessState.ErrorReport)), ex)
            End Try
        End Sub

#End Region

#Region " Output Project Report "

        ''' <summary>
        ''' Create a project report output sheet.
        ''' </summary>
        ''' <param name="path">The specified path.</param>
        ''' <remarks></remarks>
        Private Sub OutputProjectReport(path As String)
            ' The template book name is used only in the "name / writing" progress text shown
            ' before saving.
            Dim templateName As String = _templateSetting.GetBookSetting(ExcelReportTypes.Project).Name

            ' The Using block disposes the Excel controller even when a sheet step throws, before
            ' the exception reaches OutputReport.
            Using excel As New ExcelController
                ' The template workbook is found by joining the application folder with the
                ' "XlsTemplateProject" setting.
                excel.ExcelOpen(String.Format("{0}\{1}", VALRIVIA.Framework.Util.AppUtils.GetAppPath(), VALRIVIA.Framework.Util.AppUtils.GetAppSetting("XlsTemplateProject")))

                SetProgress()
                ' The five sheets are filled in a fixed order. Each step activates its own sheet
                ' through SetReportTemplate before writing, so cells always land on the sheet they
                ' belong to.
                ProjectCustomer(excel)
                ProjectEquipmentSelection(excel)
                ProjectEquipmentInformation(excel)
                ProjectEquipmentCost(excel)
                ProjectGraph(excel)

                ' The progress text reads like "BookName / Writing", built with SeparateFormat
                ' from the template book name and the Writing status message.
                SetProgress(String.Format(SeparateFormat, templateName, Message.GetMessage(StatusMessages(VALRIVIA.Framework.UI.Forms.Control.ProcessState.Writing))))
                excel.ExcelSave(path)

                ' Seventh parameterless progress step, counted by OutputProcess.
                SetProgress()
            End Using
        End Sub

        ''' <summary>
        ''' Create a project report output sheet.
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub PrintProjectReport(preview As Boolean)
            ' Same filling sequence as OutputProjectReport, so printed pages match the saved file.
            ' Only the final step differs.
            Dim templateName As String = _templateSetting.GetBookSetting(ExcelReportTypes.Project).Name

            Using excel As New ExcelController
                excel.ExcelOpen(String.Format("{0}\{1}", VALRIVIA.Framework.Util.AppUtils.GetAppPath(), VALRIVIA.Framework.Util.AppUtils.GetAppSetting("XlsTemplateProject")))

                SetProgress()
                ProjectCustomer(excel)
                ProjectEquipmentSelection(excel)
                ProjectEquipmentInformation(excel)
                ProjectEquipmentCost(excel)
                ProjectGraph(excel)

                SetProgress(String.Format(SeparateFormat, templateName, Message.GetMessage(StatusMessages(VALRIVIA.Framework.UI.Forms.Control.ProcessState.Writing))))
                ' Printing ends the method with no further progress step, which is why
                ' PrintProcess is one smaller than OutputProcess.
                excel.Print(preview)
            End Using
        End Sub

#Region " Project Customer Processing "

        ''' <summary>
        ''' Processes the customer sheet of project report.
        ''' </summary>
        ''' <param name="excel">The ExcelController.</param>
        ''' <remarks></remarks>
        Private Sub ProjectCustomer(excel As ExcelController)
            ' The customer sheet's layout comes from the project book of the report settings. That
            ' book's ReportType then selects the matching template book in SetReportTemplate.
            Dim bookSetting As ExcelBookSetting = _reportSetting.GetBookSetting(ExcelReportTypes.Project)
            Dim sheetSetting As ExcelSheetSetting = bookSetting.GetSheetSetting(ReportPages.Customer)

            ' Must run before the cell loop: it activates the target sheet, writes the sheet's
            ' headers and throws if the workbook lacks that sheet.
            SetReportTemplate(excel, bookSetting.ReportType, sheetSetting)

            ' Cells are written in CellList order, so a later cell at the same position overwrites
            ' an earlier one.
            For Each cellSetting As ExcelCellSetting In sheetSetting.CellList
                SetReportData(excel, cellSetting)
            Next
            ' One progress step per sheet, five per workbook.
            SetProgress()
        End Sub

        ''' <summary>
        ''' Processes the equipment selection sheet of project report.
        ''' </summary>
        ''' <param name="excel">The ExcelController.</param>
        ''' <remarks></remarks>
        Private Sub ProjectEquipmentSelection(excel As ExcelController)
            ' Same steps as the customer sheet, for the equipment selection page.
            Dim bookSetting As ExcelBookSetting = _reportSetting.GetBookSetting(ExcelReportTypes.Project)
            Dim sheetSetting As ExcelSheetSetting = bookSetting.GetSheetSetting(ReportPages.EquipmentSelection)

            SetReportTemplate(excel, bookSetting.ReportType, sheetSetting)

            For Each cellSetting As ExcelCellSetting In sheetSetting.CellList
                SetReportData(excel, cellSetting)
            Next

            SetProgress()
        End Sub

        ''' <summary>
        ''' Processes the equipment information sheet of project report.
        ''' </summary>
        ''' <param name="excel">The ExcelController.</param>
        ''' <remarks></remarks>
        Private Sub ProjectEquipmentInformation(excel As ExcelController)
            ' Same steps for the equipment information page.
            Dim bookSetting As ExcelBookSetting = _reportSetting.GetBookSetting(ExcelReportTypes.Project)
            Dim sheetSetting As ExcelSheetSetting = bookSetting.GetSheetSetting(ReportPages.EquipmentInformation)

            SetReportTemplate(excel, bookSetting.ReportType, sheetSetting)

            For Each cellSetting As ExcelCellSetting In sheetSetting.CellList
                SetReportData(excel, cellSetting)
            Next

            SetProgress()
        End Sub

        ''' <summary>
        ''' Processes the equipment cost sheet of project report.
        ''' </summary>
        ''' <param name="excel">The ExcelController.</param>
        ''' <remarks></remarks>
        Private Sub ProjectEquipmentCost(excel As ExcelController)
            ' Same steps for the equipment cost page, which is where a "costlist" cell would
            ' expand into the cost table.
            Dim bookSetting As ExcelBookSetting = _reportSetting.GetBookSetting(ExcelReportTypes.Project)
            Dim sheetSetting As ExcelSheetSetting = bookSetting.GetSheetSetting(ReportPages.EquipmentCost)

            SetReportTemplate(excel, bookSetting.ReportType, sheetSetting)

            For Each cellSetting As ExcelCellSetting In sheetSetting.CellList
                SetReportData(excel, cellSetting)
            Next

            SetProgress()
        End Sub

        ''' <summary>
        ''' Processes the graph sheet of project report.
        ''' </summary>
        ''' <param name="excel">The ExcelController.</param>
        ''' <remarks></remarks>
        Private Sub ProjectGraph(excel As ExcelController)
            ' Same steps for the graph page, whose Graph cells render chart images.
            Dim bookSetting As ExcelBookSetting = _reportSetting.GetBookSetting(ExcelReportTypes.Project)
            Dim sheetSetting As ExcelSheetSetting = bookSetting.GetSheetSetting(ReportPages.Graph)

            SetReportTemplate(excel, bookSetting.ReportType, sheetSetting)

            For Each cellSetting As ExcelCellSetting In sheetSetting.CellList
                SetReportData(excel, cellSetting)
            Next

            SetProgress()
        End Sub

#End Region

#End Region

#Region " Output Summary Report"

        ''' <summary>
        ''' Create a summary report output sheet.
        ''' </summary>
        ''' <param name="path">The specified path.</param>
        ''' <remarks></remarks>
        Private Sub OutputSummaryReport(path As String)
            ' The summary workbook has the same structure as the project one, using the
            ' "XlsTemplateSummary" template and its own five pages.
            Dim templateName As String = _templateSetting.GetBookSetting(ExcelReportTypes.Summary).Name

            Using excel As New ExcelController
                excel.ExcelOpen(String.Format("{0}\{1}", VALRIVIA.Framework.Util.AppUtils.GetAppPath(), VALRIVIA.Framework.Util.AppUtils.GetAppSetting("XlsTemplateSummary")))

                SetProgress()
                ' The five summary pages are filled in a fixed order, and each activates its own
                ' sheet before writing.
                SummaryOperationCost(excel)
                SummaryCapitalCost(excel)
                SummaryPreformanceDetails(excel)
                SummarySchematicGraphs(excel)
                SummaryProjectCost(excel)

                SetProgress(String.Format(SeparateFormat, templateName, Message.GetMessage(StatusMessages(VALRIVIA.Framework.UI.Forms.Control.ProcessState.Writing))))
                excel.ExcelSave(path)

                SetProgress()
            End Using
        End Sub

        ''' <summary>
        ''' Processes the summary report sheet of project report.
        ''' </summary>
        ''' <param name="preview">The flag to including preview.</param>
        ''' <remarks>
        ''' 印刷の処理
        ''' </remarks>
        Private Sub PrintSummaryReport(preview As Boolean)
            ' Printing counterpart of OutputSummaryReport, filling the same pages in the same
            ' order.
            Dim templateName As String = _templateSetting.GetBookSetting(ExcelReportTypes.Summary).Name

            Using excel As New ExcelController
                excel.ExcelOpen(String.Format("{0}\{1}", VALRIVIA.Framework.Util.AppUtils.GetAppPath(), VALRIVIA.Framework.Util.AppUtils.GetAppSetting("XlsTemplateSummary")))

                SetProgress()
                SummaryOperationCost(excel)
                SummaryCapitalCost(excel)
                SummaryPreformanceDetails(excel)
                SummarySchematicGraphs(excel)
                SummaryProjectCost(excel)

                SetProgress(String.Format(SeparateFormat, templateName, Message.GetMessage(StatusMessages(VALRIVIA.Framework.UI.Forms.Control.ProcessState.Writing))))
                excel.Print(preview)
            End Using
        End Sub

#Region " Summary Operation Cost Processing "

        ''' <summary>
        ''' Processes the operation cost sheet of summary report.
        ''' </summary>
        ''' <param name="excel">The ExcelController.</param>
        ''' <remarks></remarks>
        Private Sub SummaryOperationCost(excel As ExcelController)
            ' Operation cost page of the summary book, filled with the same template-then-cells
            ' pattern.
            Dim bookSetting As ExcelBookSetting = _reportSetting.GetBookSetting(ExcelReportTypes.Summary)
            Dim sheetSetting As ExcelSheetSetting = bookSetting.GetSheetSetting(ReportPages.OperationCost)

            SetReportTemplate(excel, bookSetting.ReportType, sheetSetting)

            For Each cellSetting As ExcelCellSetting In sheetSetting.CellList
                SetReportData(excel, cellSetting)
            Next

            SetProgress()
        End Sub

#End Region

#Region " Summary Initial Cost Processing "

        ''' <summary>
        ''' Processes the initial cost sheet of summary report.
        ''' </summary>
        ''' <param name="excel">The ExcelController.</param>
        ''' <remarks></remarks>
        Private Sub SummaryCapitalCost(excel As ExcelController)
            ' Capital cost page, same pattern.
            Dim bookSetting As ExcelBookSetting = _reportSetting.GetBookSetting(ExcelReportTypes.Summary)
            Dim sheetSetting As ExcelSheetSetting = bookSetting.GetSheetSetting(ReportPages.CapitalCost)

            SetReportTemplate(excel, bookSetting.ReportType, sheetSetting)

            For Each cellSetting As ExcelCellSetting In sheetSetting.CellList
                SetReportData(excel, cellSetting)
            Next

            SetProgress()
        End Sub

#End Region

#Region " Summary Preformance Details Processing "

        ''' <summary>
        ''' Processes the preformance details sheet of summary report.
        ''' </summary>
        ''' <param name="excel">The ExcelController.</param>
        ''' <remarks></remarks>
        Private Sub SummaryPreformanceDetails(excel As ExcelController)
            ' Performance details page, same pattern.
            Dim bookSetting As ExcelBookSetting = _reportSetting.GetBookSetting(ExcelReportTypes.Summary)
            Dim sheetSetting As ExcelSheetSetting = bookSetting.GetSheetSetting(ReportPages.PerformanceDetails)

            SetReportTemplate(excel, bookSetting.ReportType, sheetSetting)

            For Each cellSetting As ExcelCellSetting In sheetSetting.CellList
                SetReportData(excel, cellSetting)
            Next

            SetProgress()
        End Sub

#End Region

#Region " Summary Schematic Graph Processing "

        ''' <summary>
        ''' Processes the schematic graph sheet of summary report.
        ''' </summary>
        ''' <param name="excel">The ExcelController.</param>
        ''' <remarks></remarks>
        Private Sub SummarySchematicGraphs(excel As ExcelController)
            ' Schematic graphs page, same pattern.
            Dim bookSetting As ExcelBookSetting = _reportSetting.GetBookSetting(ExcelReportTypes.Summary)
            Dim sheetSetting As ExcelSheetSetting = bookSetting.GetSheetSetting(ReportPages.SchematicGraphs)

            SetReportTemplate(excel, bookSetting.ReportType, sheetSetting)

            For Each cellSetting As ExcelCellSetting In sheetSetting.CellList
                SetReportData(excel, cellSetting)
            Next

            SetProgress()
        End Sub

#End Region

#Region " Summary Project Cost Processing "

        ''' <summary>
        ''' Processes the project cost sheet of summary report.
        ''' </summary>
        ''' <param name="excel">The ExcelController.</param>
        ''' <remarks></remarks>
        Private Sub SummaryProjectCost(excel As ExcelController)
            ' Project cost page, same pattern.
            Dim bookSetting As ExcelBookSetting = _reportSetting.GetBookSetting(ExcelReportTypes.Summary)
            Dim sheetSetting As ExcelSheetSetting = bookSetting.GetSheetSetting(ReportPages.ProjectCost)

            SetReportTemplate(excel, bookSetting.ReportType, sheetSetting)

            For Each cellSetting As ExcelCellSetting In sheetSetting.CellList
                SetReportData(excel, cellSetting)
            Next

            SetProgress()
        End Sub

#End Region

#End Region

#Region " Common Report Processing "

        ''' <summary>
        ''' Gets the unit name of currency (USD or JPY etc...)
        ''' </summary>
        ''' <param name="cell">The specified cell setting.</param>
        ''' <returns>The name of currency unit.</returns>
        ''' <remarks></remarks>
        Private Function GetUnitSetting(cell As ExcelCellSetting) As String
            ' Single-unit form: resolves the cell's primary UnitType through the UnitTypes
            ' overload.
            Return GetUnitSetting(cell, cell.UnitType)
        End Function

        ''' <summary>
        ''' Gets the unit name separating arc.
        ''' </summary>
        ''' <param name="cell">The specified cell setting.</param>
        ''' <param name="twin">The flag setting of unit name is separate or combine.</param>
        ''' <returns>The name of unit.</returns>
        ''' <remarks></remarks>
        Private Function GetUnitSetting(cell As ExcelCellSetting, twin As Boolean) As String
            ' With twin set, both unit types are joined with SeparateFormat, giving text like
            ' "unit1 / unit2". Without it, only the primary unit is returned.
            If twin Then
                Return String.Format(SeparateFormat, GetUnitSetting(cell, cell.UnitType), GetUnitSetting(cell, cell.UnitType2))
            Else
                Return GetUnitSetting(cell, cell.UnitType)
            End If
        End Function

        ''' <summary>
        ''' Gets the unit name.
        ''' </summary>
        ''' <param name="cell">The specified cell setting.</param>
        ''' <param name="targetUnit">The Unit Type of target item.</param>
        ''' <returns>the name of unit type.</returns>
        Private Function GetUnitSetting(cell As ExcelCellSetting, targetUnit As UnitTypes) As String
            ' Temperature, diameter, weight, ability and calorie take their text from the display
            ' settings. Currency uses the configured currency text, Other returns the cell's own
            ' SetText, and any other type yields an empty string.
            Select Case targetUnit
                Case UnitTypes.Temperature
                    Return Settings.DisplayAndUnitSetting.GetUnitText(OtherDisplaySettings.Temperature)
                Case UnitTypes.Diameter
                    Return Settings.DisplayAndUnitSetting.GetUnitText(OtherDisplaySettings.Diameter)
                Case UnitTypes.Weight
                    Return Settings.DisplayAndUnitSetting.GetUnitText(OtherDisplaySettings.Weight)
                Case UnitTypes.Ability
                    Return Settings.DisplayAndUnitSetting.GetUnitText(OtherDisplaySettings.Ability)
                Case UnitTypes.Calorie
                    Return Settings.DisplayAndUnitSetting.GetUnitText(OtherDisplaySettings.Calorie)
                Case UnitTypes.Currency
                    Return Settings.DisplayAndUnitSetting.CurrencySetting
                Case UnitTypes.Other
                    Return cell.SetText
                Case Else
                    Return String.Empty
            End Select
        End Function

        ''' <summary>
        ''' Gets the Text of ResourceCollection.
        ''' </summary>
        ''' <param name="window">The specified windows name.</param>
        ''' <param name="control">The specified control name.</param>
        ''' <returns>The string of text.</returns>
        ''' <remarks></remarks>
        Private Function GetCultureText(window As String, control As String) As String
            ' The lookup key is a resource entity built from the window and control names. An
            ' unknown key yields an empty string, so labels are never Nothing.
            Dim result As VALRIVIA.Framework.Globalization.Localizer.ResourceEntity = _cultureCollection.GetResourceEntity(New VALRIVIA.Framework.Globalization.Localizer.ResourceEntity(window, control))
            If result Is Nothing Then
                Return String.Empty
            Else
                Return result.Text
            End If
        End Function

        ''' <summary>
        ''' Gets the Text of ResourceCollection.
        ''' </summary>
        ''' <param name="window">The specified windows name.</param>
        ''' <param name="control">The specified control name.</param>
        ''' <param name="column">The specified label in which excel column.</param>
        ''' <param name="row">The specified label in which excel row.</param>
        ''' <returns>The string of text.</returns>
        ''' <remarks></remarks>
        Private Function GetCultureText(window As String, control As String, column As String, row As String) As String
            ' Same lookup with column and row parts added to the key, for labels stored per grid
            ' cell.
            Dim result As VALRIVIA.Framework.Globalization.Localizer.ResourceEntity = _cultureCollection.GetResourceEntity(New VALRIVIA.Framework.Globalization.Localizer.ResourceEntity(window, control, column, row))
            If result Is Nothing Then
                Return String.Empty
            Else
                Return result.Text
            End If
        End Function

        ''' <summary>
        ''' Processes to add the graph (image file) in the specified cell area.
        ''' </summary>
        ''' <param name="excel">The ExcelController.</param>
        ''' <param name="cell">The specified cell setting.</param>
        ''' <param name="type">The specified type of graph.</param>
        ''' <remarks></remarks>
        Private Sub SetGraphImage(excel As ExcelController, cell As ExcelCellSetting, type As GraphTypes)

            ' A fresh chart is drawn for each graph cell, so settings from one graph do not carry
            ' over to the next.
            Dim chart As New Steema.TeeChart.TChart
            Dim factory As New UI.Forms.Control.TeeChart.GraphFactory
            ' The localized graph texts use the key "Graph" followed by the numeric graph type.
            ' For example, a type value of 3 looks up "Graph3".
            Dim grapResource As VALRIVIA.Framework.Globalization.Localizer.ResourceEntity =
                _cultureCollection.GetResourceEntity(New VALRIVIA.Framework.Globalization.Localizer.ResourceEntity("Graph", "Graph" & Convert.ToInt32(type).ToString()))

            ' The cell's graph display setting is passed through chart.Tag to the graph class
            ' built by the factory.
            chart.Tag = cell.GraphShowSetting
            ' The factory picks the graph class for the type and draws it with the legend at the
            ' bottom, using the finished calculation, the temperatures and the project data.
            Call factory.GetGraphClass(type, chart,
                       String.Empty, Settings, _CountryInformation,
                       _CityInformation, _Standard,
                       ProjectInformation.EquipmentSelectionConditionsEntity, _
                       _WaterTemperature, ProjectInformation.EquipmentInformationEntity,
                       _Calculation, ProjectInformation.UnitSetting, grapResource).DrawGraphArea(Steema.TeeChart.LegendAlignments.Bottom)

            Dim expData As New Steema.TeeChart.Export.ImageExport(chart.Chart)
            ' The cell's width and height are rounded to whole pixels with RoundHarf at zero
            ' digits.
            Dim newWidth As Integer = Convert.ToInt32(VALRIVIA.Framework.Util.NumberUtils.RoundHarf(cell.SetWidth, 0))
            Dim newHeight As Integer = Convert.ToInt32(VALRIVIA.Framework.Util.NumberUtils.RoundHarf(cell.SetHeight, 0))

            ' The bitmap is only enlarged, never shrunk. A cell 480.6 wide becomes 481 and
            ' replaces a 400-pixel chart width, but a 600-pixel chart keeps its 600.
            If newWidth > chart.Width Then
                expData.Bitmap.Width = newWidth
            End If

            If newHeight > chart.Height Then
                expData.Bitmap.Height = newHeight
            End If

            ' A new Guid gives each temp file a unique name, so two graphs never share one.
            Dim tempPath As String = String.Format("{0}{1}", System.IO.Path.GetTempPath(), Guid.NewGuid().ToString())
            ' The bitmap is written through a temporary file stream and reloaded as an image.
            ' SetImage receives a new Bitmap copied from it, which stays usable after the stream
            ' closes.
            Using stream As System.IO.Stream = System.IO.File.Open(tempPath, System.IO.FileMode.Create)
                Call expData.Bitmap.Save(stream)
                Using image As Drawing.Image = Drawing.Image.FromStream(stream)
                    Call excel.SetImage(cell, New Drawing.Bitmap(image))
                End Using
            End Using

            ' The temp file is deleted only after both Using blocks have closed it.
            Call System.IO.File.Delete(tempPath)
        End Sub

        ''' <summary>
        ''' Processes to add the system image (image file) in the specified cell area.
        ''' </summary>
        ''' <param name="excel">The ExcelController.</param>
        ''' <param name="cell">The specified cell setting.</param>
        ''' <remarks></remarks>
        Private Sub SetSystemImage(excel As ExcelController, cell As ExcelCellSetting)

            ' The drawing control is disposed at the end of this block, after its image has been
            ' placed in the sheet.
            Using metaDraw As New BTIS.MetaDraw.MetaDraw
                ' CreateControl creates the control's handle although the control is never shown,
                ' so it can draw off screen.
                metaDraw.CreateControl()
                ' Sizes are converted with Convert.ToInt32, which rounds halves to even: 100.5
                ' becomes 100 and 101.5 becomes 102. ClientSize is set to the same size.
                metaDraw.Size = New Drawing.Size(Convert.ToInt32(cell.SetWidth), Convert.ToInt32(cell.SetHeight))
                metaDraw.ClientSize = metaDraw.Size
                ' The system drawing is built from the project's equipment and redrawn before it
                ' is saved.
                Dim drawImage As New UI.Forms.Control.MetaDraw.DrawImage(ProjectInformation.EquipmentInformationEntity, metaDraw)
                drawImage.Reflesh()

                ' Same temp-file route as SetGraphImage. Here SetImage receives an extra True
                ' flag.
                Dim tempPath As String = String.Format("{0}{1}", System.IO.Path.GetTempPath(), Guid.NewGuid().ToString())
                Using stream As System.IO.Stream = System.IO.File.Open(tempPath, System.IO.FileMode.Create)
                    drawImage.SaveDrawImage(stream)
                    Using image As Drawing.Image = Drawing.Image.FromStream(stream)
                        Call excel.SetImage(cell, True, New Drawing.Bitmap(image))
                    End Using
                End Using

                Call System.IO.File.Delete(tempPath)
            End Using
        End Sub

        ''' <summary>
        ''' Processes to fill color of Cell in the area of run time.
        ''' </summary>
        ''' <param name="excel">The ExcelController.</param>
        ''' <param name="row">The position of row number in the excel sheet.</param>
        ''' <param name="column">The position of column number in the excel sheet.</param>
        ''' <param name="runTimeType">The type of the run time (heating or cooling)</param>
        ''' <remarks></remarks>
        Private Sub SetRunTime(excel As ExcelController, row As Integer, column As Integer, runTimeType As RunTimeTypes)
            ' The empty list is replaced by the project's list below. An unknown run-time type
            ' returns without touching the sheet.
            Dim runTimes As New List(Of RunInformationEntity)
            Dim color As Drawing.Color = Nothing

            Select Case runTimeType
                ' Heating runs are painted red and cooling runs blue.
                Case RunTimeTypes.Heating
                    runTimes = ProjectInformation.EquipmentSelectionConditionsEntity.HeatingRunTimeList
                    color = Drawing.Color.Red
                Case RunTimeTypes.Cooling
                    runTimes = ProjectInformation.EquipmentSelectionConditionsEntity.CoolingRunTimeList
                    color = Drawing.Color.Blue
                Case Else
                    Return
            End Select

            ' Sheet rows follow the configured week start. With Monday first, DayOfWeek values are
            ' shifted so that Monday is row offset 0 and Sunday is 6.
            If Settings.DisplayAndUnitSetting.GetWeekDisplaySetting() = WeekDisplaySetting.StartMonday Then
                'Start Monday
                For Each runTime As RunInformationEntity In runTimes
                    Dim week As Integer = 0
                    Select Case runTime.SpecifiedDay
                        Case DayOfWeek.Sunday
                            week = 6
                        Case Else
                            ' For example, Wednesday (3) becomes 2 and Saturday (6) becomes 5.
                            week = runTime.SpecifiedDay - 1
                    End Select

                    ' Each entry paints the cell at column + SpecifiedTime and row + week, so a
                    ' Wednesday entry at time 14 lands 14 columns right of and 2 rows below the
                    ' anchor. Entries that are not Run are painted white, which replaces any
                    ' template colour.
                    If runTime.Run = RunTypes.Run Then
                        excel.SetBackColor(column + runTime.SpecifiedTime, row + week, color)
                    Else
                        excel.SetBackColor(column + runTime.SpecifiedTime, row + week, Drawing.Color.White)
                    End If
                Next
            Else
                'Start Sundey
                For Each runTime As RunInformationEntity In runTimes
                    ' With Sunday first, DayOfWeek is used directly as the row offset: Sunday is 0
                    ' and Saturday is 6.
                    If runTime.Run = RunTypes.Run Then
                        excel.SetBackColor(column + runTime.SpecifiedTime, row + runTime.SpecifiedDay, color)
                    Else
                        excel.SetBackColor(column + runTime.SpecifiedTime, row + runTime.SpecifiedDay, Drawing.Color.White)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Processes to fill color of Cell in the area of account time.
        ''' </summary>
        ''' <param name="excel">The ExcelController.</param>
        ''' <param name="row">The position of row number in the excel sheet.</param>
        ''' <param name="column">The position of column number in the excel sheet.</param>
        ''' <remarks></remarks>
        Private Sub SetAccount(excel As ExcelController, row As Integer, column As Integer)
            ' The fill shows whether rates vary: white for stepped accounts and light gray for a
            ' uniform one.
            Dim color As Drawing.Color = Nothing
            Dim week As Integer

            If Settings.ElectricityExpenseSetting.RateChargeTypeSetting.AccountType <> AccountTypes.Uniform Then
                color = Drawing.Color.White
            Else
                color = Drawing.Color.LightGray
            End If

            ' Uses the same week-start mapping as SetRunTime.
            If Settings.DisplayAndUnitSetting.GetWeekDisplaySetting() = WeekDisplaySetting.StartMonday Then
                '月曜始まり
                For Each account As AccountInformationEntity In Settings.ElectricityExpenseSetting.RateChargeTypeSetting.AccountInformationList
                    Select Case account.SpecifiedDay
                        Case DayOfWeek.Sunday
                            week = 6
                        Case Else
                            week = account.SpecifiedDay - 1
                    End Select

                    ' Each slot gets "L", "M" or "H" according to its step. A step outside these
                    ' three writes no letter but is still coloured.
                    Select Case account.AccountStep
                        Case AccountStepTypes.Low
                            excel.SetValue(column + account.SpecifiedTime, row + week, AccountLowChar)
                        Case AccountStepTypes.Middle
                            excel.SetValue(column + account.SpecifiedTime, row + week, AccountMiddleChar)
                        Case AccountStepTypes.High
                            excel.SetValue(column + account.SpecifiedTime, row + week, AccountHighChar)
                    End Select

                    excel.SetBackColor(column + account.SpecifiedTime, row + week, color)
                Next
            Else
                '日曜始まり
                For Each account As AccountInformationEntity In Settings.ElectricityExpenseSetting.RateChargeTypeSetting.AccountInformationList
                    ' With Sunday first, SpecifiedDay is the row offset directly, as in
                    ' SetRunTime.
                    Select Case account.AccountStep
                        Case AccountStepTypes.Low
                            excel.SetValue(column + account.SpecifiedTime, row + account.SpecifiedDay, AccountLowChar)
                        Case AccountStepTypes.Middle
                            excel.SetValue(column + account.SpecifiedTime, row + account.SpecifiedDay, AccountMiddleChar)
                        Case AccountStepTypes.High
                            excel.SetValue(column + account.SpecifiedTime, row + account.SpecifiedDay, AccountHighChar)
                    End Select

                    excel.SetBackColor(column + account.SpecifiedTime, row + account.SpecifiedDay, color)
                Next
            End If
        End Sub

        ''' <summary>
        ''' Processes to mark a CheckBox in the specified type.
        ''' </summary>
        ''' <param name="excel">The ExcelController.</param>
        ''' <param name="row">The position of row number in the excel sheet.</param>
        ''' <param name="column">The position of column number in the excel sheet.</param>
        ''' <param name="valueName">The Project Information of target value.</param>
        ''' <remarks></remarks>
        Private Sub SetCheckBox(excel As ExcelController, row As Integer, column As Integer, valueName As String)
            ' valueName has the form "kind,key", e.g. "condition,PropertyName", "local,DeviceID"
            ' or "io,IoID". The second part must exist, or indexing it throws.
            Dim temp As String() = valueName.Split(","c)
            ' Starts as False, so an unknown kind, or a device or IO the project does not hold,
            ' prints no mark.
            Dim value As Object = False

            Select Case temp(0).ToLowerInvariant()
                Case "condition"
                    ' Reflection reads the named property from the selection conditions.
                    value = VALRIVIA.Framework.Util.ReflectionUtils.GetPropertyValue(temp(1), ProjectInformation.EquipmentSelectionConditionsEntity)
                Case "local"
                    ' Local devices and IOs are looked up in the project's equipment, and their
                    ' UseCheck becomes the mark.
                    Dim device As LocalSupplyDevice = ProjectInformation.EquipmentInformationEntity.GetLocalSupplyDevice(temp(1))
                    If Not device Is Nothing Then
                        value = device.UseCheck
                    End If
                Case "io"
                    Dim io As IoEntity = ProjectInformation.EquipmentInformationEntity.GetIo(temp(1))
                    If Not io Is Nothing Then
                        value = io.UseCheck
                    End If
            End Select

            ' A true value prints "*"; a false value prints an empty string.
            If Convert.ToBoolean(value) Then
                value = CheckString
            Else
                value = String.Empty
            End If
            excel.SetValue(column, row, value)

        End Sub

        ''' <summary>
        ''' Processes to write a info of cooling setting in the specified type.
        ''' </summary>
        ''' <param name="excel">The ExcelController.</param>
        ''' <param name="row">The position of row number in the excel sheet.</param>
        ''' <param name="column">The position of column number in the excel sheet.</param>
        ''' <param name="valueName">The Project Information of target value.</param>
        ''' <remarks></remarks>
        Private Sub SetCoolingSetting(excel As ExcelController, row As Integer, column As Integer, valueName As String)
            ' valueName has the form "PropertyName,mode". The property is written when cooling is
            ' on, and the mode is applied when it is off.
            Dim temp As String() = valueName.Split(","c)

            If ProjectInformation.EquipmentSelectionConditionsEntity.UseCoolingCheck Then
                excel.SetValue(column, row, VALRIVIA.Framework.Util.ReflectionUtils.GetPropertyValue(temp(0), ProjectInformation.EquipmentSelectionConditionsEntity))
            Else
                ' "color" greys out the cell. "clear" empties every non-empty cell in the row from
                ' column 0 to the target column inclusive, so column 5 clears indices 0 to 5. Any
                ' other mode leaves the sheet as it is.
                Select Case temp(1).ToLowerInvariant()
                    Case "color"
                        excel.SetBackColor(column, row, Drawing.Color.LightGray)
                    Case "clear"
                        For index As Integer = 0 To column
                            If Not excel.GetValue(index, row) Is Nothing Then
                                excel.SetValue(index, row, Nothing)
                            End If
                        Next
                End Select
            End If
        End Sub

        ''' <summary>
        ''' Processes to write a device name label of only.
        ''' </summary>
        ''' <param name="excel">The ExcelController.</param>
        ''' <param name="row">The position of row number in the excel sheet.</param>
        ''' <param name="column">The position of column number in the excel sheet.</param>
        ''' <param name="valueName">The Project Information of target value.</param>
        ''' <remarks></remarks>
        Private Sub SetDevicesName(excel As ExcelController, row As Integer, column As Integer, valueName As String)
            ' "local,ID" looks the device up in the unit catalogue, while "io,ID" looks in the
            ' project's equipment. Unknown kinds or IDs write an empty string.
            Dim temp As String() = valueName.Split(","c)
            Dim value As String = String.Empty

            Select Case temp(0).ToLowerInvariant()
                Case "local"
                    Dim device As LocalSupplyDevice = _unitList.GetLocalSupplyDevice(temp(1))
                    If Not device Is Nothing Then
                        ' A device's sub name is preferred, and its unit name is used only when
                        ' the sub name is null or empty.
                        value = If(String.IsNullOrEmpty(device.SubName), device.UnitName, device.SubName)
                    End If
                Case "io"
                    Dim io As IoEntity = ProjectInformation.EquipmentInformationEntity.GetIo(temp(1))
                    If Not io Is Nothing Then
                        value = io.UnitName
                    End If
            End Select

            excel.SetValue(column, row, value)
        End Sub

        ''' <summary>
        ''' Processes to write a cost of price list in the excel sheet.
        ''' </summary>
        ''' <param name="excel">The ExcelController.</param>
        ''' <param name="cell">The cell setting for create to cost price list.</param>
        ''' <remarks></remarks>
        Private Sub SetCostList(excel As ExcelController, cell As ExcelCellSetting)
            ' Writes one numbered row per unit from GetCostList, then a total row beneath. The
            ' cell needs at least eight sub cells, whose columns give the eight table columns:
            ' number, type, name, quantity, equipment, material, install and line total.
            Dim summaryEquipCost As Double = 0
            Dim summaryMaterialCost As Double = 0
            Dim summaryInstallCost As Double = 0
            Dim counter As Integer = 0
            ' Settings are 1-based and the controller is 0-based, so row is the first data row and
            ' row - 1 is the header row above it.
            Dim row As Integer = cell.Row - 1
            Dim excelRow As New List(Of Integer)

            For Each subCell As ExcelCellSetting In cell.SubCells
                excelRow.Add(subCell.Column - 1)
            Next

            ' The cost list also writes type names and quantities onto the project's units as it
            ' builds.
            Dim units As List(Of AbstractUnit) = GetCostList()
            Dim totalName As String

            For Each unit As AbstractUnit In units
                ' From the second unit onward, GetCopyCell is applied across the eight columns of
                ' the row just written before the next row is filled.
                If counter > 0 Then
                    excel.GetCopyCell(excelRow(0), excelRow(7), row + counter - 1)
                End If

                ' Each cost is multiplied by quantity. Equipment cost 1200 with quantity 2 writes
                ' 2400, and the same product is added to the running sum.
                excel.SetValue(excelRow(0), row + counter, counter + 1)
                excel.SetValue(excelRow(1), row + counter, unit.UnitTypeName)
                excel.SetValue(excelRow(2), row + counter, unit.UnitName)
                excel.SetValue(excelRow(3), row + counter, unit.UnitQuantity)
                excel.SetValue(excelRow(4), row + counter, (unit.EquipmentCost * unit.UnitQuantity), Settings.DisplayAndUnitSetting.DigitSetting, GetUnitSetting(cell.SubCells(4)))
                excel.SetValue(excelRow(5), row + counter, (unit.MaterialCost * unit.UnitQuantity), Settings.DisplayAndUnitSetting.DigitSetting, GetUnitSetting(cell.SubCells(5)))
                excel.SetValue(excelRow(6), row + counter, (unit.InstallCost * unit.UnitQuantity), Settings.DisplayAndUnitSetting.DigitSetting, GetUnitSetting(cell.SubCells(6)))

                counter += 1
                summaryEquipCost += (unit.EquipmentCost * unit.UnitQuantity)
                summaryMaterialCost += (unit.MaterialCost * unit.UnitQuantity)
                summaryInstallCost += (unit.InstallCost * unit.UnitQuantity)
            Next

            ' After the last data row the same copy runs once more, ahead of the total row. With
            ' no units this is skipped.
            If counter > 0 Then
                excel.GetCopyCell(excelRow(0), excelRow(7), row + counter - 1)
            End If

            ' The total label is read from the header row's eighth column. That cell must hold a
            ' value, since ToString is called on it.
            totalName = excel.GetValue(excelRow(7), row - 1).ToString()
            ' The total row sits directly below the last unit. With no units it takes the first
            ' data row and all sums are zero.
            excel.SetCenterPosition(excelRow(2), row + counter)
            ' The four-argument copy takes the header row's type-column cell and applies it to the
            ' total row.
            excel.GetCopyCell(excelRow(1), excelRow(1), row - 1, row + counter)
            excel.SetValue(excelRow(2), row + counter, totalName)
            ' The quantity column of the total row shows "-".
            excel.SetValue(excelRow(3), row + counter, BlankString)
            excel.SetValue(excelRow(4), row + counter, summaryEquipCost, Settings.DisplayAndUnitSetting.DigitSetting, GetUnitSetting(cell.SubCells(4)))
            excel.SetValue(excelRow(5), row + counter, summaryMaterialCost, Settings.DisplayAndUnitSetting.DigitSetting, GetUnitSetting(cell.SubCells(5)))
            excel.SetValue(excelRow(6), row + counter, summaryInstallCost, Settings.DisplayAndUnitSetting.DigitSetting, GetUnitSetting(cell.SubCells(6)))
            ' The grand total is the three sums added: 2400 + 300 + 500 gives 3300.
            excel.SetValue(excelRow(7), row + counter, (summaryEquipCost + summaryMaterialCost + summaryInstallCost), Settings.DisplayAndUnitSetting.DigitSetting, GetUnitSetting(cell.SubCells(7)))

            ' Copies the header row's eighth-column cell to each data row, so the line-total
            ' column gets no SetValue of its own. With no units the range runs from row to row - 1
            ' and the loop body never runs.
            For index As Integer = row To (row + counter - 1)
                excel.GetCopyCell(excelRow(7), excelRow(7), row - 1, index)
            Next
        End Sub

        ''' <summary>
        ''' Update a cost information 
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub UpdateUnitCost()
            ' Each cost setting is matched to project units by EquipmentID with a case-sensitive
            ' invariant-culture comparison. When several settings match one unit, the last one in
            ' the list wins.
            Dim equipEntity As EquipmentInformationEntity = ProjectInformation.EquipmentInformationEntity

            For Each unit As UnitCostEntity In Settings.CostSetting.UnitCostSetting.CostSettingList
                Select Case unit.EquipmentType
                    Case UnitCostTypes.HydroUnit
                        If equipEntity.HydroUnit.UnitID.Equals(unit.EquipmentID, StringComparison.InvariantCulture) Then
                            equipEntity.HydroUnit.EquipmentCost = unit.EquipmentCost
                            equipEntity.HydroUnit.MaterialCost = unit.MaterialCost
                            equipEntity.HydroUnit.InstallCost = unit.InstallCost
                        End If
                    Case UnitCostTypes.OutdoorUnit
                        If equipEntity.OutdoorUnit.UnitID.Equals(unit.EquipmentID, StringComparison.InvariantCulture) Then
                            equipEntity.OutdoorUnit.EquipmentCost = unit.EquipmentCost
                            equipEntity.OutdoorUnit.MaterialCost = unit.MaterialCost
                            equipEntity.OutdoorUnit.InstallCost = unit.InstallCost
                        End If
                    Case UnitCostTypes.WaterTank
                        If equipEntity.HotWaterCylinder.UnitID.Equals(unit.EquipmentID, StringComparison.InvariantCulture) Then
                            equipEntity.HotWaterCylinder.EquipmentCost = unit.EquipmentCost
                            equipEntity.HotWaterCylinder.MaterialCost = unit.MaterialCost
                            equipEntity.HotWaterCylinder.InstallCost = unit.InstallCost
                        End If

                    ' An Other cost setting can apply to an IO and to the second remote. Within
                    ' the IO list, only the first matching IO is updated.
                    Case UnitCostTypes.Other
                        For Each io As IoEntity In equipEntity.IoList
                            If io.UnitID.Equals(unit.EquipmentID, StringComparison.InvariantCulture) Then
                                io.EquipmentCost = unit.EquipmentCost
                                io.MaterialCost = unit.MaterialCost
                                io.InstallCost = unit.InstallCost
                                Exit For
                            End If
                        Next

                        If equipEntity.SecondRemote.UnitID.Equals(unit.EquipmentID, StringComparison.InvariantCulture) Then
                            equipEntity.SecondRemote.EquipmentCost = unit.EquipmentCost
                            equipEntity.SecondRemote.MaterialCost = unit.MaterialCost
                            equipEntity.SecondRemote.InstallCost = unit.InstallCost
                        End If

                    ' Only the first local supply device with a matching ID takes the cost.
                    Case UnitCostTypes.LocalSupplyDevice
                        For Each localDevice As LocalSupplyDevice In equipEntity.LocalSupplyDevices
                            If localDevice.UnitID.Equals(unit.EquipmentID, StringComparison.InvariantCulture) Then
                                localDevice.EquipmentCost = unit.EquipmentCost
                                localDevice.MaterialCost = unit.MaterialCost
                                localDevice.InstallCost = unit.InstallCost
                                Exit For
                            End If
                        Next
                End Select
            Next

        End Sub

        ''' <summary>
        ''' Gets the list of costs.
        ''' </summary>
        ''' <returns>The list of cost setting.</returns>
        ''' <remarks></remarks>
        Private Function GetCostList() As List(Of AbstractUnit)
            ' Builds the list in a fixed order: hydro unit, outdoor unit, cylinder, second remote,
            ' then each selected local device followed by its combined devices, extra local supply
            ' entries, selected IOs and finally other units. Listed project units are changed in
            ' place, taking their type label and a quantity of 1.
            Dim result As New List(Of AbstractUnit)
            Dim equipEntity As EquipmentInformationEntity = ProjectInformation.EquipmentInformationEntity

            If equipEntity.HydroUnit.UseCheck Then
                equipEntity.HydroUnit.UnitTypeName = _hydroUnitLabelName
                equipEntity.HydroUnit.UnitQuantity = 1
                result.Add(equipEntity.HydroUnit)
            End If

            If equipEntity.OutdoorUnit.UseCheck Then
                equipEntity.OutdoorUnit.UnitTypeName = _outdoorUnitLabelName
                equipEntity.OutdoorUnit.UnitQuantity = 1
                result.Add(equipEntity.OutdoorUnit)
            End If

            If equipEntity.HotWaterCylinder.UseCheck Then
                equipEntity.HotWaterCylinder.UnitTypeName = _tankUnitLabelName
                equipEntity.HotWaterCylinder.UnitQuantity = 1
                result.Add(equipEntity.HotWaterCylinder)
            End If

            If equipEntity.SecondRemote.UseCheck Then
                equipEntity.SecondRemote.UnitTypeName = _secondRemoteLabelName
                equipEntity.SecondRemote.UnitQuantity = 1
                result.Add(equipEntity.SecondRemote)
            End If

            ' A local device is listed only when it is both in use and flagged to carry cost.
            ' Combined devices found in the equipment follow right after it, and unknown IDs are
            ' skipped.
            For Each local As LocalSupplyDevice In equipEntity.LocalSupplyDevices
                If local.UseCheck AndAlso local.SetCost Then
                    local.UnitTypeName = _deviceLabelName
                    local.UnitQuantity = 1
                    result.Add(local)

                    For Each comDevice As String In local.CombineDevices
                        Dim temp As AbstractUnit = equipEntity.GetUnitData(comDevice)
                        If Not temp Is Nothing Then
                            temp.UnitTypeName = _deviceLabelName
                            temp.UnitQuantity = 1
                            result.Add(temp)
                        End If
                    Next

                End If
            Next

            ' Extra local supply entries become new device objects. They are listed only when a
            ' LocalSupplyDeviceAdd cost setting exists for their ID, and they take their costs
            ' from that setting.
            For Each local As LocalSupplyUnitEntity In Settings.CostSetting.LocalSupplySetting.LocalSupplySettingList
                Dim costSetting As UnitCostEntity = Settings.CostSetting.UnitCostSetting.GetCostSetting(UnitCostTypes.LocalSupplyDeviceAdd, local.EquipmentID)

                If Not costSetting Is Nothing Then
                    Dim addLocal As New LocalSupplyDevice(local.EquipmentID)
                    addLocal.UnitTypeName = _deviceLabelName
                    addLocal.UnitName = local.EquipmentName
                    addLocal.UnitQuantity = 1
                    addLocal.EquipmentCost = costSetting.EquipmentCost
                    addLocal.MaterialCost = costSetting.MaterialCost
                    addLocal.InstallCost = costSetting.InstallCost
                    result.Add(addLocal)
                End If
            Next

            ' IOs follow the same in-use and cost flags as local devices.
            For Each io As IoEntity In equipEntity.IoList
                If io.UseCheck AndAlso io.SetCost Then
                    io.UnitTypeName = _iOsLabelName
                    io.UnitQuantity = 1
                    result.Add(io)
                End If
            Next

            For Each otherUnit As OtherUnitEntity In _unitList.OtherUnits
                ' An other unit is listed only when the equipment combines it at least once. Its
                ' quantity is half the combine count rounded by RoundHarf, so a count of 4 gives
                ' 2.
                Dim combineCount As Integer = equipEntity.GetCombineCount(otherUnit)
                If Not combineCount = 0 Then
                    Dim qty As Integer = Convert.ToInt32(VALRIVIA.Framework.Util.NumberUtils.RoundHarf(combineCount / 2, 0))
                    Dim unitName As String = String.Empty

                    ' Output and input units take the output or input function label, and any
                    ' other kind keeps an empty type name.
                    Select Case otherUnit.OtherUnitType
                        Case OtherUnitTypes.IoOutput
                            unitName = GetCultureText("SelectionDevice", "shtOutputFunction", "H0", "0")
                        Case OtherUnitTypes.IoInput
                            unitName = GetCultureText("SelectionDevice", "shtInputFunction", "H0", "0")
                    End Select

                    ' A unit without an Other cost setting for its ID is left out of the list.
                    Dim costSetting As UnitCostEntity = Settings.CostSetting.UnitCostSetting.GetCostSetting(UnitCostTypes.Other, otherUnit.UnitID)
                    If Not costSetting Is Nothing Then
                        otherUnit.UnitTypeName = unitName
                        otherUnit.UnitQuantity = qty
                        otherUnit.EquipmentCost = costSetting.EquipmentCost
                        otherUnit.MaterialCost = costSetting.MaterialCost
                        otherUnit.InstallCost = costSetting.InstallCost
                        result.Add(otherUnit)
                    End If
                End If
            Next

            Return result

        End Function

#Region " File "

        ''' <summary>
        ''' Processes to set a template of report.
        ''' </summary>
        ''' <param name="excel">The ExcelController.</param>
        ''' <param name="reportType">The type of report.</param>
        ''' <param name="sheetSetting">The setting infomatin of target sheet.</param>
        ''' <remarks></remarks>
        Private Sub SetReportTemplate(excel As ExcelController, reportType As ExcelReportTypes, sheetSetting As ExcelSheetSetting)
            ' The template book is chosen by report type, and its sheet by the layout's
            ' TargetSheet.
            Dim filesetting As ExcelBookSetting = _templateSetting.GetBookSetting(reportType)
            Dim templateSheetSetting As ExcelSheetSetting = filesetting.GetSheetSetting(sheetSetting.TargetSheet)

            ' The sheet name comes from the value attribute of TargetSheet. If the workbook has no
            ' such sheet, an ApplicationException aborts the report through the Try in
            ' OutputReport or PrintReport.
            If excel.GetSheet(VALRIVIA.Framework.Attribute.ValueAttribute.GetValueAttribute(sheetSetting.TargetSheet).ToString()) = False Then
                Throw New ApplicationException()
            End If

            ' Without a template entry for the sheet, the progress shows "BookName / -" and no
            ' headers are written and no rename happens.
            If templateSheetSetting Is Nothing Then
                SetProgress(String.Format(SeparateFormat, filesetting.Name, BlankString))
            Else
                SetProgress(String.Format(SeparateFormat, filesetting.Name, templateSheetSetting.SheetName))
                ' テンプレート読込
                sheetSetting.TemplateList.Sort()

                ' Each template cell is positioned through the layout's SetTemplatePosition, then
                ' written at its 1-based position converted to 0-based.
                For Each listCell As ExcelCellSetting In templateSheetSetting.TemplateList
                    sheetSetting.SetTemplatePosition(listCell)

                    Select Case listCell.ValueType
                        Case ValueTypes.MultiLine
                            ' Multi-line headers join their text list with CR LF into one cell.
                            excel.SetValue(listCell.Column - 1, listCell.Row - 1, String.Join(vbCrLf, listCell.SetTextList.ToArray()))
                        Case ValueTypes.Week
                            ' The week setting's numeric value minus one indexes the text list, so
                            ' a setting of 1 picks the first text.
                            Dim index As Integer = CType(Settings.DisplayAndUnitSetting.GetWeekDisplaySetting(), Integer) - 1
                            excel.SetValue(listCell.Column - 1, listCell.Row - 1, listCell.SetTextList(index))

                        Case ValueTypes.AccountType, ValueTypes.AccountRank
                            ' Same indexing by the account type value, so the text list needs one
                            ' entry per account type value.
                            Dim index As Integer = CType(Settings.ElectricityExpenseSetting.RateChargeTypeSetting.AccountType, Integer) - 1
                            excel.SetValue(listCell.Column - 1, listCell.Row - 1, listCell.SetTextList(index))

                        Case Else
                            excel.SetValue(listCell.Column - 1, listCell.Row - 1, listCell.SetHeader)
                    End Select

                Next

                ' Renames the active sheet to the template's sheet name once all headers are
                ' written.
                excel.ChangeSheetName(templateSheetSetting.SheetName)
            End If
        End Sub

        ''' <summary>
        ''' Processes to write a data from project informaton.
        ''' </summary>
        ''' <param name="excel">The ExcelController.</param>
        ''' <param name="cell">The target cell information to write.</param>
        ''' <remarks></remarks>
        Private Sub SetReportData(excel As ExcelController, cell As ExcelCellSetting)
            ' Settings hold 1-based positions, while the controller takes a 0-based column first,
            ' then the row.
            Dim row As Integer = cell.Row - 1
            Dim column As Integer = cell.Column - 1

            ' Dispatches on what the cell shows: fixed text, a blank, a header, unit text, values
            ' read by reflection from the project or settings, images, or a named Custom value.
            Select Case cell.ValueObject
                Case ValueObjectTypes.SetText
                    excel.SetValue(column, row, cell.SetText)

                Case ValueObjectTypes.Clear
                    excel.SetValue(column, row, String.Empty)

                Case ValueObjectTypes.Header
                    ' Header cells are written as "Label : value", with the localized label first.
                    ' Unknown names write nothing.
                    Select Case cell.ValueName.ToLowerInvariant()
                        Case "projectname"
                            excel.SetValue(column, row, String.Format(HeaderFormat, GetCultureText("ProjectInformation", "lblProjectName"), ProjectInformation.ProjectName))
                        Case "address"
                            excel.SetValue(column, row, String.Format(HeaderFormat, GetCultureText("ProjectInformation", "lblAddress"), ProjectInformation.Address))
                        Case "update"
                            ' The update date is written in the long date format of the current
                            ' thread's culture.
                            excel.SetValue(column, row, String.Format(HeaderFormat, GetCultureText("ProjectInformation", "lblUpdateDate"), ProjectInformation.UpdateDate.ToLongDateString()))
                    End Select

                Case ValueObjectTypes.Unit
                    ' ValueName prefixes are matched case-insensitively. "replace" passes the unit
                    ' with an extra True flag, "twin" joins two unit types, "add" appends the unit
                    ' to SetText, and anything else writes the unit alone.
                    If cell.ValueName.StartsWith("replace", StringComparison.InvariantCultureIgnoreCase) Then
                        excel.SetValue(column, row, GetUnitSetting(cell), True)
                    ElseIf cell.ValueName.StartsWith("twin", StringComparison.InvariantCultureIgnoreCase) Then
                        excel.SetValue(column, row, GetUnitSetting(cell, True))
                    ElseIf cell.ValueName.StartsWith("add", StringComparison.InvariantCultureIgnoreCase) Then
                        excel.SetValue(column, row, String.Format("{0}{1}", cell.SetText, GetUnitSetting(cell)))
                    Else
                        excel.SetValue(column, row, GetUnitSetting(cell))
                    End If

                Case ValueObjectTypes.CheckBox
                    SetCheckBox(excel, row, column, cell.ValueName)

                Case ValueObjectTypes.Cooling
                    SetCoolingSetting(excel, row, column, cell.ValueName)

                Case ValueObjectTypes.Project
                    ' In the reflection cases, ValueName names a property on the chosen object.
                    ' Project, Condition and the four unit cases differ only in that object.
                    excel.SetValue(column, row, VALRIVIA.Framework.Util.ReflectionUtils.GetPropertyValue(cell.ValueName, ProjectInformation))

                Case ValueObjectTypes.Condition
                    excel.SetValue(column, row, VALRIVIA.Framework.Util.ReflectionUtils.GetPropertyValue(cell.ValueName, ProjectInformation.EquipmentSelectionConditionsEntity))

                Case ValueObjectTypes.HydroUnit
                    excel.SetValue(column, row, VALRIVIA.Framework.Util.ReflectionUtils.GetPropertyValue(cell.ValueName, ProjectInformation.EquipmentInformationEntity.HydroUnit))

                Case ValueObjectTypes.OutdoorUnit
                    excel.SetValue(column, row, VALRIVIA.Framework.Util.ReflectionUtils.GetPropertyValue(cell.ValueName, ProjectInformation.EquipmentInformationEntity.OutdoorUnit))

                Case ValueObjectTypes.WaterCylinder
                    excel.SetValue(column, row, VALRIVIA.Framework.Util.ReflectionUtils.GetPropertyValue(cell.ValueName, ProjectInformation.EquipmentInformationEntity.HotWaterCylinder))

                Case ValueObjectTypes.Remote
                    excel.SetValue(column, row, VALRIVIA.Framework.Util.ReflectionUtils.GetPropertyValue(cell.ValueName, ProjectInformation.EquipmentInformationEntity.SecondRemote))

                Case ValueObjectTypes.Devices
                    ' Device and IO names follow the "kind,ID" form handled in SetDevicesName.
                    SetDevicesName(excel, row, column, cell.ValueName)

                Case ValueObjectTypes.Graph
                    ' The cell's own GraphType chooses which chart is rendered into its area.
                    SetGraphImage(excel, cell, cell.GraphType)

                Case ValueObjectTypes.SystemImage
                    SetSystemImage(excel, cell)

                Case ValueObjectTypes.RateCharge
                    ' Rate values are written with the display digit setting and right-aligned.
                    excel.SetValue(column, row, VALRIVIA.Framework.Util.ReflectionUtils.GetPropertyValue(cell.ValueName, Settings.ElectricityExpenseSetting.RateChargeTypeSetting), Settings.DisplayAndUnitSetting.DigitSetting)
                    excel.SetRightPosition(column, row)

                Case ValueObjectTypes.FuelElectricity
                    ' Electricity is always written. A currency cell gets the display digit
                    ' setting, and other cells get the raw value.
                    If cell.UnitType = UnitTypes.Currency Then
                        excel.SetValue(column, row, VALRIVIA.Framework.Util.ReflectionUtils.GetPropertyValue(cell.ValueName, Settings.OtherFuelSetting.Electricity), Settings.DisplayAndUnitSetting.DigitSetting)
                    Else
                        excel.SetValue(column, row, VALRIVIA.Framework.Util.ReflectionUtils.GetPropertyValue(cell.ValueName, Settings.OtherFuelSetting.Electricity))
                    End If

                Case ValueObjectTypes.FuelGas
                    ' Each other fuel is written only when it is enabled; otherwise "-" is written
                    ' right-aligned. Oil, wood, coal and pellets below follow the same pattern.
                    If Settings.OtherFuelSetting.Gas.UseCheck Then
                        If cell.UnitType = UnitTypes.Currency Then
                            excel.SetValue(column, row, VALRIVIA.Framework.Util.ReflectionUtils.GetPropertyValue(cell.ValueName, Settings.OtherFuelSetting.Gas), Settings.DisplayAndUnitSetting.DigitSetting)
                        Else
                            excel.SetValue(column, row, VALRIVIA.Framework.Util.ReflectionUtils.GetPropertyValue(cell.ValueName, Settings.OtherFuelSetting.Gas))
                        End If
                    Else
                        excel.SetValue(column, row, BlankString)
                        excel.SetRightPosition(column, row)
                    End If

                Case ValueObjectTypes.FuelOil
                    If Settings.OtherFuelSetting.Oil.UseCheck Then
                        If cell.UnitType = UnitTypes.Currency Then
                            excel.SetValue(column, row, VALRIVIA.Framework.Util.ReflectionUtils.GetPropertyValue(cell.ValueName, Settings.OtherFuelSetting.Oil), Settings.DisplayAndUnitSetting.DigitSetting)
                        Else
                            excel.SetValue(column, row, VALRIVIA.Framework.Util.ReflectionUtils.GetPropertyValue(cell.ValueName, Settings.OtherFuelSetting.Oil))
                        End If
                    Else
                        excel.SetValue(column, row, BlankString)
                        excel.SetRightPosition(column, row)
                    End If

                Case ValueObjectTypes.FuelWood
                    If Settings.OtherFuelSetting.Wood.UseCheck Then
                        If cell.UnitType = UnitTypes.Currency Then
                            excel.SetValue(column, row, VALRIVIA.Framework.Util.ReflectionUtils.GetPropertyValue(cell.ValueName, Settings.OtherFuelSetting.Wood), Settings.DisplayAndUnitSetting.DigitSetting)
                        Else
                            excel.SetValue(column, row, VALRIVIA.Framework.Util.ReflectionUtils.GetPropertyValue(cell.ValueName, Settings.OtherFuelSetting.Wood))
                        End If
                    Else
                        excel.SetValue(column, row, BlankString)
                        excel.SetRightPosition(column, row)
                    End If

                Case ValueObjectTypes.FuelCoal
                    If Settings.OtherFuelSetting.Coal.UseCheck Then
                        If cell.UnitType = UnitTypes.Currency Then
                            excel.SetValue(column, row, VALRIVIA.Framework.Util.ReflectionUtils.GetPropertyValue(cell.ValueName, Settings.OtherFuelSetting.Coal), Settings.DisplayAndUnitSetting.DigitSetting)
                        Else
                            excel.SetValue(column, row, VALRIVIA.Framework.Util.ReflectionUtils.GetPropertyValue(cell.ValueName, Settings.OtherFuelSetting.Coal))
                        End If
                    Else
                        excel.SetValue(column, row, BlankString)
                        excel.SetRightPosition(column, row)
                    End If

                Case ValueObjectTypes.FuelPellet
                    If Settings.OtherFuelSetting.WoodPellets.UseCheck Then
                        If cell.UnitType = UnitTypes.Currency Then
                            excel.SetValue(column, row, VALRIVIA.Framework.Util.ReflectionUtils.GetPropertyValue(cell.ValueName, Settings.OtherFuelSetting.WoodPellets), Settings.DisplayAndUnitSetting.DigitSetting)
                        Else
                            excel.SetValue(column, row, VALRIVIA.Framework.Util.ReflectionUtils.GetPropertyValue(cell.ValueName, Settings.OtherFuelSetting.WoodPellets))
                        End If
                    Else
                        excel.SetValue(column, row, BlankString)
                        excel.SetRightPosition(column, row)
                    End If

                Case ValueObjectTypes.Custom
                    Select Case cell.ValueName.ToLowerInvariant()
                        ' The "estiacost" group adapts its sub cells to the account type before
                        ' writing them. Uniform and TwoSteps turn some sub cells into fixed text,
                        ' and each step count takes the text at index 0, 1 or 2. These changes are
                        ' made on the shared settings objects and stay in place for later runs.
                        Case "estiacost"
                            Select Case Settings.ElectricityExpenseSetting.RateChargeTypeSetting.AccountType
                                Case AccountTypes.Uniform
                                    cell.SubCells(0).ValueName = cell.SubCells(0).SetTextList(0)
                                    cell.SubCells(1).ValueObject = ValueObjectTypes.SetText
                                    cell.SubCells(1).SetText = cell.SubCells(1).SetTextList(0)
                                    cell.SubCells(2).ValueObject = ValueObjectTypes.SetText
                                    cell.SubCells(2).SetText = cell.SubCells(2).SetTextList(0)
                                Case AccountTypes.TwoSteps
                                    cell.SubCells(0).ValueName = cell.SubCells(0).SetTextList(1)
                                    cell.SubCells(2).ValueName = cell.SubCells(2).SetTextList(1)
                                    cell.SubCells(1).ValueObject = ValueObjectTypes.SetText
                                    cell.SubCells(1).SetText = cell.SubCells(1).SetTextList(1)
                                Case AccountTypes.ThreeSteps
                                    cell.SubCells(0).ValueName = cell.SubCells(0).SetTextList(2)
                                    cell.SubCells(1).ValueName = cell.SubCells(1).SetTextList(2)
                                    cell.SubCells(2).ValueName = cell.SubCells(2).SetTextList(2)
                            End Select

                            ' Each adapted sub cell is then written through this same method, so a
                            ' sub cell can itself be any value kind.
                            For Each subcell As ExcelCellSetting In cell.SubCells
                                SetReportData(excel, subcell)
                            Next


                        Case "energycostelectricityunit"
                            ' The "unit" variant adds the currency text; the plain variant writes
                            ' the amount with digits only.
                            excel.SetValue(column, row, Calculation.GetElectricityBill(), Settings.DisplayAndUnitSetting.DigitSetting, Settings.DisplayAndUnitSetting.CurrencySetting)
                        Case "energycostelectricity"
                            excel.SetValue(column, row, Calculation.GetElectricityBill(), Settings.DisplayAndUnitSetting.DigitSetting)
                        Case "energycostelectricityheating"
                            excel.SetValue(column, row, Calculation.GetHeatingElectricityBill(), Settings.DisplayAndUnitSetting.DigitSetting)
                        Case "energycostelectricitycooling"
                            ' Cooling figures are written only when cooling is used; otherwise the
                            ' cell shows "-". The capacity, COP and power cases below follow the
                            ' same rule.
                            If ProjectInformation.EquipmentSelectionConditionsEntity.UseCoolingCheck Then
                                excel.SetValue(column, row, Calculation.GetCoolingElectricityBill(), Settings.DisplayAndUnitSetting.DigitSetting)
                            Else
                                excel.SetValue(column, row, BlankString)
                            End If
                        Case "energycostgas"
                            ' Other-fuel energy costs come from the display calculator, and the
                            ' fuel type chooses which one.
                            excel.SetValue(column, row, _resultCalculate.GetEnergyCostOtherFuelFormat(FuelCostTypes.Gas), Settings.DisplayAndUnitSetting.DigitSetting)
                        Case "energycostoil"
                            excel.SetValue(column, row, _resultCalculate.GetEnergyCostOtherFuelFormat(FuelCostTypes.Oil), Settings.DisplayAndUnitSetting.DigitSetting)
                        Case "energycostwood"
                            excel.SetValue(column, row, _resultCalculate.GetEnergyCostOtherFuelFormat(FuelCostTypes.Wood), Settings.DisplayAndUnitSetting.DigitSetting)
                        Case "energycostcoal"
                            excel.SetValue(column, row, _resultCalculate.GetEnergyCostOtherFuelFormat(FuelCostTypes.Coal), Settings.DisplayAndUnitSetting.DigitSetting)
                        Case "energycostpellet"
                            excel.SetValue(column, row, _resultCalculate.GetEnergyCostOtherFuelFormat(FuelCostTypes.WoodPellets), Settings.DisplayAndUnitSetting.DigitSetting)
                        Case "runningcostelectricity"
                            ' SetText holds the billing flag as Boolean text such as "True" or
                            ' "False". Any other text makes Convert.ToBoolean throw, which aborts
                            ' the report.
                            Dim billing As Boolean = Convert.ToBoolean(cell.SetText)
                            excel.SetValue(column, row, _resultCalculate.GetRunningCostYears(FuelCostTypes.Electricity, billing), Settings.DisplayAndUnitSetting.DigitSetting)
                        Case "runningcostgas"
                            Dim billing As Boolean = Convert.ToBoolean(cell.SetText)
                            excel.SetValue(column, row, _resultCalculate.GetRunningCostYears(FuelCostTypes.Gas, billing), Settings.DisplayAndUnitSetting.DigitSetting)
                        Case "runningcostoil"
                            Dim billing As Boolean = Convert.ToBoolean(cell.SetText)
                            excel.SetValue(column, row, _resultCalculate.GetRunningCostYears(FuelCostTypes.Oil, billing), Settings.DisplayAndUnitSetting.DigitSetting)
                        Case "runningcostwood"
                            Dim billing As Boolean = Convert.ToBoolean(cell.SetText)
                            excel.SetValue(column, row, _resultCalculate.GetRunningCostYears(FuelCostTypes.Wood, billing), Settings.DisplayAndUnitSetting.DigitSetting)
                        Case "runningcostcoal"
                            Dim billing As Boolean = Convert.ToBoolean(cell.SetText)
                            excel.SetValue(column, row, _resultCalculate.GetRunningCostYears(FuelCostTypes.Coal, billing), Settings.DisplayAndUnitSetting.DigitSetting)
                        Case "runningcostpellet"
                            Dim billing As Boolean = Convert.ToBoolean(cell.SetText)
                            excel.SetValue(column, row, _resultCalculate.GetRunningCostYears(FuelCostTypes.WoodPellets, billing), Settings.DisplayAndUnitSetting.DigitSetting)
                        Case "nightsetback"
                            ' The template cell holds two comma-separated variants, e.g. "X,Y": X
                            ' is kept when night setback is on and Y otherwise. With fewer than
                            ' two parts the cell is left as it is.
                            Dim temp As String() = excel.GetValue(column, row).ToString().Split(","c)
                            If temp.Length < 2 Then
                                Return
                            End If

                            If ProjectInformation.EquipmentSelectionConditionsEntity.NightSetBackCheck Then
                                excel.SetValue(column, row, temp(0))
                            Else
                                excel.SetValue(column, row, temp(1))
                            End If
                        Case "startheatingtime"
                            ' Run times paint a day-by-time grid anchored at this cell.
                            SetRunTime(excel, row, column, RunTimeTypes.Heating)
                        Case "startcoolingtime"
                            SetRunTime(excel, row, column, RunTimeTypes.Cooling)
                        Case "capacityrequirement"
                            ' Capacity and power values use one decimal place through NumberDigit,
                            ' while COP values use two.
                            excel.SetValue(column, row, _resultCalculate.GetCapacityRequirement(), NumberDigit)
                        Case "capacityrequirementheating"
                            excel.SetValue(column, row, _resultCalculate.GetCapacityRequirementHeating(), NumberDigit)
                        Case "capacityrequirementcooling"
                            If ProjectInformation.EquipmentSelectionConditionsEntity.UseCoolingCheck Then
                                excel.SetValue(column, row, _resultCalculate.GetCapacityRequirementCooling(), NumberDigit)
                            Else
                                excel.SetValue(column, row, BlankString)
                            End If
                        Case "capacitycoveredhp"
                            excel.SetValue(column, row, _resultCalculate.GetCapacityCoveredHP(), NumberDigit)
                        Case "seasonalcop"
                            excel.SetValue(column, row, _resultCalculate.GetSeasonalCOP(), 2)
                        Case "seasonalcopheating"
                            excel.SetValue(column, row, _resultCalculate.GetSeasonalCOPHeating(), 2)
                        Case "seasonalcopcooling"
                            If ProjectInformation.EquipmentSelectionConditionsEntity.UseCoolingCheck Then
                                excel.SetValue(column, row, _resultCalculate.GetSeasonalCOPCooling(), 2)
                            Else
                                excel.SetValue(column, row, BlankString)
                            End If
                        Case "powerconsumption"
                            excel.SetValue(column, row, _resultCalculate.GetPowerConsumption(), NumberDigit)
                        Case "powerconsumptionheating"
                            excel.SetValue(column, row, _resultCalculate.GetPowerConsumptionHeating(), NumberDigit)
                        Case "powerconsumptioncooling"
                            If ProjectInformation.EquipmentSelectionConditionsEntity.UseCoolingCheck Then
                                excel.SetValue(column, row, _resultCalculate.GetPowerConsumptionCooling(), NumberDigit)
                            Else
                                excel.SetValue(column, row, BlankString)
                            End If
                        Case "account"
                            ' The "account" group works like "estiacost": Uniform clears sub cells
                            ' 2 to 5, TwoSteps clears 4 and 5, and ThreeSteps keeps all of them.
                            ' The kept sub cells take their names from the text list at the
                            ' matching index.
                            Select Case Settings.ElectricityExpenseSetting.RateChargeTypeSetting.AccountType
                                Case AccountTypes.Uniform
                                    cell.SubCells(0).ValueName = cell.SubCells(0).SetTextList(0)
                                    cell.SubCells(2).ValueObject = ValueObjectTypes.Clear
                                    cell.SubCells(3).ValueObject = ValueObjectTypes.Clear
                                    cell.SubCells(4).ValueObject = ValueObjectTypes.Clear
                                    cell.SubCells(5).ValueObject = ValueObjectTypes.Clear
                                Case AccountTypes.TwoSteps
                                    cell.SubCells(0).ValueName = cell.SubCells(0).SetTextList(1)
                                    cell.SubCells(2).ValueName = cell.SubCells(2).SetTextList(1)
                                    cell.SubCells(4).ValueObject = ValueObjectTypes.Clear
                                    cell.SubCells(5).ValueObject = ValueObjectTypes.Clear
                                Case AccountTypes.ThreeSteps
                                    cell.SubCells(0).ValueName = cell.SubCells(0).SetTextList(2)
                                    cell.SubCells(2).ValueName = cell.SubCells(2).SetTextList(2)
                                    cell.SubCells(4).ValueName = cell.SubCells(4).SetTextList(2)
                            End Select

                            ' The adapted sub cells are then written recursively, and cleared ones
                            ' become empty strings.
                            For Each subcell As ExcelCellSetting In cell.SubCells
                                SetReportData(excel, subcell)
                            Next

                        Case "startratecharge"
                            ' Rate-charge steps are marked on a grid anchored at this cell.
                            SetAccount(excel, row, column)
                        Case "costlist"
                            ' The cost table grows downward from this cell's row, one row per
                            ' listed unit plus a total row.
                            SetCostList(excel, cell)

                    End Select

            End Select

        End Sub

#End Region

#End Region

#Region " Delegate "

        ' /// <summary>
        ' /// Delegate function of OutputReport for asynchronous.
        ' /// </summary>
        Private Delegate Sub OutputReportDelegate(outputPath As String)

        ' /// <summary>
        ' /// Delegate function of PrintReport for asynchronous.
        ' /// </summary>
        Private Delegate Sub PrintReportDelegate(preview As Boolean)

#End Region

    End Class

End Namespace
