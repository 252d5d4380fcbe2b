Namespace Controller
''' <summary>
''' 計算終了イベントの引数クラス
''' </summary>
''' <remarks></remarks>
Public Class CalculateFinishEventArgs
    Inherits EventArgs

    ''' <summary>EventTypeのフィールド</summary>
    ''' <remarks></remarks>
    Private _eventType As EventTypes
    ''' <summary>Exceptionのフィールド</summary>
    ''' <remarks></remarks>
    Private _exception As System.Exception

    ''' <summary>
    ''' イベント種別を取得する
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventType() As EventTypes
        Get
            Return Me._eventType
        End Get
    End Property

    ''' <summary>
    ''' 例外を取得する
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Exception() As System.Exception
        Get
            Return Me._exception
        End Get
    End Property

    ''' <summary>
    ''' インスタンスを生成する
    ''' </summary>
    ''' <param name="eventType">イベント種別</param>
    ''' <param name="exception">例外</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal eventType As EventTypes, ByVal exception As System.Exception)
        ' Both values are set only here. The properties have no setters, so the arguments cannot
        ' change after the event is raised.
        _eventType = eventType
        _exception = exception
    End Sub

End Class
End Namespace
