' Holds the equipment chosen for a project: one hydro unit, one outdoor unit, one hot-water
' cylinder and one second remote, plus lists of local supply devices and IO entries. The
' constructor creates all of these empty, so none starts as Nothing. GetUnitData looks an id up
' across the fixed units in a set order, then falls back to binary searches of the two lists, so
' both lists must stay sorted in their element type's comparison order. GetCombineCount counts the
' checked items that a given remote can be combined with. Clone copies every unit and every list
' element through that item's own Clone.
Option Strict On

Namespace Entity.ProjectGroup

    ''' <summary>
    ''' 機器情報クラス
    ''' </summary>
    Public Class EquipmentInformationEntity
        Implements ICloneable

#Region "機器情報"

        ''' <summary>
        ''' Backing fields; GetUnitData, GetCombineCount and Clone read these directly rather than
        ''' through the properties.
        ''' </summary>
        Private _HydroUnit As HydroUnitEntity

        Private _OutdoorUnit As OutdoorUnitEntity

        ''' <summary>
        ''' Serialized through the HotWaterCylinder property under the XML element name
        ''' TankCapacity, not the property's own name.
        ''' </summary>
        Private _HotWaterCylinder As HotWaterCylinderEntity

        Private _SecondRemote As OtherUnitEntity

        ''' <summary>
        ''' Serialized as LocalPreparationList with LocalPreparationEntity items, and kept sorted
        ''' for the binary search in GetLocalSupplyDevice; items out of order can make that lookup
        ''' miss.
        ''' </summary>
        Private _LocalSupplyDevices As List(Of LocalSupplyDevice)

        ''' <summary>
        ''' Same sortedness rule as the local supply devices, here for the binary search in GetIo.
        ''' </summary>
        Private _IoList As List(Of IoEntity)

#End Region

        '----------------------------------
        ' プロパティ
        '----------------------------------

#Region "機器情報"

        ''' <summary>
        ''' 室内機情報
        ''' </summary>
        <Xml.Serialization.XmlElement()>
        Public Property HydroUnit() As HydroUnitEntity
            Get
                Return _HydroUnit
            End Get
            Set(value As HydroUnitEntity)
                _HydroUnit = value
            End Set
        End Property

        ''' <summary>
        ''' 室外機情報
        ''' </summary>
        <Xml.Serialization.XmlElement()>
        Public Property OutdoorUnit() As OutdoorUnitEntity
            Get
                Return _OutdoorUnit
            End Get
            Set(value As OutdoorUnitEntity)
                _OutdoorUnit = value
            End Set
        End Property

        ''' <summary>
        ''' 貯湯ユニット情報
        ''' </summary>
        <Xml.Serialization.XmlElement("TankCapacity")>
        Public Property HotWaterCylinder() As HotWaterCylinderEntity
            Get
                Return _HotWaterCylinder
            End Get
            Set(value As HotWaterCylinderEntity)
                _HotWaterCylinder = value
            End Set
        End Property

        ''' <summary>
        ''' 二次側リモコンユニット情報
        ''' </summary>
        <Xml.Serialization.XmlElement("SecondRemote")>
        Public Property SecondRemote() As OtherUnitEntity
            Get
                Return _SecondRemote
            End Get
            Set(value As OtherUnitEntity)
                _SecondRemote = value
            End Set
        End Property

        ''' <summary>
        ''' 現地調達部品リスト。UnitID順にソートすることに注意。
        ''' </summary>
        <Xml.Serialization.XmlArray("LocalPreparationList")>
        <Xml.Serialization.XmlArrayItem("LocalPreparationEntity")>
        Public Property LocalSupplyDevices() As List(Of LocalSupplyDevice)
            Get
                Return _LocalSupplyDevices
            End Get
            Set(value As List(Of LocalSupplyDevice))
                ' A list assigned here is used as given, so the caller must supply it already
                ' sorted.
                _LocalSupplyDevices = value
            End Set
        End Property

        ''' <summary>
        ''' IoList
        ''' </summary>
        <Xml.Serialization.XmlArray("IoList")>
        Public Property IoList() As List(Of IoEntity)
            Get
                Return _IoList
            End Get
            Set(value As List(Of IoEntity))
                ' As with LocalSupplyDevices, an assigned list must already be in sorted order for
                ' GetIo.
                _IoList = value
            End Set
        End Property

#End Region

        '-----------------------------
        ' コンストラクタ
        '-----------------------------

        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        Public Sub New()
            ' Every member gets a fresh, empty object, so the lookups and counting can dereference
            ' them without checks, and CloneableClone can append to the new lists at once.
            Me.HydroUnit = New HydroUnitEntity
            Me.OutdoorUnit = New OutdoorUnitEntity
            Me.HotWaterCylinder = New HotWaterCylinderEntity
            Me.SecondRemote = New OtherUnitEntity
            Me.LocalSupplyDevices = New List(Of LocalSupplyDevice)
            Me.IoList = New List(Of IoEntity)
        End Sub

        '----------------------------------
        ' 公開メソッド
        '----------------------------------

        ''' <summary>
        ''' 指定したIDを持つ機種情報を返却します
        ''' </summary>
        ''' <param name="id">機種ID</param>
        Public Function GetUnitData(id As String) As AbstractUnit
            ' Checks run in a fixed order and the first match wins, so if two units share an id,
            ' the hydro unit is returned before the outdoor unit, and so on down to the lists; the
            ' comparison is case-sensitive under the invariant culture.
            If Me._HydroUnit.UnitID.Equals(id, StringComparison.InvariantCulture) Then
                Return Me._HydroUnit
            ElseIf Me._OutdoorUnit.UnitID.Equals(id, StringComparison.InvariantCulture) Then
                Return Me._OutdoorUnit
            ElseIf Me._HotWaterCylinder.UnitID.Equals(id, StringComparison.InvariantCulture) Then
                Return Me._HotWaterCylinder
            ElseIf Me._SecondRemote.UnitID.Equals(id, StringComparison.InvariantCulture) Then
                Return Me._SecondRemote
            ElseIf GetLocalSupplyDevice(id) IsNot Nothing Then
                Return GetLocalSupplyDevice(id)
            Else
                Return GetIo(id)
            End If
        End Function

        ''' <summary>
        ''' 現地調達部品を返却します。
        ''' </summary>
        ''' <param name="id">機種ID</param>
        Public Function GetLocalSupplyDevice(id As String) As LocalSupplyDevice
            ' BinarySearch compares a throwaway LocalSupplyDevice built from the id against the
            ' elements using the element type's default comparison. It returns a non-negative
            ' index only on a match; a miss gives a negative number, the complement of the
            ' insertion point, which the -1 < index test rejects.
            Dim index As Integer = Me._LocalSupplyDevices.BinarySearch(New LocalSupplyDevice(id))
            If -1 < index Then
                Return Me._LocalSupplyDevices.Item(index)
            End If
            Return Nothing
        End Function

        ''' <summary>
        ''' 指定したIDを持つIOを返却します。
        ''' </summary>
        ''' <param name="id">機種ID</param>
        Public Function GetIo(id As String) As IoEntity
            ' Same search for IO entries, so a match needs the list sorted by the comparison that
            ' IoEntity uses.
            Dim index As Integer = Me._IoList.BinarySearch(New IoEntity(id))
            If -1 < index Then
                Return Me._IoList.Item(index)
            End If
            Return Nothing
        End Function

        ''' <summary>
        ''' 指定した機器と実際に併用可能な機器の数を返却します。
        ''' </summary>
        ''' <param name="otherUnit">二次側リモコンユニット</param>
        Public Function GetCombineCount(otherUnit As OtherUnitEntity) As Integer

            ' Collects the ids already counted, so that later IO entries can be tested against
            ' them for shared ids.
            Dim list As New List(Of String)

            ' A local supply device counts only when it is checked for use and its UnitID appears
            ' in the remote's CombineLocalSupplyDevices.
            For Each outputDevice In Me._LocalSupplyDevices
                If outputDevice.UseCheck AndAlso otherUnit.CombineLocalSupplyDevices.Contains(outputDevice.UnitID) Then
                    list.Add(outputDevice.UnitID)
                End If
            Next

            For Each outputIO In Me._IoList
                If outputIO.UseCheck AndAlso otherUnit.CombineIOs.Contains(outputIO.UnitID) Then

                    '二重カウントの防止
                    Dim isDupulicate As Boolean = False
                    ' An IO is skipped when any of its SharedID values is already in the list,
                    ' which covers both devices and IOs counted earlier. Example: checked device A
                    ' is counted; IO X with SharedID {A} is skipped; IO Y with SharedID {B} is
                    ' added; the result is 2.
                    For Each itm In outputIO.SharedID
                        If list.Contains(itm) Then
                            isDupulicate = True
                            Exit For
                        End If
                    Next
                    If Not isDupulicate Then
                        list.Add(outputIO.UnitID)
                    End If

                End If
            Next

            ' The result is the number of collected entries, so it is 0 when nothing is both
            ' checked and combinable.
            Return list.Count

        End Function

#Region "ICloneable"

        Public Function Clone() As EquipmentInformationEntity
            ' Typed wrapper over the ICloneable implementation, so callers get an
            ' EquipmentInformationEntity without casting.
            Return DirectCast(CloneableClone, EquipmentInformationEntity)
        End Function

        Protected Function CloneableClone() As Object Implements ICloneable.Clone
            ' The new instance already holds fresh empty lists from the constructor, so the loops
            ' below append to them; element order is kept, which keeps both lists sorted for the
            ' binary searches.
            Dim clone As New EquipmentInformationEntity
            ' Each fixed unit is replaced by its own Clone; for the hydro unit, that is a
            ' memberwise copy.
            clone.HydroUnit = Me._HydroUnit.Clone
            clone.OutdoorUnit = Me._OutdoorUnit.Clone
            clone.HotWaterCylinder = Me._HotWaterCylinder.Clone
            clone.SecondRemote = Me._SecondRemote.Clone
            For Each lsd In Me._LocalSupplyDevices
                clone.LocalSupplyDevices.Add(lsd.Clone)
            Next
            For Each ioItem In Me._IoList
                clone.IoList.Add(ioItem.Clone)
            Next
            Return clone
        End Function

#End Region

    End Class

End Namespace
