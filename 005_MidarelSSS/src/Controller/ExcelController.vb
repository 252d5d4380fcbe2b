' Fills spreadsheet report templates through SpreadsheetGear: a workbook is opened or created, a
' template sheet is chosen, cloned into named output sheets, filled with values, number formats,
' colours and pictures, then saved or printed. All cell methods act on _worksheet, the current
' sheet, which ExcelOpen, BaseSheetCopy, SheetCopy and GetSheet move; _copySheet holds the
' template that GetBaseSheet picks for BaseSheetCopy. ExcelOpen (or GetSheet) must run before any
' cell call, because the constructor leaves _worksheet unset. Methods take (column, row) but pass
' them to Cells(row, column), whose indices are zero-based.
Imports SpreadsheetGear
Imports SpreadsheetGear.Windows.Forms
Imports Midarel.SSS.Entity.OutputFileGroup

Namespace Controller
    Public Class ExcelController
        Implements IDisposable

        Const BaseSheetName As String = "BASE"

        Dim _workbook As IWorkbook
        Dim _sheets As IWorksheets
        ''' <summary>
        ''' Current sheet; every value, format, image, header and alignment call writes here.
        ''' </summary>
        Dim _worksheet As IWorksheet
        ''' <summary>
        ''' Template that BaseSheetCopy clones; only GetBaseSheet sets it.
        ''' </summary>
        Dim _copySheet As IWorksheet

#Region "初期設定"
        ''' <summary>
        ''' Starts with an empty workbook but no current sheet.
        ''' </summary>
        Public Sub New()
            '初期設定
            _workbook = Factory.GetWorkbook()
            _sheets = _workbook.Worksheets()
        End Sub

#End Region

        Public Sub ExcelOpen(ByVal fileName As String)
            ExcelOpen(fileName, False)
        End Sub

        ''' <summary>
        ''' With createNewFile True the file name is ignored and a fresh workbook is used; either
        ''' way the first sheet becomes current and the previous workbook references are simply
        ''' replaced.
        ''' </summary>
        Public Sub ExcelOpen(ByVal fileName As String, ByVal createNewFile As Boolean)
            If createNewFile Then
                _workbook = Factory.GetWorkbook()
                _sheets = _workbook.Worksheets()
                _worksheet = _sheets(0)
            Else
                _workbook = Factory.GetWorkbook(fileName)
                _sheets = _workbook.Worksheets()
                _worksheet = _sheets(0)
            End If
        End Sub

#Region "Save"
        ''' <summary>
        ''' Saves in Excel8, the Excel 97-2003 .xls format; only a sheet literally named BASE is
        ''' removed, so a template found under its own name stays in the output.
        ''' </summary>
        Public Sub ExcelSave(ByVal fileName As String)
            If _sheets(BaseSheetName) IsNot Nothing Then
                _sheets(BaseSheetName).Delete()
            End If
            _workbook.SaveAs(fileName, SpreadsheetGear.FileFormat.Excel8)

        End Sub

        Public Sub ExcelSave(ByVal fileName As String, ByVal iPackage As SpreadsheetGear.FileFormat)
            If _sheets(BaseSheetName) IsNot Nothing Then
                _sheets(BaseSheetName).Delete()
            End If
            _workbook.SaveAs(fileName, iPackage)
        End Sub
#End Region


