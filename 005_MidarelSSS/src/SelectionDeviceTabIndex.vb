''' <summary>
''' Tab indexes from 0: Selection, Information, SystemImage and Cost.
''' </summary>
Public Enum SelectionDeviceTabIndex
    Selection = 0
    Information = 1
    SystemImage = 2
    Cost = 3
End Enum
