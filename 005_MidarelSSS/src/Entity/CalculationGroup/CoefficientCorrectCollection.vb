' Keeps the correction coefficient sets and picks the set for a unit series by binary search.
Namespace Entity.CalculationGroup
''' <summary>
''' 補正係数クラスをリストにまとめてすべてを保持するクラス
''' </summary>
''' <remarks></remarks>
Public Class CoefficientCorrectCollection

    ''' <summary>
    ''' インスタンスを生成する
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        _CoefficientCorrects = New List(Of CoefficientCorrect)
    End Sub

    Private _CoefficientCorrects As List(Of CoefficientCorrect)
    ''' <summary>
    ''' List(Of CoefficientCorrect)を設定する
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    <Xml.Serialization.XmlElement("CoefficientCorrect")> _
    Public Property CoefficientCorrects() As List(Of CoefficientCorrect)
        Get
            Return _CoefficientCorrects
        End Get
        Set(ByVal Value As List(Of CoefficientCorrect))
            _CoefficientCorrects = Value
        End Set
    End Property

    ''' <summary>
    ''' 外機にあう補正係数を取得する
    ''' </summary>
    ''' <param name="series">系列名</param>
    ''' <returns>取得する補正係数</returns>
    ''' <remarks></remarks>
    Public Function GetSeriesCoefficientCorrect(ByVal series As UnitSeriesTypes) As CoefficientCorrect

        ' BinarySearch uses CoefficientCorrect's default comparison against a probe that carries
        ' only UnitSeries, so the list must already be sorted in that comparison's order, or a
        ' present series can be missed.
        Dim index As Integer = _CoefficientCorrects.BinarySearch(New CoefficientCorrect With {.UnitSeries = series})
        If index > -1 Then
            Return _CoefficientCorrects(index)
        End If

        ' A miss returns a fresh default CoefficientCorrect rather than Nothing, so callers always
        ' get an object.
        Return New CoefficientCorrect()

    End Function

End Class
End Namespace
