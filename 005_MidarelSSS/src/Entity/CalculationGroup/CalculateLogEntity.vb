' Holds one log row for a single integer temperature, with a value for each metric, a separate
' NightSetBack value for each, and matching Hours values. Every member is a plain get/set pair
' with no validation or derived logic, so all numbers start at 0 until a caller assigns them.
' CalculateLogCollection.GetCalculateLog finds a row by comparing Temperature for exact equality.
Namespace Entity.CalculationGroup
Public Class CalculateLogEntity

    ''' <summary>Temperatureのフィールド</summary>
    ''' <remarks></remarks>
    Private _Temperature As Integer
    ''' <summary>
    ''' Integerを設定または取得する
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Temperature() As Integer
        Get
            ' This is the lookup key for CalculateLogCollection.GetCalculateLog. Being Integer, it
            ' cannot hold a value such as 7.5, which must be converted before assignment, losing
            ' its fraction.
            Return Me._Temperature
        End Get
        Set(ByVal Value As Integer)
            Me._Temperature = Value
        End Set
    End Property

    ''' <summary>WTのフィールド</summary>
    ''' <remarks></remarks>
    Private _WT As Double
    ''' <summary>
    ''' Doubleを設定または取得する
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property WT() As Double
        Get
            ' WT and WTNightSetBack are independent fields; setting one leaves the other at its
            ' earlier value.
            Return Me._WT
        End Get
        Set(ByVal Value As Double)
            Me._WT = Value
        End Set
    End Property
    ''' <summary>WTNightSetBackのフィールド</summary>
    ''' <remarks></remarks>
    Private _WTNightSetBack As Double
    ''' <summary>
    ''' Doubleを設定または取得する
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property WTNightSetBack() As Double
        Get
            Return Me._WTNightSetBack
        End Get
        Set(ByVal Value As Double)
            Me._WTNightSetBack = Value
        End Set
    End Property

    ''' <summary>BLのフィールド</summary>
    ''' <remarks></remarks>
    Private _BL As Double
    ''' <summary>
    ''' Doubleを設定または取得する
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property BL() As Double
        Get
            ' No range check is made: zero and negative values are stored as given, here and in
            ' every other member.
            Return Me._BL
        End Get
        Set(ByVal Value As Double)
            Me._BL = Value
        End Set
    End Property
    ''' <summary>BLNightSetBackのフィールド</summary>
    ''' <remarks></remarks>
    Private _BLNightSetBack As Double
    ''' <summary>
    ''' Doubleを設定または取得する
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property BLNightSetBack() As Double
        Get
            Return Me._BLNightSetBack
        End Get
        Set(ByVal Value As Double)
            Me._BLNightSetBack = Value
        End Set
    End Property

    ''' <summary>BalanceLoadのフィールド</summary>
    ''' <remarks></remarks>
    Private _BalanceLoad As Double
    ''' <summary>
    ''' BalanceLoadを設定または取得する
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property BalanceLoad() As Double
        Get
            ' BalanceLoad and BalanceLoadNightSetBack are not derived from BL or any other member;
            ' they hold only what callers assign.
            Return Me._BalanceLoad
        End Get
        Set(ByVal Value As Double)
            Me._BalanceLoad = Value
        End Set
    End Property

    ''' <summary>BalanceLoadNightSetBackのフィールド</summary>
    ''' <remarks></remarks>
    Private _BalanceLoadNightSetBack As Double
    ''' <summary>
    ''' BalanceLoadNightSetBackを設定または取得する
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property BalanceLoadNightSetBack() As Double
        Get
            Return Me._BalanceLoadNightSetBack
        End Get
        Set(ByVal Value As Double)
            Me._BalanceLoadNightSetBack = Value
        End Set
    End Property

    ''' <summary>Heaterのフィールド</summary>
    ''' <remarks></remarks>
    Private _Heater As Double
    ''' <summary>
    ''' Doubleを設定または取得する
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Heater() As Double
        Get
            Return Me._Heater
        End Get
        Set(ByVal Value As Double)
            Me._Heater = Value
        End Set
    End Property
    ''' <summary>HeaterNightSetBackのフィールド</summary>
    ''' <remarks></remarks>
    Private _HeaterNightSetBack As Double
    ''' <summary>
    ''' Doubleを設定または取得する
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property HeaterNightSetBack() As Double
        Get
            Return Me._HeaterNightSetBack
        End Get
        Set(ByVal Value As Double)
            Me._HeaterNightSetBack = Value
        End Set
    End Property

    ''' <summary>HPCapacityのフィールド</summary>
    ''' <remarks></remarks>
    Private _HPCapacity As Double
    ''' <summary>
    ''' Doubleを設定または取得する
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property HPCapacity() As Double
        Get
            ' HPCapacity and its NightSetBack value are set independently of Heater and
            ' TotalCapacity; any relation among them lives in the code that assigns them.
            Return Me._HPCapacity
        End Get
        Set(ByVal Value As Double)
            Me._HPCapacity = Value
        End Set
    End Property
    ''' <summary>HPCapacityNightSetBackのフィールド</summary>
    ''' <remarks></remarks>
    Private _HPCapacityNightSetBack As Double
    ''' <summary>
    ''' Doubleを設定または取得する
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property HPCapacityNightSetBack() As Double
        Get
            Return Me._HPCapacityNightSetBack
        End Get
        Set(ByVal Value As Double)
            Me._HPCapacityNightSetBack = Value
        End Set
    End Property

    ''' <summary>TotalCapacityのフィールド</summary>
    ''' <remarks></remarks>
    Private _TotalCapacity As Double
    ''' <summary>
    ''' Doubleを設定または取得する
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property TotalCapacity() As Double
        Get
            ' TotalCapacity is not computed here from the capacity values above it.
            Return Me._TotalCapacity
        End Get
        Set(ByVal Value As Double)
            Me._TotalCapacity = Value
        End Set
    End Property
    ''' <summary>TotalCapacityNightSetBackのフィールド</summary>
    ''' <remarks></remarks>
    Private _TotalCapacityNightSetBack As Double
    ''' <summary>
    ''' Doubleを設定または取得する
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property TotalCapacityNightSetBack() As Double
        Get
            Return Me._TotalCapacityNightSetBack
        End Get
        Set(ByVal Value As Double)
            Me._TotalCapacityNightSetBack = Value
        End Set
    End Property

    ''' <summary>PCのフィールド</summary>
    ''' <remarks></remarks>
    Private _PC As Double
    ''' <summary>
    ''' Doubleを設定または取得する
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property PC() As Double
        Get
            Return Me._PC
        End Get
        Set(ByVal Value As Double)
            Me._PC = Value
        End Set
    End Property
    ''' <summary>PCNightSetBackのフィールド</summary>
    ''' <remarks></remarks>
    Private _PCNightSetBack As Double
    ''' <summary>
    ''' Doubleを設定または取得する
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property PCNightSetBack() As Double
        Get
            Return Me._PCNightSetBack
        End Get
        Set(ByVal Value As Double)
            Me._PCNightSetBack = Value
        End Set
    End Property

    'HPの検証用（年間運転時間）
    ''' <summary>Hoursのフィールド</summary>
    ''' <remarks></remarks>
    Private _Hours As Integer
    ''' <summary>
    ''' Integerを設定または取得する
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Hours() As Integer
        Get
            ' Hours and HoursNightSetBack are Integer, while the other Hours members are Double,
            ' so only whole numbers fit here; CalculateLogCollection.HoursSum is Integer to match.
            Return Me._Hours
        End Get
        Set(ByVal Value As Integer)
            Me._Hours = Value
        End Set
    End Property
    ''' <summary>HoursNightSetBackのフィールド</summary>
    ''' <remarks></remarks>
    Private _HoursNightSetBack As Integer
    ''' <summary>
    ''' Integerを設定または取得する
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property HoursNightSetBack() As Integer
        Get
            Return Me._HoursNightSetBack
        End Get
        Set(ByVal Value As Integer)
            Me._HoursNightSetBack = Value
        End Set
    End Property

    ''' <summary>BLHoursのフィールド</summary>
    ''' <remarks></remarks>
    Private _BLHours As Double
    ''' <summary>
    ''' Doubleを設定または取得する
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property BLHours() As Double
        Get
            ' For this and each later Hours member, CalculateLogCollection has a Sum property of
            ' the same base name; setting a value here never updates that sum.
            Return Me._BLHours
        End Get
        Set(ByVal Value As Double)
            Me._BLHours = Value
        End Set
    End Property
    ''' <summary>BLHoursNightSetBackのフィールド</summary>
    ''' <remarks></remarks>
    Private _BLHoursNightSetBack As Double
    ''' <summary>
    ''' Doubleを設定または取得する
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property BLHoursNightSetBack() As Double
        Get
            Return Me._BLHoursNightSetBack
        End Get
        Set(ByVal Value As Double)
            Me._BLHoursNightSetBack = Value
        End Set
    End Property

    ''' <summary>BalanceLoadHoursのフィールド</summary>
    ''' <remarks></remarks>
    Private _BalanceLoadHours As Double
    ''' <summary>
    ''' BalanceLoadHoursを設定または取得する
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property BalanceLoadHours() As Double
        Get
            ' The collection-level total for this member's NightSetBack pair is spelled
            ' BalanceHoursNightSetBackSum, without "Load".
            Return Me._BalanceLoadHours
        End Get
        Set(ByVal Value As Double)
            Me._BalanceLoadHours = Value
        End Set
    End Property

    ''' <summary>BalanceLoadHoursNightSetBackのフィールド</summary>
    ''' <remarks></remarks>
    Private _BalanceLoadHoursNightSetBack As Double
    ''' <summary>
    ''' BalanceLoadHoursNightSetBackを設定または取得する
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property BalanceLoadHoursNightSetBack() As Double
        Get
            Return Me._BalanceLoadHoursNightSetBack
        End Get
        Set(ByVal Value As Double)
            Me._BalanceLoadHoursNightSetBack = Value
        End Set
    End Property

    ''' <summary>TotalCapacityHoursのフィールド</summary>
    ''' <remarks></remarks>
    Private _TotalCapacityHours As Double
    ''' <summary>
    ''' Doubleを設定または取得する
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property TotalCapacityHours() As Double
        Get
            Return Me._TotalCapacityHours
        End Get
        Set(ByVal Value As Double)
            Me._TotalCapacityHours = Value
        End Set
    End Property
    ''' <summary>TotalCapacityHoursNightSetBackのフィールド</summary>
    ''' <remarks></remarks>
    Private _TotalCapacityHoursNightSetBack As Double
    ''' <summary>
    ''' Doubleを設定または取得する
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property TotalCapacityHoursNightSetBack() As Double
        Get
            Return Me._TotalCapacityHoursNightSetBack
        End Get
        Set(ByVal Value As Double)
            Me._TotalCapacityHoursNightSetBack = Value
        End Set
    End Property

    ''' <summary>PCHoursのフィールド</summary>
    ''' <remarks></remarks>
    Private _PCHours As Double
    ''' <summary>
    ''' Doubleを設定または取得する
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property PCHours() As Double
        Get
            Return Me._PCHours
        End Get
        Set(ByVal Value As Double)
            Me._PCHours = Value
        End Set
    End Property
    ''' <summary>PCHoursNightSetBackのフィールド</summary>
    ''' <remarks></remarks>
    Private _PCHoursNightSetBack As Double
    ''' <summary>
    ''' Doubleを設定または取得する
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property PCHoursNightSetBack() As Double
        Get
            Return Me._PCHoursNightSetBack
        End Get
        Set(ByVal Value As Double)
            Me._PCHoursNightSetBack = Value
        End Set
    End Property

    ''' <summary>HeaterHoursのフィールド</summary>
    ''' <remarks></remarks>
    Private _HeaterHours As Double
    ''' <summary>
    ''' Doubleを設定または取得する
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property HeaterHours() As Double
        Get
            Return Me._HeaterHours
        End Get
        Set(ByVal Value As Double)
            Me._HeaterHours = Value
        End Set
    End Property
    ''' <summary>HeaterHoursNightSetBackのフィールド</summary>
    ''' <remarks></remarks>
    Private _HeaterHoursNightSetBack As Double
    ''' <summary>
    ''' Doubleを設定または取得する
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property HeaterHoursNightSetBack() As Double
        Get
            Return Me._HeaterHoursNightSetBack
        End Get
        Set(ByVal Value As Double)
            Me._HeaterHoursNightSetBack = Value
        End Set
    End Property
End Class
End Namespace
