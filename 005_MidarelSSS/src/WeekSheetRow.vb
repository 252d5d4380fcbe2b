''' <summary>
''' Week sheet row.
''' </summary>
Public Enum WeekSheetRow
    ''' <summary>
    ''' Sunday has two rows, 0 and 7. Monday through Saturday keep DayOfWeek's numbers 1 to 6.
    ''' </summary>
    Sunday1 = 0
    Monday = 1
    Tuesday = 2
    Wednesday = 3
    Thursday = 4
    Friday = 5
    Saturday = 6
    Sunday2 = 7
End Enum
