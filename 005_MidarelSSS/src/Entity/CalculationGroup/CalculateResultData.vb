' Bundles one hydro unit and one outdoor unit with the capacity constants and correction
' coefficients looked up for that outdoor unit, plus a list that collects calculation entries. The
' constructor resolves both lookups once, so a later change to the outdoor unit's series does not
' refresh them. Instances sort by hydro unit ID, then by outdoor unit ID.
Namespace Entity.CalculationGroup
''' <summary>
'''計算処理時の計算結果データのすべてを保持するクラス
''' </summary>
''' <remarks></remarks>
Public Class CalculateResultData
    Implements IComparable(Of CalculateResultData)

    ''' <summary>
    ''' インスタンスを生成する
    ''' </summary>
    ''' <param name="hydro"></param>
    ''' <param name="outdoor"></param>
    ''' <param name="constant"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal hydro As ProjectGroup.HydroUnitEntity, _
                   ByVal outdoor As ProjectGroup.OutdoorUnitEntity, _
                   ByVal constant As ConstantCollection, _
                   ByVal coefficientCorrects As CoefficientCorrectCollection)

        _hydroUnit = hydro
        _outdoorUnit = outdoor
        ' constant, coefficientCorrects and outdoor are dereferenced here and on the next line, so
        ' none of them may be Nothing.
        _constantCapacity = constant.GetConstantCapacity(_outdoorUnit)
        ' If no set matches the series, GetSeriesCoefficientCorrect returns a default
        ' CoefficientCorrect, so this field is not Nothing.
        _coefficientCorrect = coefficientCorrects.GetSeriesCoefficientCorrect(_outdoorUnit.UnitSeries)
        ' Starts empty. CalculateList returns this same list, so callers fill it even though the
        ' property is ReadOnly.
        _calculateList = New List(Of CalculateInformationEntity)

    End Sub

    Private _hydroUnit As ProjectGroup.HydroUnitEntity
    ''' <summary>
    ''' HydroUnitEntityを設定または取得する
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property HydroUnit() As ProjectGroup.HydroUnitEntity
        Get
            Return Me._hydroUnit
        End Get
    End Property

    Private _outdoorUnit As ProjectGroup.OutdoorUnitEntity
    ''' <summary>
    ''' OutdoorUnitEntityを設定または取得する
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property OutdoorUnit() As ProjectGroup.OutdoorUnitEntity
        Get
            Return Me._outdoorUnit
        End Get
    End Property


    Private _constantCapacity As ConstantCapacity
    ''' <summary>
    ''' ConstantCapacityを設定または取得する
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ConstantCapacity() As ConstantCapacity
        Get
            Return Me._constantCapacity
        End Get
    End Property

    Private _coefficientCorrect As CoefficientCorrect
    ''' <summary>
    ''' CoefficientCorrectEntityを設定まはた取得する
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property CoefficientCorrect() As CoefficientCorrect
        Get
            Return Me._coefficientCorrect
        End Get
    End Property

    Private _calculateList As List(Of CalculateInformationEntity)
    ''' <summary>
    ''' List(Of CalculateInformationEntity)を設定または取得する
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property CalculateList() As List(Of CalculateInformationEntity)
        Get
            Return Me._calculateList
        End Get

    End Property

    ''' <summary>
    ''' Hydro UnitID decides first and outdoor UnitID only breaks ties: hydro "A" with outdoor "Z"
    ''' sorts before hydro "B" with outdoor "A". Both instances need HydroUnit and OutdoorUnit set,
    ''' though the constructor does not check hydro.
    ''' </summary>
    Public Function CompareTo(ByVal other As CalculateResultData) As Integer Implements IComparable(Of CalculateResultData).CompareTo

        If other Is Nothing Then
            Throw New ArgumentNullException("other")
        End If

        Dim compared As Integer

        ' InvariantCulture is a culture-aware comparison with fixed rules, not an ordinal
        ' comparison of character codes.
        compared = String.Compare(_hydroUnit.UnitID, other.HydroUnit.UnitID, StringComparison.InvariantCulture)
        If compared <> 0 Then
            Return compared
        End If
        Return String.Compare(_outdoorUnit.UnitID, other.OutdoorUnit.UnitID, StringComparison.InvariantCulture)


    End Function

End Class

End Namespace
