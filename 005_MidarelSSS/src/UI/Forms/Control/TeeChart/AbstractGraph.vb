' Base class for the TeeChart graphs. The constructor stores the chart control, the title, and the
' settings, project and calculation entities that subclasses read while drawing. It then looks up
' a font name in a style XML file and applies it to the header, legend and axis text. Callers use
' one of the DrawGraphArea overloads, which reset the title and series, apply common legend and
' axis settings, and then call the subclass's DrawGraph. Subclasses therefore add their series
' inside DrawGraph, and any axis settings they make there win over the shared defaults.
Imports System.IO
Imports Steema.TeeChart.Drawing
Imports VALRIVIA.Framework.UI.Forms.Control
Imports VALRIVIA.Framework.Serialization
Imports VALRIVIA.Framework.Util
Imports VALRIVIA.Framework.Globalization
Imports VALRIVIA.Framework.Globalization.Localizer
Imports Midarel.SSS.Entity.SettingGroup
Imports Midarel.SSS.Entity.CalculationGroup
Imports Midarel.SSS.Entity.ProjectGroup
Imports Midarel.SSS.Manager
Imports Midarel.SSS.Common

Namespace UI.Forms.Control.TeeChart
    Public MustInherit Class AbstractGraph
#Region "フィールド定義"
        ''' <summary>
        ''' Colours subclasses use to tell heating values from cooling values when both appear in
        ''' one graph.
        ''' </summary>
        Protected HeatingColor As Color = Color.Red
        Protected CoolingColor As Color = Color.Blue
        '''	<summary>
        '''	グラフに表示する文字のフォント名
        '''	</summary>
        Private _fontName As String
        '''	<summary>
        '''	グラフ名
        '''	</summary>
        Private _graphName As String
#End Region

#Region "プロパティ定義"

        ''' <summary>
        ''' The chart that every method reads and writes; the constructor sets it before the font
        ''' setup uses it.
        ''' </summary>
        Protected Property GraphArea As Steema.TeeChart.TChart

        ''' <summary>
        ''' Holds the font chosen from the style file, or Nothing when no matching style gives a
        ''' non-empty name; the value is assigned to the chart fonts either way.
        ''' </summary>
        Protected ReadOnly Property FontName As String
            Get
                Return _fontName
            End Get
        End Property

        Protected Property Settings As SettingEntity

        Protected Property CountryInformation As CountryInformationEntity
        Protected Property CityInformation As CityInformationEntity
        Protected Property Standard As StandardEntity
        Protected Property RunInformation As EquipmentSelectionConditionsEntity
        Protected Property WaterTemperature As WaterTemperatureCollection
        Protected Property UnitCost As EquipmentInformationEntity
        Protected Property Calculation As CalculationManager

        Protected Property UnitSetting As UnitSettingEntity
        Protected Property DisplayItems As ResourceEntity
#End Region

