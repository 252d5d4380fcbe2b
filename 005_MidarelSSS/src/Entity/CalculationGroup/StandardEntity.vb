Namespace Entity.CalculationGroup
''' <summary>
''' Parameters of one rating standard. BLcList starts as a new list for each instance, so two
''' entities never share it unless the property is reassigned.
''' </summary>
Public Class StandardEntity
    ''' <summary>
    ''' 基本標準フラグ（編集可＝False、編集不可＝True）
    ''' </summary>
    Public Property BaseStandard As Boolean
    ''' <summary>
    ''' 国コード名
    ''' </summary>
    Public Property CountryName As String
    ''' <summary>
    ''' 標準名
    ''' </summary>
    Public Property StandardName As String
    ''' <summary>
    ''' BLC値（不連続運転領域の出力比率１〜６）
    ''' </summary>
    Public Property BLcList As New List(Of Double)
    ''' <summary>
    ''' Tc値
    ''' </summary>
    Public Property Tc As Double
    ''' <summary>
    ''' Coefficient
    ''' </summary>
    Public Property Coefficient As Double
    ''' <summary>
    ''' Tl
    ''' </summary>
    Public Property Tl As Double
    ''' <summary>
    ''' Qhr2
    ''' </summary>
    Public Property Qhr2 As Double
    ''' <summary>
    ''' Ph2
    ''' </summary>
    Public Property Ph2 As Double
    ''' <summary>
    ''' Qhr3
    ''' </summary>
    Public Property Qhr3 As Double
    ''' <summary>
    ''' Ph3
    ''' </summary>
    Public Property Ph3 As Double

End Class
End Namespace
