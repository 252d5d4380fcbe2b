' Collects CoolingDetailInformationEntity rows together with two running totals and produces
' copies. Add keeps the J values unique by scanning the list before appending. The clone copies
' each row through that row's own Clone and copies the two totals. Rows appended straight to the
' public list bypass Add's uniqueness check.
Namespace Entity.CalculationGroup
Public Class CoolingInformationEntity
    Implements ICloneable

    ''' <summary>
    ''' 制冷/制热详细信息
    ''' </summary>
    Public Property CoolingDetailInformationList As List(Of CoolingDetailInformationEntity) = New List(Of CoolingDetailInformationEntity)


    ''' <summary>
    ''' 功耗总和
    ''' </summary>
    Public Property PowerConsumptionSum As Double = 0.0

    ''' <summary>
    ''' 负荷总和
    ''' </summary>
    Public Property LoadSum As Double = 0.0

    ''' <summary>
    ''' 添加新的详细信息(如果已存在,则忽略)
    ''' </summary>
    Public Function Add(ByVal detail As CoolingDetailInformationEntity) As Boolean
        ' Linear scan over the list. For example, with rows whose J is 1 and 2, adding a row with
        ' J 2 returns False and leaves the list unchanged, while J 3 is appended and returns True.
        ' When the list is non-empty, a Nothing detail throws here on detail.J.
        For Each item As CoolingDetailInformationEntity In _CoolingDetailInformationList
            If detail.J = item.J Then
                Return False
            End If
        Next
        _CoolingDetailInformationList.Add(detail)
        Return True
    End Function

    Public Shadows Function Clone() As CoolingInformationEntity
        Return DirectCast(Me.CloneableClone, CoolingInformationEntity)
    End Function

    Protected Function CloneableClone() As Object Implements System.ICloneable.Clone

        'FiledByFiled克隆

        '_CoolingDetailInformationList
        Dim retCoolingDetailInformationList As CoolingInformationEntity = New CoolingInformationEntity()
        ' Each row is copied through its own Clone, so the new list holds no references to the
        ' source rows, and a Nothing entry in the list would throw.
        For Each item As CoolingDetailInformationEntity In _CoolingDetailInformationList
            retCoolingDetailInformationList.CoolingDetailInformationList.Add(item.Clone())
        Next

        '_PowerConsumptionSum
        retCoolingDetailInformationList.PowerConsumptionSum = _PowerConsumptionSum

        '_LoadSum
        retCoolingDetailInformationList.LoadSum = _LoadSum

        Return retCoolingDetailInformationList
    End Function
End Class
End Namespace
