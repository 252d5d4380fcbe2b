Namespace Entity.ProjectGroup
    ''' <summary>
    ''' 设备单元组合
    ''' </summary>
    Public Class UnitPatternEntity

        ''' <summary>
        ''' 室外机数据
        ''' </summary>
        Public Property Outdoor() As OutdoorUnitEntity


        ''' <summary>
        ''' 室内机数据
        ''' </summary>
        Public Property Hydro() As HydroUnitEntity

    End Class
End Namespace
