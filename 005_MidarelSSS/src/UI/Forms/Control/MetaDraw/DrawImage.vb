' Builds an equipment diagram on a MetaDraw control from drawing parts, showing only the parts the
' equipment uses. The constructor reads the unit list and the sorted part collection, starts the
' canvas at 10x10 and hooks hover events. The first Draw loads the base image and each part's
' image as hidden picture objects, registered by name in _objectList. Later calls hide every
' object and show the base again. Each Draw then shows the parts used by the equipment, gathers
' tooltip lines per part and adds linked extended texts. SaveDrawImage removes the objects that
' are still hidden before writing the picture.
Imports BTIS.MetaDraw
Imports Midarel.SSS.Extensions
Imports Midarel.SSS.Entity.ProjectGroup
Imports Midarel.SSS.Manager
Imports VALRIVIA.Framework.Util

Namespace UI.Forms.Control.MetaDraw

    Public Class DrawImage

#Region "Field"

        ''' <summary>
        ''' オブジェクト名称
        ''' </summary>
        ''' <remarks></remarks>
        Private Const ObjectName As String = "NAME"

        ''' <summary>
        ''' 拡張テキスト
        ''' </summary>
        Private Const ExtendText As String = "ExTEXT00"

        Private _equipment As Midarel.SSS.Entity.ProjectGroup.EquipmentInformationEntity
        Private _drawArea As BTIS.MetaDraw.MetaDraw
        Private _unitList As UnitListEntity
        Private _drawUnits As DrawUnitCollection
        ''' <summary>
        ''' Holds every part by name, including parts with no image file. DrawVisibleChange indexes
        ''' it directly, so it needs every name it receives to be registered here.
        ''' </summary>
        Private _objectList As Dictionary(Of String, DrawUnitEntity) = New Dictionary(Of String, DrawUnitEntity)
        Private _metaDirectory As String
        Private _baseImageID As String
        Private _transparentColor As Color
        ''' <summary>
        ''' Set after the first InitizalizeDraw so images are loaded into the control only once per
        ''' instance.
        ''' </summary>
        Private _initializedDraw As Boolean = False
        Private _tooltip As ToolTip = New ToolTip
        ''' <summary>
        ''' Part name mapped to the IO unit names shown in its tooltip; cleared and rebuilt on every
        ''' Draw.
        ''' </summary>
        Private _toolTipItem As Dictionary(Of String, List(Of String)) = New Dictionary(Of String, List(Of String))
#End Region

#Region "Public Property"

#Region "2台目リモコン座標"

        ''' <summary>
        ''' 2台目リモコン座標（直接）
        ''' </summary>
        Private _secondRemotes() As DrawUnitEntity

        ''' <summary>
        ''' 2台目リモコン座標
        ''' </summary>
        Private ReadOnly Property SecondRemotes() As IEnumerable(Of DrawUnitEntity)
            Get

                ' Computed once on first access and cached, so later changes to _unitList are not
                ' seen.
                If (Me._secondRemotes Is Nothing) Then

                    ' Maps each other-unit of type Remote to its part, drops IDs with no part, and
                    ' removes duplicates. Two remotes that resolve to the same part give one
                    ' entry.
                    Me._secondRemotes = (From x In _unitList.OtherUnits
                                        Where x.OtherUnitType = OtherUnitTypes.Remote
                                        Select _drawUnits.GetDrawUnit(x.UnitID)).
                                        Where(Function(x) x IsNot Nothing).
                                        Distinct.
                                        ToArray()
                End If

                Return Me._secondRemotes

            End Get
        End Property

#End Region
#End Region

        ''' <summary>
        ''' 描画処理クラス
        ''' </summary>
        ''' <param name="equipment"></param>
        ''' <remarks></remarks>
        Public Sub New(ByVal equipment As EquipmentInformationEntity)
            Me.New(equipment, New BTIS.MetaDraw.MetaDraw)
        End Sub

        ''' <summary>
        ''' 描画処理クラス
        ''' </summary>
        ''' <param name="equipment"></param>
        ''' <param name="metaDraw"></param>
        ''' <remarks></remarks>
        Public Sub New(ByVal equipment As EquipmentInformationEntity, ByVal metaDraw As BTIS.MetaDraw.MetaDraw)
            Me._equipment = equipment
            Me._drawArea = metaDraw
            Me._transparentColor = Color.Magenta
            Me._metaDirectory = AppUtils.GetAppSetting("MetaDirectory")
            Me._baseImageID = AppUtils.GetAppSetting("SystemBaseImage")

            ' Each instance reads the unit list and the parts from their files. Sorting fixes the
            ' order in which InitizalizeDraw adds picture objects.
            Dim unitMgr As New UnitManager(String.Empty)
            unitMgr.Read()
            Me._unitList = unitMgr.UnitList
            Dim drawUnitMgr As New DrawUnitManager()
            drawUnitMgr.Read()
            Me._drawUnits = drawUnitMgr.DrawUnits
            Me._drawUnits.DrawUnits.Sort()
            ' The canvas starts at 10x10; DrawImage then enlarges it to the largest loaded image.
            Me.SetHeight(10)
            Me.SetWidth(10)
            Me._drawArea.ScaleUnits = BTIS.MetaDraw.ScaleUnits.UseUnits
            Me._drawArea.PictureOptions = PictureFlags.IgnorePrintClr + PictureFlags.UseBorderColor
            Me._drawArea.PicBorderColor = Color.White
            ' Hover events over hot spots drive the tooltip; HotSpots must be on for OnHotSpot to
            ' be raised.
            AddHandler Me._drawArea.OnHotSpot, AddressOf Me.OnHotSpot
            Me._drawArea.HotSpots = True
        End Sub

        ''' <summary>
        ''' マウスのホバー時にツールチップ表示を行う
        ''' </summary>
        ''' <param name="sender">イベント元</param>
        ''' <param name="e">イベント</param>
        ''' <remarks></remarks>
        Private Sub OnHotSpot(ByVal sender As Object, ByVal e As HotSpotEventArgs)

            Select Case e.State
                Case HotSpot.State_Over
                    If Me._drawArea.ObjectsHitTest(e.X, e.Y) > 0 Then
                        Dim name As String = Me._drawArea.ObjTags(ObjectName).ToString()
                        ' Names with no entry show nothing. These include parts without a checked
                        ' IO entry and text objects, which are tagged with their text.
                        If Not String.IsNullOrEmpty(name) AndAlso Me._toolTipItem.ContainsKey(name) Then
                            Dim list As List(Of String) = Me._toolTipItem(name)
                            ' Each IO unit mapped to the part gives one line. For example, two IO
                            ' entries on the same part give a two-line tooltip.
                            Me._tooltip.Show(String.Join(vbCrLf, list.ToArray), Me._drawArea, e.X, e.Y)
                        End If
                    End If
                Case HotSpot.State_Away
                    Me._tooltip.Hide(Me._drawArea)
            End Select
        End Sub

        ''' <summary>
        ''' 再描画処理
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Reflesh()
            ' Redraw and events are suppressed across both zoom and drawing. Draw also suppresses
            ' and restores them itself, and the Finally block turns them back on even if drawing
            ' throws.
            Try
                '再描画禁止
                Me._drawArea.Redraw = False
                Me._drawArea.EventMask = BTIS.MetaDraw.EventMasks.None
                Me.SetZoom()
                Me.Draw()
            Finally
                '再描画許可
                Me._drawArea.Redraw = True
                ' Negating None sets every mask bit, enabling all events again.
                Me._drawArea.EventMask = Not (BTIS.MetaDraw.EventMasks.None)
            End Try
        End Sub

        ''' <summary>
        ''' 描画処理
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Draw()

            Try
                '再描画禁止
                Me._drawArea.Redraw = False
                Me._drawArea.EventMask = BTIS.MetaDraw.EventMasks.None
                ' Editing is enabled only while objects are added and changed; the Finally block
                ' resets it to EditNone.
                Me._drawArea.EditMode = EditMode.Edit_Pic + EditMode.EnableRotate

                ' Must run before any visibility change, because it creates the objects and the
                ' _objectList entries that DrawVisibleChange needs.
                Me.InitizalizeDraw()

                '2011/03/08 ToolTipItem初期化
                Me._toolTipItem.Clear()

                ' Checked local supply devices only make their part visible; they add no tooltip
                ' lines.
                For Each localSupplyDevice As LocalSupplyDevice In Me._equipment.LocalSupplyDevices
                    If (localSupplyDevice.UseCheck = True) Then
                        Dim u As DrawUnitEntity = Me._drawUnits.GetDrawUnit(localSupplyDevice.UnitID)
                        If u IsNot Nothing Then
                            Me.DrawVisibleChange(u.Name, True)
                        End If
                    End If
                Next

                For Each io As IoEntity In Me._equipment.IoList
                    If (io.UseCheck) Then
                        Dim u As DrawUnitEntity = Me._drawUnits.GetDrawUnit(io.UnitID)
                        If u IsNot Nothing Then
                            Me.DrawVisibleChange(u.Name, True)
                            ' Tooltip lines come only from checked IO entries with a matching
                            ' part.
                            Me.SetToolTipItem(u.Name, io.UnitName)
                        End If

                    End If
                Next io

                '2台目リモコン（直接）座標
                SecondRemotes.Iterate(Sub(x)
                                          ' Visibility is set for every remote part, true only
                                          ' when the second remote is checked and its UnitID is
                                          ' among the part's IDs.
                                          Dim visible As Boolean = Me._equipment.SecondRemote.UseCheck AndAlso x.IDs.Contains(Me._equipment.SecondRemote.UnitID)
                                          Me.DrawVisibleChange(x.Name, visible)
                                      End Sub)


                ' The extended-text part is hidden, which removes its own texts. Each text is then
                ' added by itself if any linked part's object is visible. Exit For stops after the
                ' first visible link, so each text is added at most once.
                Dim unit As DrawUnitEntity = Me._drawUnits.GetDrawUnit(ExtendText)
                If unit IsNot Nothing Then
                    Me.DrawVisibleChange(unit.Name, False)
                    For Each text As DrawTextEntity In unit.Texts
                        For Each id As String In text.LinkID
                            Dim u As DrawUnitEntity = _drawUnits.GetDrawUnit(id)
                            If u Is Nothing Then Continue For
                            ' Making the linked part's object current lets ObjVisible report that
                            ' object's state.
                            Me._drawArea.Current = u.ObjectHandle
                            If Me._drawArea.ObjVisible = True Then
                                Me.DrawText(unit, text)
                                Exit For
                            End If
                        Next
                    Next

                End If

            Finally
                ' Restores the control to non-edit, no-scroll and redraw-enabled state whether or
                ' not drawing succeeded.
                Me._drawArea.ScrollMouse = ScrollType.None
                Me._drawArea.EditMode = EditMode.EditNone

                '再描画許可
                Me._drawArea.Redraw = True
                Me._drawArea.EventMask = Not (BTIS.MetaDraw.EventMasks.None)
            End Try
        End Sub

        ''' <summary>
        ''' 描画準備（初回のみ実行）
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub InitizalizeDraw()
            If (Me._initializedDraw) Then
                ' On later calls every registered part is hidden, which also removes its text
                ' objects, before the base image is shown again.
                For Each u As String In Me._objectList.Keys
                    Me.DrawVisibleChange(u, False)
                Next

                Dim unit As DrawUnitEntity = Me._drawUnits.GetDrawUnit(Me._baseImageID)
                Me.DrawVisibleChange(unit.Name, True)

            Else
                ' On the first call, the base image is loaded before the other parts, so it is
                ' added first and sets the initial canvas size.
                Me._objectList.Clear()

                '基本図の描画処理
                Me.DrawBaseImage()

                '追加オブジェクトの描画処理(イメージ)
                For Each drawunit As DrawUnitEntity In Me._drawUnits.DrawUnits
                    ' The base part also appears in this loop, but DrawImage skips it because its
                    ' name is already registered.
                    Me.DrawUnitImage(drawunit)
                Next
                Me._initializedDraw = True
            End If
        End Sub

        ''' <summary>
        ''' 基本図の描画
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub DrawBaseImage()
            ' The "SystemBaseImage" setting must name an existing part; the result is used without
            ' a null check.
            Dim baseImage As DrawUnitEntity = Me._drawUnits.GetDrawUnit(Me._baseImageID)
            Me.DrawImage(baseImage)
            Me.DrawVisibleChange(baseImage.Name, True)
        End Sub

        ''' <summary>
        ''' 部品の描画（イメージ）
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub DrawUnitImage(ByVal draw As DrawUnitEntity)
            ' A part without an image is still registered so its texts can be shown and hidden.
            ' Its ObjectHandle is not assigned here.
            If String.IsNullOrEmpty(draw.ImageFile) Then
                Me._objectList.Add(draw.Name, draw)
            Else
                Me.DrawImage(draw)
            End If
        End Sub

        ''' <summary>
        ''' 画像の描画
        ''' </summary>
        ''' <param name="drawUnit"></param>
        ''' <remarks></remarks>
        Private Sub DrawImage(ByVal drawUnit As DrawUnitEntity)
            ' Names already registered are skipped, so a later part with a duplicate name is not
            ' loaded.
            If Not Me._objectList.ContainsKey(drawUnit.Name) Then
                ' The image file is read from AppPath\MetaDirectory\ImageFile into memory before
                ' decoding.
                Dim img As Image = Image.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(String.Format("{0}\{1}\{2}", AppUtils.GetAppPath(),
                                                                Me._metaDirectory, drawUnit.ImageFile))))
                Me._drawArea.LoadPicture(img, BTIS.MetaDraw.PictureSource.FromFile)

                ' The picture object is placed at the part's position and sized to the image.
                Me._drawArea.AddObject(ObjectTypes.PicObject, New Rectangle(New Point(drawUnit.PositionX, drawUnit.PositionY), img.Size))
                Me._drawArea.ObjTags(ObjectName) = drawUnit.Name
                ' AddObject leaves the new object current, so Current is its handle.
                drawUnit.ObjectHandle = Me._drawArea.Current

                'ObjectHandleでアクセスする代わりにコレクションに保持
                Me._objectList.Add(drawUnit.Name, drawUnit)

                'ObjectHandleでのアクセスを停止するため
                Me._drawArea.ObjVisible = False

                ' Only the image size is compared, not position plus size. For example, a
                ' 1024-high image with OrigHeight 600 gives SetHeight(1024), wherever the image is
                ' placed.
                If Me._drawArea.OrigHeight < img.Height Then
                    Me.SetHeight(img.Height)
                End If

                If Me._drawArea.OrigWidth < img.Width Then
                    Me.SetWidth(img.Width)
                End If

                Me._drawArea.PictureType = 1 Or 16
                Me._drawArea.BackStyle = BackStyle.Transparent
                ' Magenta is used as the background colour together with the transparent back
                ' style.
                Me._drawArea.BackColor = Me._transparentColor
                Me._drawArea.ObjHotSpot = ObjHotSpot.NoConnection
            End If
        End Sub

        ''' <summary>
        ''' 描画単位のテキストの描画
        ''' </summary>
        ''' <param name="drawUnit"></param>
        ''' <param name="drawText"></param>
        ''' <remarks></remarks>
        Private Sub DrawText(ByVal drawUnit As DrawUnitEntity, ByVal drawText As DrawTextEntity)
            ' The text's rectangle takes its origin from the text entity's Point computed from the
            ' part's point, and its size from the text's own Size.
            Me._drawArea.AddObject(ObjectTypes.TextObject, New Rectangle(drawText.Point(drawUnit.Point), drawText.Size))
            ' Text containing CRLF gets different alignment and style values from single-line
            ' text.
            Me._drawArea.TextHAlign = If(drawText.SetText.Contains(vbCrLf), 1, 0)
            Me._drawArea.TextVAlign = 0
            Me._drawArea.TextStyle = If(drawText.SetText.Contains(vbCrLf), 2, 16 Or 32)
            Me._drawArea.LineStyle = LineStyle.Lines
            Me._drawArea.LineWidth = 0
            Me._drawArea.FillStyle = FillStyle.Solid
            Me._drawArea.FontBold = drawText.Font.Bold
            Me._drawArea.TextColor = Color.Black
            Me._drawArea.BackStyle = BackStyle.Transparent
            Me._drawArea.BackColor = Me._transparentColor
            Me._drawArea.Text = drawText.SetText
            Me._drawArea.FontSize = drawText.Font.Size

            ' Text objects are tagged with their own text, not a part name.
            Me._drawArea.ObjTags(ObjectName) = drawText.SetText
            ' The handle is kept so DrawVisibleChange can remove the object later and can tell
            ' whether it exists (non-zero).
            drawText.ObjectHandle = Me._drawArea.Current

            Me._drawArea.ObjHotSpot = ObjHotSpot.NoConnection
        End Sub

        ''' <summary>
        ''' オブジェクトの表示設定
        ''' </summary>
        ''' <param name="name"></param>
        ''' <param name="visible"></param>
        ''' <remarks></remarks>
        Private Sub DrawVisibleChange(ByVal name As String, ByVal visible As Boolean)
            ' Throws if the name was never registered in _objectList.
            Dim draw As DrawUnitEntity = Me._objectList(name)

            ' A handle of 0 means there is no picture object: either an imageless part or one
            ' removed by SaveDrawImage.
            If draw.ObjectHandle <> 0 Then
                Me._drawArea.Current = draw.ObjectHandle
                Me._drawArea.ObjVisible = visible
            End If

            ' Text objects exist only while their part is shown. Showing creates any missing ones,
            ' and hiding removes them and resets the handle to 0, so repeated shows do not
            ' duplicate them.
            For Each text As DrawTextEntity In draw.Texts
                If visible Then
                    If text.ObjectHandle = 0 Then Me.DrawText(draw, text)
                Else
                    If text.ObjectHandle <> 0 Then
                        Me._drawArea.RemoveObject(text.ObjectHandle)
                        text.ObjectHandle = 0
                    End If
                End If
            Next
        End Sub


        ''' <summary>
        ''' 描画した図面を画像ファイル（bmp形式）に出力
        ''' </summary>
        ''' <param name="path">出力画像パス</param>
        ''' <remarks></remarks>
        Public Sub SaveDrawImage(ByVal path As String)
            ' Hidden picture objects are removed before saving. Those parts cannot be shown again
            ' by this instance, because DrawImage skips names already in _objectList.
            Me.SaveDrawImage()
            Me._drawArea.SavePicture(path)
        End Sub

        ''' <summary>
        ''' 描画した図面を画像ファイル（bmp形式）に出力
        ''' </summary>
        ''' <param name="stream">出力ストリーム</param>
        ''' <remarks></remarks>
        Public Sub SaveDrawImage(ByVal stream As IO.Stream)
            Me.SaveDrawImage()
            Me._drawArea.SavePicture(stream)
        End Sub

        ''' <summary>
        ''' 保存前処理
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub SaveDrawImage()

            ' Only objects still hidden are removed; visible ones and their texts stay in the
            ' saved picture.
            For Each draw As DrawUnitEntity In Me._objectList.Values
                If draw.ObjectHandle <> 0 Then
                    Me._drawArea.Current = draw.ObjectHandle
                    If Me._drawArea.ObjVisible = False Then
                        Me._drawArea.RemoveObject(draw.ObjectHandle)
                        draw.ObjectHandle = 0
                    End If
                End If
            Next
        End Sub

        ''' <summary>
        ''' 高さの設定
        ''' </summary>
        ''' <param name="height"></param>
        ''' <remarks></remarks>
        Private Sub SetHeight(ByVal height As Integer)
            Try
                ' Clamps to at least 1; for example, 0 becomes 1.
                Dim oh As Single = Math.Max(height, 1)
                Me._drawArea.OrigHeight = oh
                Me._drawArea.PicYSize = Me._drawArea.OrigHeight
                Me._drawArea.PicHeight = Convert.ToInt32(Me._drawArea.OrigHeight)
                ' Any exception from the control while resizing or zooming is ignored, leaving the
                ' previous size in effect.
                Me.SetZoom()
            Catch
            End Try
        End Sub

        ''' <summary>
        ''' 幅の設定
        ''' </summary>
        ''' <param name="width"></param>
        ''' <remarks></remarks>
        Private Sub SetWidth(ByVal width As Integer)
            Try
                Dim ow As Single = Math.Max(width, 1)
                Me._drawArea.OrigWidth = ow
                Me._drawArea.PicXSize = Me._drawArea.OrigWidth
                Me._drawArea.PicWidth = Convert.ToInt32(Me._drawArea.OrigWidth)
                Me.SetZoom()
            Catch
            End Try
        End Sub

        ''' <summary>
        ''' ズーム
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub SetZoom()
            ' The margin is 1% of the client size. For example, client 500x800 and original
            ' 1000x1000 give zv = 500/1005 ≈ 0.497 and zh = 800/1008 ≈ 0.794. The smaller one,
            ' 0.497, is used so the whole picture fits.
            Dim verticalInterval As Single = Me._drawArea.ClientHeight / 100.0F  '1文字分
            Dim horizontalInterval As Single = Me._drawArea.ClientWidth / 100.0F '1文字分

            Dim zv As Single = Convert.ToSingle(Me._drawArea.ClientHeight / (Me._drawArea.OrigHeight + verticalInterval))
            Dim zh As Single = Convert.ToSingle(Me._drawArea.ClientWidth / (Me._drawArea.OrigWidth + horizontalInterval))

            Dim z As Single = Math.Min(zv, zh)
            Me._drawArea.AutoScale = BTIS.MetaDraw.AutoScaleMode.Redraw
            Me._drawArea.AutoScale = BTIS.MetaDraw.AutoScaleMode.EditOnly

            Me._drawArea.ZoomFactor = z

            'センタリング
            Me._drawArea.PicXOfs = (Me._drawArea.PicXSize - Me._drawArea.ClientWidth) / 2.0F
            Me._drawArea.PicYOfs = (Me._drawArea.PicYSize - Me._drawArea.ClientHeight) / 2.0F
        End Sub

        ''' <summary>
        ''' ツールチップ追加格納
        ''' </summary>
        ''' <param name="key">ツールチップの追加先</param>
        ''' <param name="name">ツールチップに表示する文字列</param>
        ''' <remarks></remarks>
        Private Sub SetToolTipItem(key As String, name As String)
            ' A list is created on the first line for a key; later lines for that key are appended
            ' in call order.
            If Not Me._toolTipItem.ContainsKey(key) Then
                Me._toolTipItem.Add(key, New List(Of String))
            End If
            Me._toolTipItem(key).Add(name)
        End Sub
    End Class

End Namespace
