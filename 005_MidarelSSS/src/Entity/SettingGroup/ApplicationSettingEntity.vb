' Holds the saved application settings and an energy template for other fuels.
' ApplicationSettingEntity keeps a numbered settings collection plus the number in use, and sorts
' the collection before each lookup by number. It uses those lookups to find the lowest unused
' number. Its Clone copies the number in use, a clone of the collection, and the secret mode flag
' that XML ignores. OtherFuelEntity creates its six fuel entities up front and compares, hashes
' and clones by delegating to each of them.
Option Explicit On
Option Strict On

Imports System.Xml.Serialization
Imports Midarel.SSS.Entity.SettingGroup

Namespace Entity.SettingGroup
	''' <summary>
	''' アプリケーション設定情報エンティティ
	''' </summary>
	<XmlRoot("ApplicationSetting")> _
	Public Class ApplicationSettingEntity
		Implements ICloneable


#Region " メンバー変数 "
		''' <summary>
		''' 現在使用中の設定No
		''' </summary>
		Private _UseSettingNo As Integer

		''' <summary>
		''' 設定情報コレクション
		''' </summary>
		Private _SettingCollection As SettingCollection
#End Region

#Region " プロパティ "
		''' <summary>
		''' 現在使用中の設定No
		''' </summary>
		<XmlElement> _
		Public Property UseSettingNo() As Integer
			Get
				Return _UseSettingNo
			End Get
			Set(ByVal Value As Integer)
				_UseSettingNo = Value
			End Set
		End Property

		''' <summary>
		''' 設定情報コレクション
		''' </summary>
		<XmlArray("SettingCollection")> _
		<XmlArrayItem("Settings", GetType(SettingEntity))> _
		Public Property SettingCollection() As SettingCollection
			Get
				Return _SettingCollection
			End Get
			Set(ByVal Value As SettingCollection)
				_SettingCollection = Value
			End Set
		End Property

		''' <summary>
		''' XmlIgnore keeps this flag out of the saved XML, so it is False after loading and is
		''' carried over only by Clone.
		''' </summary>
		<XmlIgnore()>
		Public Property IsSecretMode As Boolean = False
#End Region

		''' <summary>
		''' コンストラクタ
		''' </summary>
		Public Sub New()
			' Creating the collection here means SettingCollection is not Nothing after
			' construction, including when XmlSerializer builds the object.
			_UseSettingNo = 0 '起動時設定No
			_SettingCollection = New SettingCollection()
		End Sub

		''' <summary>
		''' 使用中の設定情報を取得
		''' </summary>
		''' <remarks>
		''' 表示する設定情報を返す. 表示する設定が見付からない場合はNothingを返す
		''' </remarks>
		Public Function GetShowSetting() As SettingEntity
			Return Me.GetShowSetting(Me._UseSettingNo)
		End Function

		''' <summary>
		''' 表示する設定情報を取得する
		''' </summary>
		''' <remarks>
		''' 表示する設定情報を返す. 表示する設定が見付からない場合はNothingを返す
		''' </remarks>
		Public Function GetShowSetting(ByVal settingNo As Integer) As SettingEntity
			' The collection is re-sorted on every call, and the lookup probes with a
			' SettingEntity built from settingNo.
			Me.SettingCollection.Sort()
			Return Me.SettingCollection.GetSettingEntity(New SettingEntity(settingNo))
		End Function

		''' <summary>
		''' 未使用の設定Noを返す
		''' </summary>
		Public Function GetFreeSettingNo() As Integer
			Me.SettingCollection.Sort()
			' At least one setting must exist, because index Count - 1 is read. The last sorted
			' item's number is the upper bound; 0 up to that bound is tried, and the first gap is
			' returned. For example, numbers 0,1,3 give 2 and 0,1,2 give 3. Each probe re-sorts
			' the collection.
			Dim settingNo As Integer = Me.SettingCollection.Item(Me.SettingCollection.Count - 1).SettingNo
			For loop1 As Integer = 0 To settingNo
				If Me.GetShowSetting(loop1) Is Nothing Then
					Return loop1
				End If
			Next
			Return settingNo + 1
		End Function

		Public Function Clone() As ApplicationSettingEntity
			Return CType(CloneableClone, ApplicationSettingEntity)
		End Function

		Private Function CloneableClone() As Object Implements System.ICloneable.Clone
			Dim copy As New ApplicationSettingEntity()

			copy.UseSettingNo = Me._UseSettingNo
			' The collection is copied through its own Clone, so how deep the copy goes depends on
			' SettingCollection.
			copy.SettingCollection = Me._SettingCollection.Clone
			copy.IsSecretMode = Me._IsSecretMode
			Return copy
		End Function
	End Class

	''' <summary>
	''' その他燃料　エネルギーテンプレート
	''' </summary>
	Public Class OtherFuelEntity
		Implements ICloneable
		Implements IEquatable(Of OtherFuelEntity)

