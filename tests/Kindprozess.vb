''' <summary>
''' The test assembly run as a program of its own, for a job that ends the process it runs in.
''' </summary>
Module Kindprozess
    Sub Main(ByVal args As String())
        If args(0) = "Werkseinstellung" Then Geraetejobs.Werkseinstellung()
    End Sub
End Module
