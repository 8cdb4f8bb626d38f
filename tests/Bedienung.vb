''' <summary>
''' Base of every test: it opens the program's main window on the test's own thread, as
''' My.Application does, and answers the program's message boxes and file dialogs as a user would.
''' A timer on that thread clicks them, so it works inside their modal loops too.
''' </summary>
Public MustInherit Class Bedienung
    Implements IDisposable

    ''' <summary>The text of every message box shown, in order.</summary>
    Protected ReadOnly Meldungen As New List(Of String)
    ''' <summary>How to answer the next message boxes: True = OK, False = Abbrechen; when empty, OK.</summary>
    Protected ReadOnly Antworten As New Queue(Of Boolean)
    ''' <summary>What to do in the next modal windows that are not message boxes.</summary>
    Protected ReadOnly Dialoge As New Queue(Of Action(Of Form))
    Private WithEvents Waechter As New Timer With {.Interval = 50}
    Private ReadOnly Gesehen As New HashSet(Of Form)
    Private Fenster As Haupt

    Protected Function Starten(Optional ByVal gespeicherterPort As String = "", Optional ByVal ordner As String = "") As Haupt
        Global.Lichtcomputer.My.Settings.comportnr = gespeicherterPort
        Global.Lichtcomputer.My.Settings.ArbeitsVerzeichnis = ordner
        Waechter.Start()
        Return Oeffnen()
    End Function

    ''' <summary>Closes the main window and opens it anew, with the settings as they are.</summary>
    Protected Function Neustart() As Haupt
        Fenster.Close()
        Application.DoEvents()
        Return Oeffnen()
    End Function

    Private Function Oeffnen() As Haupt
        Fenster = Global.Lichtcomputer.My.MyProject.Forms.Haupt
        Fenster.Show()
        Application.DoEvents()
        Return Fenster
    End Function

    ''' <summary>Starts the program and chooses "Demo" and "Öffnen"; the demo notice is answered.</summary>
    Protected Function Demo(Optional ByVal ordner As String = "") As Haupt
        Dim f = Starten(ordner:=ordner)
        f.CBComPort.SelectedItem = "Demo"
        f.BT_Port.PerformClick()
        Meldungen.Clear()
        Return f
    End Function

    ''' <summary>The lamps as a string: "1" yellow (on), "0" dark gray (off), "?" any other colour.</summary>
    Protected Shared Function Lampen(ByVal ParamArray pb As PictureBox()) As String
        Return String.Concat(pb.Select(Function(p) If(p.BackColor = Color.Yellow, "1", If(p.BackColor = Color.DarkGray, "0", "?"))))
    End Function

    Protected Shared Function Lampen(ByVal z As UC_LED8) As String
        Return Lampen(z.PB1, z.PB2, z.PB3, z.PB4, z.PB5, z.PB6, z.PB7, z.PB8)
    End Function

    ''' <summary>Runs the message loop until the condition holds; fails after the time given.</summary>
    Protected Sub Warten(ByVal bis As Func(Of Boolean), Optional ByVal ms As Integer = 5000)
        Dim start = Date.Now
        Do Until bis() OrElse Date.Now.Subtract(start).TotalMilliseconds > ms
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop
        Assert.True(bis(), "Bedingung nicht erreicht; Meldungen: " & String.Join(" | ", Meldungen))
    End Sub

    Protected Sub Pause(ByVal ms As Integer)
        Dim start = Date.Now
        Warten(Function() Date.Now.Subtract(start).TotalMilliseconds >= ms, ms + 1000)
    End Sub

    ''' <summary>A click on a lamp or button of a row, as the mouse gives it.</summary>
    Protected Shared Sub Klicken(ByVal c As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    Protected Shared Function Feld(ByVal f As Object, ByVal name As String) As Object
        Return f.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
    End Function

    Private Sub Waechter_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Waechter.Tick
        For Each dialog In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal).ToList()
            Waechter.Stop()
            If dialog.GetType().Name = "MessageBoxForm" Then
                Meldungen.Add(CStr(Feld(dialog, "msgbox_text")))
                Dim ok = Antworten.Count = 0 OrElse Antworten.Dequeue()
                CType(If(ok, dialog.AcceptButton, dialog.CancelButton), Button).PerformClick()
            ElseIf Not Gesehen.Contains(dialog) Then
                Gesehen.Add(dialog)   ' acted on at the next tick, once its Load is over
            ElseIf Dialoge.Count > 0 Then
                Dialoge.Dequeue()(dialog)
            End If
            Waechter.Start()
        Next
    End Sub

    ''' <summary>Types the file name into the next file dialog and confirms it.</summary>
    Protected Sub DateiWaehlen(ByVal pfad As String)
        Dialoge.Enqueue(Sub(dialog)
                            AlleSteuerelemente(dialog).OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = pfad
                            CType(dialog.AcceptButton, Button).PerformClick()
                        End Sub)
    End Sub

    Protected Shared Function AlleSteuerelemente(ByVal c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control)().SelectMany(Function(k) {k}.Concat(AlleSteuerelemente(k)))
    End Function

    Public Overridable Sub Dispose() Implements IDisposable.Dispose
        ' Lines still on their way from the port are shown before the window goes.
        If Fenster IsNot Nothing AndAlso Not Fenster.IsDisposed Then
            Fenster.SerialPort1.Close()
            Pause(100)
        End If
        Waechter.Stop()
        Waechter.Dispose()
        Global.Lichtcomputer.My.MyProject.Forms.FRM_Test = Nothing
        Global.Lichtcomputer.My.MyProject.Forms.Frm_Simulation = Nothing
        Global.Lichtcomputer.My.MyProject.Forms.Infobox = Nothing
        Global.Lichtcomputer.My.MyProject.Forms.Haupt = Nothing
        Application.DoEvents()
    End Sub
End Class
