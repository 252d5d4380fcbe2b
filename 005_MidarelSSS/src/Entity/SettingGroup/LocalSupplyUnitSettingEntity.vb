' Keeps the list of equipment entries and manages it by equipment ID: name lookup, allocation of
' the lowest free ID of the form LD-nnn, and add, update and delete. Update and Delete first copy
' the target ID into the working field _equipmentID and then pass IsSearchSetting as the predicate
' to Find or RemoveAll. IsSearchSetting therefore only has meaning right after one of those
' assignments. Cloning is deep, and ordering and equality compare the lists entry by entry, so
' entry order counts.
Option Strict On
Imports System.Xml.Serialization

Namespace Entity.SettingGroup
''' <summary>
''' 地域供熱設備名称リストを管理するクラス
''' </summary>
Public Class LocalSupplyUnitSettingEntity
    Implements ICloneable, IComparable, IComparable(Of LocalSupplyUnitSettingEntity), IEquatable(Of LocalSupplyUnitSettingEntity)


#Region " フィールド "
    ''' <summary>
    ''' Prefix of every generated ID. Its three characters are why GetLocalNewID reads the number
    ''' starting at position 4.
    ''' </summary>
    Private Const LocalSupplyDeviceIdInitial As String = "LD-"
    ''' <summary>
    ''' Generated numbers run from 1 to this value; once all are taken, GetLocalNewID returns an
    ''' empty string.
    ''' </summary>
    Private Const MaxUnitNumber As Integer = 100

    ''' <summary>
    ''' 作業用地域供熱設備ID
    ''' </summary>
    ''' <remarks>設定削除時に対象の設定を特定するために利用します。</remarks>
    Private _equipmentID As String

#End Region

#Region " プロパティ "

    ''' <summary>
    ''' 地域供熱設備照明情報のリスト
    ''' </summary>
    <XmlElement("LocalSupplyUnit", GetType(LocalSupplyUnitEntity))>
    Public Property LocalSupplySettingList() As List(Of LocalSupplyUnitEntity)

#End Region

#Region " コンストラクタ "

    Public Sub New()

        ' A fresh instance starts with an empty list, so Count-based members work on it
        ' immediately.
        Me.LocalSupplySettingList = New List(Of LocalSupplyUnitEntity)

    End Sub

#End Region