#Region "シート操作"
        ''' <summary>
        ''' A missing template yields a blank sheet named BASE, so later copies come out empty and
        ''' the placeholder is dropped on save; an existing template is used in place and remains in
        ''' the workbook.
        ''' </summary>
        Public Sub GetBaseSheet(ByVal sheetName As String)
            If _sheets(sheetName) Is Nothing Then
                _copySheet = _sheets.Add()
                _copySheet.Name = BaseSheetName
            Else
                _copySheet = _sheets(sheetName)
            End If
        End Sub

        ''' <summary>
        ''' The indexer returns Nothing for an unknown name, so the name must exist for Delete to
        ''' succeed.
        ''' </summary>
        Public Sub DeleteSheet(ByVal sheetName As String)
            _sheets(sheetName).Delete()
        End Sub

        Public Sub ChangeSheetName(ByVal newName As String)
            ' Excel limits sheet names to 31 characters; a 40-character name keeps only its first
            ' 31. Only the current sheet is renamed.
            If (newName.Length > 31) Then
                newName = newName.Substring(0, 31)
            End If
            _worksheet.Name = newName

        End Sub

        '引数に渡されたシートを、新しいシートとしてコピー
        Public Sub BaseSheetCopy(ByVal sheetName As String)

            ' A placeholder with the target name is added first so SheetCopy has a position and a
            ' name to take over; the clone then replaces it and becomes current.
            _worksheet = _sheets.Add()
            _worksheet.Name = sheetName

            SheetCopy(_copySheet.Name, sheetName)
        End Sub

        Public Sub SheetCopy(ByVal base As String, ByVal target As String)
            Dim baseSheet As IWorksheet = _sheets(base)
            Dim targetSheet As IWorksheet = _sheets(target)

            ' CopyAfter puts the clone directly behind the target sheet, which is what lets the
            ' clone inherit the target's index below.
            baseSheet.CopyAfter(targetSheet)

            ' The index must be read before Delete. Example: target at index 3, clone at 4; after
            ' the delete the clone slides to 3 and takes the now free target name.
            Dim idx As Integer = targetSheet.Index
            targetSheet.Delete()

            _sheets(idx).Name = target
            _worksheet = _sheets(target)
        End Sub

        ''' <summary>
        ''' An unknown name returns False and leaves the current sheet unchanged.
        ''' </summary>
        Public Function GetSheet(ByVal sheetName As String) As Boolean
            If _sheets(sheetName) IsNot Nothing Then
                _worksheet = _sheets(sheetName)
                Return True
            Else
                Return False
            End If
        End Function


#End Region

