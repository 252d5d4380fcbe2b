Namespace Entity.SettingGroup

    ''' <summary>
    ''' 入力制限範囲Sheet記入対象個別エンティティークラス
    ''' </summary>
    Public Class InputLimitItem

        Public Property Column() As Integer
        Public Property InputMax() As Double
        Public Property InputMin() As Double

        ''' <summary>
        ''' Cuts the fraction of InputMax to at most digit decimals without rounding, e.g. 99.987
        ''' with digit 1 gives 99.9 and with digit 0 gives 99.
        ''' </summary>
        Public Function SetDigitMax(ByVal digit As Integer) As Double

            Dim ary As String() = _InputMax.ToString().Split(Convert.ToChar("."))

            If (Digit = 0) OrElse (ary.Length = 1) Then
                Return Convert.ToDouble(ary(0))
            End If

            Return Convert.ToDouble(String.Format("{0}.{1}", ary(0), ary(1).Substring(0, Math.Min(Digit, ary(1).Length))))
        End Function

        ''' <summary>
        ''' Digit 0 or a whole value gives the integer part, e.g. 3.75 with digit 0 gives 3.
        ''' Otherwise the fraction of InputMin is cut to at most digit decimals without rounding.
        ''' </summary>
        Public Function SetDigitMin(ByVal digit As Integer) As Double

            Dim ary As String() = _InputMin.ToString().Split(Convert.ToChar("."))
            If (Digit = 0) OrElse (ary.Length = 1) Then
                Return Convert.ToDouble(ary(0))
            End If

            Return Convert.ToDouble(String.Format("{0}.{1}", ary(0), ary(1).Substring(0, Math.Min(Digit, ary(1).Length))))
        End Function

    End Class

End Namespace
