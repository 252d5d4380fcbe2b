' Looks up constant data read from XML, first by unit series and then by capacity type.
' ConstantCollection binary-searches for the series entry and falls back to Series2 when the
' requested series is absent. ConstantEntity then binary-searches its capacity entries and can
' pass on to the water-temperature constants. Each search needs its list sorted by the key the
' matching CompareTo uses. A miss at the series or capacity level returns Nothing, so callers must
' check the result.
#Region "Option"

Option Strict On
Option Explicit On
Option Infer Off

#End Region

Imports System
Imports System.Collections.Generic
Imports System.Xml.Serialization
Imports Midarel.SSS.Entity.ProjectGroup

Namespace Entity.CalculationGroup

    ''' <summary>
    ''' 定数データコレクションエンティティ
    ''' </summary>
    Public Class ConstantCollection

        ''' <summary>
        ''' 定数データ
        ''' </summary>
        <XmlElement("Constant")> _
        Public Property Constants() As List(Of ConstantEntity) = New List(Of ConstantEntity)()

        ''' <summary>
        ''' 機種系列の定数データを取得
        ''' </summary>
        ''' <param name="series">機種系列</param>
        Public Function GetSeriesConstant(ByVal series As UnitSeriesTypes) As ConstantEntity

            ' BinarySearch compares the probe through ConstantEntity.CompareTo, so Constants must
            ' be sorted by UnitSeries for the matching entry to be found.
            Dim index As Integer = Me.Constants.BinarySearch(New ConstantEntity() With {.UnitSeries = series})
            If index > -1 Then
                Return Me.Constants(index)
            ElseIf series <> UnitSeriesTypes.Series2 Then
                Return GetSeriesConstant(UnitSeriesTypes.Series2)
            Else
                Return Nothing
            End If

        End Function

        ''' <summary>
        ''' 機種系列の定数データを取得
        ''' </summary>
        ''' <param name="outdoor">室外機</param>
        Public Function GetConstantCapacity(ByVal outdoor As OutdoorUnitEntity) As ConstantCapacity

            ' outdoor must not be Nothing; its UnitSeries and CapacityType together form the
            ' lookup key.
            Return Me.GetConstantCapacity(outdoor.UnitSeries, outdoor.CapacityType)

        End Function

        ''' <summary>
        ''' 機種系列の定数データを取得
        ''' </summary>
        ''' <param name="series">機種系列</param>
        ''' <param name="type">容量タイプ</param>
        Public Function GetConstantCapacity(ByVal series As UnitSeriesTypes, ByVal type As CapacityTypes) As ConstantCapacity

            Dim seriesConstant As ConstantEntity = Me.GetSeriesConstant(series)
            ' Nothing here means that neither the requested series nor Series2 is present.
            If seriesConstant Is Nothing Then
                Return Nothing
            End If

            Return seriesConstant.GetConstantCapacity(type)

        End Function

    End Class

    ''' <summary>
    ''' 機種系列別の定数データ
    ''' </summary>
    Public Class ConstantEntity
        Implements IComparable
        Implements IComparable(Of ConstantEntity)

        ''' <summary>
        ''' 機種系列
        ''' </summary>
        <XmlAttribute("Series"), _
         System.ComponentModel.DefaultValueAttribute(UnitSeriesTypes.None)> _
        Public Property UnitSeries() As UnitSeriesTypes = UnitSeriesTypes.None

        ''' <summary>
        ''' 容量別の定数データ
        ''' </summary>
        <XmlElement("Capacity")> _
        Public Property Capacitys() As List(Of ConstantCapacity) = New List(Of ConstantCapacity)()

        ''' <summary>
        ''' 容量別の定数データを取得
        ''' </summary>
        ''' <param name="type">容量タイプ</param>
        Public Function GetConstantCapacity(ByVal type As CapacityTypes) As ConstantCapacity

            ' _Capacitys is the backing field of Capacitys, so this searches the same list. It
            ' must be sorted in ConstantCapacity's comparison order for the probe built from type
            ' to be found.
            Dim index As Integer = _
                    Me._Capacitys.BinarySearch(New ConstantCapacity(type))

            If index > -1 Then
                Return Me._Capacitys(index)
            Else
                Return Nothing
            End If

        End Function

        ''' <summary>
        ''' 指定した除湿時の水温に対する空調機器の定数を取得する
        ''' </summary>
        ''' <param name="type">容量タイプ</param>
        ''' <param name="waterTemperature">除湿時の水温</param>
        Public Function GetConstantWaterTemperature(ByVal type As CapacityTypes, ByVal waterTemperature As Integer) As ConstantWaterTemperature

            Dim capacity As ConstantCapacity = GetConstantCapacity(type)
            ' Returning early ensures the water-temperature lookup is never called on a missing
            ' capacity entry.
            If capacity Is Nothing Then
                Return Nothing
            End If

            Return capacity.GetConstantWaterTemperature(waterTemperature)

        End Function

        ''' <summary>
        ''' 比較処理
        ''' </summary>
        ''' <param name="obj">比較対象オブジェクト</param>
        ''' <returns>比較結果</returns>
        Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo

            If TypeOf (obj) IsNot ConstantEntity Then
                Throw New ArgumentException("obj")
            End If

            Return Me.CompareTo(DirectCast(obj, ConstantEntity))

        End Function

        ''' <summary>
        ''' 比較処理
        ''' </summary>
        ''' <param name="other">比較対象オブジェクト</param>
        ''' <returns>比較結果</returns>
        Public Function CompareTo(ByVal other As ConstantEntity) As Integer Implements IComparable(Of ConstantEntity).CompareTo

            If other Is Nothing Then
                Throw New ArgumentNullException("other")
            End If

            ' Only UnitSeries takes part in ordering; it is the key that GetSeriesConstant
            ' searches on.
            Return Me.UnitSeries.CompareTo(other.UnitSeries)

        End Function

    End Class

End Namespace