#Region " メソッド "

    ''' <summary>
    ''' 設備名を取得する
    ''' </summary>
    ''' <param name="id">地域供熱設備ID</param>
    ''' <returns></returns>
    Public Function GetLocalUnitName(ByVal id As String) As String

        ' Linear search that returns the name of the first entry whose ID matches under invariant
        ' culture; an unknown ID gives String.Empty rather than Nothing.
        For Each setting In Me._LocalSupplySettingList
            ' 設定されているフィールド
            If setting.EquipmentID.Equals(id, StringComparison.InvariantCulture) Then
                ' 地域供熱設備Code
                Return setting.EquipmentName
            End If
        Next

        Return String.Empty

    End Function

    ''' <summary>
    ''' 新しい地域供熱設備ID取得する
    ''' </summary>
    Public Function GetLocalNewID() As String

        ' arr has indices 0 to MaxUnitNumber; index 0 stays unused so that each index equals the
        ' ID number it marks.
        Dim arr(MaxUnitNumber) As Boolean
        Dim newIDNum As Integer

        ' The loop body runs once and serves only as a block that Exit Do can leave as soon as the
        ' result is set.
        Do
            ' With an empty list the first ID is always LD-001.
            If Me._LocalSupplySettingList.Count = 0 Then
                GetLocalNewID = LocalSupplyDeviceIdInitial & "001"
                Exit Do
            End If

            For i As Integer = 1 To MaxUnitNumber
                arr(i) = False
            Next

            For Each setting In Me._LocalSupplySettingList
                ' Mid is 1-based, so (ID, 4, 3) takes the three digits after "LD-"; for "LD-007",
                ' newIDNum becomes 7.
                newIDNum = Convert.ToInt32(Mid(setting.EquipmentID, 4, 3))
                arr(newIDNum) = True
            Next

            ' The lowest free number wins. With LD-001 and LD-003 in the list, 2 is unused and
            ' "LD-002" is returned, padded to three digits by {0:000}.
            For newIDNum = 1 To MaxUnitNumber
                If Not arr(newIDNum) Then
                    GetLocalNewID = LocalSupplyDeviceIdInitial & String.Format("{0:000}", newIDNum)
                    Exit Do
                End If
            Next

            ' Reached only when every number from 1 to 100 is in use.
            GetLocalNewID = String.Empty
            Exit Do
        Loop

    End Function

    ''' <summary>
    ''' 設定を追加する
    ''' </summary>
    ''' <param name="LocalUnit">設定するインスタンス</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Add(ByVal LocalUnit As LocalSupplyUnitEntity) As Boolean

        Dim result As Boolean
        Try
            ' No duplicate-ID check is made here.
            Me.LocalSupplySettingList.Add(LocalUnit)

        Catch ex As Exception
            result = False

            ' Exit Function returns result's default, False.
            Exit Function

        End Try

        result = True

        Return result

    End Function

    ''' <summary>
    ''' 設定を更新する
    ''' </summary>
    ''' <param name="LocalUnit">設定するインスタンス</param>
    ''' <returns></returns>
    Public Function Update(ByVal LocalUnit As LocalSupplyUnitEntity) As Boolean

        Dim result As Boolean
        Try
            ' Must be set before Find, because IsSearchSetting compares each entry against this
            ' field.
            Me._equipmentID = LocalUnit.EquipmentID
            Dim setting As New LocalSupplyUnitEntity
            ' Find returns the first match only. Only its name changes, in place, so the entry
            ' keeps its ID and position in the list.
            setting = LocalSupplySettingList.Find(AddressOf IsSearchSetting)
            If setting IsNot Nothing Then
                setting.EquipmentName = LocalUnit.EquipmentName
                result = True
            Else
                result = False
            End If
        Catch ex As Exception
            result = False
        End Try

        Return result

    End Function

    ''' <summary>
    ''' 設定を削除する
    ''' </summary>
    ''' <param name="localUnit">設定するインスタンス</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Delete(ByVal localUnit As LocalSupplyUnitEntity) As Boolean

        Dim result As Boolean
        Try
            Me._equipmentID = localUnit.EquipmentID
            ' RemoveAll drops every entry with that ID, and True is returned even when none
            ' matched.
            Me.LocalSupplySettingList.RemoveAll(AddressOf IsSearchSetting)

        Catch ex As Exception
            result = False

            Exit Function

        End Try

        result = True

        Return result

    End Function

    ''' <summary>
    ''' 同じ設定値であるかを確認する
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsSearchSetting(ByVal localUnit As LocalSupplyUnitEntity) As Boolean

        ' Predicate for Find and RemoveAll; its result depends on the _equipmentID last set by
        ' Update or Delete.
        Return localUnit.EquipmentID.Equals(Me._equipmentID, StringComparison.InvariantCulture)

    End Function

    Public Function Clone() As LocalSupplyUnitSettingEntity
        Return CType(CloneableClone, LocalSupplyUnitSettingEntity)
    End Function

    ''' <summary>
    ''' Each entry is cloned, so editing the copy's entries leaves this list untouched; a Nothing
    ''' list stays Nothing in the copy.
    ''' </summary>
    Private Function CloneableClone() As Object Implements ICloneable.Clone

        Dim sEntity As New LocalSupplyUnitSettingEntity
        Dim list As List(Of LocalSupplyUnitEntity)
        If Me._LocalSupplySettingList Is Nothing Then
            list = Nothing
        Else
            list = New List(Of LocalSupplyUnitEntity)

            For Each obj As LocalSupplyUnitEntity In _LocalSupplySettingList
                list.Add(obj.Clone)
            Next

        End If

        sEntity.LocalSupplySettingList = list
        Return sEntity

    End Function

    Public Overloads Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo

        If TypeOf obj IsNot LocalSupplyUnitSettingEntity Then
            ' Nothing fails the type test as well and throws ArgumentException.
            Throw New ArgumentException("obj")
        End If

        Return CompareTo(CType(obj, LocalSupplyUnitSettingEntity))
    End Function

    Public Overloads Function CompareTo(ByVal other As LocalSupplyUnitSettingEntity) As Integer Implements System.IComparable(Of LocalSupplyUnitSettingEntity).CompareTo
        If other Is Nothing Then
            Throw New ArgumentNullException("other")
        End If

        ' A shorter list sorts first: counts of 3 and 2 give 1. With equal counts, entries are
        ' compared pairwise by index, the first non-zero result decides, and all-equal entries
        ' give 0.
        If (Me.LocalSupplySettingList.Count <> other.LocalSupplySettingList.Count) Then
            Return Me.LocalSupplySettingList.Count - other.LocalSupplySettingList.Count
        Else
            Dim total As Integer = 0

            For index As Integer = 0 To Me.LocalSupplySettingList.Count - 1
                total = Me.LocalSupplySettingList(index).CompareTo(other.LocalSupplySettingList(index))
                If total <> 0 Then
                    Return total
                End If
            Next

            Return total
        End If
    End Function

    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        If TypeOf obj IsNot LocalSupplyUnitSettingEntity Then
            Return False
        Else
            Return Me.Equals(CType(obj, LocalSupplyUnitSettingEntity))
        End If
    End Function

    Public Overloads Function Equals(ByVal other As LocalSupplyUnitSettingEntity) As Boolean Implements IEquatable(Of LocalSupplyUnitSettingEntity).Equals
        If other Is Nothing Then
            Return False
        Else
            ' Requires the same count and equal entries at each index, so the same entries in a
            ' different order are unequal.
            If Me.LocalSupplySettingList.Count = other.LocalSupplySettingList.Count Then
                For i As Integer = 0 To Me.LocalSupplySettingList.Count - 1
                    If Not Me.LocalSupplySettingList(i).Equals(other.LocalSupplySettingList(i)) Then
                        Return False
                    End If
                Next
            Else
                Return False
            End If

            Return True
        End If
    End Function

    Public Overrides Function GetHashCode() As Integer
        ' Uses the count only. This agrees with Equals, since equal lists have equal counts, but
        ' every list of the same length shares one hash.
        Return Me.LocalSupplySettingList.Count
    End Function

    Public Overloads Shared Operator =(ByVal x As LocalSupplyUnitSettingEntity, ByVal y As LocalSupplyUnitSettingEntity) As Boolean
        ' Checking x for Nothing first gives True only when both are Nothing; otherwise Equals
        ' handles a Nothing y.
        If System.Object.ReferenceEquals(x, Nothing) Then
            Return System.Object.ReferenceEquals(y, Nothing)
        Else
            Return x.Equals(y)
        End If
    End Operator

    Public Overloads Shared Operator <>(ByVal x As LocalSupplyUnitSettingEntity, ByVal y As LocalSupplyUnitSettingEntity) As Boolean
        Return Not (x = y)
    End Operator


#End Region

End Class

End Namespace
