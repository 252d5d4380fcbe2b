Imports System.Drawing.Printing
Imports System.IO
Imports System.Threading
Imports Midarel.SSS.Entity.ProjectGroup
Imports NPOI.HSSF.UserModel
Imports VALRIVIA.Framework.UI.Forms.Control

''' <summary>
''' This class runs in the forms collection with the other window tests, one test at a time.
''' </summary>
<Collection("forms")>
Public Class ReportTests

    ''' <summary>
    ''' xUnit creates a new instance for every test, so the recorded states, the last progress and
    ''' the completion signal start empty in each test.
    ''' </summary>
    Private ReadOnly _states As New List(Of ProcessStateChangedEventArgs)
    Private _percentage As Integer
    Private ReadOnly _done As New ManualResetEventSlim()

    ''' <summary>A project with catalogue units as equipment selection leaves it, and its report controller built as MainWindow builds it.</summary>
    Private Function NewReport(main As MainWindow, reportType As Integer, Optional cooling As Boolean = True) As Controller.ReportController
        ' The outdoor unit OU08 and the hydro unit HU08A are read from the unit list and checked,
        ' and one run hour, Monday 6 h, is set.
        Dim units As New Manager.UnitManager(main.CultureEntity.Name)
        units.Read()
        Dim project As New ProjectFileEntity() With {.ProjectName = "Plant A", .UserName = "Jones"}
        With project.EquipmentSelectionConditionsEntity
            .Country = "UK" : .City = "London" : .RequiredCapacity = 8 : .UseCoolingCheck = cooling
            .HeatingRunTimeList.Add(New RunInformationEntity(DayOfWeek.Monday, 6) With {.Run = RunTypes.Run})
        End With
        With project.EquipmentInformationEntity
            .OutdoorUnit = units.UnitList.GetOutdoorUnit("OU08") : .OutdoorUnit.UseCheck = True
            .HydroUnit = units.UnitList.GetHydroUnit("HU08A") : .HydroUnit.UseCheck = True
        End With
        ' An empty history is given before Show, and the controller receives the window's
        ' settings, messages, countries and constants, along with a clone of its resources.
        main.HistoryList = New ProjectListEntity()
        main.Show()
        Dim report As New Controller.ReportController(main.CultureEntity.Name, project, main.Settings, main.MessageManager, reportType,
            main.CountryInformationCollection, main.Constants, main.CoefficientCorrects, main.ControlManager.Resource.Clone())
        ' State messages are given by number: completion reports message 1 and an error reports
        ' message 42, which the tests compare with the message manager.
        report.StatusMessages = New Dictionary(Of ProcessState, Integer) From {{ProcessState.Writing, 3}, {ProcessState.CompleteReport, 1}, {ProcessState.ErrorReport, 42}}
        ' Each state change is recorded and releases the wait used with the asynchronous Begin
        ' methods.
        AddHandler report.ProcessStateChanged, Sub(s, e)
                                                   _states.Add(e)
                                                   _done.Set()
                                               End Sub
        AddHandler report.ProgressChanged, Sub(s, e) _percentage = e.Percentage
        Return report
    End Function

    Private Shared Function NewFolder() As String
        ' A fresh folder named by a new GUID keeps each test's files apart.
        Return Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())).FullName
    End Function

    Private Shared Function Book(folder As String, name As String) As HSSFWorkbook
        ' Each workbook is named by the report name, an underscore and the project name.
        Using s As Stream = File.OpenRead(Path.Combine(folder, name & "_Plant A.xls"))
            Return New HSSFWorkbook(s)
        End Using
    End Function

    Private Shared Function Text(book As HSSFWorkbook, sheet As String, cell As String) As String
        Dim ref As New NPOI.SS.Util.CellReference(cell)
        ' DataFormatter returns the cell as its displayed text, so numbers and blanks are compared
        ' as strings.
        Return New NPOI.SS.UserModel.DataFormatter().FormatCellValue(book.GetSheet(sheet).GetRow(ref.Row).GetCell(ref.Col))
    End Function

    Private Shared Function Pictures(book As HSSFWorkbook, sheet As String) As List(Of HSSFClientAnchor)
        ' Each picture's client anchor gives the cells it spans.
        Return CType(book.GetSheet(sheet).DrawingPatriarch, HSSFPatriarch).Children.OfType(Of HSSFPicture)().Select(Function(p) CType(p.Anchor, HSSFClientAnchor)).ToList()
    End Function

    <Fact>
    Public Sub OutputWritesTheProjectAndSummaryWorkbooks()
        Dim folder As String = NewFolder()
        Using main As MainWindow = TestForms.Prepare(Of MainWindow)()
            ' Report type 0 writes both workbooks in the background, and the test waits up to 60
            ' seconds for exactly one state change, the completion.
            NewReport(main, 0).BeginOutputReport(folder)
            Assert.True(_done.Wait(60000))
            Assert.Equal(ProcessState.CompleteReport, _states.Single().State)
            Assert.Equal(main.MessageManager.GetMessage(1), _states.Single().Message)
        End Using

        Dim project As HSSFWorkbook = Book(folder, "Project")
        Assert.Equal({"Customer", "Equipment selection", "Equipment information", "Equipment cost", "Graphs"}, Enumerable.Range(0, 5).Select(Function(i) project.GetSheetName(i)))
        Assert.Equal("Plant A", Text(project, "Customer", "C3"))
        Assert.Equal("London", Text(project, "Customer", "C13"))
        Assert.Equal("Project name : Plant A", Text(project, "Equipment selection", "F1"))
        ' Monday 6 h of the heating run time is painted
        Assert.Equal(NPOI.SS.UserModel.FillPattern.SolidForeground, project.GetSheet("Equipment selection").GetRow(15).GetCell(8).CellStyle.FillPattern)
        Assert.Equal("Hydro unit 8 kW / 3 kW heater", Text(project, "Equipment cost", "C4"))
        Assert.Equal("Outdoor unit", Text(project, "Equipment cost", "B5"))
        Assert.Equal("Total", Text(project, "Equipment cost", "C6"))
        ' The total row holds the sum of the four cost amounts, 6000.
        Assert.Equal(2000 + 350 + 3100 + 550, project.GetSheet("Equipment cost").GetRow(5).GetCell(7).NumericCellValue)
        ' the graphs fill the cell areas they are set in (640 x 300 px from A3, A23, ...)
        Assert.Equal({2, 22, 42, 62}, Pictures(project, "Graphs").Select(Function(a) a.Row1))
        Assert.All(Pictures(project, "Graphs"), Sub(a) Assert.InRange(a.Col2, 8, 10))
        Assert.Equal(23, Pictures(project, "Equipment information").Single().Row1)

        Dim summary As HSSFWorkbook = Book(folder, "Summary")
        Assert.Equal("Performance details", summary.GetSheetName(2))
        Assert.Equal("Capacity requirement [kWh]", Text(summary, "Performance details", "A3"))
        Assert.True(Double.Parse(Text(summary, "Performance details", "C4")) > 0)
        Assert.Equal("Uniform rate", Text(summary, "Operation cost", "C12"))
        Assert.Equal(4, Pictures(summary, "Schematic graphs").Count)
    End Sub

    <Fact>
    Public Sub PrintEndsWithCompletionOrWithoutAPrinterWithTheErrorMessage()
        Using main As MainWindow = TestForms.Prepare(Of MainWindow)()
            ' The outcome depends on the machine: with no printer installed, printing ends with
            ' InvalidPrinterException and message 42.
            NewReport(main, 1).BeginPrintReport(False)
            Assert.True(_done.Wait(60000))
            If PrinterSettings.InstalledPrinters.Count = 0 Then
                Assert.Equal(ProcessState.ErrorReport, _states.Single().State)
                Assert.IsType(Of InvalidPrinterException)(_states.Single().Exception)
                Assert.Equal(main.MessageManager.GetMessage(42), _states.Single().Message)
            Else
                Assert.Equal(ProcessState.CompleteReport, _states.Single().State)
            End If
        End Using
    End Sub

    <Fact>
    Public Sub OutputToAnUnwritableFolderEndsWithTheErrorMessage()
        Using main As MainWindow = TestForms.Prepare(Of MainWindow)()
            ' OutputReport runs synchronously, so its single error state is recorded before the
            ' asserts run; a folder that does not exist gives an IOException.
            NewReport(main, 0).OutputReport(Path.Combine(NewFolder(), "missing"))
            Assert.Equal(ProcessState.ErrorReport, _states.Single().State)
            Assert.IsAssignableFrom(Of IOException)(_states.Single().Exception)
            Assert.Equal(main.MessageManager.GetMessage(42), _states.Single().Message)
        End Using
    End Sub

    <Theory>
    <InlineData(1, "Project", "Summary")>
    <InlineData(2, "Summary", "Project")>
    Public Sub TheReportTypeChoosesOneWorkbookAndTheProgressEndsAtItsMaximum(reportType As Integer, written As String, notWritten As String)
        Dim folder As String = NewFolder()
        Using main As MainWindow = TestForms.Prepare(Of MainWindow)()
            Dim report As Controller.ReportController = NewReport(main, reportType)
            report.OutputReport(folder)
            ' Type 1 writes only the Project workbook and type 2 only the Summary workbook, and
            ' the last progress reported equals MaxOutputProcess.
            Assert.Equal(report.MaxOutputProcess, _percentage)
        End Using
        Assert.True(File.Exists(Path.Combine(folder, written & "_Plant A.xls")))
        Assert.False(File.Exists(Path.Combine(folder, notWritten & "_Plant A.xls")))
    End Sub

    <Fact>
    Public Sub WithoutCoolingTheCoolingValuesAreBlankedGreyedOrCleared()
        Dim folder As String = NewFolder()
        Using main As MainWindow = TestForms.Prepare(Of MainWindow)()
            ' Without cooling, the project workbook blanks the cooling cells and gives C11 a solid
            ' fill, and the summary shows a dash for the cooling values.
            NewReport(main, 0, cooling:=False).OutputReport(folder)
        End Using
        Dim project As HSSFWorkbook = Book(folder, "Project")
        Assert.Equal("", Text(project, "Equipment selection", "C10"))
        Assert.Equal(NPOI.SS.UserModel.FillPattern.SolidForeground, project.GetSheet("Equipment selection").GetRow(10).GetCell(2).CellStyle.FillPattern)
        Assert.Equal("", Text(project, "Equipment selection", "A12"))
        Dim summary As HSSFWorkbook = Book(folder, "Summary")
        Assert.Equal("-", Text(summary, "Performance details", "C5"))
        Assert.Equal("-", Text(summary, "Operation cost", "C5"))
    End Sub

End Class
