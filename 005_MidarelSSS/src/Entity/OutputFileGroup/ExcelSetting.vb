' Describes, for XML serialization, how report values are laid out in Excel: a setting holds
' books, each book holds sheets keyed by target page, and each sheet holds template cells and
' report cells, where a cell can carry nested sub-cells. Lookups walk these lists in order and
' return the first match or Nothing. Every Clone builds new lists and clones each child, so a
' copied tree can be edited without touching the source. Cells order themselves by template number
' alone, which SetTemplatePosition relies on when it sorts and binary-searches a sheet's
' templates.
Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace Entity.OutputFileGroup


    ''' <summary>
    ''' エクセル帳票／雛形基底設定クラス
    ''' </summary>
    ''' <remarks></remarks>
    Public MustInherit Class AbstractExcelSetting

        ''' <summary>名前</summary>
        <DefaultValue("")>
        Public Property Name As String
        ''' <summary>ブックリスト</summary>
        <XmlElement("Book")>
        Public Property BookList As List(Of ExcelBookSetting)

        ''' <summary>
        ''' Each concrete setting returns a deep copy typed as this base class, so callers can copy
        ''' either kind without knowing which it is.
        ''' </summary>
        Public MustOverride Function Clone() As AbstractExcelSetting

        ''' <summary>
        ''' Starting with an empty name and an empty list means GetBookSetting and the clone loops
        ''' work on a new object before any books are added.
        ''' </summary>
        Protected Sub New()
            Me.Name = String.Empty
            Me.BookList = New List(Of ExcelBookSetting)
        End Sub

        ''' <summary>
        ''' Returns the first book in list order whose ReportType matches, or Nothing when none
        ''' does; if two books share a type, the later one is never found.
        ''' </summary>
        Public Function GetBookSetting(reportType As ExcelReportTypes) As ExcelBookSetting
            For Each book As ExcelBookSetting In Me.BookList
                If book.ReportType = reportType Then
                    Return book
                End If
            Next

            Return Nothing
        End Function

    End Class


    ''' <summary>
    ''' 帳票セル設定クラス
    ''' </summary>
    ''' <remarks></remarks>
    Public Class ExcelCellSetting
        Implements ICloneable, IComparable, IComparable(Of ExcelCellSetting)

        ''' <summary>雛形番号</summary>
        <DefaultValue(0)> <XmlAttribute("No")> _
        Public Property TemplateNo As Integer
        ''' <summary>行</summary>
        <DefaultValue(0)> <XmlAttribute> _
        Public Property Row As Integer
        ''' <summary>列</summary>
        <DefaultValue(0)> <XmlAttribute> _
        Public Property Column As Integer
        ''' <summary>値種別</summary>
        <DefaultValue(0)> <XmlAttribute> _
        Public Property ValueType As ValueTypes
        ''' <summary>値オブジェクト</summary>
        <DefaultValue(0)> <XmlElement> _
        Public Property ValueObject As ValueObjectTypes
        ''' <summary>値名称</summary>
        <DefaultValue("")> <XmlElement> _
        Public Property ValueName As String
        ''' <summary>単位種別</summary>
        <DefaultValue(0)> <XmlElement> _
        Public Property UnitType As UnitTypes
        ''' <summary>単位種別2</summary>
        <DefaultValue(0)> <XmlElement> _
        Public Property UnitType2 As UnitTypes
        ''' <summary>セット値(テキスト)</summary>
        <DefaultValue("")> <XmlElement> _
        Public Property SetText As String
        ''' <summary>グラフ種別</summary>
        <DefaultValue(0)> <XmlElement> _
        Public Property GraphType As GraphTypes
        ''' <summary>グラフ表示設定</summary>
        <DefaultValue(0)> <XmlElement> _
        Public Property GraphShowSetting As GraphShowSettings
        ''' <summary>幅</summary>
        <DefaultValue(0)> <XmlElement> _
        Public Property SetWidth As Double
        ''' <summary>高さ</summary>
        <DefaultValue(0)> <XmlElement> _
        Public Property SetHeight As Double

        ''' <summary>ヘッダセット値(テキスト)</summary>
        <DefaultValue("")> <XmlElement> _
        Public Property SetHeader As String

        ''' <summary>セット値リスト</summary>
        <DefaultValue(GetType(List(Of String)), Nothing)> _
        <XmlArray("SetTextList")> <XmlArrayItem("Text")> _
        Public Property SetTextList As List(Of String)

        ''' <summary>サブセルリスト</summary>
        <DefaultValue(GetType(List(Of ExcelCellSetting)), Nothing)> _
        <XmlArray("SubCells")> <XmlArrayItem("Cell")> _
        Public Property SubCells As List(Of ExcelCellSetting)

        ''' <summary>
        ''' クローンの作成
        ''' </summary>
        ''' <returns>クローン</returns>
        Public Function Clone() As ExcelCellSetting
            Return DirectCast(CloneableClone(), ExcelCellSetting)
        End Function

        ''' <summary>
        ''' クローンの作成
        ''' </summary>
        ''' <returns>クローン</returns>
        Protected Function CloneableClone() As Object Implements ICloneable.Clone
            ' MemberwiseClone copies every scalar and string property, replacing the instance
            ' created on the line before; both list properties still point at the source's lists
            ' until they are replaced below.
            Dim setting As New ExcelCellSetting
            setting = MyBase.MemberwiseClone()

            'セット値リスト
            setting.SetTextList = New List(Of String)
            ' A Nothing list in the source becomes an empty list in the copy, so the copy's
            ' SetTextList is never Nothing.
            If SetTextList IsNot Nothing Then
                For Each item As String In SetTextList
                    setting.SetTextList.Add(item)
                Next
            End If

            'サブセル設定クラスのクローン作成
            setting.SubCells = New List(Of ExcelCellSetting)
            If SubCells IsNot Nothing Then
                ' Each sub-cell is cloned through this same method, so nested sub-cells are copied
                ' to any depth.
                For Each item As ExcelCellSetting In SubCells
                    setting.SubCells.Add(item.Clone)
                Next
            End If

            Return setting
        End Function

        ''' <summary>
        ''' 比較
        ''' </summary>
        ''' <param name="obj">比較する相手をオブジェクト</param>
        ''' <returns>比較結果</returns>
        ''' <remarks></remarks>
        Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
            ' Rejects Nothing explicitly; an argument of any other type fails in DirectCast with
            ' an InvalidCastException.
            If obj Is Nothing Then
                Throw New ArgumentNullException("obj")
            End If
            Return CompareTo(DirectCast(obj, ExcelCellSetting))
        End Function

        ''' <summary>
        ''' 比較
        ''' </summary>
        ''' <param name="other">比較する相手</param>
        ''' <returns>比較結果</returns>
        ''' <remarks></remarks>
        Public Function CompareTo(other As ExcelCellSetting) As Integer Implements IComparable(Of ExcelCellSetting).CompareTo
            If other Is Nothing Then
                Throw New ArgumentNullException("other")
            End If
            ' Order depends only on TemplateNo, so two cells with the same number compare as equal
            ' even if their rows or columns differ; for example, TemplateNo 2 against 5 gives a
            ' negative result.
            Return Me.TemplateNo.CompareTo(other.TemplateNo)
        End Function


    End Class


    ''' <summary>
    ''' ブック設定クラス
    ''' </summary>
    ''' <remarks></remarks>
    Public Class ExcelBookSetting
        Implements ICloneable

        ''' <summary>名前</summary>
        <DefaultValue("")>
        Public Property Name As String
        ''' <summary>帳票種別</summary>
        <XmlAttribute("Report")>
        Public Property ReportType As ExcelReportTypes
        ''' <summary>シートリスト</summary>
        <XmlElement("Sheet")>
        Public Property SheetList As List(Of ExcelSheetSetting)

        ''' <summary>
        ''' Creates an empty sheet list so GetSheetSetting and CloneableClone can loop without a
        ''' Nothing check; Name is left as Nothing.
        ''' </summary>
        Public Sub New()
            SheetList = New List(Of ExcelSheetSetting)
        End Sub

        ''' <summary>
        ''' Returns the first sheet in list order whose TargetSheet matches the page, or Nothing
        ''' when no sheet targets it.
        ''' </summary>
        Public Function GetSheetSetting(targetPage As ReportPages) As ExcelSheetSetting
            For Each sheet As ExcelSheetSetting In Me._SheetList
                If sheet.TargetSheet = targetPage Then
                    Return sheet
                End If
            Next

            Return Nothing
        End Function

        ''' <summary>
        ''' クローンの作成
        ''' </summary>
        Public Function Clone() As ExcelBookSetting
            Return DirectCast(CloneableClone(), ExcelBookSetting)
        End Function

        ''' <summary>
        ''' クローンの作成
        ''' </summary>
        Protected Function CloneableClone() As Object Implements ICloneable.Clone
            Dim setting As New ExcelBookSetting

            setting.Name = Me.Name
            setting.ReportType = Me.ReportType

            ' The new list receives a clone of each sheet, which in turn clones its cells, so the
            ' whole book is copied.
            setting.SheetList = New List(Of ExcelSheetSetting)
            For Each sheet As ExcelSheetSetting In Me.SheetList
                setting.SheetList.Add(sheet.Clone)
            Next

            Return setting
        End Function

    End Class

    ''' <summary>
    ''' シート設定クラス
    ''' </summary>
    ''' <remarks></remarks>
    Public Class ExcelSheetSetting
        Implements ICloneable

        ''' <summary>対象シート</summary>
        <XmlAttribute("Target")>
        Public Property TargetSheet As ReportPages
        ''' <summary>シート名</summary>
        <DefaultValue("")>
        <XmlElement("Name")>
        Public Property SheetName As String
        ''' <summary>雛形セルリスト</summary>
        <DefaultValue(GetType(List(Of ExcelCellSetting)), Nothing)> _
        <XmlArray("Template")> <XmlArrayItem("Cell")>
        Public Property TemplateList As List(Of ExcelCellSetting)
        ''' <summary>帳票セルリスト</summary>
        <DefaultValue(GetType(List(Of ExcelCellSetting)), Nothing)> _
        <XmlArray("Cells")> <XmlArrayItem("Cell")>
        Public Property CellList As List(Of ExcelCellSetting)

        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()
            ' Both lists start empty so that the index-based getters and SetTemplatePosition have
            ' a list to work on.
            TemplateList = New List(Of ExcelCellSetting)
            CellList = New List(Of ExcelCellSetting)
        End Sub

        ''' <summary>
        ''' 列番号を取得する
        ''' </summary>
        ''' <param name="number">設定クラスのリスト番号</param>
        ''' <returns>列番号</returns>
        Public Function GetExcelColumn(number As Integer) As Integer
            ' Cell positions are stored 1-based and returned 0-based: a cell with Column 3 gives
            ' 2. A number outside the list raises ArgumentOutOfRangeException from the List
            ' indexer.
            Return _CellList(number).Column - 1
        End Function

        ''' <summary>
        ''' 行番号を取得する
        ''' </summary>
        ''' <param name="number">設定クラスのリスト番号</param>
        ''' <returns>行番号</returns>
        Public Function GetExcelRow(number As Integer) As Integer
            ' Same 1-based to 0-based shift as for columns: Row 1 gives 0.
            Return _CellList(number).Row - 1
        End Function

        ''' <summary>
        ''' 単位種別を取得する
        ''' </summary>
        ''' <param name="number">設定クラスのリスト番号</param>
        ''' <returns>単位種別</returns>
        Public Function GetUnitType(number As Integer) As UnitTypes
            ' Reads from CellList, not TemplateList; number is an index into that list.
            Return _CellList(number).UnitType
        End Function

        ''' <summary>
        ''' 雛形の位置を設定
        ''' </summary>
        ''' <param name="template">雛形設定クラス</param>
        ''' <remarks></remarks>
        Public Sub SetTemplatePosition(template As ExcelCellSetting)
            ' Sorting reorders TemplateList itself by TemplateNo using CompareTo; BinarySearch
            ' below needs this order, and callers see the sorted list afterwards.
            _TemplateList.Sort()
            ' The match is found by TemplateNo only; with duplicate numbers, any one of them may
            ' be returned.
            Dim index As Integer = _TemplateList.BinarySearch(template)
            ' A negative index means no template has that number, and the argument's Row and
            ' Column stay as they were.
            If index >= 0 Then
                template.Row = _TemplateList(index).Row
                template.Column = _TemplateList(index).Column
            End If
        End Sub

        ''' <summary>
        ''' クローンの作成
        ''' </summary>
        Public Function Clone() As ExcelSheetSetting
            Return DirectCast(CloneableClone(), ExcelSheetSetting)
        End Function

        ''' <summary>
        ''' クローンの作成
        ''' </summary>
        Protected Function CloneableClone() As Object Implements ICloneable.Clone
            Dim setting As New ExcelSheetSetting

            setting.TargetSheet = Me.TargetSheet
            setting.SheetName = Me.SheetName

            '雛形設定クラスのクローン作成
            setting.TemplateList = New List(Of ExcelCellSetting)
            ' TemplateList and CellList must not be Nothing here; each cell is cloned, so the
            ' copy's sub-cells and text lists are separate too.
            For Each item As ExcelCellSetting In Me.TemplateList
                setting.TemplateList.Add(item.Clone)
            Next

            '帳票設定クラスのクローン作成
            setting.CellList = New List(Of ExcelCellSetting)
            For Each item As ExcelCellSetting In Me.CellList
                setting.CellList.Add(item.Clone)
            Next

            Return setting

        End Function

    End Class


End Namespace
