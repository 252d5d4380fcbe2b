' Lets callers give the Setting window an equipment entity, which it stores without validation.
Option Strict On

Imports Midarel.SSS.Entity.ProjectGroup
Imports Midarel.SSS.Dao

Partial Public Class Setting
    Inherits Midarel.SSS.BaseWindow

    ''' <summary>
    ''' Write-only, so the value cannot be read back through this property.
    ''' </summary>
    Public WriteOnly Property DeviceInformation As EquipmentInformationEntity
        Set(value As EquipmentInformationEntity)
            Me._deviceInformation = value
        End Set
    End Property

End Class
