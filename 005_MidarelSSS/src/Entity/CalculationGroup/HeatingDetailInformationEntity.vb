' Holds one heating performance record, keyed by WaterTemperature for ordering and by J for
' uniqueness within HeatingInformationEntity. Clone builds a new instance and copies every
' property across, including each of the eight ContinueRunningAreaEntity properties by calling its
' own Clone. The two CompareTo overloads order records by WaterTemperature alone, so sorting a
' list of these groups them by temperature and leaves equal temperatures unordered.
Namespace Entity.CalculationGroup
Public Class HeatingDetailInformationEntity
    Implements ICloneable, IComparable, IComparable(Of HeatingDetailInformationEntity)

    Public Property WaterTemperature As Integer = 0

    Public Property BaseAbilityRate As Double
    Public Property BaseAbilityMiddle As Double
    Public Property BaseAbilityMin As Double
    Public Property BaseAbilityLow As Double
    Public Property BaseAbilityPeak As Double
    Public Property BaseInputRate As Double
    Public Property BaseInputMiddle As Double
    Public Property BaseInputMin As Double
    Public Property BaseInputLow As Double
    Public Property BaseInputPeak As Double
    Public Property BaseCOPRate As Double
    Public Property BaseCOPMiddle As Double
    Public Property BaseCOPMin As Double
    Public Property BaseCOPLow As Double
    Public Property BaseCOPPeak As Double
    ''' <summary>
    ''' Each of these eight properties starts as its own new ContinueRunningAreaEntity, so
    ''' CloneableClone can call Clone on it; if one is later set to Nothing, cloning throws
    ''' NullReferenceException.
    ''' </summary>
    Public Property Tf As New ContinueRunningAreaEntity
    Public Property Tg As New ContinueRunningAreaEntity
    Public Property Te As New ContinueRunningAreaEntity
    Public Property Tc As New ContinueRunningAreaEntity
    Public Property Tmax As New ContinueRunningAreaEntity
    Public Property Ta As New ContinueRunningAreaEntity
    Public Property Td As New ContinueRunningAreaEntity
    Public Property Tb As New ContinueRunningAreaEntity
    ''' <summary>
    ''' J is the key HeatingInformationEntity.Add uses to reject duplicates; CompareTo does not look
    ''' at it.
    ''' </summary>
    Public Property J As Integer
    Public Property Tj As Integer
    Public Property BL As Double
    Public Property AbilityMin As Double
    Public Property AbilityMiddle As Double
    Public Property AbilityRate As Double
    Public Property AbilityMax As Double
    Public Property XMin As Double
    Public Property XMiddle As Double
    Public Property XRate As Double
    Public Property XMax As Double
    Public Property PLF As Double
    Public Property Heater As Double
    Public Property InputMin As Double
    Public Property InputMiddle As Double
    Public Property InputRate As Double
    Public Property InputMax As Double
    Public Property InputMinIntermittent As Double
    Public Property InputMinToMiddleContinue As Double
    Public Property InputMiddleToRateContinue As Double
    Public Property InputRateToMaxContinue As Double
    Public Property InputMaxContinue As Double
    Public Property BalanceInput As Double
    Public Property BalanceLoad As Double
    Public Property ActionPointCOP As Double
    Public Property HourSum As Integer
    Public Property PowerConsumption As Double
    Public Property Load As Double
    Public Property HeaterElectricPower As Double
    Public Property HPOff As Boolean

    ''' <summary>
    ''' Leaves WaterTemperature at its initializer value 0 and every other number at its type
    ''' default.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Sub New(waterTemperature As Integer)
        Me.WaterTemperature = waterTemperature
    End Sub

    ''' <summary>
    ''' Typed wrapper over the ICloneable implementation, so callers get a
    ''' HeatingDetailInformationEntity without a cast.
    ''' </summary>
    Public Function Clone() As HeatingDetailInformationEntity
        Return DirectCast(CloneableClone(), HeatingDetailInformationEntity)
    End Function

    ''' <summary>
    ''' Copies property by property through the auto-property backing fields; a property added to
    ''' the class must also be copied here, or clones keep its default value.
    ''' </summary>
    Protected Function CloneableClone() As Object Implements ICloneable.Clone
        Dim l_obj As New HeatingDetailInformationEntity
        l_obj.WaterTemperature = Me._WaterTemperature
        l_obj.BaseAbilityRate = Me._BaseAbilityRate
        l_obj.BaseAbilityMiddle = Me._BaseAbilityMiddle
        l_obj.BaseAbilityMin = Me._BaseAbilityMin
        l_obj.BaseAbilityLow = Me._BaseAbilityLow
        l_obj.BaseAbilityPeak = Me._BaseAbilityPeak
        l_obj.BaseInputRate = Me._BaseInputRate
        l_obj.BaseInputMiddle = Me._BaseInputMiddle
        l_obj.BaseInputMin = Me._BaseInputMin
        l_obj.BaseInputLow = Me._BaseInputLow
        l_obj.BaseInputPeak = Me._BaseInputPeak
        l_obj.BaseCOPRate = Me._BaseCOPRate
        l_obj.BaseCOPMiddle = Me._BaseCOPMiddle
        l_obj.BaseCOPMin = Me._BaseCOPMin
        l_obj.BaseCOPLow = Me._BaseCOPLow
        l_obj.BaseCOPPeak = Me._BaseCOPPeak
        ' Calls Clone on each ContinueRunningAreaEntity rather than assigning the reference, so
        ' the copy gets the objects that Clone returns.
        l_obj.Tf = Me._Tf.Clone
        l_obj.Tg = Me._Tg.Clone
        l_obj.Te = Me._Te.Clone
        l_obj.Tc = Me._Tc.Clone
        l_obj.Tmax = Me._Tmax.Clone
        l_obj.Ta = Me._Ta.Clone
        l_obj.Td = Me._Td.Clone
        l_obj.Tb = Me._Tb.Clone
        l_obj.J = Me._J
        l_obj.Tj = Me._Tj
        l_obj.BL = Me._BL
        l_obj.AbilityMin = Me._AbilityMin
        l_obj.AbilityMiddle = Me._AbilityMiddle
        l_obj.AbilityRate = Me._AbilityRate
        l_obj.AbilityMax = Me._AbilityMax
        l_obj.XMin = Me._XMin
        l_obj.XMiddle = Me._XMiddle
        l_obj.XRate = Me._XRate
        l_obj.XMax = Me._XMax
        l_obj.PLF = Me._PLF
        l_obj.Heater = Me._Heater
        l_obj.InputMin = Me._InputMin
        l_obj.InputMiddle = Me._InputMiddle
        l_obj.InputRate = Me._InputRate
        l_obj.InputMax = Me._InputMax
        l_obj.InputMinIntermittent = Me._InputMinIntermittent
        l_obj.InputMinToMiddleContinue = Me._InputMinToMiddleContinue
        l_obj.InputMiddleToRateContinue = Me._InputMiddleToRateContinue
        l_obj.InputRateToMaxContinue = Me._InputRateToMaxContinue
        l_obj.InputMaxContinue = Me._InputMaxContinue
        l_obj.BalanceInput = Me._BalanceInput
        l_obj.BalanceLoad = Me._BalanceLoad
        l_obj.ActionPointCOP = Me._ActionPointCOP
        l_obj.HourSum = Me._HourSum
        l_obj.PowerConsumption = Me._PowerConsumption
        l_obj.Load = Me._Load
        l_obj.HeaterElectricPower = Me._HeaterElectricPower
        l_obj.HPOff = Me._HPOff

        Return l_obj
    End Function

    ''' <summary>
    ''' Passing Nothing also ends in ArgumentException, not ArgumentNullException, because TypeOf
    ''' Nothing Is ... is False.
    ''' </summary>
    Public Overloads Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
        If TypeOf obj Is HeatingDetailInformationEntity Then
            Return Me.CompareTo(DirectCast(obj, HeatingDetailInformationEntity))
        End If
        Throw New System.ArgumentException("obj")
    End Function

    ''' <summary>
    ''' Ordering uses WaterTemperature only: with 35 and 45, Integer.CompareTo returns a negative
    ''' value, so the 35 record sorts first.
    ''' </summary>
    Public Overloads Function CompareTo(other As HeatingDetailInformationEntity) As Integer Implements IComparable(Of HeatingDetailInformationEntity).CompareTo
        If other Is Nothing Then
            Throw New System.ArgumentNullException("other")
        End If
        Dim l_Result As Integer = Me.WaterTemperature.CompareTo(other.WaterTemperature)
        ' When the temperatures are equal, the result falls through to 0, so no other field breaks
        ' the tie and List.Sort may leave those records in any order.
        If l_Result <> 0 Then
            Return l_Result
        End If
        Return 0
    End Function

End Class
End Namespace
