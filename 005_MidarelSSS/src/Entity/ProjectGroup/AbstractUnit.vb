' Holds the common data of an equipment unit that is saved to and loaded from XML: an ID, a name,
' a display sub-name, three cost amounts and two flags. TotalCost and DisplayName are computed on
' read and are marked XmlIgnore, so they are never written. UnitTypeName and UnitQuantity are also
' XmlIgnore and are set only at run time. Units sort by UnitID through either CompareTo overload,
' and the untyped overload forwards to the typed one.
Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace Entity.ProjectGroup
    ''' <summary>
    ''' 设备单元抽象
    ''' </summary>
    ''' <remarks>单元数据的抽象类型</remarks>
    Public MustInherit Class AbstractUnit : Implements IComparable, IComparable(Of AbstractUnit)
        ''' <summary>
        ''' 初始化
        ''' </summary>
        Public Sub New()
            ' The parameterless constructor assigns the same values the DefaultValue attributes
            ' declare. A new unit therefore matches its defaults, and XmlSerializer leaves those
            ' elements out. The cost properties are not assigned and start at 0.
            Me.UnitID = String.Empty
            Me.UnitName = String.Empty
            Me.UseCheck = False
            Me.SetCost = True
            Me.SubName = String.Empty
        End Sub
        ''' <summary>
        ''' 初始化
        ''' </summary>
        Public Sub New(ByVal id As String)
            Me.UnitID = String.Empty
            Me.UnitName = String.Empty
            Me.UseCheck = False
            Me.SetCost = True
            Me.SubName = String.Empty
            ' UnitID is first reset and then overwritten with id. If id is Nothing, UnitID ends up
            ' Nothing rather than empty.
            Me.UnitID = id
        End Sub
        ''' <summary>
        ''' 设备单元ID
        ''' </summary>
        <DefaultValue("")>
        Public Property UnitID() As String
        ''' <summary>
        ''' 设备单元名称
        ''' </summary>
        <DefaultValue("")>
        Public Property UnitName() As String
        ''' <summary>
        ''' true时计算在内
        ''' </summary>
        <DefaultValue(False)>
        Public Property UseCheck() As Boolean
        ''' <summary>
        ''' 设备金额
        ''' </summary>
        <DefaultValue(0)>
        Public Property EquipmentCost() As Double
        ''' <summary>
        ''' 材料金额
        ''' </summary>
        <DefaultValue(0)>
        Public Property MaterialCost() As Double
        ''' <summary>
        ''' 安装金额
        ''' </summary>
        <DefaultValue(0)>
        Public Property InstallCost() As Double
        ''' <summary>
        ''' 总成本
        ''' </summary>
        <XmlIgnore()>
        Public ReadOnly Property TotalCost() As Double
            Get
                ' Each cost is converted to Decimal before adding, so values such as 0.1 + 0.2 sum
                ' to exactly 0.3 instead of the Double result 0.30000000000000004. CDec throws
                ' OverflowException for NaN, infinity or values outside the Decimal range.
                Return CDbl(CDec(Me._EquipmentCost) + CDec(Me._MaterialCost) + CDec(Me._InstallCost))
            End Get
        End Property
        ''' <summary>
        ''' true时显示金额
        ''' </summary>
        <DefaultValue(True)>
        Public Property SetCost() As Boolean
        ''' <summary>
        ''' 表示用名
        ''' </summary>
        <DefaultValue("")>
        Public Property SubName() As String
        ''' <summary>
        ''' 显示名称
        ''' </summary>
        <XmlIgnore()>
        Public ReadOnly Property DisplayName() As String
            Get
                ' DisplayName falls back to UnitName when SubName is Nothing or empty. For
                ' example, SubName "" with UnitName "A1" gives "A1".
                If String.IsNullOrEmpty(Me._SubName) Then
                    Return Me._UnitName
                Else
                    Return Me._SubName
                End If
            End Get
        End Property
        ''' <summary>
        ''' 设备种类名称(请勿保存或读取)
        ''' </summary>
        <XmlIgnore()>
        Public Property UnitTypeName() As String
        ''' <summary>
        ''' 台数(请勿保存或读取)
        ''' </summary>
        <XmlIgnore()>
        Public Property UnitQuantity() As Int32
        ''' <summary>
        ''' 比较
        ''' </summary>
        Public Function CompareTo(ByVal obj As Object) As Int32 Implements IComparable.CompareTo
            If obj Is Nothing Then
                Throw New ArgumentNullException("obj")
            End If
            ' A non-Nothing argument that is not an AbstractUnit makes DirectCast throw
            ' InvalidCastException.
            Return Me.CompareTo(DirectCast(obj, AbstractUnit))
        End Function
        ''' <summary>
        ''' 比较
        ''' </summary>
        Public Function CompareTo(ByVal other As AbstractUnit) As Int32 Implements IComparable(Of AbstractUnit).CompareTo
            If other Is Nothing Then
                Throw New ArgumentNullException("other")
            End If
            ' The comparison is culture-aware under the invariant culture, not ordinal. A Nothing
            ' UnitID sorts before any string, and two Nothing IDs compare equal.
            Return String.Compare(Me.UnitID, other.UnitID, StringComparison.InvariantCulture)
        End Function
    End Class
End Namespace
