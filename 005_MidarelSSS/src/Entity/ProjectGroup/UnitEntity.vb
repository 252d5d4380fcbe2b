' Defines the XML-serialized device entities of a project and a container, UnitListEntity, that
' keeps one list per device kind: outdoor units, hot water cylinders, local supply devices, IO
' devices, plus display-unit settings. Each entity copies itself through a protected
' CloneableClone that both its typed Clone and ICloneable.Clone call. Where a class declares
' string lists, the copy gets its own new list, so a clone never shares a list with its source.
' UnitListEntity finds devices by ID with binary search, so each list must stay sorted in the
' order its element comparison defines. Its lookups hand out clones, or a fresh empty instance on
' a miss, and GetUnitData, GetUnitName and GetAllUnitPatterns are built on them.
Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace Entity.ProjectGroup
    ''' <summary>
    ''' 室外機エンティティクラス
    ''' </summary>
    Public Class OutdoorUnitEntity
        Inherits AbstractUnit
        Implements ICloneable

#Region "プロパティ"
        ''' <summary>
        ''' 型式
        ''' </summary>
        <XmlAttribute("Series"), DefaultValue(UnitSeriesTypes.None)>
        Public Property UnitSeries As UnitSeriesTypes = UnitSeriesTypes.None
        ''' <summary>
        ''' 能力区分ID
        ''' </summary>
        <XmlAttribute("Type"), DefaultValue(CapacityTypes.None)>
        Public Property CapacityType As CapacityTypes = CapacityTypes.None
        ''' <summary>
        ''' 組み込み水熱ユニット
        ''' </summary>
        <XmlArray("CombineHydroUnits"), XmlArrayItem("Hydro")>
        Public Property CombineHydroUnits As New List(Of String)