#Region "コンストラクタ"

        ''' <summary>
        ''' This overload takes the selection conditions, the equipment information and the unit
        ''' setting from the project entity, so project must not be Nothing.
        ''' </summary>
        Public Sub New(area As Steema.TeeChart.TChart, name As String, setting As SettingEntity, country As CountryInformationEntity, city As CityInformationEntity, standard As StandardEntity, water As WaterTemperatureCollection, project As ProjectFileEntity, calc As CalculationManager, displayItems As ResourceEntity)
            Me.New(area, name, setting, country, city, standard, project.EquipmentSelectionConditionsEntity, water, project.EquipmentInformationEntity, calc, project.UnitSetting, displayItems)
        End Sub

        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        ''' <param name="area">グラフを表示するエリア</param>
        ''' <param name="name">グラフのタイトル</param>
        ''' <remarks></remarks>
        Public Sub New(area As Steema.TeeChart.TChart, name As String, setting As SettingEntity, country As CountryInformationEntity, city As CityInformationEntity, standardEntity As StandardEntity, run As EquipmentSelectionConditionsEntity, water As WaterTemperatureCollection, unit As EquipmentInformationEntity, calc As CalculationManager, unitSettingEntity As UnitSettingEntity, displayItemEntity As ResourceEntity)
            GraphArea = area
            _graphName = name
            Settings = setting
            CountryInformation = country
            CityInformation = city
            Standard = standardEntity
            RunInformation = run
            WaterTemperature = water
            UnitCost = unit
            Calculation = calc
            UnitSetting = unitSettingEntity
            DisplayItems = displayItemEntity

            '-- フォント名のロード
            Dim styleCollection As New StyleCollection
            ' The configured "style" setting is used first; when it is empty, the path falls back
            ' to config\style.xml under the application path.
            Dim styleFile As String = AppUtils.GetAppSetting("style")

            If String.IsNullOrEmpty(styleFile) Then styleFile = String.Format("{0}\config\style.xml", AppUtils.GetAppPath)
            ' When the file does not exist, the collection stays the new empty instance, so the
            ' lookups below still run against it.
            If File.Exists(styleFile) Then styleCollection = (New XmlFileSerializer(Of StyleCollection)).Deserialize(String.Format(styleFile))
            If styleCollection IsNot Nothing Then
                Dim styleEntity As StyleEntity = Nothing
                ' A style specific to this form and control is looked up only when the chart
                ' already sits on a form; otherwise FindForm gives Nothing and this lookup is
                ' skipped.
                If GraphArea.FindForm() IsNot Nothing Then
                    styleEntity = styleCollection.GetStyleEntity(New StyleEntity(GraphArea.FindForm().Name, GraphArea.Name))
                End If
                ' When no specific style matched, the wildcard form entry with an empty control
                ' name is used instead.
                If styleEntity Is Nothing Then styleEntity = styleCollection.GetStyleEntity(New StyleEntity("*", String.Empty))
                ' A matched style with an empty font name leaves _fontName unchanged.
                If styleEntity IsNot Nothing AndAlso Not String.IsNullOrEmpty(styleEntity.FontName) Then _fontName = styleEntity.FontName
            End If
            '-- 後は、変わっていないケース
            GraphArea.Header.Font.Name = FontName
            GraphArea.Legend.Font.Name = FontName
            GraphArea.Legend.Title.Font.Name = FontName
            GraphArea.Axes.Depth.Labels.Font.Name = FontName
            GraphArea.Axes.Depth.Title.Font.Name = FontName
            GraphArea.Axes.Left.Labels.Font.Name = FontName
            GraphArea.Axes.Left.Title.Font.Name = FontName
            GraphArea.Axes.Bottom.Labels.Font.Name = FontName
            GraphArea.Axes.Bottom.Title.Font.Name = FontName
        End Sub
#End Region
#Region "グラフ描画メイン処理"
        ''' <summary>
        ''' グラフを描く為の前処理を行うサブルーチン
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub DrawGraphArea()
            ' Defaults: the legend is shown and aligned to the right.
            DrawGraphArea(True, Steema.TeeChart.LegendAlignments.Right)
        End Sub
        ''' <summary>
        ''' グラフを描く為の前処理を行うサブルーチン
        ''' </summary>
        ''' <param name="legendVisible">凡例を表示するか否か</param>
        ''' <remarks></remarks>
        Public Sub DrawGraphArea(legendVisible As Boolean)
            DrawGraphArea(legendVisible, Steema.TeeChart.LegendAlignments.Right)
        End Sub
        ''' <summary>
        ''' グラフを描く為の前処理を行うサブルーチン
        ''' </summary>
        ''' <param name="legendAlignment">凡例の表示位置</param>
        ''' <remarks></remarks>
        Public Sub DrawGraphArea(ByVal legendAlignment As Steema.TeeChart.LegendAlignments)
            DrawGraphArea(True, legendAlignment)
        End Sub
        ''' <summary>
        ''' グラフを描く為の前処理を行うサブルーチン
        ''' </summary>
        ''' <param name="legendVisible">凡例を表示するか否か</param>
        ''' <param name="legendAlignment">凡例の表示位置</param>
        ''' <remarks></remarks>
        Public Sub DrawGraphArea(ByVal legendVisible As Boolean, ByVal legendAlignment As Steema.TeeChart.LegendAlignments)
            'グラフエリアをクリア
            GraphArea.Header.Text = _graphName
            ' Series are cleared on each draw, so repeated calls do not keep the previous series
            ' beside the ones DrawGraph adds.
            GraphArea.Series.Clear()

            '全体の設定
            GraphArea.Aspect.ColorPaletteIndex = 11
            GraphArea.Aspect.View3D = False
            GraphArea.Legend.Visible = legendVisible
            GraphArea.Legend.Alignment = legendAlignment

            'スケール設定
            GraphArea.Axes.Left.Automatic = True
            GraphArea.Axes.Bottom.Automatic = True
            ' The bottom axis gets an offset of 2 at both ends and the left axis gets none; a
            ' subclass's DrawGraph can change these because it runs afterward.
            GraphArea.Axes.Bottom.MaximumOffset = 2
            GraphArea.Axes.Bottom.MinimumOffset = 2
            GraphArea.Axes.Left.MaximumOffset = 0
            GraphArea.Axes.Left.MinimumOffset = 0

            GraphArea.Axes.Bottom.MinorTicks.Visible = True
            ' Called last so that subclass settings take precedence over the defaults above.
            DrawGraph()
        End Sub
#End Region
        ''' <summary>
        ''' グラフを描くサブルーチン
        ''' </summary>
        ''' <remarks></remarks>
        Public MustOverride Sub DrawGraph()

    End Class
End Namespace
