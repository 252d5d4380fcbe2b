' Models night setback settings as a setback temperature plus a list of day-and-hour entries that
' say whether setback applies, serialized to XML as a NightSetBack element holding SetBack items
' with Day, Time and Use attributes. The settings class can seed a default weekly schedule and
' makes deep copies through its clone path. Two settings are equal only when their entries match
' one by one in list order and their temperatures match. Settings are ordered by temperature
' alone, while list entries are ordered by day, then hour, then setback type.
Imports System.Xml.Serialization

Namespace Entity.SettingGroup

    ''' <summary>
    ''' ナイトセットバック設定エンティティークラス
    ''' </summary>
    Public Class NightSetBackSettingEntity
        Implements ICloneable, IComparable, IComparable(Of NightSetBackSettingEntity), IEquatable(Of NightSetBackSettingEntity)

        ''' <summary>
        ''' Leaves the list empty; the XML serializer needs this public parameterless constructor,
        ''' and cloning relies on the empty list before it adds copies.
        ''' </summary>
        Public Sub New()
            MyClass.New(False)
        End Sub

        ''' <summary>
        ''' With initial True the list gets nine entries per day, hours 0 to 6 and 22 to 23, all set
        ''' to Yes, so 7 × 9 = 63 entries; with False it stays empty.
        ''' </summary>
        Public Sub New(ByVal initial As Boolean)

            _NightSetBackList = New List(Of NightSetBackListEntity)

            If (initial) Then
                ' Enum.GetValues returns the days sorted by value, Sunday (0) through Saturday
                ' (6), so the list runs Sunday 0..6, 22, 23, then Monday, and so on.
                For Each day As DayOfWeek In [Enum].GetValues(GetType(DayOfWeek))
                    For i As Integer = 0 To 6
                        Dim entity As New NightSetBackListEntity()
                        entity.SpecifiedTime = i
                        entity.SpecifiedDay = day
                        entity.NightSetBack = NightSetBackTypes.Yes
                        _NightSetBackList.Add(entity)
                    Next
                    For i As Integer = 22 To 23
                        Dim entity As New NightSetBackListEntity()
                        entity.SpecifiedTime = i
                        entity.SpecifiedDay = day
                        entity.NightSetBack = NightSetBackTypes.Yes
                        _NightSetBackList.Add(entity)
                    Next
                Next
            End If

        End Sub

        Public Function Clone() As NightSetBackSettingEntity
            Return CType(CloneableClone(), NightSetBackSettingEntity)
        End Function

        ''' <summary>
        ''' Builds the copy with the parameterless constructor so its list starts empty, then adds a
        ''' clone of each entry, so editing the copy's entries leaves this object's entries
        ''' unchanged.
        ''' </summary>
        Protected Function CloneableClone() As Object
            Dim nsb_set As New NightSetBackSettingEntity()
            nsb_set.NightSetBackTemperature = _NightSetBackTemperature

            For Each item As NightSetBackListEntity In _NightSetBackList
                nsb_set.NightSetBackList.Add(item.Clone())
            Next
            Return nsb_set

        End Function

        ''' <summary>
        ''' ICloneable.Clone is implemented privately and routes to the same copy path, so both
        ''' clone calls give the same result.
        ''' </summary>
        Private Function Clone1() As Object Implements ICloneable.Clone
            Return CloneableClone()
        End Function


        ''' <summary>
        ''' Stays at 5 unless set, including when deserialized XML carries no value for it.
        ''' </summary>
        Private _NightSetBackTemperature As Double = 5 ''ナイトセットバック温度
        Public Property NightSetBackTemperature() As Double
            Get
                Return _NightSetBackTemperature
            End Get
            Set(ByVal value As Double)
                _NightSetBackTemperature = value
            End Set
        End Property

        ''' <summary>
        ''' Created by the constructor; the setter replaces the whole list rather than copying
        ''' entries into it.
        ''' </summary>
        Private _NightSetBackList As List(Of NightSetBackListEntity)
        <XmlArray("NightSetBack"), XmlArrayItem("SetBack")> _
        Public Property NightSetBackList() As List(Of NightSetBackListEntity)
            Get
                Return _NightSetBackList
            End Get
            Set(ByVal value As List(Of NightSetBackListEntity))
                _NightSetBackList = value
            End Set
        End Property


#Region "IComparable Members"
        ''' <summary>
        ''' Any argument that is not this type, Nothing included, throws ArgumentException;
        ''' otherwise the typed overload decides.
        ''' </summary>
        Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
            If Not TypeOf obj Is NightSetBackSettingEntity Then
                Throw New ArgumentException("obj")
            End If

            Return CompareTo(DirectCast(obj, NightSetBackSettingEntity))
        End Function

        ''' <summary>
        ''' Orders by temperature alone, so two settings with equal temperatures compare as 0 even
        ''' when their lists differ and Equals returns False.
        ''' </summary>
        Public Function CompareTo(ByVal other As NightSetBackSettingEntity) As Integer Implements IComparable(Of NightSetBackSettingEntity).CompareTo
            If other Is Nothing Then
                Throw New ArgumentNullException("other")
            End If

            Return NightSetBackTemperature.CompareTo(other.NightSetBackTemperature)
        End Function

#End Region


#Region "IEquatable Members"
        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            If TypeOf obj Is NightSetBackSettingEntity Then
                Return Equals(DirectCast(obj, NightSetBackSettingEntity))
            End If

            Return False
        End Function

        ''' <summary>
        ''' Entries are matched by position, so the same entries in another order, such as Monday 1
        ''' before Monday 0, make the settings unequal.
        ''' </summary>
        Public Overloads Function Equals(ByVal other As NightSetBackSettingEntity) As Boolean Implements IEquatable(Of NightSetBackSettingEntity).Equals
            If other Is Nothing Then
                Return False
            End If

            ' A count mismatch returns False before any entry is compared.
            If _NightSetBackList.Count = other.NightSetBackList.Count Then
                Dim cou As Integer = _NightSetBackList.Count - 1
                For i As Integer = 0 To cou
                    If Not _NightSetBackList(i).Equals(other.NightSetBackList(i)) Then
                        Return False
                    End If
                Next
            Else
                Return False
            End If

            ' Reached only when every entry matched; the temperature then decides.
            Return NightSetBackTemperature.Equals(other.NightSetBackTemperature)
        End Function

        ''' <summary>
        ''' Uses only the temperature and the entry count, both of which Equals requires to match,
        ''' so equal settings always get equal hash codes.
        ''' </summary>
        Public Overrides Function GetHashCode() As Integer
            Return (NightSetBackTemperature.GetHashCode() Xor NightSetBackList.Count.GetHashCode())
        End Function

        ''' <summary>
        ''' Nothing on the left equals only Nothing; Nothing on the right reaches Equals, which
        ''' returns False.
        ''' </summary>
        Public Shared Operator =(ByVal x As NightSetBackSettingEntity, ByVal y As NightSetBackSettingEntity) As Boolean
            If ReferenceEquals(x, Nothing) Then
                Return ReferenceEquals(y, Nothing)
            End If
            Return x.Equals(y)
        End Operator

        Public Shared Operator <>(ByVal x As NightSetBackSettingEntity, ByVal y As NightSetBackSettingEntity) As Boolean
            Return Not (x = y)
        End Operator

#End Region

    End Class




    ''' <summary>
    ''' ナイトセットバック曜日・時間帯設定エンティティークラス
    ''' </summary>
    Partial Public Class NightSetBackListEntity
        Implements ICloneable, IComparable, IComparable(Of NightSetBackListEntity), IEquatable(Of NightSetBackListEntity)

        Public Sub New()
            _SpecifiedDay = DayOfWeek.Sunday
            _SpecifiedTime = 0
            _NightSetBack = NightSetBackTypes.No
        End Sub

        Public Sub New(ByVal day As DayOfWeek, ByVal time As Integer)
            _SpecifiedDay = day
            _SpecifiedTime = time
            _NightSetBack = NightSetBackTypes.No
        End Sub


        Public Sub New(ByVal day As DayOfWeek, ByVal time As Integer, ByVal nsb As NightSetBackTypes)
            _SpecifiedDay = day
            _SpecifiedTime = time
            _NightSetBack = nsb
        End Sub

        Public Function Clone() As NightSetBackListEntity
            Return CType(CloneableClone(), NightSetBackListEntity)
        End Function

        ''' <summary>
        ''' Copies the three fields into a new entry; all are value types, so the copy shares
        ''' nothing with this one.
        ''' </summary>
        Private Function CloneableClone() As Object Implements ICloneable.Clone
            Return New NightSetBackListEntity() With {.SpecifiedDay = _SpecifiedDay, .SpecifiedTime = _SpecifiedTime, .NightSetBack = _NightSetBack}
        End Function

        Private _SpecifiedDay As DayOfWeek
        <Xml.Serialization.XmlAttribute("Day")> _
        Public Property SpecifiedDay() As DayOfWeek
            Get
                Return _SpecifiedDay
            End Get
            Set(ByVal value As DayOfWeek)
                _SpecifiedDay = value
            End Set
        End Property

        ''' <summary>
        ''' Holds the hour of the day; the default schedule uses 0 to 6 and 22 to 23, and the setter
        ''' does not check the range.
        ''' </summary>
        Private _SpecifiedTime As Integer
        <Xml.Serialization.XmlAttribute("Time")> _
        Public Property SpecifiedTime() As Integer
            Get
                Return _SpecifiedTime
            End Get
            Set(ByVal value As Integer)
                _SpecifiedTime = value
            End Set
        End Property

        Private _NightSetBack As NightSetBackTypes
        ''' <summary>
        ''' Written as the Use attribute; when XML without it is read, the value set by the
        ''' constructor, No, remains.
        ''' </summary>
        <Xml.Serialization.XmlAttribute("Use"), ComponentModel.DefaultValue(0)> _
        Public Property NightSetBack() As NightSetBackTypes
            Get
                Return _NightSetBack
            End Get
            Set(ByVal value As NightSetBackTypes)
                _NightSetBack = value
            End Set
        End Property