#End Region

        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        Public Sub New()
            ' The parameterless constructor passes an empty ID to the base. XmlSerializer needs
            ' this constructor, and UnitListEntity returns instances built this way as its
            ' not-found result.
            MyBase.New(String.Empty)
        End Sub

        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        Public Sub New(ByVal id As String)
            MyBase.New(id)
        End Sub

        ''' <summary>
        ''' ユニット情報を更新する
        ''' </summary>
        Public Sub UpdateUnitData(ByVal update As OutdoorUnitEntity)
            ' Only values still at None are filled in, so a series or capacity already set is
            ' never overwritten. For example, if UnitSeries is set and CapacityType is None, only
            ' CapacityType is taken from update. update is read only when a field is None.
            If Me.UnitSeries = UnitSeriesTypes.None Then
                Me.UnitSeries = update.UnitSeries
            End If
            If Me.CapacityType = CapacityTypes.None Then
                Me.CapacityType = update.CapacityType
            End If
        End Sub

        ''' <summary>
        ''' Both this typed Clone and ICloneable.Clone go through CloneableClone, so the copy logic
        ''' lives in one place.
        ''' </summary>
        Public Function Clone() As OutdoorUnitEntity
            Return CType(CloneableClone, OutdoorUnitEntity)
        End Function

        Protected Function CloneableClone() As Object
            ' MemberwiseClone copies field values, so the copy would share the CombineHydroUnits
            ' list. The loop gives the copy its own list with the same IDs in the same order. The
            ' ID strings need no copy because strings cannot be changed.
            Dim copy As OutdoorUnitEntity = CType(MemberwiseClone(), OutdoorUnitEntity)
            Dim list As New List(Of String)
            For Each item As String In Me.CombineHydroUnits
                list.Add(item)
            Next
            copy.CombineHydroUnits = list
            Return copy
        End Function
        ''' <summary>
        ''' This method is private, so it is reachable only through the ICloneable interface.
        ''' Callers holding the class type get the typed Clone.
        ''' </summary>
        Private Function ICloneable_Clone() As Object Implements ICloneable.Clone
            Return CloneableClone()
        End Function
    End Class


    ''' <summary>
    ''' 貯湯タンクエンティティ
    ''' </summary>
    Public Class HotWaterCylinderEntity
        Inherits AbstractUnit
        Implements ICloneable

        ''' <summary>
        ''' 組み込み先ローカル機器もしくは水熱ユニットID
        ''' </summary>
        Public Property CombineLocalPreparation As String = String.Empty

        ''' <summary>コンストラクタ</summary>
        Public Sub New()
            MyBase.New(String.Empty)
        End Sub

        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        Public Sub New(ByVal id As String)
            MyBase.New(id)
        End Sub

        Public Function Clone() As HotWaterCylinderEntity
            Return CType(CloneableClone, HotWaterCylinderEntity)
        End Function

        Protected Function CloneableClone() As Object
            ' This class declares no list fields, so a memberwise copy of its own fields is
            ' enough. The CombineLocalPreparation string is shared but immutable.
            Return CType(MemberwiseClone(), HotWaterCylinderEntity)
        End Function
        Private Function ICloneable_Clone() As Object Implements ICloneable.Clone
            Return CloneableClone()
        End Function
    End Class

    ''' <summary>
    ''' ローカル機器エンティティ
    ''' </summary>
    Public Class LocalSupplyDevice
        Inherits AbstractUnit
        Implements ICloneable

        ''' <summary>
        ''' 組込機器IDリスト
        ''' </summary>
        <XmlArray("CombineDevices"), XmlArrayItem("ID")>
        <DefaultValue(GetType(List(Of String)), Nothing)>
        Public Property CombineDevices As New List(Of String)

        ''' <summary>
        ''' 同期機器IDリスト
        ''' </summary>
        <XmlArray("SynchronizeDevices"), XmlArrayItem("ID")>
        <DefaultValue(GetType(List(Of String)), Nothing)>
        Public Property SynchronizeDevices As New List(Of String)

        ''' <summary>
        ''' XmlSerializer leaves out a value equal to its DefaultValue. Only hidden (False) devices
        ''' therefore write this element, and reading a file without it leaves the initializer value
        ''' True.
        ''' </summary>
        <DefaultValue(True)>
        Public Property Visibled As Boolean = True

        ''' <summary>コンストラクタ</summary>
        Public Sub New()
            MyBase.New(String.Empty)
        End Sub

        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        Public Sub New(ByVal id As String)
            MyBase.New(id)
        End Sub

        Public Function Clone() As LocalSupplyDevice
            Return CType(CloneableClone, LocalSupplyDevice)
        End Function

        ''' <summary>
        ''' Both ID lists are rebuilt, so the clone shares neither list with the source.
        ''' </summary>
        Protected Function CloneableClone() As Object
            Dim clone As LocalSupplyDevice = CType(MemberwiseClone(), LocalSupplyDevice)
            Dim list As New List(Of String)
            For Each item As String In Me.CombineDevices
                list.Add(item)
            Next
            clone.CombineDevices = list
            ' A fresh list is assigned instead of calling Clear(), because clear would empty the
            ' list already handed to clone.CombineDevices.
            list = New List(Of String)
            For Each item As String In Me.SynchronizeDevices
                list.Add(item)
            Next
            clone.SynchronizeDevices = list
            Return clone
        End Function
        Private Function ICloneable_Clone() As Object Implements ICloneable.Clone
            Return CloneableClone()
        End Function
    End Class

    ''' <summary>
    ''' 接続機器エンティティ
    ''' </summary>
    Public Class IoEntity
        Inherits AbstractUnit
        Implements ICloneable

#Region "プロパティ"
        ''' <summary>
        ''' 代表区分ID
        ''' </summary>
        <DefaultValue(0)>
        Public Property IoType As IoFunctionTypes

        ''' <summary>
        ''' 共有機器IDリスト
        ''' </summary>
        <XmlArray("SharedID"), XmlArrayItem("ID")>
        <DefaultValue(GetType(List(Of String)), Nothing)>
        Public Property SharedID As New List(Of String)
#End Region

        ''' <summary>コンストラクタ</summary>
        Public Sub New()
            MyBase.New(String.Empty)
        End Sub

        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        Public Sub New(ByVal id As String)
            MyBase.New(id)
        End Sub

        Public Function Clone() As IoEntity
            Return CType(CloneableClone, IoEntity)
        End Function

        Protected Function CloneableClone() As Object
            ' The new list is assigned to the copy first and then filled in place. The result
            ' matches the other classes: an independent list with the same IDs.
            Dim copy As IoEntity = CType(MemberwiseClone(), IoEntity)
            copy.SharedID = New List(Of String)
            For Each item As String In Me.SharedID
                copy.SharedID.Add(item)
            Next
            Return copy
        End Function
        Private Function ICloneable_Clone() As Object Implements ICloneable.Clone
            Return CloneableClone()
        End Function
    End Class

    ''' <summary>
    ''' データ単位設定エンティティ
    ''' </summary>
    Public Class UnitSettingEntity
        Implements ICloneable
        ''' <summary>
        ''' 温度表示単位設定
        ''' </summary>
        Public Property TemperatureUnitType As TemperatureSetting = TemperatureSetting.Celsius

        ''' <summary>
        ''' 口径表示単位設定
        ''' </summary>
        Public Property DiameterUnitType As DiameterSetting = DiameterSetting.Millimeter

        ''' <summary>
        ''' 重量表示単位設定
        ''' </summary>
        Public Property WeightUnitType As WeightSetting = WeightSetting.Kilogram

        ''' <summary>
        ''' 能力表示単位設定
        ''' </summary>
        Public Property AbilityUnitType As AbilitySetting = AbilitySetting.KiloWatt

        ''' <summary>
        ''' 熱量表示単位設定
        ''' </summary>
        Public Property CalorieUnitType As CalorieSetting = CalorieSetting.KiloWatthour

        ''' <summary>
        ''' コピーを作成する
        ''' </summary>
        Public Function Clone() As UnitSettingEntity
            Return CType(CloneableClone, UnitSettingEntity)
        End Function

        ''' <summary>
        ''' Builds a new instance and copies the five enum settings one by one through the
        ''' auto-property backing fields. A property added to this class stays at its initializer
        ''' default in copies unless it is copied here too.
        ''' </summary>
        Protected Function CloneableClone() As Object
            Dim copy As New UnitSettingEntity
            copy.TemperatureUnitType = Me._TemperatureUnitType
            copy.DiameterUnitType = Me._DiameterUnitType
            copy.WeightUnitType = Me._WeightUnitType
            copy.AbilityUnitType = Me._AbilityUnitType
            copy.CalorieUnitType = Me._CalorieUnitType
            Return copy
        End Function
        Private Function ICloneable_Clone() As Object Implements ICloneable.Clone
            Return CloneableClone()
        End Function
    End Class