#Region "プロパティ"
		''' <summary>
		''' 電気
		''' </summary>
		Public Property Electricity As ElectricityEnergyEntity
        ''' <summary>
        ''' ガス
        ''' </summary>
        Public Property Gas As GasEnergyEntity
        ''' <summary>
        ''' オイル
        ''' </summary>
        Public Property Oil As OilEnergyEntity
        ''' <summary>
        ''' 薪
        ''' </summary>
        Public Property Wood As WoodEnergyEntity
        ''' <summary>
        ''' 石炭
        ''' </summary>
        Public Property Coal As CoalEnergyEntity
        ''' <summary>
        ''' ペレット
        ''' </summary>
        Public Property WoodPellets As WoodPelletsEnergyEntity
#End Region

        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        Public Sub New()
			' All six are created so that Equals, GetHashCode and Clone can call into them without
			' null checks, as long as no property is later set to Nothing.
			Me._Electricity = New ElectricityEnergyEntity
            Me._Gas = New GasEnergyEntity
            Me._Oil = New OilEnergyEntity
            Me._Wood = New WoodEnergyEntity
            Me._Coal = New CoalEnergyEntity
            Me._WoodPellets = New WoodPelletsEnergyEntity
		End Sub

		Public Function Clone() As OtherFuelEntity
			Return CType(Me.CloneableClone(), OtherFuelEntity)
		End Function

		Private Function CloneableClone() As Object Implements ICloneable.Clone
			Dim copy As New OtherFuelEntity
			' Each fuel entity's Clone returns Object, so the result is cast back to the
			' property's type.
			copy.Electricity = CType(Me._Electricity.Clone(), ElectricityEnergyEntity)
			copy.Gas = CType(Me._Gas.Clone(), GasEnergyEntity)
			copy.Oil = CType(Me._Oil.Clone(), OilEnergyEntity)
            copy.Wood = CType(Me._Wood.Clone(), WoodEnergyEntity)
            copy.Coal = CType(Me._Coal.Clone(), CoalEnergyEntity)
			copy.WoodPellets = CType(Me._WoodPellets.Clone(), WoodPelletsEnergyEntity)
			Return copy
		End Function

		Public Overrides Function Equals(obj As Object) As Boolean
			Dim _
				excludeThisClass As OtherFuelEntity = _
					TryCast(obj, OtherFuelEntity)
			' TryCast yields Nothing for Nothing or for any other type, and those compare unequal.
			If excludeThisClass Is Nothing Then
				Return False
			End If

			Return Equals(excludeThisClass)
		End Function

		Public Overloads Function Equals(other As OtherFuelEntity) As Boolean _
			Implements IEquatable(Of OtherFuelEntity).Equals
			If other Is Nothing Then
				Return False
			End If

			' Two templates are equal only when all six fuel entities are equal by their own
			' Equals.
			Return Me.Electricity.Equals(other.Electricity) _
                AndAlso Me.Gas.Equals(other.Gas) _
						   AndAlso Me.Oil.Equals(other.Oil) _
                           AndAlso Me.Wood.Equals(other.Wood) _
                           AndAlso Me.Coal.Equals(other.Coal) _
                           AndAlso Me.WoodPellets.Equals(other.WoodPellets)
		End Function

		Public Overrides Function GetHashCode() As Integer
			' XORs the six component hashes. Objects equal by Equals get the same hash as long as
			' each component's hash agrees with its own Equals.
			Return Me.Electricity.GetHashCode Xor _
               Me.Gas.GetHashCode Xor _
						   Me.Oil.GetHashCode() Xor _
                          Me.Wood.GetHashCode Xor _
                          Me.Coal.GetHashCode Xor _
                       Me.WoodPellets.GetHashCode()
		End Function

		Public Shared Operator =(x As OtherFuelEntity, y As OtherFuelEntity) As Boolean
			' Two Nothing values are equal, and Nothing against an instance is not. Otherwise
			' Equals decides, and it returns False when y is Nothing.
			If x Is Nothing Then
				Return y Is Nothing
			End If

			Return x.Equals(y)
		End Operator

		Public Shared Operator <>(x As OtherFuelEntity, y As OtherFuelEntity) As Boolean
			Return Not (x = y)
		End Operator
	End Class
End Namespace