#Region "IComparable Members"
        Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
            If Not TypeOf obj Is NightSetBackListEntity Then
                Throw New ArgumentException("obj")
            End If

            Return CompareTo(DirectCast(obj, NightSetBackListEntity))
        End Function

        ''' <summary>
        ''' Orders by day number, then hour, then setback type; for example Monday 23 sorts before
        ''' Tuesday 0 because the day comparison is already nonzero.
        ''' </summary>
        Public Function CompareTo(ByVal other As NightSetBackListEntity) As Integer Implements IComparable(Of NightSetBackListEntity).CompareTo
            If other Is Nothing Then
                Throw New ArgumentNullException("other")
            End If


            Dim day As Integer = Convert.ToInt32(_SpecifiedDay).CompareTo(Convert.ToInt32(other.SpecifiedDay))
            Dim time As Integer = _SpecifiedTime.CompareTo(other.SpecifiedTime)
            If day <> 0 Then
                Return day
            ElseIf time <> 0 Then
                Return time
            ElseIf Convert.ToInt32(_NightSetBack).CompareTo(Convert.ToInt32(other.NightSetBack)) <> 0 Then
                Return _NightSetBack.CompareTo(other.NightSetBack)
            Else
                Return 0
            End If

        End Function

#End Region


#Region "IEquatable Members"
        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            If TypeOf obj Is NightSetBackListEntity Then
                Return Equals(DirectCast(obj, NightSetBackListEntity))
            End If

            Return False
        End Function

        Public Overloads Function Equals(ByVal other As NightSetBackListEntity) As Boolean Implements IEquatable(Of NightSetBackListEntity).Equals
            If other Is Nothing Then
                Return False
            End If

            ' And evaluates all three comparisons rather than stopping early; the result is the
            ' same as with AndAlso.
            Return _SpecifiedDay.Equals(other.SpecifiedDay) And _
                   _SpecifiedTime.Equals(other.SpecifiedTime) And _
                   _NightSetBack.Equals(other.NightSetBack)
        End Function

        ''' <summary>
        ''' XOR of the three field hashes; equal entries give equal hashes, though different entries
        ''' may collide.
        ''' </summary>
        Public Overrides Function GetHashCode() As Integer
            Return (_SpecifiedDay.GetHashCode() Xor _
                    _SpecifiedTime.GetHashCode() Xor _
                    _NightSetBack.GetHashCode())
        End Function

        Public Shared Operator =(ByVal x As NightSetBackListEntity, ByVal y As NightSetBackListEntity) As Boolean
            If ReferenceEquals(x, Nothing) Then
                Return ReferenceEquals(y, Nothing)
            End If
            Return x.Equals(y)
        End Operator

        Public Shared Operator <>(ByVal x As NightSetBackListEntity, ByVal y As NightSetBackListEntity) As Boolean
            Return Not (x = y)
        End Operator
#End Region

    End Class

End Namespace