End Namespace

Namespace Entity.ProjectGroup
    ''' <summary>
    ''' ユニットリストエンティティ
    ''' </summary>
    Public Class UnitListEntity

#Region " プロパティ "
        ''' <summary>
        ''' 水熱ユニットリスト
        ''' </summary>
        <XmlArray, XmlArrayItem("Hydro")>
        Public Property HydroUnits As New List(Of HydroUnitEntity)

        ''' <summary>
        ''' 室外機リスト
        ''' </summary>
        <XmlArray, XmlArrayItem("Outdoor")>
        Public Property OutdoorUnits As New List(Of OutdoorUnitEntity)

        ''' <summary>
        ''' 貯湯タンクリスト
        ''' </summary>
        <XmlArray, XmlArrayItem("Cylinder", GetType(HotWaterCylinderEntity))>
        Public Property HotWaterCylinders As New List(Of HotWaterCylinderEntity)

        ''' <summary>
        ''' ローカル機器リスト
        ''' </summary>
        <XmlArray, XmlArrayItem("Device")>
        Public Property LocalSupplyDevices As New List(Of LocalSupplyDevice)

        ''' <summary>
        ''' コネクション機器リスト
        ''' </summary>
        <XmlArray, XmlArrayItem("IO")>
        Public Property IOs As New List(Of IoEntity)

        ''' <summary>
        ''' その他ユニットリスト
        ''' </summary>
        <XmlArray, XmlArrayItem("Other")>
        Public Property OtherUnits As New List(Of OtherUnitEntity)

        ''' <summary>
        ''' 室外機COP設定パターンリスト
        ''' </summary>
        <XmlArray, XmlArrayItem("Pattern")>
        Public Property OutdoorPatterns As String() = New String() {}
