' Hydro unit of a project's equipment: it adds the supply voltage and the backup-heater voltage,
' voltage type and capacity to the id held by AbstractUnit, and copies itself memberwise.
Option Strict Off

Imports Midarel.SSS.Entity.ProjectGroup

Namespace Entity.ProjectGroup

    ''' <summary>
    ''' 室内機情報クラス
    ''' </summary>
    Public Class HydroUnitEntity
        Inherits AbstractUnit
        Implements ICloneable

        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        Public Sub New()
            ' Without an id, String.Empty is passed to the base as the id;
            ' EquipmentInformationEntity's constructor creates the unit this way.
            MyBase.New(String.Empty)
        End Sub

        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        ''' <param name="id">機種ID</param>
        Public Sub New(id As String)
            MyBase.New(id)
        End Sub

#Region "電源"

        ''' <summary>
        ''' 電源の電圧
        ''' </summary>
        <ComponentModel.DefaultValue(0)> _
        Public Property Voltage() As Double

        ''' <summary>
        ''' 電源の電圧種別
        ''' </summary>
        <ComponentModel.DefaultValue(0)> _
        Public Property VoltageType() As VoltageTypes

        ''' <summary>
        ''' バックアップヒーター選択の電圧
        ''' </summary>
        <ComponentModel.DefaultValue(0)> _
        Public Property BackupHeaterVoltage() As Double

        ''' <summary>
        ''' バックアップヒーター選択の電圧種別
        ''' </summary>
        <ComponentModel.DefaultValue(0)> _
        Public Property BackupHeaterVoltageType() As VoltageTypes

        ''' <summary>
        ''' バックアップヒーター選択の容量
        ''' </summary>
        <ComponentModel.DefaultValue(0)> _
        Public Property BackupHeaterCapacity() As Double

#End Region

#Region "ICloneable"

        Public Function Clone() As HydroUnitEntity
            Return DirectCast(CloneableClone, HydroUnitEntity)
        End Function

        Protected Function CloneableClone() As Object Implements ICloneable.Clone
            ' MemberwiseClone gives a shallow copy: the Double and enum values are copied
            ' outright, while any reference-type field held by the base is shared with the
            ' original, not duplicated.
            Return DirectCast(MemberwiseClone(), HydroUnitEntity)
        End Function

#End Region

    End Class

End Namespace
