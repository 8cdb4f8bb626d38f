''' <summary>
''' The info dialog: name and version of the program.
''' </summary>
Public Class Infobox

    Private Sub Infobox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.LIGHTON
        LB_Info.Text = My.Application.Info.ProductName & vbCrLf & "Version " & My.Application.Info.Version.ToString
    End Sub
End Class
