Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports GrapeCity.Win.ElTabelleSheet
Imports Midarel.SSS.Entity.CalculationGroup
Imports Midarel.SSS.Entity.ProjectGroup
Imports Midarel.SSS.Entity.SettingGroup
Imports Midarel.SSS.Manager
Imports VALRIVIA.Framework.Util

''' <summary>The settings window (Tool › Settings) and the settings file it writes.</summary>
<Collection("forms")>
Public Class SettingTests
    Implements IDisposable

    ''' <summary>
    ''' Built the same way as in Reread, so the tests delete and reread the very file the window
    ''' writes.
    ''' </summary>
    Private ReadOnly _file As String = New SettingManager(AppUtils.GetAppSetting("Settings")).GetFullPath()

    ''' <summary>
    ''' xUnit creates a new instance for every test, so deleting here starts each test with no saved
    ''' settings file.
    ''' </summary>
    Public Sub New()
        File.Delete(_file)
    End Sub

    ''' <summary>
    ''' Deleting again after the test keeps one test's saves from reaching the next; the "forms"
    ''' collection keeps these tests from running at the same time as other tests in that
    ''' collection.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        File.Delete(_file)
    End Sub

    <Fact>
    Public Sub ProfilesAreAddedCopiedDeletedAndTheChosenOneIsReadAtTheNextStart()
        ' A new profile gets number 1 and is selected; the currency typed into it goes along with
        ' the copy, which becomes No.2 and is the one the delete prompt names. After the delete
        ' only two profiles remain and the delete command is disabled.
        Using f As Setting = Open()
            Dim combo As ComboBox = Control(Of ToolStripComboBox)(f, "tlscboSetting").ComboBox
            Click(f, "mnusubNewSetting")
            Assert.Equal(1, combo.SelectedValue)
            Control(Of TextBox)(f, "txtCurrency").Text = "EUR"
            Click(f, "SettingCopyToolStripMenuItem")
            Assert.Equal(New Object() {"Default", "No.1", "No.2"}, combo.Items.Cast(Of SettingEntity).Select(Function(s) CObj(s.SettingName)))
            Assert.Equal({"Delete setting ""No.2""?"}, Answer(Sub() Click(f, "mnusubDeleteSetting"), DialogResult.OK))
            Assert.Equal(2, combo.Items.Count)
            Assert.False(Control(Of ToolStripItem)(f, "mnusubDeleteSetting").Enabled)
            ' No.1 is selected before the overwrite so that it, and the EUR typed while it was
            ' selected, is what Reread gets back as the shown setting.
            combo.SelectedValue = 1
            Assert.Equal({"Save the settings?"}, Answer(Sub() Click(f, "mnusubUpdate"), DialogResult.OK))
        End Using
        Dim saved As SettingEntity = Reread()
        Assert.Equal(1, saved.SettingNo)
        Assert.Equal("EUR", saved.DisplayAndUnitSetting.CurrencySetting)
    End Sub

    <Fact>
    Public Sub ClosingWithUnsavedChangesAsksEvenAfterAnOverwrite()
        Using f As Setting = Open()
            Dim currency As TextBox = Control(Of TextBox)(f, "txtCurrency")
            currency.Text = "A"
            ' The overwrite saves "A" after OK; the later edit to "B" is what makes the close
            ' prompt appear.
            Answer(Sub() Click(f, "mnusubUpdate"), DialogResult.OK)
            currency.Text = "B"
            ' Cancel on the close prompt keeps the window open. No then closes it without saving
            ' "B", yet the window still reports Yes because an overwrite happened earlier in the
            ' session.
            Assert.Equal({"The settings have changed. Save them before closing?"}, Answer(AddressOf f.Close, DialogResult.Cancel))
            Assert.True(f.Visible)
            Answer(AddressOf f.Close, DialogResult.No)
            Assert.False(f.Visible)
            Assert.Equal(DialogResult.Yes, f.DialogResult)
        End Using
        Assert.Equal("A", Reread().DisplayAndUnitSetting.CurrencySetting)
        ' A second session shows that Yes on the close prompt saves the edit without the overwrite
        ' command.
        Using f As Setting = Open()
            Control(Of TextBox)(f, "txtCurrency").Text = "C"
            Answer(AddressOf f.Close, DialogResult.Yes)
        End Using
        Assert.Equal("C", Reread().DisplayAndUnitSetting.CurrencySetting)
    End Sub

    <Fact>
    Public Sub ColumnsHiddenInTheSettingsLeaveTheProjectListButOneStays()
        ' The main window is given an empty project list before it is shown, and the settings
        ' window is opened through the main window's own menu handler, so Answer's steps run on it
        ' once it appears.
        Using main As MainWindow = TestForms.Prepare(Of MainWindow)()
            main.HistoryList = New ProjectListEntity()
            main.Show()
            Dim said As String() = Answer(Sub() TestForms.Invoke(main, "mnusubSetting_Click", Nothing, EventArgs.Empty),
                                          Sub(f)
                                              Dim sheet As Sheet = Control(Of Sheet)(f, "shtDisplayItem")
                                              ' Unchecks display rows 3 down to 0. One press is
                                              ' refused with the at-least-one message and answered
                                              ' OK, then closing asks to save and Yes writes the
                                              ' change.
                                              For row As Integer = 3 To 0 Step -1
                                                  Press(sheet, 0, row)
                                              Next
                                              f.Close()
                                          End Sub, DialogResult.OK, DialogResult.Yes)
            Assert.Equal({"At least one item must be displayed.", "The settings have changed. Save them before closing?"}, said)
            Dim list As Sheet = Control(Of Sheet)(main, "shtProject")
            ' Expected for the 11 columns: column 0 shown (c > 0 is False), columns 1 to 10
            ' hidden.
            Assert.Equal(Enumerable.Range(0, 11).Select(Function(c) c > 0), Enumerable.Range(0, 11).Select(Function(c) list.Columns(c).Hidden))
        End Using
        ' The file keeps exactly one displayed item, matching the single visible column.
        Assert.Equal(1, Reread().DisplayAndUnitSetting.ProjectDisplaySettingList.Where(Function(d) d.ItemDisplay).Count)
    End Sub

    <Fact>
    Public Sub CurrencyUnitsDigitsAndWeekStartRelayTheSheets()
        Using f As Setting = Open()
            Control(Of TextBox)(f, "txtCurrency").Text = "EUR"
            ' Digit index 3 gives 3 decimal places on the tariff inputs and is saved as 3, as the
            ' last assertion checks.
            Control(Of ComboBox)(f, "cboDigit").SelectedIndex = 3
            Dim running As Sheet = Control(Of Sheet)(f, "shtRunningCost")
            ' The indexer takes (column, row), and rows follow the fuel order Electricity, Gas,
            ' Oil, Wood. Once the currency is EUR, column 4 of the gas row reads "EUR/kWh", oil is
            ' priced per litre and wood per kg.
            Assert.Equal({"kg/kWh", "EUR/kWh", "EUR/l", "EUR/kg", "kWh/kg"}, {running(2, 0).Text, running(4, 1).Text, running(4, 2).Text, running(4, 3).Text, running(6, 3).Text})
            Assert.Equal(3, Control(Of NumericUpDown)(f, "nudAccountType1Uniform").DecimalPlaces)
            Dim tariff As Sheet = Control(Of Sheet)(f, "shtAccountType")
            ' Row 0 of the tariff sheet is hidden at first. After the second week start is chosen,
            ' row 0 shows and row 7 is hidden there and in the night set-back sheet.
            Assert.True(tariff.Rows(0).Hidden)
            Control(Of RadioButton)(f, "rdoStartWeekday2").Checked = True
            Assert.Equal({False, True}, {tariff.Rows(0).Hidden, tariff.Rows(7).Hidden})
            Assert.True(Control(Of Sheet)(f, "shtNightSetBack").Rows(7).Hidden)
            Answer(Sub() Click(f, "mnusubUpdate"), DialogResult.OK)
        End Using
        Assert.Equal(3, Reread().DisplayAndUnitSetting.DigitSetting)
    End Sub

    <Fact>
    Public Sub LocalSupplyDevicesAreAddedNamedPricedAndDeletedButSuppliedOnesStay()
        ' The count of rows the window starts with; the first added device lands at that row
        ' index.
        Dim supplied As Integer
        Using f As Setting = Open()
            ' Main tab 1, cost page 4 shows the local supply device sheet the commands act on.
            Control(Of TabControl)(f, "tabMain").SelectedIndex = 1
            Control(Of TabControl)(f, "tabCost").SelectedIndex = 4
            Dim sheet As Sheet = Control(Of Sheet)(f, "shtLocalSupplyDevice")
            supplied = sheet.MaxRows
            Click(f, "mnusubAddDevice")
            Assert.Equal(supplied + 1, sheet.MaxRows)
            Type(sheet, 0, supplied, "Extra pump")
            Type(sheet, 1, supplied, "120")
            ' Row 0 is one of the starting rows; typing into it leaves its name unchanged.
            Type(sheet, 0, 0, "Renamed")
            Assert.NotEqual("Renamed", sheet(0, 0).Text)
            ' Column 1 of the first hydro unit row is the equipment cost, saved as 1900.
            Type(Control(Of Sheet)(f, "shtHydroUnit"), 1, 0, "1900")
            Answer(Sub() Click(f, "mnusubUpdate"), DialogResult.OK)
        End Using
        Dim saved As SettingEntity = Reread()
        ' The first added device is stored under id "LD-001" with its name and its cost of 120.
        Assert.Equal("Extra pump", saved.CostSetting.LocalSupplySetting.GetLocalUnitName("LD-001"))
        Assert.Equal(120, saved.CostSetting.UnitCostSetting.GetCostSetting(UnitCostTypes.LocalSupplyDeviceAdd, "LD-001").EquipmentCost)
        Assert.Equal(1900, saved.CostSetting.UnitCostSetting.GetCostList(UnitCostTypes.HydroUnit)(0).EquipmentCost)
        Using f As Setting = Open()
            Control(Of TabControl)(f, "tabMain").SelectedIndex = 1
            Control(Of TabControl)(f, "tabCost").SelectedIndex = 4
            Dim sheet As Sheet = Control(Of Sheet)(f, "shtLocalSupplyDevice")
            Assert.Equal("Extra pump", sheet(0, sheet.MaxRows - 1).Text)
            ' Row 0 (a starting device) and the last row (the added one) are selected through the
            ' sheet's click handler before Delete. Only the added row brings the confirmation
            ' prompt, and the row count falls back to the starting count.
            For Each row As Integer In {0, sheet.MaxRows - 1}
                sheet.ActivePosition = New Position(0, row)
                TestForms.Invoke(f, "shtLocalSupplyDevice_CellClick", sheet, New ClickEventArgs(0, row))
                Assert.Equal(row > 0, Answer(Sub() Click(f, "mnusubDeleteDevice"), DialogResult.OK).Contains("Delete the selected item?"))
            Next
            Assert.Equal(supplied, sheet.MaxRows)
            ' Yes saves on close. The file's local supply list is then empty, so starting rows are
            ' never stored in it.
            Answer(AddressOf f.Close, DialogResult.Yes)
        End Using
        Assert.Empty(Reread().CostSetting.LocalSupplySetting.LocalSupplySettingList)
    End Sub

    <Fact>
    Public Sub TwoStepTariffIsSavedAndPricesTheElectricityBill()
        Using f As Setting = Open()
            ' Switching to the two-step rate asks for confirmation first.
            Assert.Equal({"Change the rate type?"}, Answer(Sub() Control(Of RadioButton)(f, "rdoAccountType2").Checked = True, DialogResult.OK))
            Control(Of NumericUpDown)(f, "nudAccountType2High").Value = 30
            Control(Of NumericUpDown)(f, "nudAccountType2Low").Value = 10
            ' Clicking column 8 of row 5 marks that cell "H", as the reopened window shows.
            TestForms.Invoke(f, "shtAccountType_CellClick", Nothing, New ClickEventArgs(8, 5))
            Answer(Sub() Click(f, "mnusubUpdate"), DialogResult.OK)
        End Using
        Dim saved As SettingEntity = Reread()
        ' For 2 kWh, hour 8 is priced at the high rate (2 × 30 = 60) and hour 9 at the low rate (2
        ' × 10 = 20).
        Assert.Equal({60.0, 20.0}, {Bill(saved, 8), Bill(saved, 9)})
        Using f As Setting = Open()
            ' Reopening reads back the rate type, both rates and the H mark.
            Assert.True(Control(Of RadioButton)(f, "rdoAccountType2").Checked)
            Assert.Equal({30D, 10D}, {Control(Of NumericUpDown)(f, "nudAccountType2High").Value, Control(Of NumericUpDown)(f, "nudAccountType2Low").Value})
            Assert.Equal("H", Control(Of Sheet)(f, "shtAccountType")(8, 5).Text)
        End Using
    End Sub

    <Fact>
    Public Sub UsageBlocksAreAddedDeletedAndPriceTheBill()
        Using f As Setting = Open()
            Control(Of TabControl)(f, "tabMain").SelectedIndex = 2
            Control(Of TabControl)(f, "tabChargeType").SelectedIndex = 1
            Control(Of RadioButton)(f, "rdoQuantityAccountTypeBeing").Checked = True
            Dim sheet As Sheet = Control(Of Sheet)(f, "shtQuantityAccountType")
            Control(Of Button)(f, "btnAdd").PerformClick()
            Control(Of Button)(f, "btnAdd").PerformClick()
            ' Block 0 ends at 1000 (column 1) and costs 0.25 (column 2). Deleting the selected row
            ' 1 leaves that single block.
            Type(sheet, 1, 0, "1000")
            Type(sheet, 2, 0, "0.25")
            sheet.ActivePosition = New Position(0, 1)
            Assert.Equal({"Delete the selected item?"}, Answer(Sub() Control(Of Button)(f, "btnDelete").PerformClick(), DialogResult.OK))
            Answer(Sub() Click(f, "mnusubUpdate"), DialogResult.OK)
        End Using
        Dim saved As SettingEntity = Reread()
        Assert.Equal(1000, saved.ElectricityExpenseSetting.BlockChargeTypeSetting.QuantityConsumedAccountList.Single().QuantityConsumedEnd)
        ' 2 kWh fall inside the first block: 2 × 0.25 = 0.5.
        Assert.Equal(0.5, Bill(saved, 8))
    End Sub

    <Fact>
    Public Sub NightSetBackHoursAndTemperatureAreSavedAndMarkTheHeatingHours()
        Using f As Setting = Open()
            Control(Of NumericUpDown)(f, "nudNightSetBackTemperature").Value = 15
            ' The click on column 0 of row 5 is saved; the later click on column 12 of row 3 never
            ' is.
            TestForms.Invoke(f, "shtNightSetBack_CellClick", Nothing, New ClickEventArgs(0, 5))
            Answer(Sub() Click(f, "mnusubUpdate"), DialogResult.OK)
            TestForms.Invoke(f, "shtNightSetBack_CellClick", Nothing, New ClickEventArgs(12, 3))
            ' A new profile shows the default pattern on all eight rows: hours 0 to 6 and 22 to 23
            ' marked "N". Here i Mod 24 is the column and i \ 24 the row.
            Click(f, "mnusubNewSetting")
            Dim grid As Sheet = Control(Of Sheet)(f, "shtNightSetBack")
            Assert.Equal(Enumerable.Range(0, 8 * 24).Select(Function(i) i Mod 24 < 7 OrElse i Mod 24 > 21), Enumerable.Range(0, 8 * 24).Select(Function(i) grid(i Mod 24, i \ 24).Text = "N"))
        End Using
        Dim saved As SettingEntity = Reread()
        Assert.Equal(15, saved.NightSetBackSetting.NightSetBackTemperature)
        ' Hours 1 and 2 of 1 January. The calculation is built only for its effect on these
        ' entities and disposed at once. Afterwards the first hour has no night set-back and the
        ' second has it.
        Dim hours As TemperatureEntity() = {New TemperatureEntity(1, 1, 1), New TemperatureEntity(1, 1, 2)}
        Calculation(saved, hours).Dispose()
        Assert.Equal({False, True}, hours.Select(Function(h) h.UseNightSetBack))
    End Sub

    <Fact>
    Public Sub OtherFuelsAreNamedAndTheirCostsSaved()
        Using f As Setting = Open()
            Dim running As Sheet = Control(Of Sheet)(f, "shtRunningCost"), initial As Sheet = Control(Of Sheet)(f, "shtInitialCost")
            Dim names As String() = {"Electricity", "Gas", "Oil", "Wood", "Coal", "Wood pellets"}
            ' The check box editors in the first column name the six fuels in the same order in
            ' both sheets.
            Assert.Equal(names, Enumerable.Range(0, 6).Select(Function(r) DirectCast(running(0, r).Editor, Editors.CheckBoxEditor).Text))
            Assert.Equal(names, Enumerable.Range(0, 6).Select(Function(r) DirectCast(initial(0, r).Editor, Editors.CheckBoxEditor).Text))
            ' Checking gas in the running cost sheet also checks it in the initial cost sheet.
            Press(running, 0, 1)
            Assert.True(CBool(initial(0, 1).Value))
            ' Columns 3 and 7 of the gas row get 0.1 and 80. With them FuelFeeCalculate turns 800
            ' into 100.
            Type(running, 3, 1, "0.1")
            Type(running, 7, 1, "80")
            Answer(Sub() Click(f, "mnusubUpdate"), DialogResult.OK)
        End Using
        ' A later session's save keeps the first session's gas values while adding the maintenance
        ' cost 50 from column 3 of the initial cost sheet.
        Using f As Setting = Open()
            Type(Control(Of Sheet)(f, "shtInitialCost"), 3, 1, "50")
            Answer(Sub() Click(f, "mnusubUpdate"), DialogResult.OK)
        End Using
        Dim gas As EnergyTemplateEntity = Reread().OtherFuelSetting.Gas
        Assert.Equal({True, False}, {gas.UseCheck, Reread().OtherFuelSetting.Oil.UseCheck})
        Assert.Equal(50, gas.MaintenanceCost)
        Assert.Equal(100, gas.FuelFeeCalculate(800), 6)
    End Sub

    <Fact>
    Public Sub OverwriteIsRefusedWhileCurrencyThresholdsOrTiersAreWrong()
        Using f As Setting = Open()
            ' refused(no) expects exactly one message, the text of message number no. It gives no
            ' answers, so Answer closes that box with Cancel.
            Dim refused As Action(Of Integer) = Sub(no) Assert.Equal({f.MessageManager.GetMessage(no)}, Answer(Sub() Click(f, "mnusubUpdate")))
            Dim value As Action(Of String, Decimal) = Sub(name, v) Control(Of NumericUpDown)(f, name).Value = v
            ' Each step clears the previous fault and sets up the next, so each refusal shows
            ' which check runs once the one before it passes.
            Control(Of TextBox)(f, "txtCurrency").Text = ""
            refused(642)
            Control(Of TextBox)(f, "txtCurrency").Text = "EUR"
            Answer(Sub() Control(Of RadioButton)(f, "rdoAccountType2").Checked = True, DialogResult.OK)
            value("nudAccountType2Low", 10)
            refused(644)
            Answer(Sub() Control(Of RadioButton)(f, "rdoAccountType3").Checked = True, DialogResult.OK)
            value("nudAccountType3Low", 10)
            refused(643)
            value("nudAccountType3Middle", 20)
            refused(644)
            value("nudAccountType3High", 15)
            refused(645)
            Control(Of TabControl)(f, "tabMain").SelectedIndex = 2
            Control(Of TabControl)(f, "tabChargeType").SelectedIndex = 1
            Control(Of RadioButton)(f, "rdoQuantityAccountTypeBeing").Checked = True
            Control(Of Button)(f, "btnAdd").PerformClick()
            Dim tiers As Sheet = Control(Of Sheet)(f, "shtQuantityAccountType")
            Type(tiers, 0, 0, "5")
            refused(646)
            Type(tiers, 1, 0, "10")
            ' Each array holds the values typed into columns 3, 4 and 5 of tier row 0, followed by
            ' the message number expected for them.
            For Each rule As Integer() In {({5, 1, 2, 647}), ({1, 3, 2, 648}), ({2, 3, 1, 649})}
                For column As Integer = 3 To 5
                    Type(tiers, column, 0, rule(column - 3).ToString())
                Next
                refused(rule(3))
            Next
        End Using
        ' Every overwrite was refused, so no settings file was written.
        Assert.False(File.Exists(_file))
    End Sub

    <Fact>
    Public Sub CancellingARateTypeChangeKeepsTheTypeShown()
        Using f As Setting = Open()
            Dim types As RadioButton() = {1, 2, 3}.Select(Function(i) Control(Of RadioButton)(f, "rdoAccountType" & i)).ToArray()
            ' Cancelling the prompt leaves the earlier type checked instead of the clicked one.
            ' This holds from the initial type and again after a confirmed change to type 2.
            Answer(Sub() types(2).Checked = True, DialogResult.Cancel)
            Assert.Equal({True, False, False}, types.Select(Function(r) r.Checked))
            Answer(Sub() types(1).Checked = True, DialogResult.OK)
            Assert.Equal({"Change the rate type?"}, Answer(Sub() types(2).Checked = True, DialogResult.Cancel))
            Assert.Equal({False, True, False}, types.Select(Function(r) r.Checked))
        End Using
    End Sub

    <Fact>
    Public Sub NoDeviceIsAddedOnceTheNumbersRunOut()
        Using f As Setting = Open()
            Control(Of TabControl)(f, "tabMain").SelectedIndex = 1
            Control(Of TabControl)(f, "tabCost").SelectedIndex = 4
            ' 100 additions use ids up to "LD-100", kept in the last row's Tag; the 101st is
            ' refused with a message.
            For i As Integer = 1 To 100
                Click(f, "mnusubAddDevice")
            Next
            Dim sheet As Sheet = Control(Of Sheet)(f, "shtLocalSupplyDevice")
            Assert.Equal("LD-100", sheet.Rows(sheet.MaxRows - 1).Tag)
            Assert.Equal({"No more devices can be added."}, Answer(Sub() Click(f, "mnusubAddDevice"), DialogResult.OK))
        End Using
    End Sub

    ''' <summary>Opens the window as MainWindow does.</summary>
    Private Shared Function Open() As Setting
        Dim f As Setting = TestForms.Prepare(Of Setting)()
        f.DeviceInformation = Nothing
        f.Show()
        Return f
    End Function

    ''' <summary>
    ''' A new manager reads from disk, so only what was saved counts. GetShowSetting returns the
    ''' profile shown at save time (No.1 in the first test).
    ''' </summary>
    Private Function Reread() As SettingEntity
        Dim manager As New SettingManager(AppUtils.GetAppSetting("Settings"))
        manager.Read()
        Return manager.ApplicationSetting.GetShowSetting()
    End Function

    ''' <summary>Heating on 1 January 2021 (a Friday) at the given hours, calculated with the settings.</summary>
    Private Shared Function Calculation(settings As SettingEntity, ParamArray hours As TemperatureEntity()) As CalculationManager
        Dim equip As New EquipmentSelectionConditionsEntity() With {.UseAllYearCheck = True, .NightSetBackCheck = True}
        For Each h As TemperatureEntity In hours
            ' Run slots take the hour minus 1, so a temperature at hour 1 runs in Friday's slot 0.
            equip.HeatingRunTimeList.Add(New RunInformationEntity(DayOfWeek.Friday, h.Hour - 1) With {.Run = RunTypes.Run})
        Next
        ' Year 2021 makes 1 January the Friday used above; the other inputs are left Nothing.
        Return New CalculationManager(2021, Nothing, hours.ToList(), Nothing, Nothing, equip, Nothing, Nothing, Nothing, Nothing, settings)
    End Function

    ''' <summary>The electricity bill of 2 kWh used on a Friday at the hour.</summary>
    Private Shared Function Bill(settings As SettingEntity, hour As Integer) As Double
        Using calc As CalculationManager = Calculation(settings, New TemperatureEntity(1, 1, 1))
            ' YearPowerConsumption 2 is the 2 kWh, priced by the settings' rate for Friday at the
            ' given hour.
            Return calc.GetElectricityBill(New CalculateInformationEntity() With {.Weekday = DayOfWeek.Friday, .Hour = hour, .Result = New ResultEntity() With {.YearPowerConsumption = 2}}, Nothing)
        End Using
    End Function

    Private Shared Function Control(Of T)(f As Form, name As String) As T
        Return TestForms.Member(Of T)(f, name)
    End Function

    ''' <summary>
    ''' Runs the item's Click handlers as a user click does.
    ''' </summary>
    Private Shared Sub Click(f As Form, name As String)
        Control(Of ToolStripItem)(f, name).PerformClick()
    End Sub

    ''' <summary>Types a text into a cell as the user does.</summary>
    Private Shared Sub Type(sheet As Sheet, column As Integer, row As Integer, text As String)
        sheet.ActivePosition = New Position(column, row)
        ' The sheet's non-public edit methods are called through reflection, so the text goes
        ' through the sheet's own editing and events instead of a direct Value assignment. This
        ' lets the form refuse an edit, as the renamed starting device shows.
        GetType(Sheet).GetMethod("BeginEdit", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(sheet, {text})
        GetType(Sheet).GetMethod("EndEdit", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(sheet, {True, True})
    End Sub

    ''' <summary>Clicks a check box cell as the user does.</summary>
    Private Shared Sub Press(sheet As Sheet, column As Integer, row As Integer)
        sheet.ActivePosition = New Position(column, row)
        ' Invokes the non-public Press the same way, so the check box toggles with the form's
        ' handlers reacting.
        GetType(Sheet).GetMethod("Press", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(sheet, {column, row})
    End Sub

    ''' <summary>Answers the message boxes the step shows, in turn, and returns their texts.</summary>
    Private Shared Function Answer(act As Action, ParamArray answers As DialogResult()) As String()
        Return Answer(act, Nothing, answers)
    End Function

    ''' <summary>As above; steps run on a settings window the step opens.</summary>
    Private Shared Function Answer(act As Action, steps As Action(Of Setting), ParamArray answers As DialogResult()) As String()
        ' said keeps box texts in the order they appear. seen makes sure each open form is handled
        ' once, although every tick sees it again.
        Dim said As New List(Of String)
        Dim seen As New HashSet(Of Form)
        ' A Windows Forms timer ticks on the UI thread, and a modal message box runs its own
        ' message loop, so ticks keep coming while act is blocked on a box.
        Using t As New Timer() With {.Interval = 20}
            AddHandler t.Tick, Sub()
                                   For Each open As Form In Application.OpenForms.Cast(Of Form).Where(Function(o) seen.Add(o)).ToList()
                                       If open.GetType().Name = "MessageBoxForm" Then
                                           ' The box text is read from a private field of the
                                           ' message box form.
                                           said.Add(CStr(open.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(open)))
                                           ' Setting DialogResult closes the modal box. The nth
                                           ' box gets the nth answer, and any box beyond the given
                                           ' answers gets Cancel.
                                           open.DialogResult = If(said.Count <= answers.Length, answers(said.Count - 1), DialogResult.Cancel)
                                       ElseIf TypeOf open Is Setting AndAlso steps IsNot Nothing Then
                                           ' BeginInvoke posts the steps to run after the tick
                                           ' returns, on the settings window that act opened.
                                           open.BeginInvoke(steps, open)
                                       End If
                                   Next
                               End Sub
            t.Start()
            ' Disposing the timer once act returns stops any further answering.
            act()
        End Using
        Return said.ToArray()
    End Function

End Class
