' Holds the country and area lists loaded from XML under the ArrayOfCountry root and answers
' name-based queries on them. CountryInformationCollection scans its countries in list order,
' matching names with a case-sensitive, culture-invariant comparison. It passes area queries to
' the matching CountryInformationEntity, which scans its own City list the same way. Every
' name-list method builds a new list, so sorting a result never reorders the stored data. The
' overloads without a sort flag sort by default.
#Region "Option"

Option Strict On
Option Explicit On
Option Infer Off

#End Region

Imports System
Imports System.Collections.Generic
Imports System.Xml.Serialization

Namespace Entity.CalculationGroup

    ''' <summary>
    ''' 国情報コレクション
    ''' </summary>
    <XmlRoot("ArrayOfCountry")> _
    Public Class CountryInformationCollection

        ''' <summary>
        ''' 国情報リスト
        ''' </summary>
        <XmlElement("Country", GetType(CountryInformationEntity))> _
        Public Property Country() As List(Of CountryInformationEntity)

        ''' <summary>
        ''' 国情報取得
        ''' </summary>
        ''' <param name="countryName">国名称</param>
        ''' <returns>国情報</returns>
        ''' <remarks>国情報</remarks>
        Public Function GetCountryInformation(ByVal countryName As String) As CountryInformationEntity

            ' Country has no initializer, so it is Nothing until it is filled, for example by XML
            ' deserialization. This method enumerates it through its backing field _Country.
            For Each countryInformation As CountryInformationEntity In Me._Country
                ' The invariant comparison is case-sensitive, so "Abc" does not match "abc". The
                ' first country with the name wins, and Nothing means no country matched.
                If countryInformation.CountryName.Equals(countryName, StringComparison.InvariantCulture) Then
                    Return countryInformation
                End If
            Next

            Return Nothing

        End Function

        ''' <summary>
        ''' 地域名リスト取得
        ''' </summary>
        ''' <returns>国リスト</returns>
        Public Function GetCountryNames() As List(Of String)

            Return Me.GetCountryNames(True)

        End Function

        ''' <summary>
        ''' 地域名リスト取得
        ''' </summary>
        ''' <param name="sort">ソートを行うか</param>
        ''' <returns>国リスト</returns>
        Public Function GetCountryNames(ByVal sort As Boolean) As List(Of String)

            Dim names As New List(Of String)

            For Each countryInformation As CountryInformationEntity In Me._Country
                names.Add(countryInformation.CountryName)
            Next

            If sort Then
                ' List.Sort uses the default string comparer of the current culture, which differs
                ' from the invariant matching used by the lookups.
                names.Sort()
            End If

            Return names

        End Function

        ''' <summary>
        ''' 対象の国のエリア情報を取得する
        ''' </summary>
        ''' <param name="targetCountry">検索対象国</param>
        ''' <param name="targetCity">検索対象エリア</param>
        ''' <returns>国情報</returns>
        Public Function GetCityInformation(ByVal targetCountry As String, ByVal targetCity As String) As CityInformationEntity

            For Each countryInformation As CountryInformationEntity In Me._Country
                ' Only the first country with that name is searched. If it lacks the area, the
                ' result is Nothing even when a later country with the same name has it.
                If countryInformation.CountryName.Equals(targetCountry, StringComparison.InvariantCulture) Then
                    Return countryInformation.GetCityInformation(targetCity)
                End If
            Next

            Return Nothing

        End Function

        ''' <summary>
        ''' 指定された国のすべてのエリア名を取得する
        ''' </summary>
        ''' <param name="country">国名</param>
        ''' <returns>エリア名リスト</returns>
        Public Function GetCityNames(ByVal country As String) As List(Of String)

            Return Me.GetCityNames(country, True)

        End Function

        ''' <summary>
        ''' 指定された国のすべてのエリア名を取得する
        ''' </summary>
        ''' <param name="country">国名</param>
        ''' <param name="sort">ソートを行うか</param>
        ''' <returns>エリア名リスト</returns>
        Public Function GetCityNames(ByVal country As String, ByVal sort As Boolean) As List(Of String)

            Dim names As New List(Of String)()

            For Each countryInformation As CountryInformationEntity In Me._Country
                If countryInformation.CountryName.Equals(country, StringComparison.InvariantCulture) Then
                    ' Replaces the empty list with a new list from the entity, and Exit For keeps
                    ' only the first match. An unknown country leaves names empty, so an empty
                    ' list is returned rather than Nothing.
                    names = countryInformation.GetCityNames()
                    Exit For
                End If
            Next

            If sort Then
                names.Sort()
            End If

            Return names

        End Function

        ''' <summary>
        ''' すべて(全国共通)のエリア名を取得する
        ''' </summary>
        ''' <returns>エリア名リスト</returns>
        Public Function GetAllCityNames() As List(Of String)

            Return GetAllCityNames(True)

        End Function

        ''' <summary>
        ''' すべて(全国共通)のエリア名を取得する
        ''' </summary>
        ''' <param name="sort">ソートを行うか</param>
        ''' <returns>エリア名リスト</returns>
        Public Function GetAllCityNames(ByVal sort As Boolean) As List(Of String)

            Dim names As New List(Of String)

            For Each countryInformation As CountryInformationEntity In Me._Country
                ' Area names from all countries are concatenated, so a name used in several
                ' countries appears once for each of them.
                names.AddRange(countryInformation.GetCityNames())
            Next

            If sort Then
                names.Sort()
            End If

            Return names

        End Function

        ''' <summary>
        ''' 積算すべてのエリア数を取得する
        ''' </summary>
        ''' <returns>エリア数</returns>
        Public Function GetCityCount() As Integer

            Dim count As Integer = 0

            For Each countryInformation As CountryInformationEntity In Me.Country
                ' Counts each country by looking it up again by name, which rescans the list on
                ' every iteration. With duplicate country names, the first one's count is added
                ' once for each duplicate.
                count += Me.GetCityCount(countryInformation.CountryName)
            Next

            Return count

        End Function

        ''' <summary>
        ''' 指定された国のエリア数を取得する
        ''' </summary>
        ''' <param name="country">国名</param>
        ''' <returns>エリア数</returns>
        Public Function GetCityCount(ByVal country As String) As Integer

            ' The name must match a country, because GetCountryInformation returns Nothing when
            ' none does.
            Return Me.GetCountryInformation(country).City.Count

        End Function


    End Class

    ''' <summary>
    ''' 国情報
    ''' </summary>
    Public Class CountryInformationEntity

        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        ''' <param name="countryName">国名称</param>
        Public Sub New(ByVal countryName As String)

            Me.CountryName = countryName

        End Sub

        ''' <summary>
        ''' 国名称
        ''' </summary>
        <XmlAttribute("Name")> _
        Public Property CountryName() As String = String.Empty

        ''' <summary>
        ''' エリア情報リスト
        ''' </summary>
        <XmlArray("Area"), XmlArrayItem("Area", GetType(CityInformationEntity))> _
        Public Property City() As List(Of CityInformationEntity) = New List(Of CityInformationEntity)()

        ''' <summary>
        ''' エリア名リスト取得
        ''' </summary>
        ''' <returns>エリア名リスト</returns>
        Public Function GetCityNames() As List(Of String)

            Dim names As New List(Of String)

            ' Names come back in stored order; any sorting is done by the collection's overloads.
            For Each cityInformation As CityInformationEntity In Me._City
                names.Add(cityInformation.CityName)
            Next

            Return names

        End Function

        ''' <summary>
        ''' エリア情報取得
        ''' </summary>
        ''' <param name="cityName">エリア名称</param>
        ''' <returns>エリア情報</returns>
        Public Function GetCityInformation(ByVal cityName As String) As CityInformationEntity

            For Each cityInformation As CityInformationEntity In Me._City
                If cityInformation.CityName.Equals(cityName, StringComparison.InvariantCulture) Then
                    Return cityInformation
                End If
            Next

            Return Nothing

        End Function

        ''' <summary>
        ''' エリア情報の削除をする
        ''' </summary>
        ''' <param name="cityName">エリア名称</param>
        Public Sub RemoveCityInformation(ByVal cityName As String)

            For Each cityInformation As CityInformationEntity In Me._City
                If cityInformation.CityName.Equals(cityName, StringComparison.InvariantCulture) Then
                    ' Removing an item inside For Each works here only because Exit For follows at
                    ' once; resuming enumeration after changing _City would throw
                    ' InvalidOperationException. Only the first matching area is removed, and an
                    ' unknown name leaves the list unchanged.
                    Me._City.Remove(cityInformation)
                    Exit For
                End If
            Next

        End Sub

    End Class

End Namespace
