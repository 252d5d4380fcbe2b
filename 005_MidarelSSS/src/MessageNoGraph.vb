''' <summary>
''' Holds a single graph message number, 301.
''' </summary>
Public Enum MessageNoGraph
    Message301 = 301


End Enum
