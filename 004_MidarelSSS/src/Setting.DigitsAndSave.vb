' Configures the settings form's numeric inputs and unit labels from the current display settings,
' and detects and saves changes to the application settings. SetDigitSetting reads the digit count
' and unit texts through GetShowSettings and stores each sheet's InputLimitEntity in its Tag. It
' then builds NumberEditor instances whose limits SetNumberCellLimit and the inline loops take
' from those Tags, and writes unit text into the running-cost and initial-cost sheets. ChangeCheck
' compares the edited settings in _newApplicationSetting with ApplicationSetting.
' SaveApplicationSetting clones the edited settings into ApplicationSetting and writes them
' through a SettingManager, so a later ChangeCheck compares against what was saved.
Option Strict Off
Imports Midarel.SSS.Manager
Imports Midarel.SSS.Entity.SettingGroup
Imports Midarel.SSS.Common
Imports GrapeCity.Win.ElTabelleSheet.Editors
Imports VALRIVIA.Framework.Globalization
Imports VALRIVIA.Framework.UI.Forms.Extension
Imports VALRIVIA.Framework.UI.Forms.Control


Partial Public Class Setting
    Inherits BaseWindow

#Region "用户自定义方法"

    ''' <summary>
    ''' 设置数值输入数据长度
    ''' </summary>
    Private Sub SetDigitSetting()
        ' The entity is filled by GetShowSettings and is read only for its DisplayAndUnitSetting;
        ' this method writes nothing back to it.
        Dim entity As New Entity.SettingGroup.SettingEntity
        GetShowSettings(entity)

        ' digit is the number of decimal places for the equipment cost columns, the account-type
        ' price inputs and their NumericUpDowns; 0 means integers only.
        Dim digit As Integer = entity.DisplayAndUnitSetting.DigitSetting
        Dim KW As String = entity.DisplayAndUnitSetting.GetUnitText(OtherDisplaySettings.KW)
        Dim h As String = entity.DisplayAndUnitSetting.GetUnitText(OtherDisplaySettings.H)

        ' 数字分隔符
        Dim groupSeparator As Char = System.Convert.ToChar(System.Globalization.NumberFormatInfo.CurrentInfo.NumberGroupSeparator)

        ' 小数点
        Dim digitSeparator As Char = System.Convert.ToChar(System.Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator)


        ' 小数点后数值个数
        Dim minDigit As Integer = 1
        ' 小数点后数值大小，默认格式为0.1，最小输入值也为0.1
        Dim minDigitValue As Decimal = Convert.ToDecimal(0.1)

        ' 根据数字，设置小数点后几位的显示输入
        Dim increment As Decimal = 1

        ' \ 用于分割中文字符 console等不支持
        Dim currency As String = txtCurrency.Text
        ' 设置货币之后小数点格式
        Dim currencyFormat As String = "."
        ' currencyFormat starts with a literal "." because it goes into a format pattern.
        ' currencyDigit and currencyFormat9 start with the culture separator because they become
        ' display text and a parsed number.
        Dim currencyDigit As String = digitSeparator
        ' 设置货币之后小数点格式
        Dim currencyFormat9 As String = digitSeparator

        ' With digit = 0 all three suffixes are empty, so MaxValue parses from "9999999", the
        ' display pattern has no decimal part, and increment stays 1.
        If (digit = 0) Then
            currencyFormat = String.Empty
            currencyDigit = String.Empty
            currencyFormat9 = String.Empty

        Else
            ' Each pass divides increment by 10 and appends one place. For digit = 2 this gives
            ' increment 0.01, currencyFormat ".00", currencyDigit ".00" and currencyFormat9 ".99",
            ' with the culture separator in the last two.
            For i As Integer = 1 To digit
                increment = increment / 10

                currencyFormat = currencyFormat + "0"
                currencyDigit = currencyDigit + "0"
                currencyFormat9 = currencyFormat9 + "9"
            Next i
        End If

        ' This pass must run before the sheet editors are built, because SetNumberCellLimit and
        ' the Tag reads below take their limits from the InputLimitEntity stored here. A control
        ' whose name has no registered entity keeps its current limits and Tag.
        For Each mapping As ControlMapping In ControlManager.Controls
            Dim ctl As System.Windows.Forms.Control = mapping.Control

            If ctl IsNot Nothing Then
                If TypeOf ctl Is System.Windows.Forms.NumericUpDown Then

                    Dim entityTemp As InputLimitEntity = _inputLimit.GetInputLimitEntity(ctl.Name)

                    If entityTemp IsNot Nothing Then
                        Dim num As System.Windows.Forms.NumericUpDown = CType(ctl, System.Windows.Forms.NumericUpDown)
                        ' The entity derives the range from digit, so the allowed maximum and
                        ' minimum follow the number of decimal places.
                        num.Maximum = Convert.ToDecimal(entityTemp.SetDigitMax(digit))
                        num.Minimum = Convert.ToDecimal(entityTemp.SetDigitMin(digit))
                    End If

                ElseIf TypeOf ctl Is VALRIVIA.Framework.UI.Forms.Control.BasicSheet Then

                    Dim entityTemp As InputLimitEntity = _inputLimit.GetInputLimitEntity(ctl.Name)

                    If entityTemp IsNot Nothing Then
                        Dim sheet As VALRIVIA.Framework.UI.Forms.Control.BasicSheet = CType(ctl, VALRIVIA.Framework.UI.Forms.Control.BasicSheet)
                        ' The sheet only stores the entity at this point; its limits are applied
                        ' per column later in this method.
                        sheet.Tag = entityTemp

                    End If

                End If


            End If
        Next

        ' 设置各个Sheet小数点的值
        Dim setEdit As New NumberEditor
        ' For digit = 2 this parses "9999999.99" with the culture separator, giving a ceiling of
        ' 9999999.99.
        setEdit.MaxValue = System.Convert.ToDecimal("9999999" + currencyFormat9)

        Common.SheetAdjust.SetNumberEditSeparator(setEdit, groupSeparator, digitSeparator)

        setEdit.CurrencySymbol = currency
        ' The edit Format accepts up to three decimals. The display pattern ends with
        ' currencyFormat, so the shown decimals follow digit: "###,###,##0.00" for digit = 2.
        setEdit.Format = (New NumberFormat("###,###,###.###", "", "", "-"))
        setEdit.DisplayFormat = (New NumberFormat("###,###,##0" + currencyFormat, "$ ", "", "$ -", "", "\" + currency + " 0" + currencyDigit, "\" + currency + " 0" + currencyDigit))
        setEdit.SpinOnKeys = False


        ' One editor instance goes to the three cost columns of all five equipment sheets;
        ' SetNumberCellLimit then overwrites its limits for each input item.
        shtHydroUnit.Columns(SetCostColumn.EquipmentCost).Editor = setEdit
        shtHydroUnit.Columns(SetCostColumn.MaterialCost).Editor = setEdit
        shtHydroUnit.Columns(SetCostColumn.InstallCost).Editor = setEdit

        shtOutdoorUnit.Columns(SetCostColumn.EquipmentCost).Editor = setEdit
        shtOutdoorUnit.Columns(SetCostColumn.MaterialCost).Editor = setEdit
        shtOutdoorUnit.Columns(SetCostColumn.InstallCost).Editor = setEdit

        shtHotWaterCylinder.Columns(SetCostColumn.EquipmentCost).Editor = setEdit
        shtHotWaterCylinder.Columns(SetCostColumn.MaterialCost).Editor = setEdit
        shtHotWaterCylinder.Columns(SetCostColumn.InstallCost).Editor = setEdit

        shtOther.Columns(SetCostColumn.EquipmentCost).Editor = setEdit
        shtOther.Columns(SetCostColumn.MaterialCost).Editor = setEdit
        shtOther.Columns(SetCostColumn.InstallCost).Editor = setEdit

        shtLocalSupplyDevice.Columns(SetCostColumn.EquipmentCost).Editor = setEdit
        shtLocalSupplyDevice.Columns(SetCostColumn.MaterialCost).Editor = setEdit
        shtLocalSupplyDevice.Columns(SetCostColumn.InstallCost).Editor = setEdit

        ' 设置Sheet 数值限制
        SetNumberCellLimit(shtHydroUnit, setEdit, digit)
        SetNumberCellLimit(shtOutdoorUnit, setEdit, digit)
        SetNumberCellLimit(shtHotWaterCylinder, setEdit, digit)
        SetNumberCellLimit(shtOther, setEdit, digit)
        SetNumberCellLimit(shtLocalSupplyDevice, setEdit, digit)

        ' The account-type NumericUpDowns follow digit as well: for digit = 2 they show two
        ' decimals and step by 0.01, and for digit = 0 they step by 1.
        nudAccountType1Uniform.DecimalPlaces = digit
        nudAccountType1Uniform.Increment = increment
        nudAccountType1Uniform.ThousandsSeparator = True

        nudAccountType2High.DecimalPlaces = digit
        nudAccountType2High.Increment = increment
        nudAccountType2High.ThousandsSeparator = True
        nudAccountType2Low.DecimalPlaces = digit
        nudAccountType2Low.Increment = increment
        nudAccountType2Low.ThousandsSeparator = True

        nudAccountType3High.DecimalPlaces = digit
        nudAccountType3High.Increment = increment
        nudAccountType3High.ThousandsSeparator = True
        nudAccountType3Middle.DecimalPlaces = digit
        nudAccountType3Middle.Increment = increment
        nudAccountType3Middle.ThousandsSeparator = True
        nudAccountType3Low.DecimalPlaces = digit
        nudAccountType3Low.Increment = increment
        nudAccountType3Low.ThousandsSeparator = True



        ' A new instance is used for the quantity/account-type sheet, so changing its limits
        ' leaves the instance given to the equipment sheets unchanged.
        setEdit = New NumberEditor
        setEdit.MaxValue = System.Convert.ToDecimal("9999999" + currencyFormat9)

        Common.SheetAdjust.SetNumberEditSeparator(setEdit, groupSeparator, digitSeparator)

        setEdit.CurrencySymbol = currency
        setEdit.Format = (New NumberFormat("###,###,###.###", "", "", "-"))
        setEdit.DisplayFormat = (New NumberFormat("###,###,##0" + currencyFormat, "$ ", "", "$ -", "", "\" + currency + " 0" + currencyDigit, "\" + currency + " 0" + currencyDigit))


        shtQuantityAccountType.Columns(QuantityColumn.Uniform).Editor = setEdit
        shtQuantityAccountType.Columns(QuantityColumn.High).Editor = setEdit
        shtQuantityAccountType.Columns(QuantityColumn.Middle).Editor = setEdit
        shtQuantityAccountType.Columns(QuantityColumn.Low).Editor = setEdit

        ' 设置Sheet 数值限制
        Dim tagCap As InputLimitEntity = DirectCast(shtQuantityAccountType.Tag, InputLimitEntity)

        ' Without a limit entity in this sheet's Tag, the four price columns keep the editor
        ' assigned just above, whose only ceiling is the one built from currencyFormat9.
        If tagCap IsNot Nothing Then
            For Each input As InputLimitItem In tagCap.SheetInput

                ' Only the four price columns get limits scaled by the digit setting here.
                Select Case input.Column
                    Case QuantityColumn.Uniform, QuantityColumn.High, QuantityColumn.Middle, QuantityColumn.Low
                        ' These limits scale with digit, the same way the equipment cost columns
                        ' do.
                        setEdit.MaxValue = System.Convert.ToDecimal(input.SetDigitMax(digit))
                        setEdit.MinValue = System.Convert.ToDecimal(input.SetDigitMin(digit))
                        shtQuantityAccountType.Columns(input.Column).Editor = setEdit
                    Case Else

                End Select

            Next
        End If

        ' The rental columns get a fixed one-decimal display that ignores digit; its zero text is
        ' "0", the separator and "0".
        setEdit.DisplayFormat = (New NumberFormat("###,###,##0.0", "", "", "-", "", "0" + digitSeparator + "0", "0" + digitSeparator + "0"))

        shtQuantityAccountType.Columns(QuantityColumn.RentalStart).Editor = setEdit
        ' RentalEnd's minimum is the smallest step for the current digit setting: 0.01 for digit =
        ' 2, or 1 for digit = 0.
        setEdit.MinValue = increment

        shtQuantityAccountType.Columns(QuantityColumn.RentalEnd).Editor = setEdit

        ' 设置Sheet 数值限制
        If tagCap IsNot Nothing Then

            ' These limits use minDigit (one decimal) rather than digit. They are set for every
            ' item before the column check, but only items for columns 0 and 1 assign an editor.
            For Each input As InputLimitItem In tagCap.SheetInput
                setEdit.MaxValue = System.Convert.ToDecimal(input.SetDigitMax(minDigit))
                setEdit.MinValue = System.Convert.ToDecimal(input.SetDigitMin(minDigit))

                Select Case input.Column
                    Case 0
                        shtQuantityAccountType.Columns(input.Column).Editor = setEdit
                    Case 1
                        ' Column 1 shows its current MinValue as zero text, so the placeholder
                        ' matches the smallest allowed value.
                        setEdit.DisplayFormat = (New NumberFormat("###,###,##0.0", "", "", "-", "", setEdit.MinValue.ToString, setEdit.MinValue.ToString))
                        shtQuantityAccountType.Columns(input.Column).Editor = setEdit
                    Case Else

                End Select

            Next

        End If

        ' 设置数值显示
        nudNightSetBackTemperature.DecimalPlaces = minDigit
        ' The night set-back temperature always uses one decimal and a 0.1 step, whatever digit
        ' is.
        nudNightSetBackTemperature.Increment = minDigitValue


        ' 下面为个性化的单位设置，设置完成后，全都与界面中的设置相同
        Dim kWh As String = String.Format("{0}/{1}", KW, h)
        ' The unit labels are built as numerator/denominator from the currency text box and the
        ' entity's unit texts; "l" is a fixed literal.
        Dim yenkWh As String = String.Format("{0}/{1}", currency, h)
        Dim yenL As String = String.Format("{0}/l", currency)
        Dim yenKW As String = String.Format("{0}/{1}", currency, KW)
        Dim hL As String = String.Format("{0}/l", h)
        Dim hKW As String = String.Format("{0}/{1}", h, KW)
        Dim Percent As String = "%"
        Dim moneyWithoutUnmit As String = currency
        ' Localized text registered under this form's name and shtInitialCost's name; it is the
        ' denominator of the maintenance and other-yearly unit labels below.
        Dim resourceEntityPerson As VALRIVIA.Framework.Globalization.Localizer.ResourceEntity = ControlManager.Resource.GetResourceEntity(New VALRIVIA.Framework.Globalization.Localizer.ResourceEntity(Me.Name, shtInitialCost.Name))


        '运行成本计算依据表格中显示单位
        shtRunningCost.SetValue(RunningCostColumn.Co2EmissionUnit, 0, kWh)
        ' Only the CO2 unit is written for row 0. Price units start at row 1 and output-energy
        ' units at row 2, so this method leaves the other unit cells as they are.
        shtRunningCost.SetValue(RunningCostColumn.Co2EmissionUnit, 1, kWh)
        shtRunningCost.SetValue(RunningCostColumn.Co2EmissionUnit, 2, kWh)
        shtRunningCost.SetValue(RunningCostColumn.Co2EmissionUnit, 3, kWh)
        shtRunningCost.SetValue(RunningCostColumn.Co2EmissionUnit, 4, kWh)
        shtRunningCost.SetValue(RunningCostColumn.Co2EmissionUnit, 5, kWh)

        ' Row 1 is priced per h, row 2 per litre, and rows 3 to 5 per KW unit text.
        shtRunningCost.SetValue(RunningCostColumn.PriceUnit, 1, yenkWh)
        shtRunningCost.SetValue(RunningCostColumn.PriceUnit, 2, yenL)
        shtRunningCost.SetValue(RunningCostColumn.PriceUnit, 3, yenKW)
        shtRunningCost.SetValue(RunningCostColumn.PriceUnit, 4, yenKW)
        shtRunningCost.SetValue(RunningCostColumn.PriceUnit, 5, yenKW)

        shtRunningCost.SetValue(RunningCostColumn.OutputEnergyUnit, 2, hL)
        shtRunningCost.SetValue(RunningCostColumn.OutputEnergyUnit, 3, hKW)
        shtRunningCost.SetValue(RunningCostColumn.OutputEnergyUnit, 4, hKW)
        shtRunningCost.SetValue(RunningCostColumn.OutputEnergyUnit, 5, hKW)

        shtRunningCost.SetValue(RunningCostColumn.EfficiencyUnit, 1, Percent)
        shtRunningCost.SetValue(RunningCostColumn.EfficiencyUnit, 2, Percent)
        shtRunningCost.SetValue(RunningCostColumn.EfficiencyUnit, 3, Percent)
        shtRunningCost.SetValue(RunningCostColumn.EfficiencyUnit, 4, Percent)
        shtRunningCost.SetValue(RunningCostColumn.EfficiencyUnit, 5, Percent)


        setEdit = New NumberEditor
        ' Running-cost quantities get a fixed five-decimal editor that ignores digit: the range is
        ' 0 to 99999.99999, and the display always shows at least one decimal.
        setEdit.MaxValue = System.Convert.ToDecimal("99999" + digitSeparator + "99999")
        setEdit.MinValue = 0
        Common.SheetAdjust.SetNumberEditSeparator(setEdit, groupSeparator, digitSeparator)
        setEdit.Format = (New NumberFormat("###,###,###.#####", "", "", "-"))
        setEdit.DisplayFormat = (New NumberFormat("###,###,##0.0####", "", "", "-", "", "0" + digitSeparator + "0", "0" + digitSeparator + "0"))

        shtRunningCost.Columns(RunningCostColumn.Co2Emission).Editor = setEdit
        shtRunningCost.Columns(RunningCostColumn.OutputEnergy).Editor = setEdit
        shtRunningCost.Columns(RunningCostColumn.Efficiency).Editor = setEdit
        ' 设置Sheet 数值限制
        tagCap = DirectCast(shtRunningCost.Tag, InputLimitEntity)

        If tagCap IsNot Nothing Then
            For Each input As InputLimitItem In tagCap.SheetInput

                Select Case input.Column

                    Case RunningCostColumn.Co2Emission, RunningCostColumn.OutputEnergy, RunningCostColumn.Efficiency
                        ' The entity limits are computed for five places, to match the
                        ' five-decimal format above.
                        setEdit.MaxValue = System.Convert.ToDecimal(input.SetDigitMax(5))
                        setEdit.MinValue = System.Convert.ToDecimal(input.SetDigitMin(5))
                        shtRunningCost.Columns(input.Column).Editor = setEdit
                End Select

            Next
        End If

        ' The instance is reconfigured for the price column: three decimals, a range from 0.001 to
        ' 99999.999, and zero text of "0", the separator and "001".
        setEdit.MaxValue = System.Convert.ToDecimal("99999" + digitSeparator + "999")
        setEdit.MinValue = System.Convert.ToDecimal("0" + digitSeparator + "001")
        setEdit.Format = (New NumberFormat("###,###,###.###", "", "", "-"))
        setEdit.DisplayFormat = (New NumberFormat("###,###,##0.0##", "", "", "-", "", "0" + digitSeparator + "001", "0" + digitSeparator + "001"))

        shtRunningCost.Columns(RunningCostColumn.Price).Editor = setEdit

        ' 设置Sheet 数值限制
        If tagCap IsNot Nothing Then

            For Each input As InputLimitItem In tagCap.SheetInput

                Select Case input.Column
                    ' Only the item whose column index is 3 gets entity limits here, computed for
                    ' three places.
                    Case 3
                        setEdit.MaxValue = System.Convert.ToDecimal(input.SetDigitMax(3))
                        setEdit.MinValue = System.Convert.ToDecimal(input.SetDigitMin(3))
                        shtRunningCost.Columns(input.Column).Editor = setEdit

                End Select

            Next
        End If

        ' 初期费用中单位

        shtInitialCost.SetValue(InitialCostColumn.IniCostUnit, 0, moneyWithoutUnmit)
        shtInitialCost.SetValue(InitialCostColumn.IniCostUnit, 1, moneyWithoutUnmit)
        shtInitialCost.SetValue(InitialCostColumn.IniCostUnit, 2, moneyWithoutUnmit)
        shtInitialCost.SetValue(InitialCostColumn.IniCostUnit, 3, moneyWithoutUnmit)
        shtInitialCost.SetValue(InitialCostColumn.IniCostUnit, 4, moneyWithoutUnmit)
        shtInitialCost.SetValue(InitialCostColumn.IniCostUnit, 5, moneyWithoutUnmit)

        ' Maintenance and other-yearly costs are labelled as currency per localized unit, while
        ' the other cost columns show the currency alone; rows 0 to 5 are written for each.
        shtInitialCost.SetValue(InitialCostColumn.MaintenanceUnit, 0, moneyWithoutUnmit + "/" + resourceEntityPerson.Text)
        shtInitialCost.SetValue(InitialCostColumn.MaintenanceUnit, 1, moneyWithoutUnmit + "/" + resourceEntityPerson.Text)
        shtInitialCost.SetValue(InitialCostColumn.MaintenanceUnit, 2, moneyWithoutUnmit + "/" + resourceEntityPerson.Text)
        shtInitialCost.SetValue(InitialCostColumn.MaintenanceUnit, 3, moneyWithoutUnmit + "/" + resourceEntityPerson.Text)
        shtInitialCost.SetValue(InitialCostColumn.MaintenanceUnit, 4, moneyWithoutUnmit + "/" + resourceEntityPerson.Text)
        shtInitialCost.SetValue(InitialCostColumn.MaintenanceUnit, 5, moneyWithoutUnmit + "/" + resourceEntityPerson.Text)

        shtInitialCost.SetValue(InitialCostColumn.OtherUnit, 0, moneyWithoutUnmit)
        shtInitialCost.SetValue(InitialCostColumn.OtherUnit, 1, moneyWithoutUnmit)
        shtInitialCost.SetValue(InitialCostColumn.OtherUnit, 2, moneyWithoutUnmit)
        shtInitialCost.SetValue(InitialCostColumn.OtherUnit, 3, moneyWithoutUnmit)
        shtInitialCost.SetValue(InitialCostColumn.OtherUnit, 4, moneyWithoutUnmit)
        shtInitialCost.SetValue(InitialCostColumn.OtherUnit, 5, moneyWithoutUnmit)

        shtInitialCost.SetValue(InitialCostColumn.OtherYearUnit, 0, moneyWithoutUnmit + "/" + resourceEntityPerson.Text)
        shtInitialCost.SetValue(InitialCostColumn.OtherYearUnit, 1, moneyWithoutUnmit + "/" + resourceEntityPerson.Text)
        shtInitialCost.SetValue(InitialCostColumn.OtherYearUnit, 2, moneyWithoutUnmit + "/" + resourceEntityPerson.Text)
        shtInitialCost.SetValue(InitialCostColumn.OtherYearUnit, 3, moneyWithoutUnmit + "/" + resourceEntityPerson.Text)
        shtInitialCost.SetValue(InitialCostColumn.OtherYearUnit, 4, moneyWithoutUnmit + "/" + resourceEntityPerson.Text)
        shtInitialCost.SetValue(InitialCostColumn.OtherYearUnit, 5, moneyWithoutUnmit + "/" + resourceEntityPerson.Text)


        ' Initial-cost values use up to three decimals in the range 0 to 99999.999. The zero text
        ' follows digit: "0.00" for digit = 2, or "0" for digit = 0 because currencyDigit is then
        ' empty.
        setEdit.MaxValue = System.Convert.ToDecimal("99999" + digitSeparator + "999")
        setEdit.MinValue = System.Convert.ToDecimal("0" + digitSeparator + "000")
        setEdit.Format = (New NumberFormat("###,###,###.###", "", "", "-"))
        setEdit.DisplayFormat = (New NumberFormat("###,###,##0.0##", "", "", "-", "", "0" + currencyDigit, "0" + currencyDigit))

        shtInitialCost.Columns(InitialCostColumn.IniCost).Editor = setEdit
        shtInitialCost.Columns(InitialCostColumn.Maintenance).Editor = setEdit
        shtInitialCost.Columns(InitialCostColumn.Other).Editor = setEdit
        shtInitialCost.Columns(InitialCostColumn.OtherYear).Editor = setEdit
        ' 设置Sheet 数值限制
        tagCap = DirectCast(shtInitialCost.Tag, InputLimitEntity)

        If tagCap IsNot Nothing Then
            For Each input As InputLimitItem In tagCap.SheetInput

                Select Case input.Column

                    Case InitialCostColumn.IniCost, InitialCostColumn.Maintenance, InitialCostColumn.Other, InitialCostColumn.OtherYear
                        ' The entity limits use three places here, matching the three-decimal
                        ' format rather than digit.
                        setEdit.MaxValue = System.Convert.ToDecimal(input.SetDigitMax(3))
                        setEdit.MinValue = System.Convert.ToDecimal(input.SetDigitMin(3))
                        shtInitialCost.Columns(input.Column).Editor = setEdit

                End Select

            Next
        End If

        ' 设计工时合并列禁止输入
        shtInitialCost(1, 0).Enabled = False
        ' Copying the current BackColor keeps the disabled cell's background unchanged, so only
        ' the inactive text colour marks it. Cell (2, 0) stays enabled but gets the same text
        ' colour.
        shtInitialCost(1, 0).DisabledBackColor = shtInitialCost(1, 0).BackColor
        shtInitialCost(1, 0).DisabledForeColor = Drawing.SystemColors.InactiveCaptionText
        shtInitialCost(2, 0).ForeColor = Drawing.SystemColors.InactiveCaptionText

    End Sub

    ''' <summary>
    ''' 设置Sheet数值输入限制
    ''' </summary>
    ''' <param name="sheet"></param>
    ''' <param name="setEdit"></param>
    ''' <param name="currencyDigit"></param>
    ''' <remarks></remarks>
    Private Sub SetNumberCellLimit(ByVal sheet As VALRIVIA.Framework.UI.Forms.Control.BasicSheet, _
                         ByVal setEdit As NumberEditor, ByVal currencyDigit As Integer)

        ' sheet.Tag must hold an InputLimitEntity or Nothing; a sheet without one keeps its
        ' editors. For each item, the passed setEdit instance's limits are overwritten and the
        ' instance is assigned to that item's column, so the same instance goes to each column in
        ' turn.
        Dim tag As InputLimitEntity = DirectCast(sheet.Tag, InputLimitEntity)

        If tag IsNot Nothing Then
            For Each input As InputLimitItem In tag.SheetInput

                setEdit.MaxValue = System.Convert.ToDecimal(input.SetDigitMax(currencyDigit))
                setEdit.MinValue = System.Convert.ToDecimal(input.SetDigitMin(currencyDigit))
                sheet.Columns(input.Column).Editor = setEdit

            Next
        End If
    End Sub

    ''' <summary>
    ''' Returns True when the edited settings differ from ApplicationSetting. If the selected
    ''' setting number differs, it returns before GetShowSettings runs. Otherwise it refreshes
    ''' _showSetting first, then compares the two collections by count and then item by item with
    ''' Equals, in index order.
    ''' </summary>
    Private Function ChangeCheck() As Boolean
        If _newApplicationSetting.UseSettingNo <> _showSetting.SettingNo Then
            Return True
        Else

            GetShowSettings(_showSetting)

            ' A count mismatch, such as an added or removed setting, counts as a change without
            ' comparing any items.
            If Me.ApplicationSetting.SettingCollection.Count = _newApplicationSetting.SettingCollection.Count Then

                For i As Integer = 0 To _newApplicationSetting.SettingCollection.Count - 1

                    If Not Me.ApplicationSetting.SettingCollection.Item(i).Equals(_newApplicationSetting.SettingCollection.Item(i)) Then
                        Return True
                    End If

                Next
            Else
                Return True
            End If

            Return False

        End If
    End Function

    ''' <summary>
    ''' _showSetting is refreshed and its number recorded as UseSettingNo before cloning, so both
    ''' the clone and the written settings include the current selection.
    ''' </summary>
    Private Sub SaveApplicationSetting()
        GetShowSettings(_showSetting)
        _newApplicationSetting.UseSettingNo = _showSetting.SettingNo

        ' ApplicationSetting keeps a copy of what is written, so a later ChangeCheck sees new edits.
        Me.ApplicationSetting = _newApplicationSetting.Clone

        ' The manager is built from the "Settings" application setting value and writes
        ' Me.ApplicationSetting, which is the clone rather than _newApplicationSetting itself.
        Dim obj As SettingManager = New SettingManager(VALRIVIA.Framework.Util.AppUtils.GetAppSetting("Settings"))

        obj.ApplicationSetting = Me.ApplicationSetting
        obj.Write()

        ' _isUpdate is set only after Write returns, so an exception from Write leaves it
        ' unchanged.
        _isUpdate = True

    End Sub

#End Region

End Class
