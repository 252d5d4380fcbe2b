' Holds one row of numeric values for a calculation, keyed by integer and double properties plus
' three nested ContinueRunningAreaEntity objects, and supports copying and ordering. Clone gives
' callers a typed copy by delegating to the ICloneable implementation, which builds a new instance
' from the backing fields. The two CompareTo overloads order instances by WaterTemperature alone,
' the untyped one checking the argument's type before handing off to the typed one.
Namespace Entity.CalculationGroup
''' <summary>
''' Apart from the three nested objects, every property is an Integer or Double, so a copy of those
''' values is fully independent of the source.
''' </summary>
Public Class CoolingDetailInformationEntity
    Implements ICloneable
    Implements IComparable
    Implements IComparable(Of CoolingDetailInformationEntity)
    ''' <summary>
    ''' 湿球温度
    ''' </summary>
    Public Property WaterTemperature As Integer

    ''' <summary>
    ''' 制冷COP(额定) 
    ''' </summary>
    Public Property BaseAbilityRate As Double

    ''' <summary>
    ''' 制冷COP(中间)
    ''' </summary>
    Public Property BaseAbilityMiddle As Double

    ''' <summary>
    ''' 制冷COP(最小)
    ''' </summary>
    Public Property BaseAbilityMin As Double

    ''' <summary>
    ''' 制冷功率(额定)
    ''' </summary>
    Public Property BaseInputRate As Double

    ''' <summary>
    ''' 制冷功率(中间)
    ''' </summary>
    Public Property BaseInputMiddle As Double

    ''' <summary>
    ''' 制冷功率(最小)
    ''' </summary>
    Public Property BaseInputMin As Double

    ''' <summary>
    ''' 制冷负荷(额定)
    ''' </summary>
    Public Property BaseCOPRate As Double

    ''' <summary>
    ''' 制冷负荷(中间)
    ''' </summary>
    Public Property BaseCOPMiddle As Double

    ''' <summary>
    ''' 制冷负荷(最小)
    ''' </summary>
    Public Property BaseCOPMin As Double


    ''' <summary>
    ''' 制冷_Ta
    ''' </summary>
    Public Property Ta As ContinueRunningAreaEntity = New ContinueRunningAreaEntity

    ''' <summary>
    ''' 制冷_Tc
    ''' </summary>
    Public Property Tc As ContinueRunningAreaEntity = New ContinueRunningAreaEntity

    ''' <summary>
    ''' 制冷_Tb
    ''' </summary>
    Public Property Tb As ContinueRunningAreaEntity = New ContinueRunningAreaEntity

    ''' <summary>
    ''' j
    ''' </summary>
    Public Property J As Integer

    ''' <summary>
    ''' Tj(℃)
    ''' </summary>
    Public Property Tj As Double

    ''' <summary>
    ''' B(L)
    ''' </summary>
    Public Property BL As Double

    ''' <summary>
    ''' 制冷Ability(min)
    ''' </summary>
    Public Property AbilityMin As Double

    ''' <summary>
    ''' 制冷Ability(middle)
    ''' </summary>
    Public Property AbilityMiddle As Double

    ''' <summary>
    ''' 制冷Ability(rate)
    ''' </summary>
    Public Property AbilityRate As Double

    ''' <summary>
    ''' 制冷X(min)
    ''' </summary>
    Public Property XMin As Double

    ''' <summary>
    ''' 制冷X(middle)
    ''' </summary>
    Public Property XMiddle As Double

    ''' <summary>
    ''' 制冷X(rate)
    ''' </summary>
    Public Property XRate As Double

    ''' <summary>
    ''' 制冷PLF
    ''' </summary>
    Public Property PLF As Double

    ''' <summary>
    ''' 制冷Input(min)
    ''' </summary>
    Public Property InputMin As Double

    ''' <summary>
    ''' 制冷Input(middle)
    ''' </summary>
    Public Property InputMiddle As Double

    ''' <summary>
    ''' 制冷Input(rate)
    ''' </summary>
    Public Property InputRate As Double

    ''' <summary>
    ''' 制冷Input间歇-最小 
    ''' </summary>
    Public Property InputMinIntermittent As Double

    ''' <summary>
    ''' 制冷Input连续-最小到中间
    ''' </summary>
    Public Property InputMinToMiddleContinue As Double

    ''' <summary>
    ''' 制冷Input连续-中间到额定
    ''' </summary>
    Public Property InputMiddleToRateContinue As Double

    ''' <summary>
    ''' 制冷Input连续-额定到1.0
    ''' </summary>
    Public Property InputRateContinue As Double

    '-----------------------------制冷
    '-----------------------------水源热泵应用

    ''' <summary>
    ''' 制冷Balance输入功率(kW)
    ''' </summary>
    Public Property BalanceInput As Double

    ''' <summary>
    ''' 制冷Balance输出负荷(kW)
    ''' </summary>
    Public Property BalanceLoad As Double

    ''' <summary>
    ''' 制冷控制点COP
    ''' </summary>
    Public Property ActionPointCOP As Double


    '-----------------------------水源热泵应用

    ''' <summary>
    ''' 小时数总和
    ''' </summary>
    Public Property HourSum As Integer
    ''' <summary>
    ''' 功耗
    ''' </summary>
    Public Property PowerConsumption As Double

    ''' <summary>
    ''' 负荷
    ''' </summary>
    Public Property Load As Double


    ''' <summary>
    ''' The DirectCast cannot fail, because CloneableClone always returns a new
    ''' CoolingDetailInformationEntity.
    ''' </summary>
    Public Shadows Function Clone() As CoolingDetailInformationEntity
        Return DirectCast(Me.CloneableClone, CoolingDetailInformationEntity)
    End Function

    ''' <summary>
    ''' Reads the compiler-generated backing fields of the auto-properties directly. Any property
    ''' added to the class must also be added to this initializer, or the clone will hold that
    ''' type's default value for it. Ta, Tc and Tb receive whatever their own Clone returns rather
    ''' than the source's references, so none of the three may be Nothing here, or the call throws a
    ''' NullReferenceException.
    ''' </summary>
    Protected Function CloneableClone() As Object Implements System.ICloneable.Clone

        'FiledByFiled克隆
        Return New CoolingDetailInformationEntity With {.WaterTemperature = Me._WaterTemperature,
.BaseAbilityRate = Me._BaseAbilityRate,
.BaseAbilityMiddle = Me._BaseAbilityMiddle,
.BaseAbilityMin = Me._BaseAbilityMin,
.BaseInputRate = Me._BaseInputRate,
.BaseInputMiddle = Me._BaseInputMiddle,
.BaseInputMin = Me._BaseInputMin,
.BaseCOPRate = Me._BaseCOPRate,
.BaseCOPMiddle = Me._BaseCOPMiddle,
.BaseCOPMin = Me._BaseCOPMin,
.Ta = Me._Ta.Clone(),
.Tc = Me._Tc.Clone(),
.Tb = Me._Tb.Clone(),
.J = Me._J,
.Tj = Me._Tj,
.BL = Me._BL,
.AbilityMin = Me._AbilityMin,
.AbilityMiddle = Me._AbilityMiddle,
.AbilityRate = Me._AbilityRate,
.XMin = Me._XMin,
.XMiddle = Me._XMiddle,
.XRate = Me._XRate,
.PLF = Me._PLF,
.InputMin = Me._InputMin,
.InputMiddle = Me._InputMiddle,
.InputRate = Me._InputRate,
.InputMinIntermittent = Me._InputMinIntermittent,
.InputMinToMiddleContinue = Me._InputMinToMiddleContinue,
.InputMiddleToRateContinue = Me._InputMiddleToRateContinue,
.InputRateContinue = Me._InputRateContinue,
.BalanceInput = Me._BalanceInput,
.BalanceLoad = Me._BalanceLoad,
.ActionPointCOP = Me._ActionPointCOP,
.HourSum = Me._HourSum,
.PowerConsumption = Me._PowerConsumption,
.Load = Me._Load
}
    End Function

    Public Overloads Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
        ' TryCast yields Nothing both for a different type and for a Nothing argument, so either
        ' case reaches the ArgumentException below rather than an ArgumentNullException.
        Dim other As CoolingDetailInformationEntity = TryCast(obj, CoolingDetailInformationEntity)
        If other IsNot Nothing Then
            ' Overload resolution picks the typed CompareTo, because other is declared as
            ' CoolingDetailInformationEntity.
            Return CompareTo(other)
        Else
            Throw New ArgumentException("obj")
        End If
    End Function

    ''' <summary>
    ''' Throws ArgumentNullException on Nothing, so a collection holding Nothing entries cannot be
    ''' sorted with this comparison.
    ''' </summary>
    Public Overloads Function CompareTo(ByVal other As CoolingDetailInformationEntity) As Integer Implements System.IComparable(Of CoolingDetailInformationEntity).CompareTo
        If other Is Nothing Then
            Throw New ArgumentNullException("other")
        End If
        Dim result As Integer = 0
        ' The only sort key is WaterTemperature. For example, 20 against 25 gives a negative
        ' result, so the 20 row sorts first. Rows with equal WaterTemperature compare as 0 even
        ' when J or other values differ, so their relative order after a sort depends on the sort
        ' algorithm.
        result = Me.WaterTemperature.CompareTo(other.WaterTemperature)

        ' With a single key, this branch and the final Return 0 produce the same value that result
        ' already holds.
        If (result <> 0) Then
            Return result
        End If

        Return 0
    End Function

End Class
End Namespace
