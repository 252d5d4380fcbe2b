' Holds the display, unit and per-equipment cost settings as XML-serializable entities that can be
' deep-copied and compared by value. DisplayAndUnitSettingEntity owns two lists: project column
' entries and unit entries. The unit entries are read back by fixed position, so the order the
' initializing constructor builds them in must be kept. UnitCostSettingEntity keeps UnitCostEntity
' rows, found either by a binary search on type then ID, which needs the list sorted, or by a
' linear search on ID alone through a field set just before each search. Each Clone builds fresh
' child objects, and each Equals walks the child lists in order.
Option Explicit On
Option Infer Off
Option Strict On

Imports System.ComponentModel
Imports System.Xml.Serialization
Imports System.Globalization
Imports Midarel.SSS.Entity.ProjectGroup

Namespace Entity.SettingGroup

	''' <summary>
	''' display and unit setting
	''' </summary>
	Public Class DisplayAndUnitSettingEntity
		Implements ICloneable, IComparable, IComparable(Of DisplayAndUnitSettingEntity), IEquatable(Of DisplayAndUnitSettingEntity)

		Private _ProjectDisplaySettingList As List(Of ProjectDisplaySettingEntity)
		''' <summary>
		''' Defaults to the currency symbol of the region the process runs under, so new instances
		''' differ between machines with different regional settings.
		''' </summary>
		Private _CurrencySetting As String = RegionInfo.CurrentRegion.CurrencySymbol
		Private _DigitSetting As Integer = 1
		Private _OtherDisplaySettingList As List(Of OtherDisplaySettingEntity)

		''' <summary>
		''' Serialized as a ProjectDisplaySetting element wrapping one ProjectDisplay element per
		''' entry, in list order.
		''' </summary>
		<XmlArray("ProjectDisplaySetting")> _
		<XmlArrayItem("ProjectDisplay")> _
		Public Property ProjectDisplaySettingList As List(Of ProjectDisplaySettingEntity)
			Get
				Return _ProjectDisplaySettingList
			End Get
			Set(ByVal value As List(Of ProjectDisplaySettingEntity))
				_ProjectDisplaySettingList = value
			End Set
		End Property

		Public Property CurrencySetting As String
			Get
				Return _CurrencySetting
			End Get
			Set(ByVal value As String)
				_CurrencySetting = value
			End Set
		End Property

		Public Property DigitSetting As Integer
			Get
				Return _DigitSetting
			End Get
			Set(ByVal value As Integer)
				_DigitSetting = value
			End Set
		End Property

		''' <summary>
		''' Serialized as an OtherDisplaySetting element wrapping one OtherDisplay element per
		''' entry, each carrying the No, Item and Name attributes.
		''' </summary>
		<XmlArray("OtherDisplaySetting")> _
		<XmlArrayItem("OtherDisplay")> _
		Public Property OtherDisplaySettingList As List(Of OtherDisplaySettingEntity)
			Get
				Return _OtherDisplaySettingList
			End Get
			Set(ByVal value As List(Of OtherDisplaySettingEntity))
				_OtherDisplaySettingList = value
			End Set
		End Property

		''' <summary>
		''' Builds empty lists only, and Clone starts from this path too. Until its unit list is
		''' filled, the positional unit getters throw ArgumentOutOfRangeException on such an
		''' instance.
		''' </summary>
		Public Sub New()
			Me.New(False)
		End Sub

		''' <summary>
		''' With initial True, fills both lists with defaults in enum order; with False, it leaves
		''' them empty. The order of the unit list built here is what the positional getters below
		''' depend on.
		''' </summary>
		Public Sub New(initial As Boolean)
			_ProjectDisplaySettingList = New List(Of ProjectDisplaySettingEntity)
			_OtherDisplaySettingList = New List(Of OtherDisplaySettingEntity)
			If (initial = True) Then
				Dim projectDisplaySetting As ProjectDisplaySettingEntity
				' Adds one entry for every value from ProjectName to UpdateDate and shows each of them.
				For item As ProjectDisplaySettings = ProjectDisplaySettings.ProjectName To ProjectDisplaySettings.UpdateDate
					projectDisplaySetting = New ProjectDisplaySettingEntity()
					projectDisplaySetting.ItemNo = item
					projectDisplaySetting.ItemDisplay = True
					_ProjectDisplaySettingList.Add(projectDisplaySetting)
				Next
				Dim projectDisplaySetting2 As ProjectDisplaySettingEntity
				' Items from Note to PersonInChargeName come after the shown ones and start hidden.
				For item As ProjectDisplaySettings = ProjectDisplaySettings.Note To ProjectDisplaySettings.PersonInChargeName
					projectDisplaySetting2 = New ProjectDisplaySettingEntity()
					projectDisplaySetting2.ItemNo = item
					projectDisplaySetting2.ItemDisplay = False
					_ProjectDisplaySettingList.Add(projectDisplaySetting2)
				Next

				' Adds one unit entry per value from Temperature through WeekDisplay, in that
				' order. Each entry starts at choice 1, with the name the ValueAttribute helper
				' returns for that member.
				For item As OtherDisplaySettings = OtherDisplaySettings.Temperature To OtherDisplaySettings.WeekDisplay
					Dim otherDisplaySetting As OtherDisplaySettingEntity = New OtherDisplaySettingEntity()
					otherDisplaySetting.ItemNo = item
					otherDisplaySetting.SelectItem = 1
					otherDisplaySetting.SelectItemName = CType(VALRIVIA.Framework.Attribute.ValueAttribute.GetValueAttribute(item), String)
					_OtherDisplaySettingList.Add(otherDisplaySetting)
				Next
			End If
		End Sub

		''' <summary>
		''' Reads position 0, which the initializing constructor fills with the Temperature entry.
		''' The stored integer is cast straight to the enum with no range check.
		''' </summary>
		Public Function GetTemperatureUnitSetting() As TemperatureSetting
			Return CType(_OtherDisplaySettingList(0).SelectItem, TemperatureSetting)
		End Function

		''' <summary>
		''' Positions 1 to 5 in these getters follow the same scheme as position 0, so reordering
		''' the enum members or the list shifts which setting each getter returns.
		''' </summary>
		Public Function GetDiameterUnitSetting() As DiameterSetting
			Return CType(_OtherDisplaySettingList(1).SelectItem, DiameterSetting)
		End Function

		Public Function GetWeightUnitSetting() As WeightSetting
			Return CType(_OtherDisplaySettingList(2).SelectItem, WeightSetting)
		End Function

		Public Function GetAbilityUnitSetting() As AbilitySetting
			Return CType(_OtherDisplaySettingList(3).SelectItem, AbilitySetting)
		End Function

		Public Function GetCalorieUnitSetting() As CalorieSetting
			Return CType(_OtherDisplaySettingList(4).SelectItem, CalorieSetting)
		End Function

		''' <summary>
		''' Assumes the WeekDisplay entry, the last one the constructor adds, sits at position 5.
		''' </summary>
		Public Function GetWeekDisplaySetting() As WeekDisplaySetting
			Return CType(_OtherDisplaySettingList(5).SelectItem, WeekDisplaySetting)
		End Function

		''' <summary>
		''' Maps the enum value to a list position by subtracting one, so a value of 1 reads index
		''' 0. This matches the constructor's order only while the enum values run consecutively
		''' from 1.
		''' </summary>
		Public Function GetUnitText(ByVal type As OtherDisplaySettings) As String
			Return _OtherDisplaySettingList(CType(type - 1, Integer)).SelectItemName
		End Function

		Public Function Clone() As DisplayAndUnitSettingEntity
			Return CType(Me.CloneableClone, DisplayAndUnitSettingEntity)
		End Function

		''' <summary>
		''' Starts from the parameterless constructor so the copy has empty lists, then adds a clone
		''' of every child entry. Edits to the copy's entries therefore do not reach this instance.
		''' </summary>
		Protected Function CloneableClone() As Object Implements ICloneable.Clone
			Dim retObj As DisplayAndUnitSettingEntity = New DisplayAndUnitSettingEntity()
			For Each pR As ProjectDisplaySettingEntity In _ProjectDisplaySettingList
				retObj.ProjectDisplaySettingList.Add(pR.Clone)
			Next
			retObj.CurrencySetting = _CurrencySetting
			retObj.DigitSetting = _DigitSetting
			For Each oRes As OtherDisplaySettingEntity In _OtherDisplaySettingList
				retObj.OtherDisplaySettingList.Add(oRes.Clone)
			Next

			CloneableClone = retObj
		End Function

		''' <summary>
		''' Throws ArgumentException for Nothing as well as for other types, since TypeOf on Nothing
		''' is False.
		''' </summary>
		Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
			If TypeOf obj Is DisplayAndUnitSettingEntity = False Then
				Throw New ArgumentException("obj")
			End If
			Return Me.CompareTo(CType(obj, DisplayAndUnitSettingEntity))
		End Function

		''' <summary>
		''' Orders by currency symbol under invariant-culture comparison, then by digit count. The
		''' display lists take no part, so instances differing only in list contents compare as 0
		''' while Equals reports them different. Example: equal symbols with digits 2 versus 1 give
		''' a positive result.
		''' </summary>
		Public Function CompareTo(other As DisplayAndUnitSettingEntity) As Integer Implements IComparable(Of DisplayAndUnitSettingEntity).CompareTo
			If other Is Nothing Then Throw New ArgumentNullException("other")

			Dim result As Integer = String.Compare(Me.CurrencySetting, other.CurrencySetting, StringComparison.InvariantCulture)
			If (result <> 0) Then Return result
			Return Me.DigitSetting.CompareTo(other.DigitSetting)
		End Function

		Public Overrides Function Equals(obj As Object) As Boolean
			If TypeOf obj Is DisplayAndUnitSettingEntity = False Then
				Return False
			End If
			Return Me.Equals(CType(obj, DisplayAndUnitSettingEntity))
		End Function

		''' <summary>
		''' Equal only when both lists have the same length with equal entries at each index, and
		''' currency and digits also match. The same entries in another order count as different.
		''' </summary>
		Public Overloads Function Equals(other As DisplayAndUnitSettingEntity) As Boolean Implements IEquatable(Of DisplayAndUnitSettingEntity).Equals
			If other Is Nothing Then
				Return False
			End If
			If (Me.ProjectDisplaySettingList.Count = other.ProjectDisplaySettingList.Count) Then
				For index As Integer = 0 To (Me.ProjectDisplaySettingList.Count - 1)
					If (Not Me.ProjectDisplaySettingList(index).Equals(other.ProjectDisplaySettingList(index))) Then
						Return False
					End If
				Next
			Else
				Return False
			End If

			If (Me.OtherDisplaySettingList.Count = other.OtherDisplaySettingList.Count) Then
				For index As Integer = 0 To (Me.OtherDisplaySettingList.Count - 1)
					If (Not Me.OtherDisplaySettingList(index).Equals(other.OtherDisplaySettingList(index))) Then
						Return False
					End If
				Next
			Else
				Return False
			End If

			Return (Me.CurrencySetting.Equals(other.CurrencySetting, StringComparison.InvariantCulture) AndAlso _
					  Me.DigitSetting.Equals(other.DigitSetting))
		End Function

		''' <summary>
		''' Combines only the scalars and the list counts, so any two instances Equals accepts hash
		''' alike. Instances with different entries but equal counts may share a hash.
		''' </summary>
		Public Overrides Function GetHashCode() As Integer
			Return CurrencySetting.GetHashCode Xor DigitSetting.GetHashCode Xor _
			   ProjectDisplaySettingList.Count.GetHashCode() Xor OtherDisplaySettingList.Count.GetHashCode()
		End Function

		''' <summary>
		''' Two Nothing values are equal, and Nothing on the left with an instance on the right is
		''' not. An instance on the left defers to Equals, which returns False for Nothing.
		''' </summary>
		Public Shared Operator =(x As DisplayAndUnitSettingEntity, y As DisplayAndUnitSettingEntity) As Boolean
			If (((x) Is Nothing)) Then
				Return (((y) Is Nothing))
			End If

			Return x.Equals(y)
		End Operator

		Public Shared Operator <>(x As DisplayAndUnitSettingEntity, y As DisplayAndUnitSettingEntity) As Boolean
			Return (Not (x = y))
		End Operator

	End Class

	''' <summary>
	''' project display setting
	''' </summary>
	Public Class ProjectDisplaySettingEntity
		Implements ICloneable, IEquatable(Of ProjectDisplaySettingEntity)

		''' <summary>
		''' Holds a ProjectDisplaySettings value as a plain Integer, set from the enum by the
		''' initializing constructor above.
		''' </summary>
		Private _ItemNo As Integer = 0
		Private _ItemDisplay As Boolean = False

		<XmlAttribute("No")> _
		Public Property ItemNo As Integer
			Get
				Return _ItemNo
			End Get
			Set(ByVal value As Integer)
				_ItemNo = value
			End Set
		End Property

		''' <summary>
		''' With DefaultValue False, XmlSerializer omits the Display attribute for hidden items. A
		''' missing attribute leaves the field at False.
		''' </summary>
		<XmlAttribute("Display")> _
		<DefaultValue(False)> _
		Public Property ItemDisplay As Boolean
			Get
				Return _ItemDisplay
			End Get
			Set(ByVal value As Boolean)
				_ItemDisplay = value
			End Set
		End Property

		Public Sub New()
			'Do Nothing
		End Sub

		Public Sub New(no As Integer, display As Boolean)
			_ItemNo = no
			_ItemDisplay = display
		End Sub

		Public Function Clone() As ProjectDisplaySettingEntity
			Return CType(Me.CloneableClone, ProjectDisplaySettingEntity)
		End Function

		Protected Function CloneableClone() As Object Implements ICloneable.Clone
			Dim retObj As New ProjectDisplaySettingEntity()
			retObj.ItemNo = _ItemNo
			retObj.ItemDisplay = _ItemDisplay

			CloneableClone = retObj
		End Function

		Public Overrides Function Equals(obj As Object) As Boolean
			If TypeOf obj Is ProjectDisplaySettingEntity = False Then
				Return False
			End If
			Return Me.Equals(CType(obj, ProjectDisplaySettingEntity))
		End Function

		''' <summary>
		''' Equal when both the item number and the visibility match.
		''' </summary>
		Public Overloads Function Equals(other As ProjectDisplaySettingEntity) As Boolean Implements IEquatable(Of ProjectDisplaySettingEntity).Equals
			If (other Is Nothing) Then
				Return False
			End If
			Return (Me.ItemNo.Equals(other.ItemNo) And Me.ItemDisplay.Equals(other.ItemDisplay))
		End Function

		Public Overrides Function GetHashCode() As Integer
			Return ItemNo.GetHashCode Xor ItemDisplay.GetHashCode
		End Function

	End Class

	''' <summary>
	''' other display setting
	''' </summary>
	Public Class OtherDisplaySettingEntity
		Implements ICloneable, IEquatable(Of OtherDisplaySettingEntity)

		Private _ItemNo As OtherDisplaySettings
		''' <summary>
		''' The chosen option for this unit as an integer, cast to the matching setting enum by the
		''' getters of DisplayAndUnitSettingEntity. It is 1 after default initialization.
		''' </summary>
		Private _SelectItem As Integer
		''' <summary>
		''' The text GetUnitText returns for this unit, stored in XML as the Name attribute.
		''' </summary>
		Private _SelectItemName As String
		Public Sub New()

		End Sub

		<XmlAttribute("No")> _
		Public Property ItemNo As OtherDisplaySettings
			Get
				Return _ItemNo
			End Get
			Set(ByVal value As OtherDisplaySettings)
				_ItemNo = value
			End Set
		End Property

		<XmlAttribute("Item")> _
		Public Property SelectItem As Integer
			Get
				Return _SelectItem
			End Get
			Set(ByVal value As Integer)
				_SelectItem = value
			End Set
		End Property

		<XmlAttribute("Name")> _
		Public Property SelectItemName As String
			Get
				Return _SelectItemName
			End Get
			Set(ByVal value As String)
				_SelectItemName = value
			End Set
		End Property

		Public Function Clone() As OtherDisplaySettingEntity
			Return CType(Me.CloneableClone, OtherDisplaySettingEntity)
		End Function

		Protected Function CloneableClone() As Object Implements ICloneable.Clone
			Dim retObj As New OtherDisplaySettingEntity()
			retObj.ItemNo = _ItemNo
			retObj.SelectItem = _SelectItem
			retObj.SelectItemName = _SelectItemName

			CloneableClone = retObj
		End Function

		Public Overrides Function Equals(obj As Object) As Boolean
			If TypeOf obj Is OtherDisplaySettingEntity = False Then
				Return False
			End If
			Return Me.Equals(CType(obj, OtherDisplaySettingEntity))
		End Function

		''' <summary>
		''' Compares number, choice and name. The name uses invariant-culture, case-sensitive
		''' comparison, so names differing only in case are unequal.
		''' </summary>
		Public Overloads Function Equals(other As OtherDisplaySettingEntity) As Boolean Implements IEquatable(Of OtherDisplaySettingEntity).Equals
			If other Is Nothing Then
				Return False
			End If
			Return Me.ItemNo.Equals(other.ItemNo) And Me.SelectItem.Equals(other.SelectItem) And _
			Me.SelectItemName.Equals(other.SelectItemName, StringComparison.InvariantCulture)
		End Function

		Public Overrides Function GetHashCode() As Integer
			Return ItemNo.GetHashCode Xor SelectItem.GetHashCode Xor SelectItemName.GetHashCode
		End Function

		Public Shared Operator =(x As OtherDisplaySettingEntity, y As OtherDisplaySettingEntity) As Boolean
			If (((x) Is Nothing)) Then
				Return (((y) Is Nothing))
			End If

			Return x.Equals(y)
		End Operator

		Public Shared Operator <>(x As OtherDisplaySettingEntity, y As OtherDisplaySettingEntity) As Boolean
			Return (Not (x = y))
		End Operator

	End Class

	''' <summary>
	''' unit cost setting
	''' </summary>
	Public Class UnitCostSettingEntity
		Implements ICloneable, IComparable, IComparable(Of UnitCostSettingEntity), IEquatable(Of UnitCostSettingEntity)

		''' <summary>
		''' Search key read by IsSearchSetting. GetUnitType and Update assign it immediately before
		''' calling Find, so the predicate sees the ID being looked up.
		''' </summary>
		Private equipmentID As String

		''' <summary>
		''' Starts with an empty list so Add and the lookups work before any entry exists.
		''' </summary>
		Public Sub New()
			CostSettingList = New List(Of UnitCostEntity)
		End Sub

		Private _CostSettingList As List(Of UnitCostEntity)
		''' <summary>
		''' XmlElement places each entry directly under the parent as a UnitCost element, with no
		''' wrapping list element.
		''' </summary>
		<XmlElement("UnitCost", GetType(UnitCostEntity))> _
		Public Property CostSettingList As List(Of UnitCostEntity)
			Get
				Return _CostSettingList
			End Get
			Set(ByVal value As List(Of UnitCostEntity))
				_CostSettingList = value
			End Set
		End Property

		''' <summary>
		''' Finds the entry's type by a linear search on ID, then runs the binary search with that
		''' type. An ID with no entry returns Nothing, since the binary search has no entry with
		''' that ID to find.
		''' </summary>
		Public Function GetCostSetting(costID As String) As UnitCostEntity
			Dim costType As UnitCostTypes = CType(GetUnitType(costID), UnitCostTypes)
			Return GetCostSetting(costType, costID)
		End Function

		''' <summary>
		''' Builds a key carrying only type and ID, which are all CompareTo looks at, and
		''' binary-searches the list for it. This finds the entry only when the list is sorted by
		''' type then ID, which the two-argument Add restores after each insert. A negative index
		''' means no match and gives Nothing.
		''' </summary>
		Public Function GetCostSetting(costType As UnitCostTypes, costID As String) As UnitCostEntity
			Dim costSetting As UnitCostEntity
			Dim index As Integer = _CostSettingList.BinarySearch(New UnitCostEntity(costType, costID))
			If index < 0 Then
				costSetting = Nothing
			Else
				costSetting = _CostSettingList.Item(index)
			End If

			Return costSetting
		End Function

		''' <summary>
		''' Linear search on ID alone. Returns the first matching entry's type as an Integer, or 0
		''' when none matches or the search throws, for example on an entry whose ID is Nothing.
		''' </summary>
		Public Function GetUnitType(costID As String) As Integer
			Dim type As Integer = 0
			Try
				equipmentID = costID
				Dim result As New UnitCostEntity
				result = CostSettingList.Find(AddressOf IsSearchSetting)
				If result IsNot Nothing Then type = result.EquipmentType

			Catch ex As Exception
				'Do Nothing
			End Try
			Return type
		End Function

		''' <summary>
		''' Returns a new list of the entries of the given type, in stored order. The entries
		''' themselves are shared, not copied.
		''' </summary>
		Public Function GetCostList(type As UnitCostTypes) As List(Of UnitCostEntity)
			Dim result As New List(Of UnitCostEntity)
			For Each item As UnitCostEntity In _CostSettingList
				If item.EquipmentType = type Then result.Add(item)
			Next
			Return result
		End Function

		''' <summary>
		''' Appends at the end without re-sorting. GetCostSetting's binary search relies on sorted
		''' order, which the other Add overload restores.
		''' </summary>
		Public Sub Add(cost As UnitCostEntity)
			_CostSettingList.Add(cost)
		End Sub

		''' <summary>
		''' Copies the ID and the three costs from the unit into a new entry of the given type, then
		''' sorts by type and ID so the binary search keeps working.
		''' </summary>
		Public Sub Add(unitCost As AbstractUnit, type As UnitCostTypes)
			Dim cost As New UnitCostEntity
			cost.EquipmentType = type
			cost.EquipmentID = unitCost.UnitID
			cost.EquipmentCost = unitCost.EquipmentCost
			cost.MaterialCost = unitCost.MaterialCost
			cost.InstallCost = unitCost.InstallCost
			_CostSettingList.Add(cost)
			_CostSettingList.Sort()
		End Sub

		''' <summary>
		''' Matches by ID alone, so the first entry with that ID is changed whatever its type. Only
		''' the three cost values are copied. False means no match, or an exception during the
		''' search.
		''' </summary>
		Public Function Update(cost As UnitCostEntity) As Boolean
			Try
				equipmentID = cost.EquipmentID
				Dim result As New UnitCostEntity
				result = CostSettingList.Find(AddressOf IsSearchSetting)
				If result Is Nothing Then Return False
				result.EquipmentCost = cost.EquipmentCost
				result.MaterialCost = cost.MaterialCost
				result.InstallCost = cost.InstallCost

			Catch ex As Exception
				Return False
			End Try
			Return True
		End Function

		''' <summary>
		''' IndexOf and Remove use UnitCostEntity.Equals, so only an entry matching in type, ID and
		''' all three costs is removed. Removing an entry keeps the remaining order sorted.
		''' </summary>
		Public Function Delete(cost As UnitCostEntity) As Boolean
			If (_CostSettingList.IndexOf(cost) > -1) Then
				CostSettingList.Remove(cost)
				Return True
			Else
				Return False
			End If
		End Function

		''' <summary>
		''' Public so it can be passed to Find. Compares against the search key field with
		''' invariant-culture, case-sensitive equality.
		''' </summary>
		Public Function IsSearchSetting(cost As UnitCostEntity) As Boolean
			Return cost.EquipmentID.Equals(equipmentID, StringComparison.InvariantCulture)
		End Function

		Public Function Clone() As UnitCostSettingEntity
			Return CType(Me.CloneableClone, UnitCostSettingEntity)
		End Function

		''' <summary>
		''' Clones each entry into the new instance's list in the same order, so any sorted order
		''' carries over.
		''' </summary>
		Protected Function CloneableClone() As Object Implements ICloneable.Clone
			Dim retObj As New UnitCostSettingEntity
			For Each res As UnitCostEntity In _CostSettingList
				retObj.CostSettingList.Add(res.Clone)
			Next
			CloneableClone = retObj
		End Function

		Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
			If TypeOf obj Is UnitCostSettingEntity = False Then
				Throw New ArgumentException("obj")
			End If
			Return Me.CompareTo(CType(obj, UnitCostSettingEntity))
		End Function

		''' <summary>
		''' Orders first by entry count, returning the difference; for example, 3 entries against 5
		''' gives -2. With equal counts it adds up the pairwise CompareTo results at each index, so
		''' results of 1 and -1 sum to 0.
		''' </summary>
		Public Function CompareTo(other As UnitCostSettingEntity) As Integer Implements IComparable(Of UnitCostSettingEntity).CompareTo
			If other Is Nothing Then Throw New ArgumentNullException("other")

			If Me.CostSettingList.Count <> other.CostSettingList.Count Then
				Return (Me.CostSettingList.Count - other.CostSettingList.Count)
			Else
				Dim result As Integer = 0
				For count As Integer = 0 To (Me.CostSettingList.Count - 1)
					result += Me.CostSettingList(count).CompareTo(other.CostSettingList(count))
				Next
				Return result
			End If
		End Function

		Public Overrides Function Equals(obj As Object) As Boolean
			If TypeOf obj Is UnitCostSettingEntity = False Then
				Return False
			End If
			Return Me.Equals(CType(obj, UnitCostSettingEntity))
		End Function

		''' <summary>
		''' Compares entries in order using UnitCostEntity.Equals. Unlike CompareTo, this means
		''' costs count as well as type and ID.
		''' </summary>
		Public Overloads Function Equals(other As UnitCostSettingEntity) As Boolean Implements IEquatable(Of UnitCostSettingEntity).Equals
			If other Is Nothing Then
				Return False
			End If
			If Me.CostSettingList.Count <> other.CostSettingList.Count Then Return False
			For count As Integer = 0 To (Me.CostSettingList.Count - 1)
				If Not Me.CostSettingList(count).Equals(other.CostSettingList(count)) Then Return False
			Next
			Return True
		End Function

		''' <summary>
		''' Uses only the entry count, so equal instances always hash alike.
		''' </summary>
		Public Overrides Function GetHashCode() As Integer
			Return _CostSettingList.Count.GetHashCode
		End Function

		Public Shared Operator =(x As UnitCostSettingEntity, y As UnitCostSettingEntity) As Boolean
			If (((x) Is Nothing)) Then
				Return (((y) Is Nothing))
			End If

			Return x.Equals(y)
		End Operator

		Public Shared Operator <>(x As UnitCostSettingEntity, y As UnitCostSettingEntity) As Boolean
			Return (Not (x = y))
		End Operator

	End Class

	''' <summary>
	''' unit cost
	''' </summary>
	Public Class UnitCostEntity
		Implements ICloneable, IComparable, IComparable(Of UnitCostEntity), IEquatable(Of UnitCostEntity)

		Private _EquipmentType As UnitCostTypes
		Private _EquipmentID As String
		Private _EquipmentCost As Double
		Private _MaterialCost As Double
		Private _InstallCost As Double

		''' <summary>
		''' Serialized as the Type attribute. Together with the ID it forms the sort and search key.
		''' </summary>
		<DefaultValue(UnitCostTypes.None)> _
		<XmlAttribute("Type")> _
		Public Property EquipmentType As UnitCostTypes
			Get
				Return _EquipmentType
			End Get
			Set(value As UnitCostTypes)
				_EquipmentType = value
			End Set
		End Property

		<DefaultValue("")> _
		<XmlAttribute("ID")> _
		Public Property EquipmentID As String
			Get
				Return _EquipmentID
			End Get
			Set(value As String)
				_EquipmentID = value
			End Set
		End Property

		''' <summary>
		''' With no XmlAttribute, this and the other two costs serialize as child elements rather
		''' than attributes.
		''' </summary>
		<DefaultValue(0)> _
		Public Property EquipmentCost As Double
			Get
				Return _EquipmentCost
			End Get
			Set(value As Double)
				_EquipmentCost = value
			End Set
		End Property

		<DefaultValue(0)> _
		Public Property MaterialCost As Double
			Get
				Return _MaterialCost
			End Get
			Set(value As Double)
				_MaterialCost = value
			End Set
		End Property

		<DefaultValue(0)> _
		Public Property InstallCost As Double
			Get
				Return _InstallCost
			End Get
			Set(value As Double)
				_InstallCost = value
			End Set
		End Property

		''' <summary>
		''' Adds the costs as Decimal before converting back. For example, 0.1 plus 0.2 gives
		''' exactly 0.3, where Double addition would give 0.30000000000000004.
		''' </summary>
		Public ReadOnly Property TotalCost As Double
			Get
				Return CDbl(CDec(Me._EquipmentCost) + CDec(Me._MaterialCost) + CDec(Me._InstallCost))
			End Get
		End Property

		''' <summary>
		''' Builds an entry of type None with an empty ID and zero costs. Clone starts from this
		''' form.
		''' </summary>
		Public Sub New()
			Me.New(UnitCostTypes.None, String.Empty)
		End Sub

		Public Sub New(type As UnitCostTypes, id As String)
			_EquipmentID = id
			_EquipmentType = type
			_EquipmentCost = 0
			_MaterialCost = 0
			_InstallCost = 0
		End Sub

		Public Function Clone() As UnitCostEntity
			Return CType(Me.CloneableClone, UnitCostEntity)
		End Function

		Protected Function CloneableClone() As Object Implements ICloneable.Clone
			Dim retVal As New UnitCostEntity()
			retVal.EquipmentType = Me._EquipmentType
			retVal.EquipmentID = Me._EquipmentID
			retVal.EquipmentCost = Me._EquipmentCost
			retVal.MaterialCost = Me._MaterialCost
			retVal.InstallCost = Me._InstallCost
			Return retVal
		End Function

		Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
			If TypeOf obj Is UnitCostEntity = False Then
				Throw New ArgumentException("obj")
			End If
			Return Me.CompareTo(CType(obj, UnitCostEntity))
		End Function

		''' <summary>
		''' Orders by type first, then by ID under invariant-culture comparison. Costs are ignored,
		''' so GetCostSetting can search with a key whose costs are zero.
		''' </summary>
		Public Function CompareTo(other As UnitCostEntity) As Integer Implements IComparable(Of UnitCostEntity).CompareTo
			If other Is Nothing Then Throw New ArgumentNullException("other")

			Dim result As Integer = Me.EquipmentType.CompareTo(other.EquipmentType)
			If (result <> 0) Then Return result

			Return String.Compare(Me.EquipmentID, other.EquipmentID, StringComparison.InvariantCulture)
		End Function

		Public Overrides Function Equals(obj As Object) As Boolean
			If TypeOf obj Is UnitCostEntity = False Then
				Return False
			End If
			Return Me.Equals(CType(obj, UnitCostEntity))
		End Function

		''' <summary>
		''' Requires all five fields to match, with the costs compared as exact Double values.
		''' </summary>
		Public Overloads Function Equals(other As UnitCostEntity) As Boolean Implements IEquatable(Of UnitCostEntity).Equals
			If other Is Nothing Then
				Return False
			End If
			Return Me.EquipmentType.Equals(other.EquipmentType) And _
				  Me.EquipmentID.Equals(other.EquipmentID, StringComparison.InvariantCulture) And _
				  Me.EquipmentCost.Equals(other.EquipmentCost) And Me.MaterialCost.Equals(other.MaterialCost) And Me.InstallCost.Equals(other.InstallCost)
		End Function

		Public Overrides Function GetHashCode() As Integer
			Return Me.EquipmentType.GetHashCode Xor Me.EquipmentID.GetHashCode Xor _
				   Me.EquipmentCost.GetHashCode Xor Me.MaterialCost.GetHashCode Xor Me.InstallCost.GetHashCode()
		End Function

		Public Shared Operator =(x As UnitCostEntity, y As UnitCostEntity) As Boolean
			If (((x) Is Nothing)) Then
				Return (((y) Is Nothing))
			End If

			Return x.Equals(y)
		End Operator

		Public Shared Operator <>(x As UnitCostEntity, y As UnitCostEntity) As Boolean
			Return (Not (x = y))
		End Operator

	End Class

End Namespace
