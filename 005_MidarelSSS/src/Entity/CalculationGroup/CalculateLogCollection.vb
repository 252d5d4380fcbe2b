' Holds the list of per-temperature log entries, a set of year totals for each metric with a
' separate NightSetBack total for each, and a lookup of an entry by its integer temperature. The
' totals are plain stored values: nothing here computes them from Items, so whoever fills the
' entries must also set the sums. Items starts empty and can be swapped through its setter.
Namespace Entity.CalculationGroup
Public Class CalculateLogCollection

    ''' <summary>
    ''' インスタンスを生成する
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' Starts with an empty list, so GetCalculateLog and callers that loop over Items work
        ' before any entry is added.
        Me.Items = New List(Of CalculateLogEntity)()
    End Sub

    ''' <summary>Itemsのフィールド</summary>
    ''' <remarks></remarks>
    Private _Items As List(Of CalculateLogEntity)
    ''' <summary>
    ''' List(Of CalculateLogEntity)を設定または取得する
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Items() As List(Of CalculateLogEntity)
        Get
            ' Returns the live list, so adding to it changes this collection.
            Return Me._Items
        End Get
        Set(ByVal Value As List(Of CalculateLogEntity))
            ' GetCalculateLog searches whatever list is set here; it needs a list, not Nothing,
            ' because it loops over the field directly.
            Me._Items = Value
        End Set
    End Property

    'HPの検証用（年間運転時間）
    ''' <summary>HoursSumのフィールド</summary>
    ''' <remarks></remarks>
    Private _HoursSum As Integer
    ''' <summary>
    ''' Integerを設定または取得する
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property HoursSum() As Integer
        Get
            ' This total is Integer, like CalculateLogEntity.Hours, while every other total here
            ' is Double; it stays 0 until set.
            Return Me._HoursSum
        End Get
        Set(ByVal Value As Integer)
            Me._HoursSum = Value
        End Set
    End Property
    ''' <summary>HoursNightSetBackSumのフィールド</summary>
    ''' <remarks></remarks>
    Private _HoursNightSetBackSum As Integer
    ''' <summary>
    ''' Integerを設定または取得する
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property HoursNightSetBackSum() As Integer
        Get
            ' Stored separately from HoursSum; nothing here keeps the two totals related.
            Return Me._HoursNightSetBackSum
        End Get
        Set(ByVal Value As Integer)
            Me._HoursNightSetBackSum = Value
        End Set
    End Property

    ''' <summary>BLHoursSumのフィールド</summary>
    ''' <remarks></remarks>
    Private _BLHoursSum As Double
    ''' <summary>
    ''' Doubleを設定または取得する
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property BLHoursSum() As Double
        Get
            ' BLHoursSum and the Double totals after it change only through their setters and
            ' default to 0.
            Return Me._BLHoursSum
        End Get
        Set(ByVal Value As Double)
            Me._BLHoursSum = Value
        End Set
    End Property
    ''' <summary>BLHoursNightSetBackSumのフィールド</summary>
    ''' <remarks></remarks>
    Private _BLHoursNightSetBackSum As Double
    ''' <summary>
    ''' Doubleを設定または取得する
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property BLHoursNightSetBackSum() As Double
        Get
            Return Me._BLHoursNightSetBackSum
        End Get
        Set(ByVal Value As Double)
            Me._BLHoursNightSetBackSum = Value
        End Set
    End Property

    ''' <summary>BalanceLoadHoursSumのフィールド</summary>
    ''' <remarks></remarks>
    Private _BalanceLoadHoursSum As Double
    ''' <summary>
    ''' Doubleを設定または取得する
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property BalanceLoadHoursSum() As Double
        Get
            Return Me._BalanceLoadHoursSum
        End Get
        Set(ByVal Value As Double)
            Me._BalanceLoadHoursSum = Value
        End Set
    End Property

    ''' <summary>BalanceHoursNightSetBackSumのフィールド</summary>
    ''' <remarks></remarks>
    Private _BalanceHoursNightSetBackSum As Double
    ''' <summary>
    ''' Doubleを設定または取得する
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property BalanceHoursNightSetBackSum() As Double
        Get
            ' The NightSetBack total for balance load is spelled BalanceHoursNightSetBackSum,
            ' without "Load", unlike CalculateLogEntity.BalanceLoadHoursNightSetBack; callers must
            ' use this exact name.
            Return Me._BalanceHoursNightSetBackSum
        End Get
        Set(ByVal Value As Double)
            Me._BalanceHoursNightSetBackSum = Value
        End Set
    End Property

    ''' <summary>TotalCapacityHoursSumのフィールド</summary>
    ''' <remarks></remarks>
    Private _TotalCapacityHoursSum As Double
    ''' <summary>
    ''' TotalCapacityHoursSumを設定または取得する
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property TotalCapacityHoursSum() As Double
        Get
            ' Setting an entry's TotalCapacityHours in Items does not change this total, and the
            ' same holds for every other total.
            Return Me._TotalCapacityHoursSum
        End Get
        Set(ByVal Value As Double)
            Me._TotalCapacityHoursSum = Value
        End Set
    End Property
    ''' <summary>TotalCapacityHoursNightSetBackSumのフィールド</summary>
    ''' <remarks></remarks>
    Private _TotalCapacityHoursNightSetBackSum As Double
    ''' <summary>
    ''' Doubleを設定または取得する
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property TotalCapacityHoursNightSetBackSum() As Double
        Get
            Return Me._TotalCapacityHoursNightSetBackSum
        End Get
        Set(ByVal Value As Double)
            Me._TotalCapacityHoursNightSetBackSum = Value
        End Set
    End Property

    ''' <summary>PCHoursSumのフィールド</summary>
    ''' <remarks></remarks>
    Private _PCHoursSum As Double
    ''' <summary>
    ''' Doubleを設定または取得する
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property PCHoursSum() As Double
        Get
            Return Me._PCHoursSum
        End Get
        Set(ByVal Value As Double)
            Me._PCHoursSum = Value
        End Set
    End Property

    ''' <summary>PCHoursNightSetBackSumのフィールド</summary>
    ''' <remarks></remarks>
    Private _PCHoursNightSetBackSum As Double
    ''' <summary>
    ''' Doubleを設定または取得する
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property PCHoursNightSetBackSum() As Double
        Get
            Return Me._PCHoursNightSetBackSum
        End Get
        Set(ByVal Value As Double)
            Me._PCHoursNightSetBackSum = Value
        End Set
    End Property

    ''' <summary>HeaterHoursSumのフィールド</summary>
    ''' <remarks></remarks>
    Private _HeaterHoursSum As Double
    ''' <summary>
    ''' Doubleを設定または取得する
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property HeaterHoursSum() As Double
        Get
            Return Me._HeaterHoursSum
        End Get
        Set(ByVal Value As Double)
            Me._HeaterHoursSum = Value
        End Set
    End Property

    ''' <summary>HeaterHoursNightSetBackSumのフィールド</summary>
    ''' <remarks></remarks>
    Private _HeaterHoursNightSetBackSum As Double
    ''' <summary>
    ''' Doubleを設定または取得する
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property HeaterHoursNightSetBackSum() As Double
        Get
            Return Me._HeaterHoursNightSetBackSum
        End Get
        Set(ByVal Value As Double)
            Me._HeaterHoursNightSetBackSum = Value
        End Set
    End Property

    ''' <summary>
    ''' 温度をキーワードに１件を取得する
    ''' </summary>
    ''' <param name="temperature"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetCalculateLog(ByVal temperature As Integer) As CalculateLogEntity

        ' Linear scan in list order using exact Integer equality. When temperatures repeat, the
        ' first match wins: in entries for 5, 7, 5, a search for 5 returns the first entry.
        For Each Item As CalculateLogEntity In _Items
            If Item.Temperature = temperature Then
                Return Item
            End If
        Next

        ' Nothing when no entry has this temperature, including when the list is empty, so callers
        ' must check the result before use.
        Return Nothing

    End Function
End Class
End Namespace