#Region "編集領域"

        Public Sub SetValue(ByVal col As Integer, ByVal row As Integer, ByVal value As Object)
            _worksheet.Cells(row, col).Value = value
        End Sub

        Public Sub SetValue(ByVal col As Integer, ByVal row As Integer, ByVal value As Object, ByVal replace As Boolean)

            If replace Then
                ' The cell's current text is used as a composite format: a cell holding "Total:
                ' {0}" with value 5 becomes "Total: 5". Literal braces in the cell must be doubled
                ' or String.Format rejects the format.
                Dim format As String = Me.GetValue(col, row).ToString
                SetValue(col, row, String.Format(format, value))
            Else
                SetValue(col, row, value)
            End If
        End Sub

        ''' <summary>
        ''' Writes the value, then applies a thousands-separated format with digit decimal places.
        ''' </summary>
        Public Sub SetValue(ByVal col As Integer, ByVal row As Integer, ByVal value As Object, _
                            ByVal digit As Integer)
            SetValue(col, row, value)
            SetDigitFormat(col, row, digit)
        End Sub

        Public Sub SetValue(ByVal col As Integer, ByVal row As Integer, ByVal value As Object, _
                            ByVal digit As Integer, ByVal currency As String)
            SetValue(col, row, value)
            SetDigitFormat(col, row, digit, currency)
        End Sub

        ''' <summary>
        ''' Argument order here is row then column, unlike SetValue; the array runs down one column,
        ''' so startRow 2 with three items fills rows 2, 3 and 4.
        ''' </summary>
        Public Sub SetValues(ByVal startRow As Integer, ByVal column As Integer, ByVal value As String())
            For iCount As Integer = 0 To value.Length - 1
                _worksheet.Cells(iCount + startRow, column).Value = value(iCount)
            Next
        End Sub

        Public Function GetValue(ByVal col As Integer, ByVal row As Integer) As Object
            Return _worksheet.Cells(row, col).Value
        End Function

        Public Function GetValues(ByVal startRow As Integer, ByVal rowCount As Integer _
                                  , ByVal startColumn As Integer, ByVal columnCount As Integer) As Object
            ' The result is a two-dimensional array indexed (row offset, column offset) returned
            ' as Object, so callers must cast it; a count of 0 gives an empty dimension and no
            ' reads.
            Dim arrValues(rowCount - 1, columnCount - 1) As Object

            For iCounter As Integer = 0 To arrValues.GetLength(1) - 1
                For SubCounter As Integer = 0 To arrValues.GetLength(0) - 1
                    arrValues(SubCounter, iCounter) = _worksheet.Cells(startRow + SubCounter, startColumn + iCounter).Value
                Next
            Next
            Return arrValues
        End Function

        Public Sub SetImage(ByVal cellSetting As ExcelCellSetting, ByVal image As System.Drawing.Image)
            ' ExcelCellSetting positions are one-based and converted to the zero-based indices the
            ' sheet uses; its width and height become the fitting box.
            SetImage(cellSetting.Column - 1, cellSetting.Row - 1, CSng(cellSetting.SetWidth), CSng(cellSetting.SetHeight), False, image)
        End Sub

        Public Sub SetImage(ByVal cellSetting As ExcelCellSetting, ByVal aspect As Boolean, ByVal image As System.Drawing.Image)
            SetImage(cellSetting.Column - 1, cellSetting.Row - 1, CSng(cellSetting.SetWidth), CSng(cellSetting.SetHeight), aspect, image)
        End Sub

        Public Sub SetImage(ByVal col As Integer, ByVal row As Integer, ByVal image As System.Drawing.Image)

            ' The box equals the picture's own size, so the non-aspect branch takes its "image at
            ' least as large" paths and the picture is inset by one pixel and narrowed by the
            ' 0.958 factor.
            SetImage(col, row, CSng(image.Width), CSng(image.Height), False, image)
        End Sub

        Public Sub SetImage(ByVal col As Integer, ByVal row As Integer, ByVal width As Double, ByVal height As Double, ByVal image As System.Drawing.Image)

            SetImage(col, row, CSng(width), CSng(height), False, image)
        End Sub

        ''' <summary>
        ''' The box width and height are in pixels; every size and offset is turned into points as
        ''' pixels * 72 / resolution, so 100 px at 96 dpi gives 75 pt. The picture is placed
        ''' relative to the top-left of the given cell.
        ''' </summary>
        Public Sub SetImage(ByVal col As Integer, ByVal row As Integer, ByVal width As Single, ByVal height As Single, ByVal aspect As Boolean, ByVal image As System.Drawing.Image)

            ' A new Bitmap has the screen's resolution, but 0 under mono's libgdiplus.
            If image.HorizontalResolution = 0 Then DirectCast(image, System.Drawing.Bitmap).SetResolution(96, 96)
            '画像を取得
            Dim imageConverter As System.Drawing.ImageConverter = New System.Drawing.ImageConverter()
            ' AddPicture takes encoded image bytes, so the image is serialized first.
            Dim imageByte As Byte() = CType(imageConverter.ConvertTo(image, GetType(Byte())), Byte())
            '位置
            Dim windowInfo As IWorksheetWindowInfo = _worksheet.WindowInfo
            ' Points from the sheet origin to the cell's left and top edges, the base the offsets
            ' below are added to.
            Dim leftPosition As Single = CSng(windowInfo.ColumnToPoints(col))
            Dim topPosition As Single = CSng(windowInfo.RowToPoints(row))
            '大きさ
            Dim setWidth As Single = image.Width
            Dim setHight As Single = image.Height
            Dim dotParInch As Single = 72.0F
            ' Shrink factor applied to the horizontal fit only.
            Dim fromPaintPercentage As Single = 0.958F
            ' Both scale factors are computed and the smaller wins, so the picture fits both ways.
            ' Example: box 201x101, image 400x100: hrh = 200*0.958/400 = 0.479, vrh = 1, so
            ' 191.6x47.9 px, inset 1 px from the left and moved down (101-47.9)/2 = 26.55 px.
            If aspect Then
                '縦横比を変更せず、最大幅を保持
                Dim hrh As Single = (width - 1) * fromPaintPercentage / image.Width
                Dim vrh As Single = (height - 1) / image.Height
                ' Width-limited case: pinned one pixel from the left, centred vertically.
                If hrh < vrh Then
                    Dim tw As Single = CSng(image.Width * hrh)
                    Dim th As Single = CSng(image.Height * hrh)
                    '位置
                    'リサイズ後の位置 ＝【セル終点位置座標】-（【リサイズ後大きさ】*72/解像度）
                    leftPosition += 1 * dotParInch / image.HorizontalResolution
                    setWidth = tw * dotParInch / image.HorizontalResolution
                    topPosition += CSng((height - th) / 2) * dotParInch / image.VerticalResolution
                    setHight = th * dotParInch / image.VerticalResolution
                Else
                    ' Height-limited case: centred horizontally, pinned one pixel from the top.
                    Dim tw As Single = CSng(image.Width * vrh)
                    Dim th As Single = CSng(image.Height * vrh)
                    '位置
                    leftPosition += CSng((width - tw) / 2) * dotParInch / image.HorizontalResolution
                    setWidth = tw * dotParInch / image.HorizontalResolution
                    topPosition += 1 * dotParInch / image.VerticalResolution
                    setHight = th * dotParInch / image.VerticalResolution
                End If
            Else
                ' Each axis is handled alone, so the picture can be stretched out of proportion.
                ' An axis at least as big as the box shrinks to the box minus one pixel (width
                ' also times 0.958); a smaller one keeps its size and is centred, e.g. an 80 px
                ' image in a 120 px box moves 20 px, 15 pt at 96 dpi.
                If image.Width >= width Then
                    leftPosition += 1 * dotParInch / image.HorizontalResolution
                    setWidth = (width - 1) * dotParInch * fromPaintPercentage / image.HorizontalResolution
                Else
                    leftPosition += CSng((width - image.Width) / 2) * dotParInch / image.HorizontalResolution
                    setWidth = image.Width * dotParInch / image.HorizontalResolution
                End If
                If image.Height >= height Then
                    topPosition += 1 * dotParInch / image.VerticalResolution
                    setHight = (height - 1) * dotParInch / image.VerticalResolution
                Else
                    topPosition += CSng((height - image.Height) / 2) * dotParInch / image.VerticalResolution
                    setHight = image.Height * dotParInch / image.VerticalResolution
                End If

            End If

            Dim shape As SpreadsheetGear.Shapes.IShape = _worksheet.Shapes.AddPicture(imageByte, leftPosition, topPosition, setWidth, setHight)
            ' Locks the ratio only for later resizing in Excel; the size just computed is kept.
            shape.LockAspectRatio = True
            shape.Line.Visible = False

        End Sub

        Public Sub SetBackColor(ByVal col As Integer, ByVal row As Integer, ByVal setColor As Drawing.Color)
            '編集領域の背景色を設定
            Dim cell As IRange = _worksheet.Cells(row, col)

            ' Color and PatternColor both get the same ARGB value, alpha included, so the solid
            ' fill is one colour.
            With cell.Interior
                .Pattern = SpreadsheetGear.Pattern.Solid
                .Color = SpreadsheetGear.Color.FromArgb(setColor.ToArgb)
                .PatternColor = SpreadsheetGear.Color.FromArgb(setColor.ToArgb)
            End With

            ' Every coloured cell also gets a thin border on all four edges.
            cell.Borders(BordersIndex.EdgeTop).Weight = BorderWeight.Thin
            cell.Borders(BordersIndex.EdgeBottom).Weight = BorderWeight.Thin
            cell.Borders(BordersIndex.EdgeLeft).Weight = BorderWeight.Thin
            cell.Borders(BordersIndex.EdgeRight).Weight = BorderWeight.Thin

        End Sub

        Public Sub SetDigitFormat(ByVal col As Integer, ByVal row As Integer, ByVal digit As Integer)
            SetDigitFormat(col, row, digit, String.Empty)
        End Sub

        ''' <summary>
        ''' Builds "#,##0" plus ".00…" for digit above 0; digit 2 with currency "USD" gives "USD"
        ''' #,##0.00 with the code quoted. Zero or negative digit gives no decimals.
        ''' </summary>
        Public Sub SetDigitFormat(ByVal col As Integer, ByVal row As Integer, _
                                  ByVal digit As Integer, ByVal currency As String)
            '編集範囲の設定値を書き込み
            Dim fmt As String = String.Empty
            Dim strCurrentFormat As String = String.Empty
            Dim accountFormat As String = String.Empty

            Dim odjRange As IRange = _worksheet.Cells(row, col)

            '会計形式かを確認
            If (odjRange.NumberFormat.EndsWith("_ ", StringComparison.Ordinal)) Then
                accountFormat = "_ "
            End If

            Dim ns As Char = Convert.ToChar(System.Globalization.NumberFormatInfo.CurrentInfo.NumberGroupSeparator)
            Dim dp As Char = Convert.ToChar(System.Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator)
            If digit > 0 Then
                fmt = String.Format(".{0}", New String("0"c, digit))
            End If

            'もし通貨表示だったら追加
            If Not String.IsNullOrEmpty(currency) Then
                strCurrentFormat = String.Format("""{0}"" ", currency)
            End If

            strCurrentFormat += String.Format("#,##0{0}", fmt)
            odjRange.NumberFormat = String.Format("{0}{1}", strCurrentFormat, accountFormat)

        End Sub

        ''' <summary>
        ''' Horizontal alignment of one cell of the current sheet, with (column, row) arguments.
        ''' </summary>
        Public Sub SetCenterPosition(ByVal column As Integer, ByVal row As Integer)
            _worksheet.Cells(row, column).HorizontalAlignment = SpreadsheetGear.HAlign.Center
        End Sub

        Public Sub SetLeftPosition(ByVal column As Integer, ByVal row As Integer)
            _worksheet.Cells(row, column).HorizontalAlignment = SpreadsheetGear.HAlign.Left
        End Sub

        Public Sub SetRightPosition(ByVal column As Integer, ByVal row As Integer)
            _worksheet.Cells(row, column).HorizontalAlignment = SpreadsheetGear.HAlign.Right
        End Sub

        ''' <summary>
        ''' Copies the given columns of a row onto the row just below it, e.g. columns 1-3 of row 5
        ''' onto row 6.
        ''' </summary>
        Public Sub GetCopyCell(ByVal startColumn As Integer, ByVal endColumn As Integer, ByVal row As Integer)
            GetCopyCell(startColumn, endColumn, row, row + 1)
        End Sub

        Public Sub GetCopyCell(ByVal startColumn As Integer, ByVal endColumn As Integer, ByVal row As Integer, ByVal targetRow As Integer)
            '空白行にセルをコピー
            For i As Integer = startColumn To endColumn
                Dim sourceCell As IRange = _worksheet.Cells(row, i)
                Dim targetCell As IRange = _worksheet.Cells(targetRow, i)

                '格納されている値
                Dim value As Object = targetCell.Value
                sourceCell.Copy(targetCell)
                targetCell.Value = value

            Next
        End Sub

        Public Sub SetHeader(ByVal headerString As String)
            ' Excel header codes: &L opens the left section, &G inserts the header picture and &R
            ' opens the right section holding the text.
            _worksheet.PageSetup.RightHeader = String.Format("&L&G&R{0}", headerString)
        End Sub

#End Region

#Region "印刷"
        Public Sub Print()
            Me.Print(False)
        End Sub

        Public Sub Print(ByVal preview As Boolean)

            ' A view over the workbook is created for each print call and locked while printing;
            ' Finally releases the lock and disposes the view even when printing fails.
            Dim _viewer As New WorkbookView(_workbook)
            Try

                _viewer.GetLock()
                If preview = True Then
                    ' Every sheet of the report, not only the template's active one.
                    _viewer.PrintPreview(SpreadsheetGear.Printing.PrintWhat.Workbook)
                Else
                    '警告を出さずそのままプリント
                    _viewer.Print(SpreadsheetGear.Printing.PrintWhat.Workbook, False)
                End If
            Finally
                _viewer.ReleaseLock()
                _viewer.Dispose()
            End Try

        End Sub
#End Region

#Region "IDisposable Support"
        ' 重複する呼び出しを検出するには
        Private disposedValue As Boolean = False

        ' IDisposable
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            ' Only drops references to the workbook and sheets; disposedValue makes repeat calls
            ' do nothing.
            If Not Me.disposedValue Then
                _worksheet = Nothing
                _copySheet = Nothing
                _sheets = Nothing
                _workbook = Nothing
            End If
            Me.disposedValue = True
        End Sub


        ' このコードは、破棄可能なパターンを正しく実装できるように Visual Basic によって追加されました。
        Public Sub Dispose() Implements IDisposable.Dispose
            ' このコードを変更しないでください。クリーンアップ コードを上の Dispose(ByVal disposing As Boolean) に記述します。
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
#End Region

    End Class

End Namespace
