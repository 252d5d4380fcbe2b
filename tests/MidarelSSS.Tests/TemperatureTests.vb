Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Midarel.SSS.Controller
Imports VALRIVIA.Framework.UI.Forms.Control
Imports VALRIVIA.Framework.Util

''' <summary>
''' Shares the "forms" collection with the settings tests, so these window tests do not run in
''' parallel with them.
''' </summary>
<Collection("forms")>
Public Class TemperatureTests
    Implements IDisposable

    ' Import writes the country file of the test bin folder; it is put back after each test.
    Private ReadOnly _countryFile As String = Path.Combine(AppUtils.GetAppPath(), AppUtils.GetAppSetting("CountryInformation").Replace("\"c, Path.DirectorySeparatorChar))
    ''' <summary>
    ''' Read when the instance is created, that is before each test, and written back by Dispose, so
    ''' an import in one test never reaches another.
    ''' </summary>
    Private ReadOnly _saved As Byte() = File.ReadAllBytes(_countryFile)

    Public Sub Dispose() Implements IDisposable.Dispose
        File.WriteAllBytes(_countryFile, _saved)
    End Sub

    ''' <summary>Starts the controller as the forms do (events through the form) and waits for its end state.</summary>
    Private Shared Function Run(form As BaseWindow, start As Action(Of TemperatureController)) As ProcessStateChangedEventArgs
        Dim result As ProcessStateChangedEventArgs = Nothing
        ' With the form as SynchronizingObject, the controller raises its events through the form,
        ' so the handler runs on the UI thread.
        Dim controller As New TemperatureController(form.CountryInformationCollection, form.MessageManager) With {.SynchronizingObject = form}
        ' Keeps the arguments of the reported event; the loop below stops at the first one.
        AddHandler controller.ProcessStateChanged, Sub(s, e) result = e
        start(controller)
        ' DoEvents pumps the messages that carry the controller's events. After 60 seconds without
        ' one, Nothing is returned and the caller fails on it.
        Dim limit As Date = Now.AddSeconds(60)
        Do While result Is Nothing AndAlso Now < limit
            Application.DoEvents()
        Loop
        Return result
    End Function

    ''' <summary>The shipped template with its DBT column filled in, saved under a temporary name.</summary>
    Private Shared Function MakeFile(temperatures As IEnumerable(Of Double)) As String
        ' Every call uses the same temporary name, so each file replaces the previous one.
        Dim name As String = Path.Combine(Path.GetTempPath(), "temperature-import.xls")
        Using excel As New ExcelController()
            excel.ExcelOpen(String.Format("{0}\{1}", AppUtils.GetAppPath(), AppUtils.GetAppSetting("XlsTemplateTemperature")))
            excel.SetValues(1, 3, temperatures.Select(Function(t) t.ToString()).ToArray())
            excel.ExcelSave(name)
        End Using
        Return name
    End Function

    Private Shared Function Hours(city As Entity.CalculationGroup.CityInformationEntity) As IEnumerable(Of String)
        ' Turns each hourly entry into text such as "12/31 24h 1.5" so whole series compare as
        ' string sequences.
        Return city.Temperature.Select(Function(t) String.Format("{0}/{1} {2}h {3}", t.Month, t.Day, t.Hour, t.Temperature))
    End Function

    <Fact>
    Public Sub ImportAddsTheCityToTheCountryFileAndReplacesItOnReimport()
        Using form As TemperatureImport = TestForms.Prepare(Of TemperatureImport)()
            form.Show()
            ' 8760 hourly values, cycling from -9.5 to 29.5 (i Mod 40 - 9.5).
            Dim e = Run(form, Sub(c) c.BeginImport("Testland", "Testcity", MakeFile(Enumerable.Range(0, 8760).Select(Function(i) i Mod 40 - 9.5))))
            Assert.Equal(ProcessState.Completed, e.State)
            Assert.Equal(form.MessageManager.GetMessage(401), e.Message)
            ' Reimporting the same city with a constant 1.5 replaces it: the country keeps a
            ' single city whose last hour is 1.5.
            e = Run(form, Sub(c) c.BeginImport("Testland", "Testcity", MakeFile(Enumerable.Repeat(1.5, 8760))))
            Assert.Equal(ProcessState.Completed, e.State)
            Dim country = form.CountryInformationCollection.GetCountryInformation("Testland")
            Assert.Equal(1.5, Assert.Single(country.City).Temperature(8759).Temperature)
        End Using
        ' A new manager reads the file from disk, showing the import was written there with all
        ' 8760 hours, the last being 31 December hour 24.
        Dim reread = CType(New Manager.CountryInformationManager(AppUtils.GetAppSetting("CountryInformation")).Read(), Entity.CalculationGroup.CountryInformationCollection)
        Dim city = reread.GetCityInformation("Testland", "Testcity")
        Assert.Equal(8760, city.Temperature.Count)
        Assert.Equal("12/31 24h 1.5", Hours(city).Last())
    End Sub

    <Fact>
    Public Sub AnExportedCityReadsBackWithTheSameTemperatures()
        Dim name As String = Path.Combine(Path.GetTempPath(), "temperature-export.xls")
        Using form As TemperatureExport = TestForms.Prepare(Of TemperatureExport)()
            form.Show()
            ' Export type 3 writes the named city to a sheet named country_city and no "City"
            ' sheet. Importing that file under a new name yields the same hourly series.
            Dim e = Run(form, Sub(c) c.BeginExport(3, "UK", "London", name))
            Assert.Equal(ProcessState.Completed, e.State)
            Assert.Equal(form.MessageManager.GetMessage(501), e.Message)
            Using excel As New ExcelController()
                excel.ExcelOpen(name)
                Assert.True(excel.GetSheet("UK_London"))
                Assert.False(excel.GetSheet("City"))
            End Using
            Assert.Equal(ProcessState.Completed, Run(form, Sub(c) c.BeginImport("UK", "London copy", name)).State)
            Dim collection = form.CountryInformationCollection
            Assert.Equal(Hours(collection.GetCityInformation("UK", "London")), Hours(collection.GetCityInformation("UK", "London copy")))
        End Using
    End Sub

    <Fact>
    Public Sub ExportTypesWriteOneSheetPerCityOrTheBareTemplate()
        Dim name As String = Path.Combine(Path.GetTempPath(), "temperature-export.xls")
        Using form As TemperatureExport = TestForms.Prepare(Of TemperatureExport)()
            form.Show()
            ' Type 0 writes only the "City" template sheet. Type 1 writes a country_city sheet for
            ' every city of every country and no template sheet.
            For Each type As Integer In {0, 1}
                Assert.Equal(ProcessState.Completed, Run(form, Sub(c) c.BeginExport(type, "", "", name)).State)
                Using excel As New ExcelController()
                    excel.ExcelOpen(name)
                    Assert.Equal(type = 0, excel.GetSheet("City"))
                    For Each country In form.CountryInformationCollection.Country
                        Assert.All(country.City, Sub(city) Assert.Equal(type = 1, excel.GetSheet(country.CountryName & "_" & city.CityName)))
                    Next
                End Using
            Next
        End Using
    End Sub

    <Fact>
    Public Sub FailuresEndTheRunWithTheirMessageAndChangeNothing()
        Dim junk As String = Path.Combine(Path.GetTempPath(), "temperature-junk.xls")
        ' A plain text file under an .xls name, on which import fails with message 444.
        File.WriteAllText(junk, "not a workbook")
        Dim badHeader As String = MakeFile({1.0})
        Using excel As New ExcelController()
            excel.ExcelOpen(badHeader)
            ' Overwriting cell (3, 0) with "DBT" gives the header that import rejects with message
            ' 445.
            excel.SetValue(3, 0, "DBT")
            excel.ExcelSave(badHeader)
        End Using
        Dim missing As String = Path.Combine(Path.GetTempPath(), "temperature-missing.xls")
        ' Deleted first, so the later check shows the failing export created no file.
        File.Delete(missing)
        Using form As TemperatureImport = TestForms.Prepare(Of TemperatureImport)()
            form.Show()
            For Each item In {Tuple.Create(badHeader, 445), Tuple.Create(junk, 444)}
                Dim e = Run(form, Sub(c) c.BeginImport("Testland", "Testcity", item.Item1))
                Assert.Equal(ProcessState.Failed, e.State)
                Assert.Equal(form.MessageManager.GetMessage(item.Item2), e.Message)
            Next
            ' Neither failed import added the country.
            Assert.Null(form.CountryInformationCollection.GetCountryInformation("Testland"))
            Dim failed = Run(form, Sub(c) c.BeginExport(3, "UK", "Nowhere", missing))
            Assert.Equal(ProcessState.Failed, failed.State)
            Assert.Equal(form.MessageManager.GetMessage(547), failed.Message)
            Assert.False(File.Exists(missing))
        End Using
        ' The country file is byte for byte as it was before the test.
        Assert.Equal(_saved, File.ReadAllBytes(_countryFile))
    End Sub

    Private Shared Function Check(form As BaseWindow, method As String) As String
        ' The check methods are reached by name, and their ApplicationException arrives wrapped in
        ' TargetInvocationException; the inner message is returned.
        Dim ex = Assert.Throws(Of TargetInvocationException)(Sub() TestForms.Invoke(form, method))
        Return Assert.IsType(Of ApplicationException)(ex.InnerException).Message
    End Function

    <Fact>
    Public Sub FormChecksStopAMissingInputBeforeTheRun()
        Using form As TemperatureImport = TestForms.Prepare(Of TemperatureImport)()
            form.Show()
            Dim country = TestForms.Member(Of ComboBox)(form, "cboCountry")
            Dim city = TestForms.Member(Of ComboBox)(form, "cboCity")
            country.Text = ""
            ' Import checks run in turn: an empty country gives 441, an empty city 442, and with
            ' both filled the check still stops with 443.
            Assert.Equal(form.MessageManager.GetMessage(441), Check(form, "CheckBeforeImport"))
            country.Text = "Testland"
            city.Text = ""
            Assert.Equal(form.MessageManager.GetMessage(442), Check(form, "CheckBeforeImport"))
            city.Text = "Testcity"
            Assert.Equal(form.MessageManager.GetMessage(443), Check(form, "CheckBeforeImport"))
        End Using
        Using form As TemperatureExport = TestForms.Prepare(Of TemperatureExport)()
            form.Show()
            Dim type = TestForms.Member(Of ComboBox)(form, "cboExportType")
            ' Export checks follow the type: type 3 with no city selected gives 543, type 2 with
            ' no country 542, and type 1 gives 544.
            type.SelectedIndex = 3
            TestForms.Member(Of ComboBox)(form, "cboCity").SelectedIndex = -1
            Assert.Equal(form.MessageManager.GetMessage(543), Check(form, "CheckBeforeExport"))
            type.SelectedIndex = 2
            TestForms.Member(Of ComboBox)(form, "cboCountry").SelectedIndex = -1
            Assert.Equal(form.MessageManager.GetMessage(542), Check(form, "CheckBeforeExport"))
            type.SelectedIndex = 1
            Assert.Equal(form.MessageManager.GetMessage(544), Check(form, "CheckBeforeExport"))
        End Using
    End Sub

    <Fact>
    Public Sub TheProgressDialogClosesOnTheControllerEndStates()
        ' All three end states hide the dialog. Successful leaves OK as its result, while Warning
        ' and Exception leave Abort.
        For Each state In {ProcessState.Successful, ProcessState.Warning, ProcessState.Exception}
            Using dialog As New ProgressDialog()
                dialog.Show()
                dialog.ProcessStateChanged(Nothing, New ProcessStateChangedEventArgs(state, String.Empty))
                Assert.False(dialog.Visible)
                Assert.Equal(If(state = ProcessState.Successful, DialogResult.OK, DialogResult.Abort), dialog.DialogResult)
            End Using
        Next
    End Sub

End Class
