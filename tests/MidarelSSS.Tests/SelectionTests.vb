Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms
Imports GrapeCity.Win.ElTabelleSheet
Imports Midarel.SSS.Controller
Imports Midarel.SSS.Entity.ProjectGroup
Imports Midarel.SSS.Manager

''' <summary>
''' Equipment selection (SelectionDevice) driven through its own handlers, on the shipped data.
''' </summary>
<Collection("forms")>
Public Class SelectionTests

#Region "helpers"

    ''' <summary>Opens a project as ProjectInformation's Display does; no message box may appear.</summary>
    Private Shared Function Open(Optional project As ProjectEntity = Nothing) As SelectionDevice
        ' The main window is the form's owner and supplies all its shared data; it gets an empty
        ' history list, which the save test later reads back for the last city.
        Dim main As MainWindow = TestForms.Prepare(Of MainWindow)()
        main.HistoryList = New ProjectListEntity()
        main.Show()
        ' Every reference the form calculates with is copied from the main window, and a fresh
        ' ProjectEntity is used when the caller passes none, so the form always opens as a new
        ' project.
        Dim form As New SelectionDevice() With {.ApplicationSetting = main.ApplicationSetting, .ShowProject = If(project, New ProjectEntity()),
            .IsNewProject = True, .CountryInformationCollection = main.CountryInformationCollection, .Constants = main.Constants,
            .CoefficientCorrects = main.CoefficientCorrects, .MainForm = main}
        ' Show runs inside Answer, so a box raised while opening would be clicked OK instead of
        ' blocking the test; requiring a count of 0 turns any such box into a failure.
        Assert.Equal(0, Answer(DialogResult.OK, Sub() form.Show(main)))
        Return form
    End Function

    ''' <summary>Opens a project on UK/London with heating all week, as a user fills it in.</summary>
    Private Shared Function OpenLondon() As SelectionDevice
        Dim form As SelectionDevice = Open()
        ' Choosing the country by item runs the form's own country handler, which fills the city
        ' list; the first test shows London ends up as the city.
        TestForms.Member(Of ComboBox)(form, "cboCountry").SelectedItem = "UK"
        Dim heating As Sheet = TestForms.Member(Of Sheet)(form, "shtHeatingRunTime")
        ' The block spans hour columns 0 to 23 and rows 0 to 7, the whole grid, so BlockSelected
        ' marks every cell as a running hour; without this the heating schedule stays empty and
        ' results read 0.0.
        TestForms.Invoke(form, "shtHeatingRunTime_BlockSelected", heating, New BlockSelectedEventArgs(New Range(0, 0, 23, 7)))
        Return form
    End Function

    ''' <summary>Closes the form answering No to the save prompt, so the calculation managers are released.</summary>
    Private Shared Sub Close(form As SelectionDevice)
        ' MainForm is read before the form is closed and disposed, so the owner can still be
        ' disposed afterwards.
        Dim main As MainWindow = form.MainForm
        ' A project opened by these helpers usually has changes, so closing asks to save; No
        ' discards them and lets the form finish closing.
        Answer(DialogResult.No, AddressOf form.Close)
        ' Both forms are disposed so that no window from one test remains in Application.OpenForms
        ' when the next test runs.
        form.Dispose()
        main.Dispose()
    End Sub

    ''' <summary>Runs the action and answers each message box it opens (and other modal forms with other); returns the boxes answered.</summary>
    Private Shared Function Answer(result As DialogResult, action As Action, Optional other As Func(Of Form, DialogResult) = Nothing) As Integer
        ' Only message boxes are counted; other modal forms are answered through other but never
        ' counted.
        Dim count As Integer = 0
        ' The timer fires every 50 ms while a form may still be open, so seen keeps each modal
        ' form from being answered twice.
        Dim seen As New HashSet(Of Form)
        ' A Windows Forms timer ticks on the UI message loop, so it still fires while the action
        ' is blocked inside a modal dialog's own loop.
        Using timer As New Timer() With {.Interval = 50}
            AddHandler timer.Tick, Sub()
                                       ' HashSet.Add returns False for a form already seen, so
                                       ' this one filter both skips old forms and records new
                                       ' ones; ToList copies the list before any form closes and
                                       ' changes OpenForms.
                                       For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal AndAlso seen.Add(x)).ToList()
                                           ' A modal form whose type name starts with MessageBox
                                           ' is treated as a box.
                                           Dim box As Boolean = f.GetType().Name.StartsWith("MessageBox")
                                           ' Boxes get result; other modal forms get other's
                                           ' answer, or None when no callback was given or the
                                           ' callback declines, which leaves them open.
                                           Dim r As DialogResult = If(box, result, If(other Is Nothing, DialogResult.None, other(f)))
                                           If box Then count += 1
                                           ' answered from the message loop, so a box opened while this one closes gets its turn
                                           If r <> DialogResult.None Then f.BeginInvoke(Sub() f.DialogResult = r)
                                       Next
                                   End Sub
            ' The timer starts before the action, because the action may open a modal box at once
            ' and then block until that box is answered.
            timer.Start()
            action()
        End Using
        ' Tests compare this count with 0 or 1 to check how many prompts an action raised.
        Return count
    End Function

    ''' <summary>Shows the unit tab, which calculates when an input changed, and waits for every unit's result.</summary>
    Private Shared Function Calculate(form As SelectionDevice) As Sheet
        ' Going to tab 0 and then to tab 1 always raises a tab change onto the unit tab, even when
        ' that tab is already selected, so the calculation check runs every time.
        Dim tabs As TabControl = TestForms.Member(Of TabControl)(form, "tabMain")
        Assert.Equal(0, Answer(DialogResult.OK, Sub()
                                                     tabs.SelectedIndex = 0
                                                     tabs.SelectedIndex = 1
                                                     ' The form disables itself while it calculates and
                                                     ' is enabled again when results arrive; DoEvents
                                                     ' keeps the message loop running so that can happen,
                                                     ' and the 90 s limit stops a stuck calculation from
                                                     ' hanging the run.
                                                     Dim until As DateTime = DateTime.Now.AddSeconds(90)
                                                     Do
                                                         Application.DoEvents()
                                                         Threading.Thread.Sleep(10)
                                                     Loop Until form.Enabled OrElse DateTime.Now > until
                                                 End Sub))
        ' After a timeout the form is still disabled, so the test fails here rather than reading
        ' stale results.
        Assert.True(form.Enabled)
        Return TestForms.Member(Of Sheet)(form, "shtSelectUnit")
    End Function

    ''' <summary>
    ''' Shorthand for fetching one of the form's private numeric inputs by name.
    ''' </summary>
    Private Shared Function Nud(form As SelectionDevice, name As String) As NumericUpDown
        Return TestForms.Member(Of NumericUpDown)(form, name)
    End Function

#End Region

#Region "jobs"

    <Fact>
    Public Sub ConditionsTakeTheCityExtremesAndTheInputLimits()
        ' OpenLondon already marks every heating hour, so the only inputs left to check here are
        ' the ones the city data fills in.
        Dim form As SelectionDevice = OpenLondon()
        Try
            ' London's hourly data runs from -5.0 to 30.9 (max/min of the 8760 records)
            Assert.Equal("London", TestForms.Member(Of ComboBox)(form, "cboCity").Text)
            Assert.Equal(30.9D, Nud(form, "nudOutdoorTemperatureMax").Value)
            Assert.Equal(-5D, Nud(form, "nudOutdoorTemperatureMin").Value)
            ' InputLimit.xml: capacity 1..30 kW, thermo-off 10..20
            Assert.Equal(30D, Nud(form, "nudRequiredCapacity").Maximum)
            Assert.Equal(1D, Nud(form, "nudRequiredCapacity").Minimum)
            Assert.Equal(10D, Nud(form, "nudThermoOffTemperature").Minimum)
            Assert.Contains("London", TestForms.Member(Of Label)(form, "lblConditionInformation1").Text)
            ' The standard is read from the form's private field, not from any label.
            Assert.Equal("ISO 16358", TestForms.Member(Of Entity.CalculationGroup.StandardEntity)(form, "_standard").StandardName)
            ' year-round use locks the periods and turns cooling off
            Dim cooling As CheckBox = TestForms.Member(Of CheckBox)(form, "chkUseCooling")
            ' Cooling is ticked first so the later year-round step can be shown to untick and
            ' disable it.
            cooling.Checked = True
            ' the summary follows a moved cooling date
            Dim coolEnd As DateTimePicker = TestForms.Member(Of DateTimePicker)(form, "dtpCoolPeriodEnd")
            ' Moving the end by one day must refresh the summary label at once; the new date is
            ' looked for as the picker shows it.
            coolEnd.Value = coolEnd.Value.AddDays(1)
            Assert.Contains(coolEnd.Text, TestForms.Member(Of Label)(form, "lblConditionInformation1").Text)
            ' Ticking year-round must untick cooling and disable both the cooling box and the
            ' heating period pickers.
            TestForms.Member(Of CheckBox)(form, "chkYear").Checked = True
            Assert.False(cooling.Checked)
            Assert.False(cooling.Enabled)
            Assert.False(TestForms.Member(Of DateTimePicker)(form, "dtpHeatPeriodStart").Enabled)
        Finally
            Close(form)
        End Try
    End Sub

    <Fact>
    Public Sub InputChecksReportTheFirstFailingRule()
        Dim form As SelectionDevice = Open()
        Try
            ' InputCheck is private and reached by reflection, which wraps what it throws in a
            ' TargetInvocationException; the inner message must equal the message manager's text
            ' for the given id.
            Dim check = Sub(id As Integer)
                            Dim ex = Assert.Throws(Of Reflection.TargetInvocationException)(Function() TestForms.Invoke(form, "InputCheck"))
                            Assert.Equal(form.MessageManager.GetMessage(id), ex.InnerException.Message)
                        End Sub
            ' Nothing is filled in yet, so the first rule fails with message 242.
            check(242)
            Dim city As ComboBox = TestForms.Member(Of ComboBox)(form, "cboCity")
            TestForms.Member(Of ComboBox)(form, "cboCountry").SelectedItem = "UK"
            ' With the country set but no city selected, the check now gets one rule further.
            city.SelectedIndex = -1
            check(243)
            city.SelectedIndex = 0
            ' Setting the maximum to -5 and the minimum to 0 makes the maximum lower than the
            ' minimum.
            Nud(form, "nudOutdoorTemperatureMax").Value = -5
            Nud(form, "nudOutdoorTemperatureMin").Value = 0
            check(273)
            ' The minimum goes back to -5, which makes the range valid again before the period
            ' rules are tried.
            Nud(form, "nudOutdoorTemperatureMin").Value = -5
            Dim endFirst As DateTimePicker = TestForms.Member(Of DateTimePicker)(form, "dtpHeatPeriodEnd")
            Dim ends As Date = endFirst.Value
            ' The first heating period now ends on the day it starts.
            endFirst.Value = TestForms.Member(Of DateTimePicker)(form, "dtpHeatPeriodStart").Value
            check(275)
            ' The first period's end is moved onto the start of the second period.
            endFirst.Value = TestForms.Member(Of DateTimePicker)(form, "dtpHeatPeriodStart2").Value
            check(276)
            ' The saved end date is put back so that only the cooling rule is left to fail.
            endFirst.Value = ends
            TestForms.Member(Of CheckBox)(form, "chkUseCooling").Checked = True
            Dim coolEnd As DateTimePicker = TestForms.Member(Of DateTimePicker)(form, "dtpCoolPeriodEnd")
            ' The cooling period now ends a year after it would otherwise end.
            coolEnd.Value = coolEnd.Value.AddYears(1)
            check(277)
            coolEnd.Value = coolEnd.Value.AddYears(-1)
            ' With every rule met, InputCheck must return without throwing; an exception here
            ' fails the test.
            TestForms.Invoke(form, "InputCheck")
        Finally
            Close(form)
        End Try
    End Sub

    <Fact>
    Public Sub ScheduleCellsColumnsRowsAndCornerToggle()
        Dim form As SelectionDevice = Open()
        Try
            Dim sheet As Sheet = TestForms.Member(Of Sheet)(form, "shtHeatingRunTime")
            ' a cell click toggles Red/Empty
            TestForms.Invoke(form, "shtHeatingRunTime_CellClick", sheet, New ClickEventArgs(5, 2))
            Assert.Equal(Color.Red, sheet(5, 2).BackColor)
            TestForms.Invoke(form, "shtHeatingRunTime_CellClick", sheet, New ClickEventArgs(5, 2))
            Assert.Equal(Color.Empty, sheet(5, 2).BackColor)
            ' a header click selects (the grid raises BlockSelected, which toggles); a second click on it toggles again
            TestForms.Invoke(form, "shtHeatingRunTime_ColumnHeaderClick", sheet, New ClickEventArgs(3, 0))
            ' A handler invoked directly does not make the grid raise BlockSelected, so the test
            ' raises it by hand, as the grid would after the header click.
            TestForms.Invoke(form, "shtHeatingRunTime_BlockSelected", sheet, New BlockSelectedEventArgs(New Range(3, 0, 3, 7)))
            Assert.True(Enumerable.Range(0, 8).All(Function(r) sheet(3, r).BackColor = Color.Red))
            ' A second click on the same column header toggles the column back to Empty without
            ' any BlockSelected.
            TestForms.Invoke(form, "shtHeatingRunTime_ColumnHeaderClick", sheet, New ClickEventArgs(3, 0))
            Assert.True(Enumerable.Range(0, 8).All(Function(r) sheet(3, r).BackColor = Color.Empty))
            ' The row header works the same way: row 4 is marked across all 24 hour columns, then
            ' unmarked by the second click.
            TestForms.Invoke(form, "shtHeatingRunTime_RowHeaderClick", sheet, New ClickEventArgs(0, 4))
            TestForms.Invoke(form, "shtHeatingRunTime_BlockSelected", sheet, New BlockSelectedEventArgs(New Range(0, 4, 23, 4)))
            TestForms.Invoke(form, "shtHeatingRunTime_RowHeaderClick", sheet, New ClickEventArgs(0, 4))
            Assert.Equal(Color.Empty, sheet(10, 4).BackColor)
            ' The corner selects the whole grid, and a second corner click clears it again.
            TestForms.Invoke(form, "shtHeatingRunTime_CornerClick", sheet, New ClickEventArgs(0, 0))
            TestForms.Invoke(form, "shtHeatingRunTime_BlockSelected", sheet, New BlockSelectedEventArgs(New Range(0, 0, 23, 7)))
            Assert.Equal(Color.Red, sheet(23, 6).BackColor)
            TestForms.Invoke(form, "shtHeatingRunTime_CornerClick", sheet, New ClickEventArgs(0, 0))
            Assert.Equal(Color.Empty, sheet(23, 6).BackColor)
            ' weeks shown from Monday keep Sunday in the last row, which is what is stored as day 0
            TestForms.Invoke(form, "shtHeatingRunTime_CellClick", sheet, New ClickEventArgs(4, 7))
            Dim runs As New List(Of RunInformationEntity)
            ' GetRunTimeList fills the list it is given; 168 entries are 24 hours times 7 days,
            ' one for every cell, marked or not.
            TestForms.Invoke(form, "GetRunTimeList", runs, True)
            Assert.Equal(168, runs.Count)
            ' Each run is written as "day/hour"; the one marked cell at hour column 4, row 7,
            ' comes out as day 0 at hour 4.
            Assert.Equal({"0/4"}, runs.Where(Function(x) x.Run = RunTypes.Run).Select(Function(x) String.Format("{0}/{1}", CInt(x.SpecifiedDay), x.SpecifiedTime)))
        Finally
            Close(form)
        End Try
    End Sub

    <Fact>
    Public Sub DraggedCurvePointsAreClampedAndRecalculatedOnRelease()
        Dim form As SelectionDevice = OpenLondon()
        Try
            ' A first calculation makes the calculation managers, so the later check can tell when
            ' they are replaced.
            Calculate(form)
            Dim water = TestForms.Member(Of Steema.TeeChart.Styles.ImagePoint)(form, "iptT1WaterTemperature")
            Dim air = TestForms.Member(Of Steema.TeeChart.Styles.ImagePoint)(form, "iptT1AirTemperature")
            Dim line = TestForms.Member(Of Steema.TeeChart.Styles.FastLine)(form, "linAutoCurve")
            ' a drag above the 55 limit stops at 55; the air point stops at -15 and takes the water point along
            water.YValues(0) = 70.4
            TestForms.Invoke(form, "dgpT1WaterTemperature_Drag", TestForms.Member(Of Steema.TeeChart.Tools.DragPoint)(form, "dgpT1WaterTemperature"), 0)
            ' The air point is pushed to -30 before its drag handler runs.
            air.XValues(0) = -30
            TestForms.Invoke(form, "dgpT1AirTemperature_Drag", TestForms.Member(Of Steema.TeeChart.Tools.DragPoint)(form, "dgpT1AirTemperature"), 0)
            Assert.Equal(55.0, water.YValues(0))
            Assert.Equal(-15.0, water.XValues(0))
            ' Point 1 of the automatic curve must follow the clamped T1 point, at -15 and 55.
            Assert.Equal({-15.0, 55.0}, {line.XValues(1), line.YValues(1)})
            ' releasing the mouse recalculates with the new curve
            Dim before = TestForms.Member(Of CalculationManager())(form, "_calculationManagers")(0)
            ' The mouse-up handler is called with no sender and a left click at 0,0.
            TestForms.Invoke(form, "tctAutoCurve_MouseUp", Nothing, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
            Calculate(form)
            Assert.NotSame(before, TestForms.Member(Of CalculationManager())(form, "_calculationManagers")(0))
            ' The stored water temperature curve gives 55 at -15, the same clamped values the
            ' chart shows.
            Assert.Equal(55, TestForms.Member(Of Entity.CalculationGroup.WaterTemperatureCollection)(form, "_waterTemperature").GetWaterTemperature(-15))
        Finally
            Close(form)
        End Try
    End Sub

    <Fact>
    Public Sub EachUnitPatternIsCalculatedAndShownInTheGrid()
        Dim form As SelectionDevice = OpenLondon()
        Try
            ' The uniform tariff is set straight in the form's settings before calculating, so
            ' cost should come out as 0.25 times the power consumption.
            form.Settings.ElectricityExpenseSetting.RateChargeTypeSetting.UniformAccount = 0.25
            Nud(form, "nudRequiredCapacity").Value = 5
            ' Seven rows, one for each unit pattern shown.
            Dim grid As Sheet = Calculate(form)
            Assert.Equal(7, grid.MaxRows)
            ' hand check: 4368 heating hours at or below thermo-off 20; BLh = 5 x 20 / (20 - (-5)) = 4 kW,
            ' BL = (21 - Tj) / 21 x BLh, summed over the hours = 10962.5 kWh for every unit
            Assert.True(Enumerable.Range(0, 7).All(Function(r) grid(3, r).Text = "10962.5"))
            For r As Integer = 0 To 6
                ' Grid text uses a point as the decimal separator, so it is parsed with the
                ' invariant culture; the 0.06 tolerance allows for the rounding of the cost shown.
                Dim power As Double = Double.Parse(grid(5, r).Text, Globalization.CultureInfo.InvariantCulture)
                Assert.Equal(0.25 * power, Double.Parse(grid(6, r).Text, Globalization.CultureInfo.InvariantCulture), 0.06)
                ' Column 7 must be the heating load divided by the power consumption, within 0.01.
                Assert.Equal(10962.5 / power, Double.Parse(grid(7, r).Text, Globalization.CultureInfo.InvariantCulture), 0.01)
            Next
            ' 10 kW: the 4.5 kW unit with its 3 kW heater falls short at -5 and is greyed, the 8 kW / 6 kW pair is not
            Nud(form, "nudRequiredCapacity").Value = 10
            ' The load is linear in the required capacity, so 10 kW doubles it: 2 x 10962.5 =
            ' 21925.0.
            Calculate(form)
            Assert.Equal("21925.0", grid(3, 0).Text)
            ' Row 0 is greyed as falling short, while row 2 keeps the normal window colour.
            Assert.Equal(Color.LightGray, grid.Rows(0).BackColor)
            Assert.Equal(SystemColors.Window, grid.Rows(2).BackColor)
            ' cooling hours add their load, and the grid shows heating plus cooling
            TestForms.Member(Of CheckBox)(form, "chkUseCooling").Checked = True
            ' The whole cooling schedule is marked, so every hour the cooling period covers can
            ' add load.
            TestForms.Invoke(form, "shtCoolingRunTime_BlockSelected", TestForms.Member(Of Sheet)(form, "shtCoolingRunTime"), New BlockSelectedEventArgs(New Range(0, 0, 23, 7)))
            Calculate(form)
            ' 677 July/August hours at 20 C or more: BLc = 8 / 0.82 / 1.25, BL = BLc (Tj - 19) / (35 - 19), 1210.2 kWh
            Assert.Equal("23135.2", grid(3, 2).Text)
            ' picking a unit marks its row and makes it the current unit
            TestForms.Invoke(form, "shtSelectUnit_BlockSelected", grid, New BlockSelectedEventArgs(New Range(0, 2, 8, 2)))
            Assert.Equal(0, grid(0, 2).Value)
            Assert.Null(grid(0, 0).Value)
            Assert.Contains("Hydro unit 8 kW / 6 kW heater", TestForms.Member(Of Label)(form, "lblUnitInformation").Text)
        Finally
            Close(form)
        End Try
    End Sub

    <Fact>
    Public Sub UnitGraphsDrawThePickedUnit()
        Dim form As SelectionDevice = OpenLondon()
        Try
            Dim grid As Sheet = Calculate(form)
            ' Row 1 is picked, so the graphs must show the second unit's results.
            TestForms.Invoke(form, "shtSelectUnit_BlockSelected", grid, New BlockSelectedEventArgs(New Range(0, 1, 8, 1)))
            ' Comparison is the capacity trend: load and capacity for each degree from -5 to the thermo-off 20
            Dim system = TestForms.Member(Of Steema.TeeChart.TChart)(form, "tctSystem")
            ' There are two series, the load and the capacity, and the first one takes its title
            ' from the label next to the chart.
            Assert.Equal(2, system.Series.Count)
            Assert.Equal(TestForms.Member(Of Label)(form, "lblSystemLine1").Text, system.Series(0).Title)
            ' 26 points, one for each whole degree from -5 to 20 inclusive.
            Assert.Equal(26, system.Series(0).Count)
            ' MonthEnergyConsumption is the monthly power consumption, heating months only
            Dim manager = TestForms.Member(Of CalculationManager())(form, "_calculationManagers")(1)
            Dim bars = TestForms.Member(Of Steema.TeeChart.TChart)(form, "tctMonthy").Series.OfType(Of Steema.TeeChart.Styles.Bar)().Single()
            Assert.Equal(12, bars.Count)
            ' The January bar must equal month 1's power consumption, to 4 decimal places.
            Assert.Equal(manager.GetResultMonth(1).YearPowerConsumption, bars.YValues(0), 4)
            ' Index 5 is the sixth month, which must show no consumption.
            Assert.Equal(0.0, bars.YValues(5))
        Finally
            Close(form)
        End Try
    End Sub

    <Fact>
    Public Sub ExtendedGraphsAndHelpToggle()
        Dim form As SelectionDevice = OpenLondon()
        Try
            Dim extend As ExtendGraph = TestForms.Member(Of ExtendGraph)(form, "_extendGraph")
            ' The button toggles the extended graph window: the first click shows it, and the
            ' second click below hides it.
            TestForms.Member(Of Button)(form, "btnExtendedGraph").PerformClick()
            Assert.True(extend.Visible)
            Assert.NotEqual(0, TestForms.Member(Of Steema.TeeChart.TChart)(extend, "tctTrend").Series.Count)
            ' the outdoor temperature histogram counts every hour of the year
            Dim hours = TestForms.Member(Of Steema.TeeChart.TChart)(extend, "tctTemperature").Series(0)
            ' Summing every bucket of the histogram must give 8760, which is 365 days x 24 hours.
            Assert.Equal(8760.0, Enumerable.Range(0, hours.Count).Sum(Function(i) hours.YValues(i)))
            TestForms.Member(Of Button)(form, "btnExtendedGraph").PerformClick()
            Assert.False(extend.Visible)
            Dim help As GraphHelp = TestForms.Member(Of GraphHelp)(form, "_graphHelp")
            ' The help picture's click handler is called directly, with no sender.
            TestForms.Invoke(form, "picGraphHelp_Click", Nothing, EventArgs.Empty)
            Assert.True(help.Visible)
            ' Closing the help window only hides it; the instance is not disposed, so the form can
            ' show the same one again.
            help.Close()
            Assert.False(help.Visible)
            Assert.False(help.IsDisposed)
        Finally
            Close(form)
        End Try
    End Sub

    <Fact>
    Public Sub SystemDiagramFollowsTheChosenDevices()
        Dim form As SelectionDevice = OpenLondon()
        Try
            ' This entity holds the devices currently chosen, and the combo boxes and grids below
            ' change it.
            Dim equipment As EquipmentInformationEntity = TestForms.Member(Of EquipmentInformationEntity)(form, "_currentUnitCost")
            ' The drawing helper is read as Object, and its private fields are then reached by
            ' reflection.
            Dim draw As Object = TestForms.Member(Of Object)(form, "_drawImage")
            Dim diagram = TestForms.Member(Of BTIS.MetaDraw.MetaDraw)(form, "metSystem")
            Dim shown = Function(name As String)
                            ' Each diagram object is found by its stored handle and made current,
                            ' because the diagram reports visibility only for the current object.
                            diagram.Current = TestForms.Member(Of Dictionary(Of String, DrawUnitEntity))(draw, "_objectList")(name).ObjectHandle
                            Return diagram.ObjVisible
                        End Function
            ' Tab 2 holds the system diagram.
            TestForms.Member(Of TabControl)(form, "tabMain").SelectedIndex = 2
            ' With no cylinder chosen, the valve is hidden.
            Assert.False(shown("HotWaterValve"))
            ' the cylinder brings its 3-way valve; the second remote its picture
            TestForms.Member(Of ComboBox)(form, "cboHotWaterCylinder").SelectedValue = "TC150"
            Assert.True(equipment.GetLocalSupplyDevice("LP-01").UseCheck)
            Assert.True(shown("HotWaterValve"))
            TestForms.Member(Of ComboBox)(form, "SecondRemoteComboBox").SelectedValue = "RC01"
            Assert.True(equipment.SecondRemote.UseCheck)
            Assert.True(shown("SecondRemote"))
            ' a ticked output function draws the output board and lists itself in the board's hot-spot tip
            Dim outputs As Sheet = TestForms.Member(Of Sheet)(form, "shtOutputFunction")
            ' The sheet's protected OnKeyDown is invoked with Space on cell 0,0, which ticks it
            ' the way a user does with the keyboard.
            outputs.ActivePosition = New Position(0, 0)
            TestForms.Invoke(outputs, "OnKeyDown", New KeyEventArgs(Keys.Space))
            Assert.True(shown("OutputBoard"))
            Assert.Equal({"Alarm output"}, TestForms.Member(Of Dictionary(Of String, List(Of String)))(draw, "_toolTipItem")("OutputBoard"))
            ' a board with both inputs ticked is labelled once, and the label goes when both are unticked
            Dim inputs As Sheet = TestForms.Member(Of Sheet)(form, "shtInputFunction")
            ' Both input rows are toggled with Space, so two calls tick both boxes and a second
            ' call unticks them.
            Dim toggle = Sub()
                             For row As Integer = 0 To 1
                                 inputs.ActivePosition = New Position(0, row)
                                 TestForms.Invoke(inputs, "OnKeyDown", New KeyEventArgs(Keys.Space))
                             Next
                         End Sub
            ' Counts the diagram's objects whose public Text field is "Inputs"; calling Equals on
            ' the literal avoids a failure when Text is null.
            Dim labels = Function() TestForms.Member(Of IEnumerable)(diagram, "_objs").Cast(Of Object)().Count(Function(o) "Inputs".Equals(o.GetType().GetField("Text").GetValue(o)))
            toggle()
            ' Two ticked inputs must still give only one label.
            Assert.Equal(1, labels())
            toggle()
            Assert.False(shown("InputBoard"))
            Assert.Equal(0, labels())
        Finally
            Close(form)
        End Try
    End Sub

    <Fact>
    Public Sub CostTabListsTheChosenEquipment()
        Dim form As SelectionDevice = OpenLondon()
        Try
            Dim grid As Sheet = Calculate(form)
            ' Unit row 1 is picked, so the cost lists that unit's hydro and outdoor parts.
            TestForms.Invoke(form, "shtSelectUnit_BlockSelected", grid, New BlockSelectedEventArgs(New Range(0, 1, 8, 1)))
            TestForms.Member(Of ComboBox)(form, "cboHotWaterCylinder").SelectedValue = "TC150"
            ' Tab 3 holds the cost sheet.
            TestForms.Member(Of TabControl)(form, "tabMain").SelectedIndex = 3
            ' hydro 2000 + 350, outdoor 3100 + 550, cylinder 1200 + 250, its 3-way valve 150 + 80
            Dim cost As Sheet = TestForms.Member(Of Sheet)(form, "shtCost")
            ' Five rows: the four items and a total; row 3 is the valve and row 4 holds the total.
            Assert.Equal(5, cost.MaxRows)
            Assert.Equal("3-way valve (hot water)", cost(1, 3).Value)
            ' 2350 + 3650 + 1450 + 230 = 7680.
            Assert.Equal(7680.0, CDbl(cost(6, 4).Value))
            ' The same total is also written into the electricity initial cost setting.
            Assert.Equal(7680.0, form.Settings.OtherFuelSetting.Electricity.InitialCost)
            ' the reports' and settings' total of the same equipment agrees with the tab
            Dim project As New ProjectFileEntity()
            ' GetEquipmentData copies the chosen devices into a project file entity, as the
            ' reports would get them.
            TestForms.Invoke(form, "GetEquipmentData", project)
            Assert.Equal(7680.0, Common.CostCalculate.GetTotalCost(project.EquipmentInformationEntity, form.Settings.CostSetting.UnitCostSetting, TestForms.Member(Of UnitListEntity)(form, "_showUnitList")))
        Finally
            Close(form)
        End Try
    End Sub

    <Fact>
    Public Sub OverwriteSaveWritesTheProjectAndClosingAsks()
        ' The project file goes to the temp folder so the test can read back what the save wrote.
        Dim project As New ProjectEntity(Path.Combine(Path.GetTempPath(), "selection.xml"))
        Dim form As SelectionDevice = Open(project)
        Dim main As MainWindow = form.MainForm
        Try
            TestForms.Member(Of ComboBox)(form, "cboCountry").SelectedItem = "UK"
            Nud(form, "nudRequiredCapacity").Value = 6
            ' the cylinder brings its 3-way valve (a hidden row); the room thermostat (row 0) ticked with the keyboard
            TestForms.Member(Of ComboBox)(form, "cboHotWaterCylinder").SelectedValue = "TC150"
            Dim devices As Sheet = TestForms.Member(Of Sheet)(form, "shtLocalSupplyDevice")
            devices.ActivePosition = New Position(0, 0)
            TestForms.Invoke(devices, "OnKeyDown", New KeyEventArgs(Keys.Space))
            ' Saving through the overwrite menu must raise exactly one box, which is answered OK.
            Assert.Equal(1, Answer(DialogResult.OK, Sub() TestForms.Invoke(form, "mnusubUpdate_Click", Nothing, EventArgs.Empty)))
            ' The file is read back with a new manager, so the values come from disk and not from
            ' the form.
            Dim saved As ProjectFileEntity = New ProjectFileManager().Read(project.FilePath)
            Assert.Equal("London", saved.EquipmentSelectionConditionsEntity.City)
            Assert.Equal(6.0, saved.EquipmentSelectionConditionsEntity.RequiredCapacity)
            ' Saving also records London as the last city in the main window's input history.
            Assert.Equal(main.HistoryList.InputHistory.LastCity, "London")
            ' unchanged since the save: closing asks nothing
            Assert.False(CBool(TestForms.Invoke(form, "ChangeCheck")))
            ' a change asks first; Cancel keeps the window, No closes it and shows the list again
            Nud(form, "nudRequiredCapacity").Value = 7
            ' Cancel on the save prompt must leave the form open.
            Assert.Equal(1, Answer(DialogResult.Cancel, AddressOf form.Close))
            Assert.True(form.Visible)
            ' No closes the form without saving; afterwards it may be either disposed or only
            ' hidden.
            Assert.Equal(1, Answer(DialogResult.No, AddressOf form.Close))
            Assert.True(form.IsDisposed OrElse Not form.Visible)
            ' After the form closes, the main window is shown again.
            Assert.True(main.Visible)
            ' The file still holds 6, because the change to 7 was discarded.
            Assert.Equal(6.0, New ProjectFileManager().Read(project.FilePath).EquipmentSelectionConditionsEntity.RequiredCapacity)
        Finally
            ' The forms are disposed even if a check fails, before the project is reopened below.
            form.Dispose()
            main.Dispose()
        End Try
        ' reopened, the saved devices are the current ones again
        form = Open(New ProjectEntity(project.FilePath, New ProjectFileManager().Read(project.FilePath)))
        Try
            ' Both ticked devices must come back checked: LP-02 from the keyboard tick and LP-01
            ' from the cylinder.
            Assert.True(TestForms.Member(Of EquipmentInformationEntity)(form, "_currentUnitCost").GetLocalSupplyDevice("LP-02").UseCheck)
            Assert.True(TestForms.Member(Of EquipmentInformationEntity)(form, "_currentUnitCost").GetLocalSupplyDevice("LP-01").UseCheck)
        Finally
            Close(form)
        End Try
    End Sub

    <Fact>
    Public Sub SettingsAreAppliedAndRecalculated()
        Dim form As SelectionDevice = OpenLondon()
        Try
            Dim grid As Sheet = Calculate(form)
            ' Before the setting changes, the cost column shows 0.0.
            Assert.Equal("0.0", grid(6, 0).Text)
            ' the settings dialog closes as saved (Yes) with a uniform tariff of 0.30
            Answer(DialogResult.OK, Sub() TestForms.Invoke(form, "mnusubSetting_Click", Nothing, EventArgs.Empty),
                   Function(f)
                       ' Only the settings dialog is handled; returning None for any other modal
                       ' form leaves it alone.
                       If Not TypeOf f Is Setting Then Return DialogResult.None
                       ' The dialog's own shown settings are edited, as the user would edit them
                       ' in the dialog.
                       CType(f, Setting).ApplicationSetting.GetShowSetting().ElectricityExpenseSetting.RateChargeTypeSetting.UniformAccount = 0.3
                       ' The dialog's private update flag is set so it reports that its settings
                       ' changed.
                       f.GetType().GetField("_isUpdate", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(f, True)
                       Return DialogResult.Yes
                   End Function)
            ' Recalculating must pick up the new tariff.
            Calculate(form)
            Assert.Equal(0.3, form.Settings.ElectricityExpenseSetting.RateChargeTypeSetting.UniformAccount)
            Dim power As Double = Double.Parse(grid(5, 0).Text, Globalization.CultureInfo.InvariantCulture)
            ' The cost now follows 0.3 times the power consumption.
            Assert.Equal(0.3 * power, Double.Parse(grid(6, 0).Text, Globalization.CultureInfo.InvariantCulture), 0.06)
        Finally
            Close(form)
        End Try
    End Sub

    <Fact>
    Public Sub DebugWindowsWriteTheirCsvInSecretMode()
        Dim form As SelectionDevice = OpenLondon()
        Try
            ' Any old debug folder is deleted first, so Single finds only the files written by
            ' this run.
            Dim folder As String = Path.Combine(VALRIVIA.Framework.Util.AppUtils.GetAppPath(), "debug")
            If Directory.Exists(folder) Then Directory.Delete(folder, True)
            ' Help > Version shows the splash, then the debug windows in secret mode (DEBUG build)
            form.ApplicationSetting.IsSecretMode = True
            ' The splash and every other modal form are answered OK through other, and message
            ' boxes with OK as well.
            Answer(DialogResult.OK, Sub() TestForms.Invoke(form, "mnusubHelp_Click", Nothing, EventArgs.Empty), Function(f) DialogResult.OK)
            Assert.True(TestForms.Member(Of DebugHeating)(form, "_debugHeating").Visible)
            ' The calculation writes the heating and cooling CSV files into the debug folder.
            Calculate(form)
            Dim heating As String() = File.ReadAllLines(Directory.GetFiles(folder, "Heating_*.csv").Single())
            Assert.StartsWith("Temperature,WT,BL", heating(0))
            ' one line per degree from -5 to 20, then the totals: 4368 heating hours
            Assert.Equal(2 + 26 + 1, heating.Length)
            ' The ninth field of the totals line is the 4368 heating hours.
            Assert.StartsWith("Total,,,,,,,,4368,", heating.Last())
            Assert.Single(Directory.GetFiles(folder, "Cooling_*.csv"))
        Finally
            Close(form)
        End Try
    End Sub

#End Region

#Region "rules"

    <Fact>
    Public Sub AScheduleWithoutRunningHoursGivesEmptyResults()
        Dim form As SelectionDevice = Open()
        Try
            TestForms.Member(Of ComboBox)(form, "cboCountry").SelectedItem = "UK"
            ' With no running hour marked, the heating load is 0.0.
            Assert.Equal("0.0", Calculate(form)(3, 0).Text)
            ' once hours are marked, the next calculation lists them up again instead of reusing the empty list
            Dim heating As Sheet = TestForms.Member(Of Sheet)(form, "shtHeatingRunTime")
            TestForms.Invoke(form, "shtHeatingRunTime_BlockSelected", heating, New BlockSelectedEventArgs(New Range(0, 0, 23, 7)))
            ' 2192.5 is one fifth of the 10962.5 that 5 kW gives, since the load scales with the
            ' required capacity.
            Assert.Equal("2192.5", Calculate(form)(3, 0).Text)
        Finally
            Close(form)
        End Try
    End Sub

    <Fact>
    Public Sub TheControllerReportsAFailedCalculationAsFailure()
        ' the form waits for Finish and Failure; a calculation that throws must arrive as Failure
        Dim equip As New EquipmentSelectionConditionsEntity() With {.UseAllYearCheck = True}
        equip.HeatingRunTimeList.Add(New RunInformationEntity(DayOfWeek.Sunday, 0) With {.Run = RunTypes.Run})
        ' A single temperature record, for hour 1 of January 1.
        Dim hour As New Entity.CalculationGroup.TemperatureEntity() With {.Month = 1, .Day = 1, .Hour = 1}
        ' no settings: Calculate throws
        Dim broken As New CalculationManager(2023, Nothing, New List(Of Entity.CalculationGroup.TemperatureEntity) From {hour}, Nothing, Nothing, equip, Nothing, Nothing, Nothing, Nothing, Nothing)
        ' The blocking collection lets the test wait up to 5 s for the event, whatever thread
        ' raises it.
        Dim events As New Concurrent.BlockingCollection(Of EventTypes)
        Dim controller As New CalculateController()
        AddHandler controller.CalculateFinish, Sub(sender, e) events.Add(e.EventType)
        ' The one broken manager is handed to the sequential calculation.
        controller.SequentialCalculate({broken})
        Dim received As EventTypes
        ' If no event arrives within 5000 ms, TryTake returns False and the test fails.
        Assert.True(events.TryTake(received, 5000))
        Assert.Equal(EventTypes.Failure, received)
        ' The manager is disposed after the check, and only when the test passes.
        broken.Dispose()
    End Sub

    <Fact>
    Public Sub WaterCurveIsCalculatedInCelsiusFromTheScreenUnit()
        Dim project As New ProjectFileEntity()
        With project.EquipmentSelectionConditionsEntity
            ' 95 F = 35 C at T1 (-10 C = 14 F); 68 F = 20 C at +20 C
            .T1AirTemperature = 14
            .T1WaterTemperature = 95
            .WaterTemperatureHigh = 68
        End With
        ' Default settings with a 5 degree night set-back.
        Dim settings As New Entity.SettingGroup.SettingEntity(0, True)
        settings.NightSetBackSetting.NightSetBackTemperature = 5
        Dim water As New Entity.CalculationGroup.WaterTemperatureCollection()
        Dim setBack As New Entity.CalculationGroup.WaterTemperatureCollection()
        ' The screen values are given in Fahrenheit, so the calculation converts them to Celsius
        ' before building both curves.
        Call New Calculater.TemperatureCalculater(project, settings).WaterTemperatureCalculate(water, setBack, TemperatureSetting.Fahrenheit)
        Assert.Equal(35, water.GetWaterTemperature(-10))
        Assert.Equal(20, water.GetWaterTemperature(20))
        ' The set-back curve is the normal curve less 5: 35 - 5 = 30 at -10.
        Assert.Equal(30, setBack.GetWaterTemperature(-10))
    End Sub

    <Fact>
    Public Sub NewProjectDefaultsFollowAFahrenheitSetting()
        Using main As MainWindow = TestForms.Prepare(Of MainWindow)()
            main.HistoryList = New ProjectListEntity()
            ' The first other-display setting is switched to Fahrenheit before the new project is
            ' made.
            main.Settings.DisplayAndUnitSetting.OtherDisplaySettingList(0).SelectItem = TemperatureSetting.Fahrenheit
            Dim project As New ProjectEntity()
            ' The project information form creates a new project from the main window's settings.
            Using info As New ProjectInformation() With {.ApplicationSetting = main.ApplicationSetting, .ShowProject = project, .IsNewProject = True, .MainForm = main}
                info.Show()
                ' UpdateProjectInformation is private and fills the new project's defaults in the
                ' chosen unit.
                TestForms.Invoke(info, "UpdateProjectInformation")
                ' saving again after an edit converts nothing twice
                TestForms.Invoke(info, "UpdateProjectInformation")
            End Using
            ' 45 C heating set temperature and 20 C thermo-off in Fahrenheit
            Assert.Equal(113.0, project.ProjectData.EquipmentSelectionConditionsEntity.HeatingSetTemperature, 6)
            ' 45 x 9/5 + 32 = 113 and 20 x 9/5 + 32 = 68, both checked to 6 decimal places.
            Assert.Equal(68.0, project.ProjectData.EquipmentSelectionConditionsEntity.HeatingThermoOffTemperature, 6)
        End Using
    End Sub

#End Region

End Class
