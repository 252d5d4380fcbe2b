' Collects the detail records of one heating calculation, together with three totals that callers
' set directly, since nothing here computes them. Add keeps J unique across the list, and Clone
' copies the list by cloning each detail.
Namespace Entity.CalculationGroup
Public Class HeatingInformationEntity
    Implements ICloneable

    Public Property HeatingDetailInformationList As New List(Of HeatingDetailInformationEntity)
    Public Property PowerConsumptionSum As Double = 0
    Public Property LoadSum As Double = 0
    Public Property HeaterElectricPowerSum As Double = 0

    ''' <summary>
    ''' Scans the whole list; if any entry has the same J, returns False and leaves the list and
    ''' totals unchanged, otherwise appends and returns True.
    ''' </summary>
    Public Function Add(detail As HeatingDetailInformationEntity) As Boolean

        For Each d As HeatingDetailInformationEntity In Me._HeatingDetailInformationList
            If detail.J = d.J Then
                Return False
            End If
        Next

        Me._HeatingDetailInformationList.Add(detail)

        Return True

    End Function

    Public Function Clone() As HeatingInformationEntity
        Return DirectCast(CloneableClone(), HeatingInformationEntity)
    End Function

    Protected Function CloneableClone() As Object Implements ICloneable.Clone
        Dim l_Entity As New HeatingInformationEntity

        ' Each detail is cloned, so changing a detail in the copy does not change the original.
        For Each d As HeatingDetailInformationEntity In Me._HeatingDetailInformationList
            l_Entity.HeatingDetailInformationList.Add(d.Clone)
        Next

        l_Entity.PowerConsumptionSum = Me._PowerConsumptionSum
        l_Entity.LoadSum = Me._LoadSum
        l_Entity.HeaterElectricPowerSum = Me._HeaterElectricPowerSum

        Return l_Entity
    End Function

End Class
End Namespace
