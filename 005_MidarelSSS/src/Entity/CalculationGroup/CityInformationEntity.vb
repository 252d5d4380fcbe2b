' Holds one city's name and its temperature records, shaped for XML serialization. The name is
' written as the Name attribute, and the list as a Record element that wraps one Record element
' per TemperatureEntity.
Namespace Entity.CalculationGroup
#Region " CityInformationEntity "
''' <summary>
''' 地域情報を保持するクラス
''' </summary>
''' <remarks></remarks>
Public Class CityInformationEntity

    ''' <summary>
    ''' インスタンスを生成する
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        Me.CityName = String.Empty
        Me.Temperature = New List(Of TemperatureEntity)
    End Sub
    ''' <summary>
    ''' CityName is first reset to empty and then the field is overwritten with the argument, so the
    ''' final name is cityName and the list starts empty.
    ''' </summary>
    Public Sub New(ByVal cityName As String)
        Me.CityName = String.Empty
        Me.Temperature = New List(Of TemperatureEntity)
        _cityName = cityName
    End Sub

    ''' <summary>CityNameのフィールド</summary>
    ''' <remarks></remarks>
    Private _cityName As String
    ''' <summary>
    ''' Stringを設定または取得する
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.Xml.Serialization.XmlAttribute("Name")> _
    Public Property CityName() As String
        Get
            Return Me._cityName
        End Get
        Set(ByVal Value As String)
            Me._cityName = Value
        End Set
    End Property

    ''' <summary>TemperatureのフィールドList(Of TemperatureEntity)</summary>
    ''' <remarks></remarks>
    Private _Temperature As List(Of TemperatureEntity)
    ''' <summary>
    ''' [TemperatureEntity]を設定または取得する
    ''' </summary>
    ''' <value></value>
    ''' <returns>TemperatureEntityを取得する</returns>
    ''' <remarks></remarks>
    <System.Xml.Serialization.XmlArray("Record"), _
     System.Xml.Serialization.XmlArrayItem("Record", GetType(TemperatureEntity))> _
    Public Property Temperature() As List(Of TemperatureEntity)
        Get
            ' Returns the live list; Import in TemperatureController adds its records straight to
            ' it.
            Return Me._Temperature
        End Get
        Set(ByVal Value As List(Of TemperatureEntity))
            Me._Temperature = Value
        End Set
    End Property


End Class
#End Region
End Namespace
