Imports System.IO
Imports GrapeCity.Win.ElTabelleSheet
Imports VALRIVIA.Framework.Util
Imports Midarel.SSS.Entity.ProjectGroup
Imports Midarel.SSS.Manager

''' <summary>
''' This class shares the forms collection with the other window tests, so none of them run at the
''' same time.
''' </summary>
<Collection("forms")>
Public Class ProjectListTests

    <Fact>
    Public Sub StartupDataLoadsFromTheShippedFiles()
        ' The main window loads its settings, constants, countries and messages from the shipped
        ' files.
        Using main As MainWindow = TestForms.Prepare(Of MainWindow)()
            Assert.Equal(0, main.Settings.SettingNo)
            Assert.NotEmpty(main.Constants.Constants)
            Assert.True(main.CountryInformationCollection.Country.Count >= 2)
            For Each country In main.CountryInformationCollection.Country
                ' Every city has one temperature for each hour of a 365-day year.
                Assert.All(country.City, Sub(city) Assert.Equal(8760, city.Temperature.Count))
            Next
            Assert.False(String.IsNullOrEmpty(main.MessageManager.GetMessage(11)))
            ' a country with no standard of its own removes nothing, not the base standard
            Dim standards = CType(New StandardManager(AppUtils.GetAppSetting("Standard")).Read(), Entity.CalculationGroup.StandardCollection)
            Assert.False(standards.RemoveStandard("Atlantis"))
            Assert.NotNull(standards.GetBaseStandard())
        End Using
    End Sub

    <Fact>
    Public Sub HistoryProjectsAreListedAndTheHistoryIsTrimmedOnSave()
        ' Three projects are written to the temp folder and added to the history in order,
        ' followed by an entry whose file is never written.
        Dim paths As New List(Of String)
        Dim history As New ProjectListEntity()
        For i As Integer = 1 To 3
            Dim project As New ProjectEntity(Path.Combine(Path.GetTempPath(), String.Format("list{0}.xml", i)))
            project.ProjectData.ProjectName = "Project " & i
            Call New ProjectFileManager().Write(project)
            history.ProjectHistory.Add(project.GetHistory())
            paths.Add(project.FilePath)
        Next
        history.ProjectHistory.Add(New ProjectHistoryEntity() With {.FilePath = Path.Combine(Path.GetTempPath(), "missing.xml")})

        Using main As MainWindow = TestForms.Prepare(Of MainWindow)()
            ' The history is assigned before Show so that the project sheet is built from it.
            main.HistoryList = history
            main.Show()
            Dim sheet As Sheet = TestForms.Member(Of Sheet)(main, "shtProject")
            ' the unreadable entry is dropped
            Assert.Equal(3, sheet.MaxRows)
            Assert.Equal("Project 2", sheet(0, 1).Value)
        End Using

        ' Trimming to 2 keeps the first two entries, and the history written and read back holds
        ' exactly their paths.
        history.ProjectHistory.MaxLengthProject(2)
        Call New ProjectHistoryManager(history).Write()
        Dim reread As New ProjectHistoryManager()
        reread.Read()
        Assert.Equal(paths.Take(2), reread.HistoryList.ProjectHistory.ProjectItem.Select(Function(p) p.FilePath))
    End Sub

    <Fact>
    Public Sub AgreeingKeepsTheAgreementInTheHistory()
        ' Clicking Agree closes the dialog with OK and saves AgreeNoDisp in the history file,
        ' which a fresh manager then reads back.
        Dim manager As New ProjectHistoryManager()
        Using dlg As New AgreementWindow() With {.ProjectHistory = manager}
            dlg.Show()
            TestForms.Member(Of System.Windows.Forms.Button)(dlg, "btnAgree").PerformClick()
            Assert.Equal(System.Windows.Forms.DialogResult.OK, dlg.DialogResult)
        End Using
        Dim reread As New ProjectHistoryManager()
        reread.Read()
        Assert.True(reread.HistoryList.AgreeNoDisp)
    End Sub

    <Fact>
    Public Sub NewProjectNeedsANameIsSavedAndListed()
        Dim file As String = Path.Combine(Path.GetTempPath(), "newproject.xml")
        Using main As MainWindow = TestForms.Prepare(Of MainWindow)()
            main.HistoryList = New ProjectListEntity()
            main.Show()
            Dim info As ProjectInformation = TestForms.Prepare(Of ProjectInformation)()
            info.ShowProject = New ProjectEntity(file)
            info.IsNewProject = True
            info.MainForm = main
            info.Show()
            ' InputCheck is called by reflection, so its exception arrives wrapped in
            ' TargetInvocationException; for an empty name the inner message is message 142.
            Dim failure = Assert.Throws(Of Reflection.TargetInvocationException)(Sub() TestForms.Invoke(info, "InputCheck"))
            Assert.Equal(main.MessageManager.GetMessage(142), failure.InnerException.Message)

            TestForms.Member(Of System.Windows.Forms.TextBox)(info, "txtProjectName").Text = "New house"
            ' Once a name is entered, InputCheck passes, and UpdateProject saves the file and
            ' returns True.
            TestForms.Invoke(info, "InputCheck")
            Assert.True(CBool(TestForms.Invoke(info, "UpdateProject")))
            info.Close()

            ' The new project heads the main window's list and is saved on disk under the chosen
            ' name.
            Assert.Equal("New house", TestForms.Member(Of Sheet)(main, "shtProject")(0, 0).Value)
            Assert.Equal("New house", New ProjectFileManager().Read(file).ProjectName)
        End Using
    End Sub

    <Fact>
    Public Sub CopiedProjectIsIndependentAndADuplicatePathIsFound()
        Dim original As New ProjectEntity(Path.Combine(Path.GetTempPath(), "original.xml"))
        original.ProjectData.ProjectName = "Original"
        original.ProjectData.EquipmentSelectionConditionsEntity.HeatingRunTimeList.Add(New RunInformationEntity(DayOfWeek.Monday, 6) With {.Run = RunTypes.Run})
        original.ProjectData.EquipmentInformationEntity.LocalSupplyDevices.Add(New LocalSupplyDevice("LP-01") With {.UseCheck = True})
        ' The copy is made from the original's project data; changing its name, run time and local
        ' supply device must leave the original unchanged.
        Dim copy As New ProjectEntity(original.ProjectData) With {.FilePath = Path.Combine(Path.GetTempPath(), "copy.xml")}
        copy.ProjectData.ProjectName = "Copy"
        copy.ProjectData.EquipmentSelectionConditionsEntity.HeatingRunTimeList(0).Run = RunTypes.STOP
        copy.ProjectData.EquipmentInformationEntity.LocalSupplyDevices(0).UseCheck = False
        Call New ProjectFileManager().Write(copy)

        Assert.Equal("Original", original.ProjectData.ProjectName)
        Assert.Equal(RunTypes.Run, original.ProjectData.EquipmentSelectionConditionsEntity.HeatingRunTimeList(0).Run)
        Assert.True(original.ProjectData.EquipmentInformationEntity.LocalSupplyDevices(0).UseCheck)
        Assert.Equal("Copy", New ProjectFileManager().Read(copy.FilePath).ProjectName)
        Dim history As New ProjectCollection()
        history.Add(copy.GetHistory())
        ' SameProjectCheck matches by file path, so only the copy's path is found.
        Assert.True(history.SameProjectCheck(copy.FilePath))
        Assert.False(history.SameProjectCheck(original.FilePath))
    End Sub

End Class
