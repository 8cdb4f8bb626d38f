''' <summary>
''' Handles its base class's Load event, but the handler runs no code.
''' </summary>
Public Class UC_LED24

    Private Sub UC_LED24_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
