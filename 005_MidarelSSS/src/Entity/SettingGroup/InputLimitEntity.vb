' Holds one control's input-limit range and its per-column sheet limits, and returns each bound
' cut to a given number of decimals. SetDigitMax and SetDigitMin work on the text form of the
' bound, so extra digits are dropped, not rounded.
Imports Midarel.SSS.Extensions

Namespace Entity.SettingGroup

    ''' <summary>
    ''' 入力制限範囲個別エンティティークラス
    ''' </summary>
    Public Class InputLimitEntity

        Public Property Control() As String
        Public Property InputType() As InputLimitTypes
        Public Property InputMax() As Double
        Public Property InputMin() As Double
        Public Property SheetInput() As List(Of InputLimitItem)

        ''' <summary>
        ''' Example: InputMax 12.3456 with digit 2 splits into 12 and 3456, keeps 34 and returns
        ''' 12.34, while digit 0 or a whole value returns 12.
        ''' </summary>
        Public Function SetDigitMax(ByVal digit As Integer) As Double

            Dim ary As String() = _InputMax.ToString().Split(Convert.ToChar("."))

            If (Digit = 0) OrElse (ary.Length = 1) Then
                Return Convert.ToDouble(ary(0))
            End If

            Return Convert.ToDouble(String.Format("{0}.{1}", ary(0), ary(1).Substring(0, Math.Min(Digit, ary(1).Length))))
        End Function

        Public Function SetDigitMin(ByVal digit As Integer) As Double

            Dim ary As String() = _InputMin.ToString().Split(Convert.ToChar("."))

            If (Digit = 0) OrElse (ary.Length = 1) Then
                Return Convert.ToDouble(ary(0))
            End If

            Return Convert.ToDouble(String.Format("{0}.{1}", ary(0), ary(1).Substring(0, Math.Min(Digit, ary(1).Length))))
        End Function

    End Class

End Namespace
