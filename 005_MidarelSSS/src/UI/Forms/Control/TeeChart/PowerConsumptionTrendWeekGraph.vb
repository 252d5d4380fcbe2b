' Draws a bar chart of power consumption for each week of the year on a TeeChart area, using
' settings and calculation results held by AbstractGraph. Both constructors only pass their
' arguments to the base class. DrawGraph reads the axis titles from DisplayItems and counts the
' year's weeks with the current culture's calendar rules. It then adds one bar per week: the
' calculated weekly value when all-year operation is set, and otherwise that value inside heating
' or cooling periods and zero elsewhere. Last, it fixes the left axis to start at zero and sizes
' it from the bars.
Imports System.Globalization
Imports VALRIVIA.Framework.Attribute
Imports VALRIVIA.Framework.Globalization.Localizer

Namespace UI.Forms.Control.TeeChart
    Public Class PowerConsumptionTrendWeekGraph
        Inherits AbstractGraph

        ''' <summary>
        ''' Takes run conditions, equipment information and unit settings as separate entities.
        ''' </summary>
        Public Sub New(ByVal area As Steema.TeeChart.TChart, ByVal name As String, ByVal setting As Entity.SettingGroup.SettingEntity, ByVal country As Entity.CalculationGroup.CountryInformationEntity, ByVal city As Entity.CalculationGroup.CityInformationEntity, ByVal standard As Entity.CalculationGroup.StandardEntity, ByVal run As Entity.ProjectGroup.EquipmentSelectionConditionsEntity, ByVal water As Entity.CalculationGroup.WaterTemperatureCollection, ByVal unit As Entity.ProjectGroup.EquipmentInformationEntity, ByVal calc As Manager.CalculationManager, ByVal unitSetting As Entity.ProjectGroup.UnitSettingEntity, ByVal displayItems As ResourceEntity)
            MyBase.New(area, name, setting, country, city, standard, run, water, unit, calc, unitSetting, displayItems)
        End Sub

        ''' <summary>
        ''' Takes a project file entity in place of separate run, equipment and unit setting
        ''' entities.
        ''' </summary>
        Public Sub New(ByVal area As Steema.TeeChart.TChart, ByVal name As String, ByVal setting As Entity.SettingGroup.SettingEntity, ByVal country As Entity.CalculationGroup.CountryInformationEntity, ByVal city As Entity.CalculationGroup.CityInformationEntity, ByVal standard As Entity.CalculationGroup.StandardEntity, ByVal water As Entity.CalculationGroup.WaterTemperatureCollection, ByVal project As Entity.ProjectGroup.ProjectFileEntity, ByVal calc As Manager.CalculationManager, ByVal displayItems As ResourceEntity)
            MyBase.New(area, name, setting, country, city, standard, water, project, calc, displayItems)
        End Sub

        ''' <summary>
        ''' Load Graph Data.
        ''' Power Consumption Trend (Week)
        ''' </summary>
        Public Overrides Sub DrawGraph()

            ' The left title is later used as a format string filled with the calorie unit text,
            ' so a {0} in it receives that unit.
            Dim lineTitle As String = Me.DisplayItems.Items(GraphDisplayItem.TitleBottom).Content.ToString
            Dim axisTitle As String = Me.DisplayItems.Items(GraphDisplayItem.TitleLeft).Content.ToString

            Me.GraphArea.Legend.Visible = False
            Me.GraphArea.Axes.Left.Title.Text = String.Format(axisTitle, Me.Settings.DisplayAndUnitSetting.GetUnitText(OtherDisplaySettings.Calorie))
            ' String.Format with no arguments still parses the title, so a placeholder such as {0}
            ' in it throws a FormatException.
            Me.GraphArea.Axes.Bottom.Title.Text = String.Format(lineTitle)

            Dim lrLine As New Steema.TeeChart.Styles.Line(Me.GraphArea.Chart)
            lrLine.ShowInLegend = False

            ' Each week becomes one bar, and the marks are hidden so no values are printed above
            ' the bars.
            Dim lrBar As New Steema.TeeChart.Styles.Bar(Me.GraphArea.Chart)
            lrBar.ShowInLegend = False
            lrBar.Marks.Visible = False

            ' Bottom labels are whole week numbers with a step of one.
            With Me.GraphArea.Axes.Bottom
                .Labels.ValueFormat = "#0"
                .Increment = 1
            End With

            ' All week numbers use the current culture's calendar, week rule and first day of
            ' week, so the bar count and the period weeks follow the user's locale.
            Dim cal = System.Globalization.CultureInfo.CurrentCulture.Calendar
            ' The week count is the week number of 31 December in the heating end year, parsed
            ' with the invariant culture. For example, under CalendarWeekRule.FirstDay a common
            ' year gives 53, and the loops below request GetResultWeek for weeks 1 to 53.
            Dim yearWeeks As System.Int32 = cal.GetWeekOfYear(System.Convert.ToDateTime(String.Format("{0}/12/31", Me.RunInformation.HeatingRunTimeEnd.Year), System.Globalization.CultureInfo.InvariantCulture), System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.CalendarWeekRule, System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.FirstDayOfWeek)
            ' Period dates become week numbers, so a period that touches a week at all counts that
            ' whole week.
            Dim heatingStartWeek As System.Int32 = cal.GetWeekOfYear(Me.RunInformation.HeatingRunTimeStart, System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.CalendarWeekRule, System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.FirstDayOfWeek)
            Dim heatingEndWeek As System.Int32 = cal.GetWeekOfYear(Me.RunInformation.HeatingRunTimeEnd, System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.CalendarWeekRule, System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.FirstDayOfWeek)
            ' A second heating period is tested on its own and joined to the first with OrElse.
            Dim heatingStartWeek2 As System.Int32 = cal.GetWeekOfYear(Me.RunInformation.HeatingRunTimeStart2, System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.CalendarWeekRule, System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.FirstDayOfWeek)
            Dim heatingEndWeek2 As System.Int32 = cal.GetWeekOfYear(Me.RunInformation.HeatingRunTimeEnd2, System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.CalendarWeekRule, System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.FirstDayOfWeek)
            Dim coolingStartWeek As System.Int32 = cal.GetWeekOfYear(Me.RunInformation.CoolingRunTimeStart, System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.CalendarWeekRule, System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.FirstDayOfWeek)
            Dim coolingEndWeek As System.Int32 = cal.GetWeekOfYear(Me.RunInformation.CoolingRunTimeEnd, System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.CalendarWeekRule, System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.FirstDayOfWeek)

            ' With all-year operation, every week gets its calculated value and the period weeks
            ' are ignored.
            If Me.RunInformation.UseAllYearCheck Then
                For indexWeek As Integer = 1 To yearWeeks
                    lrBar.Add(indexWeek, Me.Calculation.GetResultWeek(indexWeek).YearPowerConsumption)
                Next
            Else
                For indexWeek As Integer = 1 To yearWeeks
                    ' A week matches a period when it lies between that period's start and end
                    ' weeks inclusive. Cooling weeks count only when UseCoolingCheck is set, and a
                    ' period whose start week is above its end week matches no week.
                    If ((heatingStartWeek <= indexWeek AndAlso heatingEndWeek >= indexWeek) _
                    OrElse (heatingStartWeek2 <= indexWeek AndAlso heatingEndWeek2 >= indexWeek) _
                        OrElse (Me.RunInformation.UseCoolingCheck AndAlso coolingStartWeek <= indexWeek AndAlso coolingEndWeek >= indexWeek)) Then
                        lrBar.Add(indexWeek, Me.Calculation.GetResultWeek(indexWeek).YearPowerConsumption)
                    Else
                        ' Weeks outside every period still get a zero bar, so each week keeps its
                        ' place on the bottom axis.
                        lrBar.Add(indexWeek, 0)
                    End If
                Next
            End If

            'Optimize Left Axes Scale
            Me.GraphArea.Axes.Left.Automatic = False
            ' Manual scaling pins the left axis to zero.
            Me.GraphArea.Axes.Left.Minimum = 0

            ' The maximum comes from the values already added, so this has to run after the bars
            ' are filled.
            Me.GraphArea.Axes.Left.Maximum = Me.GraphArea.Axes.Left.MaxYValue
            ' The top offset grows with chart height: a 350-pixel chart gives 1 + CInt(3.5) = 5,
            ' because CInt rounds halves to even.
            Me.GraphArea.Axes.Left.MaximumOffset = 1 + CInt(Me.GraphArea.Height / 100)

        End Sub

    End Class
End Namespace
