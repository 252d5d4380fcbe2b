Imports VALRIVIA.Framework.Attribute
''' <summary>
''' Report page type.
''' </summary>
Public Enum ReportPages

    ''' <summary>
    ''' お客様情報.
    ''' </summary>
    <ValueAttribute("Customer")>
    Customer = 0

    ''' <summary>
    ''' 機器選定条件.
    ''' </summary>
    <ValueAttribute("EquipmentSelection")>
    EquipmentSelection = 1

    ''' <summary>
    ''' 機器選定結果.
    ''' </summary>
    <ValueAttribute("EquipmentInformation")>
    EquipmentInformation = 2

    ''' <summary>
    ''' 機器選定結果（工事費）.
    ''' </summary>
    <ValueAttribute("EquipmentCost")>
    EquipmentCost = 3

    ''' <summary>
    ''' グラフ.
    ''' </summary>
    <ValueAttribute("Graph")>
    Graph = 4

    ''' <summary>
    ''' ランニングコスト計算結果.
    ''' </summary>
    <ValueAttribute("OperationCost")>
    OperationCost = 5

    ''' <summary>
    ''' イニシャルコスト比較.
    ''' </summary>
    <ValueAttribute("CapitalCost")>
    CapitalCost = 6

    ''' <summary>
    ''' 機器構成図.
    ''' </summary>
    <ValueAttribute("SchematicGraphs")>
    SchematicGraphs = 8

    ''' <summary>
    ''' ランニングコスト計算結果.
    ''' </summary>
    <ValueAttribute("ProjectCost")>
    ProjectCost = 9

    ''' <summary>
    ''' 全体のコスト.
    ''' </summary>
    <ValueAttribute("PerformanceDetails")>
    PerformanceDetails = 7

End Enum
