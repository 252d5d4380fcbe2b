' Defines two concrete Excel settings read from XML, one under the root element ReportSetting and
' one under ReportTemplate, each holding the book list inherited from AbstractExcelSetting. Each
' overrides the base Clone by casting its ICloneable implementation. That builds a fresh object
' and fills a new list with a clone of every book, so the copy shares no book, sheet or cell
' objects with the source.
Imports System.Xml.Serialization

Namespace Entity.OutputFileGroup

    ''' <summary>
    ''' エクセル帳票設定クラス
    ''' </summary>
    ''' <remarks></remarks>
    <XmlRoot("ReportSetting")> _
    Public Class ExcelReportSetting
        Inherits AbstractExcelSetting
        Implements ICloneable

        Public Overrides Function Clone() As AbstractExcelSetting
            Return DirectCast(CloneableClone(), ExcelReportSetting)
        End Function

        Protected Function CloneableClone() As Object Implements ICloneable.Clone
            Dim setting As New ExcelReportSetting

            setting.BookList = New List(Of ExcelBookSetting)
            ' BookList must not be Nothing here; a setting built by the base constructor starts
            ' with an empty list.
            For Each book As ExcelBookSetting In Me.BookList
                setting.BookList.Add(book.Clone)
            Next

            Return setting
        End Function

    End Class

    ''' <summary>
    ''' エクセル帳票設定クラス
    ''' </summary>
    ''' <remarks></remarks>
    <XmlRoot("ReportTemplate")> _
    Public Class ExcelTemplateSetting
        Inherits AbstractExcelSetting
        Implements ICloneable

        Public Overrides Function Clone() As AbstractExcelSetting
            Return DirectCast(CloneableClone(), ExcelTemplateSetting)
        End Function

        Protected Function CloneableClone() As Object Implements ICloneable.Clone
            Dim setting As New ExcelTemplateSetting

            setting.Name = Me.Name
            setting.BookList = New List(Of ExcelBookSetting)
            For Each book As ExcelBookSetting In Me.BookList
                setting.BookList.Add(book.Clone)
            Next

            Return setting
        End Function
    End Class

End Namespace
