''' <summary>
''' One step row of eight lamps, built entirely in the designer partial.
''' </summary>
Public Class UC_LED8

End Class