#End Region

        ''' <summary>
        ''' 水熱に組み込まれている室外機を検索する
        ''' </summary>
        Public Function GetCombineOutdoorList(ByVal hydroUnitID As String) As List(Of String)
            ' Every outdoor unit's CombineHydroUnits is scanned using invariant-culture
            ' comparison. An outdoor that lists the same hydro ID twice adds its name twice, and a
            ' Nothing hydroUnitID matches nothing.
            Dim list As New List(Of String)
            For Each outdoor As OutdoorUnitEntity In Me._OutdoorUnits
                For Each id As String In outdoor.CombineHydroUnits
                    If id.Equals(hydroUnitID, StringComparison.InvariantCulture) Then
                        list.Add(outdoor.UnitName)
                    End If
                Next
            Next
            Return list
        End Function

        ''' <summary>
        ''' IDからユニット名を取得する
        ''' </summary>
        Public Function GetUnitName(ByVal id As String) As String
            ' GetUnitData returns Nothing only when no list holds the ID; in that case the name is
            ' an empty string.
            Dim unit As AbstractUnit = Me.GetUnitData(id)
            If unit Is Nothing Then
                Return String.Empty
            End If

            ' Only Remote-type other units get the combined form; for example, SubName "A" and
            ' UnitName "B" give "A(B)". Every other unit returns just UnitName.
            If TypeOf unit Is OtherUnitEntity Then
                If CType(unit, OtherUnitEntity).OtherUnitType = OtherUnitTypes.Remote Then
                    Return String.Format("{0}({1})", unit.SubName, unit.UnitName) '子機の場合 [子機名(リモコン名)] を返す
                End If
            End If

            Return unit.UnitName
        End Function

        ''' <summary>
        ''' IDからユニットを取得する
        ''' </summary>
        Public Function GetUnitData(ByVal id As String) As AbstractUnit
            ' The lists are searched in a fixed order: hydro, outdoor, cylinder, local device, IO,
            ' other. If an ID appears in two lists, the earlier list wins. Each Get method returns
            ' an empty instance rather than Nothing on a miss, so the test is on UnitID being
            ' empty or Nothing. The unit returned is a clone.
            Dim unit As AbstractUnit
            '水熱ユニットから検索
            unit = Me.GetHydroUnit(id)
            If Not String.IsNullOrEmpty(unit.UnitID) Then Return unit
            '室外機から検索
            unit = Me.GetOutdoorUnit(id)
            If Not String.IsNullOrEmpty(unit.UnitID) Then Return unit
            '貯湯タンクから検索
            unit = Me.GetHotWaterCylinder(id)
            If Not String.IsNullOrEmpty(unit.UnitID) Then Return unit
            'ローカル機器から検索
            unit = Me.GetLocalSupplyDevice(id)
            If Not String.IsNullOrEmpty(unit.UnitID) Then Return unit
            '接続機器から検索
            unit = Me.GetIO(id)
            If Not String.IsNullOrEmpty(unit.UnitID) Then Return unit
            'その他ユニットから検索
            unit = Me.GetOtherUnit(id)
            If Not String.IsNullOrEmpty(unit.UnitID) Then Return unit

            '何も見付からなかった場合
            Return Nothing
        End Function

#Region " 検索系 "
        '------------------------------------------------------------
        ' ユニットの参照を取得する
        ' ユニットが存在しない場合は空のインスタンスを返す
        '------------------------------------------------------------
        ''' <summary>
        ''' 水熱ユニットを検索して返す
        ''' </summary>
        Public Function GetHydroUnit(ByVal id As String) As HydroUnitEntity
            ' List(Of T).BinarySearch uses the element type's default comparer, so the probe is a
            ' new entity carrying only the ID. The list must be sorted by that same ordering or
            ' the search may miss. A non-negative index means found; a negative one means not
            ' found.
            Dim index As Integer = _HydroUnits.BinarySearch(New HydroUnitEntity(id))
            If index > -1 Then
                ' A clone is returned, so changes the caller makes do not reach the stored list.
                ' To change a stored unit, work on the list itself.
                Return _HydroUnits(index).Clone()
            End If
            ' A miss gives a new default instance instead of Nothing, so callers can read its
            ' members without a null check.
            Return New HydroUnitEntity
        End Function

        ''' <summary>
        ''' 室外機を検索して返す
        ''' </summary>
        Public Function GetOutdoorUnit(ByVal id As String) As OutdoorUnitEntity
            ' Works like GetHydroUnit. On a miss the outdoor returned has an empty ID and an empty
            ' CombineHydroUnits list.
            Dim index As Integer = Me._OutdoorUnits.BinarySearch(New OutdoorUnitEntity(id))
            If index > -1 Then
                Return Me._OutdoorUnits(index).Clone()
            End If
            Return New OutdoorUnitEntity
        End Function

        ''' <summary>
        ''' 貯湯タンクを検索して返す
        ''' </summary>
        Public Function GetHotWaterCylinder(ByVal id As String) As HotWaterCylinderEntity
            Dim index As Integer = Me._HotWaterCylinders.BinarySearch(New HotWaterCylinderEntity(id))
            If index > -1 Then
                Return Me._HotWaterCylinders(index).Clone()
            End If
            Return New HotWaterCylinderEntity
        End Function

        ''' <summary>
        ''' ローカル機器を検索して返す
        ''' </summary>
        Public Function GetLocalSupplyDevice(ByVal id As String) As LocalSupplyDevice
            Dim index As Integer = Me._LocalSupplyDevices.BinarySearch(New LocalSupplyDevice(id))
            If index > -1 Then
                Return Me._LocalSupplyDevices(index).Clone()
            End If
            Return New LocalSupplyDevice
        End Function

        ''' <summary>
        ''' 接続機器を検索して返す
        ''' </summary>
        Public Function GetIO(ByVal id As String) As IoEntity
            Dim index As Integer = Me._IOs.BinarySearch(New IoEntity(id))
            If index > -1 Then
                Return Me._IOs(index).Clone()
            End If
            Return New IoEntity
        End Function

        ''' <summary>
        ''' その他ユニットを検索して返す
        ''' </summary>
        Public Function GetOtherUnit(ByVal id As String) As OtherUnitEntity
            Dim index As Integer = Me._OtherUnits.BinarySearch(New OtherUnitEntity(id))
            If index > -1 Then
                Return Me._OtherUnits(index).Clone()
            End If
            Return New OtherUnitEntity
        End Function
#End Region

        ''' <summary>
        ''' 室外機と水熱ユニットの組み合わせリストを返す
        ''' </summary>
        Public Function GetAllUnitPatterns() As UnitPatternEntity()
            ' Pairs each outdoor named in OutdoorPatterns with each hydro ID in its
            ' CombineHydroUnits, in pattern order and then list order. For example,
            ' OutdoorPatterns {"O1"} with O1 combining {"H1","H2"} gives (O1,H1),(O1,H2). An
            ' unknown outdoor ID adds nothing because its list is empty. An unknown hydro ID is
            ' paired with an empty HydroUnitEntity.
            Dim unitPatternList As New List(Of UnitPatternEntity)
            For Each outdoorID As String In Me.OutdoorPatterns
                Dim outdoor As OutdoorUnitEntity = Me.GetOutdoorUnit(outdoorID)
                For Each hydroID As String In outdoor.CombineHydroUnits
                    ' All patterns built from one outdoor share the same cloned outdoor object,
                    ' while each hydro is a separate clone.
                    unitPatternList.Add(New UnitPatternEntity With {.Outdoor = outdoor, .Hydro = Me.GetHydroUnit(hydroID)})
                Next
            Next
            Return unitPatternList.ToArray
        End Function
    End Class
End Namespace
