Namespace Controller

    ''' <summary>
    ''' Begin Calculate Finish Delegate
    ''' </summary>
    Public Delegate Sub CalculateFinishEventHandler(sender As Object, e As CalculateFinishEventArgs)
End Namespace
