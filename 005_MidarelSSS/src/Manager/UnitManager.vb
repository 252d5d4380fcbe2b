' Loads the equipment list for one country from XML and lays localized display names over it. Read
' deserializes a UnitListEntity. SetUnitCulture then reads a second XML file named by the
' UnitCulture app setting and picks the entry for the country given to the constructor. It sorts
' the unit lists and copies non-empty UnitName and SubName values onto the matching units, which
' it finds by binary search. Write saves the list as plain XML, with any names copied in by Read.
Imports Midarel.SSS.Entity.ProjectGroup
Imports VALRIVIA.Framework.Util.AppUtils
Imports VALRIVIA.Framework.Serialization

Namespace Manager
    ''' <summary>
    ''' 機器情報管理クラス
    ''' </summary>
    Public Class UnitManager
        Inherits AbstractManager

#Region "プライベート変数"
        Private _unitList As UnitListEntity
        ''' <summary>
        ''' Country key from the constructor, used only to pick the culture entry in SetUnitCulture.
        ''' </summary>
        Private _country As String
#End Region

#Region "コンストラクタ"
        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        Public Sub New(ByVal country As String)
            _unitList = New UnitListEntity

            'コレクション作成
            _unitList = New UnitListEntity
            _country = country
        End Sub
#End Region

#Region "プロパティ"
        ''' <summary> 機器リスト </summary>
        Public ReadOnly Property UnitList As UnitListEntity
            Get
                ' Exposes the held list itself; Read swaps in a new instance, so references taken
                ' earlier keep the old list.
                Return _unitList
            End Get
        End Property
#End Region

#Region "パブリックメソッド"

        ''' <summary>
        ''' 機器情報を読み込みます
        ''' </summary>
        ''' <returns>読み込み成功：True 読込み失敗：False</returns>
        Public Overrides Function Read(ByVal path As String) As Boolean
            ' FileName is set from the UnitList app setting on every Read, whatever the
            ' constructor received.
            FileName = GetAppSetting("UnitList")

            Dim serializer As New XmlFileSerializer(Of UnitListEntity)
            _unitList = serializer.Deserialize(GetFullPath(path))
            ' A Nothing list makes Read return False and leaves UnitList as Nothing, so display
            ' names are not applied; otherwise SetUnitCulture runs before True is returned.
            If _unitList Is Nothing Then
                Return False
            Else
                'ユニット表示名を取得します
                SetUnitCulture()
                Return True
            End If
        End Function

        ''' <summary>
        ''' 機器情報を書き込みます
        ''' </summary>
        ''' <returns>書込み成功：True 書込み失敗：False</returns>
        Public Overrides Function Write(ByVal path As String) As Boolean
            Dim serializer As New XmlFileSerializer(Of UnitListEntity)
            ' Saves the current list, including any localized names that Read copied into it.
            serializer.Serialize(GetFullPath(path), _unitList)
            Return True
        End Function

        ''' <summary>
        ''' ユニット表示名を取得します
        ''' </summary>
        Private Sub SetUnitCulture()

            '国別設定ファイルを取得
            Dim path As String = String.Format("{0}\{1}", GetAppPath, GetAppSetting("UnitCulture"))
            Dim serializer As New XmlFileSerializer(Of UnitCultureCollection)
            Dim unitCultures As UnitCultureCollection = serializer.Deserialize(path)

            ' If the culture file gives Nothing, or the country has no entry, the loaded names
            ' stay as they were.
            If Not unitCultures Is Nothing Then
                ' GetUnitCulture picks the entry for the country given to the constructor.
                Dim unitCulture As UnitCultureEntity = unitCultures.GetUnitCulture(_country)

                If Not unitCulture Is Nothing Then
                    '簡易ユニットがないため、ソートは実行
                    _unitList.HydroUnits.Sort()
                    ' BinarySearch below needs each list sorted by the comparison it uses, so the
                    ' lists are sorted first; HydroUnits, OutdoorUnits and HotWaterCylinders are
                    ' sorted but get no names here.
                    _unitList.OutdoorUnits.Sort()
                    _unitList.HotWaterCylinders.Sort()
                    _unitList.LocalSupplyDevices.Sort()
                    _unitList.IOs.Sort()
                    _unitList.OtherUnits.Sort()

                    '個別機器取得
                    For Each unitBase As LocalSupplyDevice In unitCulture.LocalSupplyDevices
                        'ソート済みユニットリストをバイナリサーチ
                        Dim baseIndex As Integer = _unitList.LocalSupplyDevices.BinarySearch(unitBase)
                        ' BinarySearch returns a negative value when no equal element exists, so a
                        ' culture entry with no matching unit is skipped.
                        If baseIndex > -1 Then
                            ' The matched element in the unit list receives the culture entry's
                            ' names; the culture collection itself is only read.
                            SetUnitCulture(_unitList.LocalSupplyDevices(baseIndex), unitBase)
                        End If
                    Next

                    '個別機器取得
                    For Each unitBase As IoEntity In unitCulture.IOs
                        'ソート済みユニットリストをバイナリサーチ
                        Dim baseIndex As Integer = _unitList.IOs.BinarySearch(unitBase)
                        If baseIndex > -1 Then
                            SetUnitCulture(_unitList.IOs(baseIndex), unitBase)
                        End If
                    Next

                    ' OtherUnits are matched the same way as LocalSupplyDevices and IOs: only the
                    ' target list is sorted, and the culture entries are looked up one by one.
                    For Each unitBase As OtherUnitEntity In unitCulture.OtherUnits
                        'ソート済みユニットリストをバイナリサーチ
                        Dim baseIndex As Integer = _unitList.OtherUnits.BinarySearch(unitBase)
                        If baseIndex > -1 Then
                            SetUnitCulture(_unitList.OtherUnits(baseIndex), unitBase)
                        End If
                    Next

                End If
            End If
        End Sub

        ''' <summary>
        ''' ユニット表示名を取得します
        ''' </summary>
        ''' <param name="setUnit">設定ユニット</param>
        ''' <param name="getUnit">取得ユニット</param>
        Private Sub SetUnitCulture(ByVal setUnit As AbstractUnit, ByVal getUnit As AbstractUnit)
            ' Only non-empty names overwrite, so a culture entry can replace UnitName alone and
            ' keep the existing SubName, or the reverse.
            If Not String.IsNullOrEmpty(getUnit.UnitName) Then
                setUnit.UnitName = getUnit.UnitName
            End If
            If Not String.IsNullOrEmpty(getUnit.SubName) Then
                setUnit.SubName = getUnit.SubName
            End If
        End Sub
#End Region

    End Class

End Namespace
