Namespace Common
    ''' <summary>
    ''' グラフ上の点の計算クラス
    ''' </summary>
    Public Class GraphPointCalculate

        ''' <summary>
        ''' 2点 (x1, y1)、(x2, y2) を結ぶ直線上で、x に対応する y を返します(線形補間)。
        ''' </summary>
        ''' <param name="x1">点1のX座標</param>
        ''' <param name="y1">点1のY座標</param>
        ''' <param name="x2">点2のX座標</param>
        ''' <param name="y2">点2のY座標</param>
        ''' <param name="x">求めるX座標</param>
        ''' <returns>Y座標</returns>
        Public Function CalculateY(x1 As Double, y1 As Double, x2 As Double, y2 As Double, x As Double) As Double
            ' 2点のX座標が同じときは傾きが決まらないため、点1のYを返す
            If x1 = x2 Then Return y1
            Return y1 + (y2 - y1) * (x - x1) / (x2 - x1)
        End Function

    End Class
End Namespace
