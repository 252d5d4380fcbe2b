' Converts temperatures and a capacity value between two unit settings. It works on raw numbers,
' or in place on a NumericUpDown or a chart point with rounding. The Double overloads hold the
' formulas, and the Decimal, NumericUpDown and SeriesXYPoint overloads convert through Double and
' call them, so a change to a formula reaches every caller.
Imports VALRIVIA.Framework.Util
Imports System.Windows.Forms
Imports Steema.TeeChart.Styles

Namespace Common
    Public Class UnitCalculate
        ''' <summary>
        ''' Equal settings return the input. A Celsius output treats the input as Fahrenheit, and
        ''' any other output converts from Celsius. Example: 212 to Celsius gives (5/9)*180 = 100,
        ''' and 100 back gives 100*1.8+32 = 212.
        ''' </summary>
        Public Shared Function TemperatureCalculate(temperature As Double, inputType As TemperatureSetting, outputType As TemperatureSetting) As Double
            If inputType = outputType Then
                Return temperature
            ElseIf outputType = TemperatureSetting.Celsius Then
                Return (5 / 9) * (temperature - 32)
            Else
                Return temperature * 1.8 + 32
            End If
        End Function
        Public Shared Function TemperatureCalculate(temperature As Decimal, inputType As TemperatureSetting, outputType As TemperatureSetting) As Decimal
            Return Convert.ToDecimal(TemperatureCalculate(Convert.ToDouble(temperature), inputType, outputType))
        End Function
        ''' <summary>
        ''' Converts Value, Maximum and Minimum, rounds each to digit places through
        ''' NumberUtils.RoundHarf, and clamps the value into the new range before assigning. Maximum
        ''' is set before Minimum and the value last, because a NumericUpDown throws when Value lies
        ''' outside its range. Both conversions are increasing, so the converted maximum stays above
        ''' the converted minimum.
        ''' </summary>
        Public Shared Sub TemperatureCalculate(numericUpDown As NumericUpDown, inputType As TemperatureSetting, outputType As TemperatureSetting, digit As Integer)
            Dim ret As Decimal = Convert.ToDecimal(TemperatureCalculate(Convert.ToDouble(numericUpDown.Value), inputType, outputType))
            Dim max As Decimal = Convert.ToDecimal(TemperatureCalculate(Convert.ToDouble(numericUpDown.Maximum), inputType, outputType))
            Dim min As Decimal = Convert.ToDecimal(TemperatureCalculate(Convert.ToDouble(numericUpDown.Minimum), inputType, outputType))

            ret = Convert.ToDecimal(NumberUtils.RoundHarf(Convert.ToDouble(ret), digit))
            max = Convert.ToDecimal(NumberUtils.RoundHarf(Convert.ToDouble(max), digit))
            min = Convert.ToDecimal(NumberUtils.RoundHarf(Convert.ToDouble(min), digit))

            ' The clamp keeps the assignment below within the new bounds.
            If ret > max Then
                ret = max
            ElseIf ret < min Then
                ret = min
            End If
            numericUpDown.Maximum = max
            numericUpDown.Minimum = min
            numericUpDown.Value = ret
        End Sub
        ''' <summary>
        ''' X and Y are both converted with the same settings and then rounded to digit places.
        ''' </summary>
        Public Shared Sub TemperatureCalculate(xyPoint As SeriesXYPoint, inputType As TemperatureSetting, outputType As TemperatureSetting, digit As Integer)
            xyPoint.X = TemperatureCalculate(xyPoint.X, inputType, outputType)
            xyPoint.Y = TemperatureCalculate(xyPoint.Y, inputType, outputType)

            xyPoint.X = NumberUtils.RoundHarf(Convert.ToDouble(xyPoint.X), digit)
            xyPoint.Y = NumberUtils.RoundHarf(Convert.ToDouble(xyPoint.Y), digit)
        End Sub
        ''' <summary>
        ''' Equal settings return the input unchanged. A KiloWatt output multiplies by 0.2939, and
        ''' any other output by 3.4. Example: 10 to KiloWatt gives 2.939, and 2.939 back gives
        ''' 9.9926, so a round trip need not return the start value.
        ''' </summary>
        Public Shared Function AbilityCalculate(capacity As Double, inputType As AbilitySetting, outputType As AbilitySetting) As Double
            If inputType = outputType Then
                Return capacity
            ElseIf outputType = AbilitySetting.KiloWatt Then
                Return capacity * 0.2939
            Else
                Return capacity * 3.4
            End If
        End Function
        Public Shared Function AbilityCalculate(capacity As Decimal, inputType As AbilitySetting, outputType As AbilitySetting) As Decimal
            Return Convert.ToDecimal(AbilityCalculate(Convert.ToDouble(capacity), inputType, outputType))
        End Function
        ''' <summary>
        ''' Follows the same steps as the NumericUpDown temperature overload, using the capacity
        ''' factors. Both factors are positive, so the bounds keep their order.
        ''' </summary>
        Public Shared Sub AbilityCalculate(numericUpDown As NumericUpDown, inputType As AbilitySetting, outputType As AbilitySetting, digit As Integer)
            Dim ret As Decimal = Convert.ToDecimal(AbilityCalculate(Convert.ToDouble(numericUpDown.Value), inputType, outputType))
            Dim max As Decimal = Convert.ToDecimal(AbilityCalculate(Convert.ToDouble(numericUpDown.Maximum), inputType, outputType))
            Dim min As Decimal = Convert.ToDecimal(AbilityCalculate(Convert.ToDouble(numericUpDown.Minimum), inputType, outputType))

            ret = Convert.ToDecimal(NumberUtils.RoundHarf(Convert.ToDouble(ret), digit))
            max = Convert.ToDecimal(NumberUtils.RoundHarf(Convert.ToDouble(max), digit))
            min = Convert.ToDecimal(NumberUtils.RoundHarf(Convert.ToDouble(min), digit))

            If ret > max Then
                ret = max
            ElseIf ret < min Then
                ret = min
            End If
            numericUpDown.Maximum = max
            numericUpDown.Minimum = min
            numericUpDown.Value = ret
        End Sub
    End Class
End Namespace
