''' <summary>
''' The test assembly run as a program of its own, for what ends the process it runs in.
''' </summary>
Module Kindprozess
    Sub Main(ByVal args As String())
    End Sub
End Module
