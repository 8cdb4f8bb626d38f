''' <summary>The jobs that talk to a Lichtcomputer, here the device stand-in behind its port.</summary>
Public Class Geraetejobs
    Inherits Bedienung

    ''' <summary>
    ''' Nothing only in the child process that Werkseinstellung runs, where the device started by
    ''' the calling test serves the port; Dispose's ?. covers that case.
    ''' </summary>
    Private ReadOnly Lc As Geraet

    ''' <summary>
    ''' xUnit makes a new instance for each test, so each test gets a Geraet of its own, whose
    ''' constructor first ends any device still serving the same port.
    ''' </summary>
    Public Sub New()
        Lc = New Geraet
    End Sub

    ''' <summary>
    ''' Taken only by Werkseinstellung with Nothing, because a new Geraet there would kill the
    ''' device the parent test started and is still logging.
    ''' </summary>
    Private Sub New(ByVal lc As Geraet)
        Me.Lc = lc
    End Sub

    ''' <summary>
    ''' The base closes the port and the window first, and only then is the device killed, so lines
    ''' still coming in are not cut off by a vanished port.
    ''' </summary>
    Public Overrides Sub Dispose()
        MyBase.Dispose()
        Lc?.Dispose()
    End Sub

    ''' <summary>Starts the program, opens the stand-in's port and waits for the readout.</summary>
    Private Function Verbinden(Optional ByVal pcModus As Boolean = True, Optional ByVal ordner As String = "") As Haupt
        Dim f = Starten(ordner:=ordner)
        ' Without a Geraet there is no log to watch, so a fixed second of message loop takes the
        ' place of Bereit's check.
        If Lc Is Nothing Then Pause(1000) Else Lc.Bereit()   ' after Haupt_Load's trial opening
        f.CBComPort.SelectedItem = Geraet.Port
        f.BT_Port.PerformClick()
        ' Warten fails after five seconds if the button stays disabled, so a readout that never
        ' ends fails the test here.
        Warten(Function() f.BT_Port.Enabled)
        ' Checking RB_PC raises a confirmation box that the timer answers with OK, since Antworten
        ' is empty; an enabled CB_Modus marks the switch as done.
        If pcModus And Not f.RB_PC.Checked Then
            f.RB_PC.Checked = True
            Warten(Function() f.CB_Modus.Enabled)
        End If
        Return f
    End Function

    <Fact>
    Public Sub Verbinden_liest_Version_und_Parameter_des_Geraets()
        ' pcModus False keeps the jumper setting read from the device, so the values asserted
        ' below come straight from the readout.
        Dim f = Verbinden(pcModus:=False)
        Assert.Equal("Lichtcomputer Version 1.0", f.Label1.Text)
        Assert.Equal("Schliessen", f.BT_Port.Text)
        Assert.True(f.RB_Jumper.Checked)
        Assert.True(f.RB_K2.Checked)
        Assert.Equal("Wohnhaus/programmierbar", f.CB_Modus.SelectedItem)
        Assert.Equal(37, f.CB_Zaehler_max.SelectedIndex)
        Assert.Equal("128", f.CB_Max_Schritte.SelectedItem)
        Assert.False(f.PB_Uebertragung.Visible)
        Assert.Contains("Ausgabe", Lc.Befehle())
        Assert.Empty(Meldungen)
        ' A table line cut short on the link is reported, as the port's handler hands it on.
        GetType(Haupt).GetField("IFDATEN", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(f, "K:2:5")
        ' Invoke runs DatenAnzeigen on the window's thread and returns only after its message box
        ' has been answered, so the text is already in Meldungen.
        f.Invoke(f.DatenAnzeigen)
        Assert.Equal({"K:2:5 konnte nicht interpretiert werden!"}, Meldungen)
    End Sub

    <Fact>
    Public Sub Verbinden_meldet_einen_Port_auf_dem_nichts_antwortet()
        ' socat makes a pseudo-terminal at /dev/ttyUSB8 whose other end is a sleep that never
        ' writes, so the port opens but nothing answers.
        Using stumm = Process.Start("socat", "PTY,link=/dev/ttyUSB8,rawer,echo=0,ignoreeof EXEC:""sleep 20""")
            ' Opening before socat has made the link would fail for another reason than the
            ' silence under test.
            Warten(Function() File.Exists("/dev/ttyUSB8"))
            Dim f = Starten()
            f.CBComPort.SelectedItem = "/dev/ttyUSB8"
            f.BT_Port.PerformClick()
            Assert.Equal({"Der Lichtcomputer hat nicht auf /dev/ttyUSB8 geantwortet!" & vbCrLf & "Bitte an den richtigen Port anschliessen"}, Meldungen)
            Assert.Equal("Öffnen", f.BT_Port.Text)
            Assert.False(f.SerialPort1.IsOpen)
            ' Killing socat by its id ends the link before Using disposes the Process object;
            ' waiting makes sure it is gone before the next test starts.
            Process.Start("kill", CStr(stumm.Id)).WaitForExit()
            stumm.WaitForExit()
        End Using
    End Sub

    <Fact>
    Public Sub Schliessen_setzt_das_Fenster_zurueck()
        Dim f = Verbinden()
        ' A click while the port is open closes it; the asserts below check that the window is
        ' back in its unconnected state.
        f.BT_Port.PerformClick()
        Assert.False(f.SerialPort1.IsOpen)
        Assert.Equal("Öffnen", f.BT_Port.Text)
        Assert.Equal("Version unbekannt", f.Label1.Text)
        Assert.True(f.CBComPort.Enabled)
        Assert.False(f.RB_K2.Checked Or f.RB_PC.Checked)
        Assert.Empty(f.Controls.OfType(Of UC_LED8)().Where(Function(z) z.Visible))
        Lc.Bereit()   ' the device was switched off with the closing
    End Sub

    <Fact>
    Public Sub PC_und_Jumper_mit_Bestaetigung_und_Abbrechen()
        Dim f = Verbinden(pcModus:=False)
        f.RB_PC.Checked = True
        Warten(Function() f.CB_Modus.Enabled)
        Assert.Contains("Modus:2", Lc.Befehle())
        Assert.StartsWith("In dieser Einstellung werden die Betriebsarten des Lichtcomputers durch dieses Programms festgelegt.", Meldungen.Last())

        ' Cancel puts the old choice back and sends nothing.
        Antworten.Enqueue(False)
        ' The queued False clicks Abbrechen on the confirmation box, so RB_PC is checked again and
        ' Modus:0 never goes out.
        f.RB_Jumper.Checked = True
        Assert.True(f.RB_PC.Checked)
        Assert.DoesNotContain("Modus:0", Lc.Befehle())
    End Sub

    <Fact>
    Public Sub Betriebsart_von_K2_wird_gesendet_und_das_Geraet_neu_verbunden()
        Dim f = Verbinden()
        ' Each opening of the port adds one Einschalten to the device's log, so a rise by one
        ' after the mode change shows the program reconnected.
        Dim einschalten = Function() Lc.Protokoll().Where(Function(z) z = "Einschalten").Count()
        Dim vorher = einschalten()
        f.CB_Modus.SelectedIndex = 0
        ' No Warten here: the command has to be in the log already when the selection change
        ' returns.
        Assert.Contains("Modus_k2:0", Lc.Befehle())
        Assert.True(f.SerialPort1.IsOpen)
        Warten(Function() einschalten() = vorher + 1)
        Assert.Empty(f.Controls.OfType(Of UC_LED8)().Where(Function(z) z.Visible))
    End Sub

    <Fact>
    Public Sub Zeit_pro_Schritt_wird_gesendet()
        Dim f = Verbinden()
        ' Index 4 goes out as 5, right-aligned to three places: "K2_max:  5:".
        f.CB_Zaehler_max.SelectedIndex = 4
        Warten(Function() Lc.Befehle().Contains("K2_max:  5:"))
        Assert.Equal(5, f.Zaehlerk2_max)
    End Sub

    <Fact>
    Public Sub Anzahl_Schritte_wird_gesendet_und_die_Zeilen_neu_gelegt()
        Dim f = Verbinden()
        ' Index 0 stands for 16 steps; the command carries one more, 17, while the scroll bar and
        ' the visible rows use 16.
        f.CB_Max_Schritte.SelectedIndex = 0
        Warten(Function() Lc.Befehle().Contains("K2_sch: 17:"))
        Assert.Equal(16, f.VScrollBar1.Maximum)
        Assert.Equal(16, f.Controls.OfType(Of UC_LED8)().Count(Function(z) z.Visible))
    End Sub

    <Fact>
    Public Sub Tabelle_wird_ins_Geraet_geschrieben_und_wieder_gelesen()
        Dim f = Verbinden()
        Dim zeile = f.Controls.OfType(Of UC_LED8)().First(Function(z) z.LB_Nr.Text = "3")
        ' PB2 is the bit of value 2, so step 3 becomes 2, as "K2wert:  3:  2" checks below.
        Klicken(zeile.PB2)
        Assert.True(f.BT_DatenSchreiben.Enabled)
        f.BT_DatenSchreiben.PerformClick()
        Assert.False(f.BT_DatenSchreiben.Enabled)
        ' Step 128's line comes last, so once it is logged the whole table has been written.
        Warten(Function() Lc.Befehle().Contains("K2wert:128:  0"))
        Assert.Contains("K2wert:  3:  2", Lc.Befehle())

        f.BT_Port.PerformClick()
        ' Zeroing the program's own copy while the port is closed means that the 2 read after
        ' reconnecting can only have come from the device's table.
        f.K2_wert(3) = 0
        Lc.Bereit()
        f.BT_Port.PerformClick()
        Warten(Function() f.BT_Port.Enabled)
        Assert.Equal(2, f.K2_wert(3))
        Assert.Equal(Color.Yellow, zeile.PB2.BackColor)
    End Sub

    <Fact>
    Public Sub Synchron_sendet_Synchr_und_die_Betriebsarten_und_zeigt_24er_Zeilen()
        Dim f = Verbinden()
        f.CB_Synchron.Checked = True
        ' SkipWhile and Take check that the four commands arrive one right after the other, in
        ' this order.
        Assert.Equal({"Synchr:  1:", "Modus_k2:1", "Modus_k3:1", "Modus_k4:3"}, Lc.Befehle().SkipWhile(Function(b) Not b.StartsWith("Synchr")).Take(4))
        Assert.Equal(16, f.Controls.OfType(Of UC_LED24)().Count(Function(z) z.Visible))
    End Sub

    <Fact>
    Public Sub Ausgaenge_invertiert_wird_gesendet()
        Dim f = Verbinden()
        f.CB_Invertiert.Checked = True
        f.CB_Invertiert.Checked = False
        ' The device logs commands in the order they arrive, so once Invert 0 is there, Invert 1
        ' is there too.
        Warten(Function() Lc.Befehle().Contains("Invert:  0:"))
        Assert.Contains("Invert:  1:", Lc.Befehle())
    End Sub

    <Fact>
    Public Sub Kurze_Zeiten_schaltet_Timer0_um_und_beschriftet_die_Zeitliste_neu()
        Dim f = Verbinden()
        Assert.True(f.CB_Timer0.Visible)
        f.CB_Timer0.Checked = True
        Assert.Contains("Timer0  :256", Lc.Befehle())
        Assert.Equal("33 mSekunden", f.CB_Zaehler_max.Items(0))
        Assert.Equal(256, f.Vorteiler)
    End Sub

    <Fact>
    Public Sub Nach_einer_Datei_mit_Kopfzeilen_werden_Einstellungen_wieder_gesendet()
        Dim f = Verbinden(ordner:=Path.GetTempPath())
        ' A unique name, because the temp folder is shared with everything else on the machine.
        Dim datei = Path.Combine(Path.GetTempPath(), "kopf-" & Guid.NewGuid().ToString("N") & ".led8")
        File.WriteAllLines(datei, {"Schritte:41", "Intervall:10", "1:7"})
        ' The dialog is answered from the queue because the click blocks in its modal loop, where
        ' only the timer runs.
        DateiWaehlen(datei)
        f.BT_PC_Lesen.PerformClick()
        File.Delete(datei)
        ' The file's Schritte:41 is sent unchanged as K2_sch: 41.
        Warten(Function() Lc.Befehle().Contains("K2_sch: 41:"))
        f.CB_Synchron.Checked = True
        Warten(Function() Lc.Befehle().Contains("Synchr:  1:"))
    End Sub

    <Fact>
    Public Sub Testfenster_schaltet_Ausgaenge_und_kehrt_zu_Modus_2_zurueck()
        Dim f = Verbinden()
        ' Runs on the timer tick once FRM_Test is open: PB3 gives K2test 4, BT_K4_Set gives K4test
        ' 255, and closing the window brings Modus:2 last.
        Dialoge.Enqueue(Sub(test)
                            Dim t = CType(test, FRM_Test)
                            Klicken(t.UC_LED81.PB3)
                            t.BT_K4_Set.PerformClick()
                            t.Close()
                        End Sub)
        f.BT_Test.PerformClick()
        Dim befehle = Lc.Befehle()
        Assert.Contains("Modus:1", befehle)
        Assert.Contains("K2test:  4:", befehle)
        Assert.Contains("K4test:255:", befehle)
        Assert.Equal("Modus:2", befehle.Last())
        Assert.True(f.SerialPort1.IsOpen)
    End Sub

    <Fact>
    Public Sub Werkseinstellung_schreibt_die_Werkstabelle_und_beendet_das_Programm()
        ' Runs this test assembly under mono with the argument that Kindprozess.Main hands to
        ' Werkseinstellung; exit code 1 comes only from the Exit(1) after the Using block, so 0
        ' shows the program's own End ended the process.
        Dim kind = Process.Start(New ProcessStartInfo("mono", """" & Reflection.Assembly.GetExecutingAssembly().Location & """ Werkseinstellung") With {.UseShellExecute = False})
        Assert.True(kind.WaitForExit(60000))
        Assert.Equal(0, kind.ExitCode)
        Dim befehle = Lc.Befehle()
        Assert.Contains("K4wert:128: 69", befehle)
        Assert.Equal("Timer0  :1024", befehle.Last())

        ' The device has kept the table that was written: jumper mode, and K2 step 1 at &H81 =
        ' 129.
        Dim f = Verbinden(pcModus:=False)
        Assert.True(f.RB_Jumper.Checked)
        Assert.Equal(&H81, f.K2_wert(1))
    End Sub

    ''' <summary>Run by the test above in a process of its own: the factory reset ends it with End.</summary>
    Friend Shared Sub Werkseinstellung()
        Using lauf As New Geraetejobs(Nothing)   ' the stand-in of the calling test serves
            Dim f = lauf.Verbinden()
            ' When the reset succeeds, End ends the process here, so neither the Using block's
            ' Dispose nor Exit(1) runs.
            f.BT_Werkseinstellung.PerformClick()
        End Using
        Environment.Exit(1)   ' End did not come
    End Sub
End Class

''' <summary>The readout lines that Anzeigen cannot take in.</summary>
Public Class Auslesefehler
    Inherits Bedienung

    <Fact>
    Public Sub Unlesbare_Zeilen_werden_gemeldet()
        Dim f = Starten()
        ' No port is open; each line goes into IFDATEN by reflection, and each Invoke returns
        ' after its box is answered, so the two texts come in this order.
        For Each zeile In {"K:2:300:5", "Modus:7"}
            f.GetType().GetField("IFDATEN", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(f, zeile)
            f.Invoke(f.DatenAnzeigen)
        Next
        Assert.Equal({"K:2:300:5 konnte nicht interpretiert werden!", "Komischer Modus"}, Meldungen)
    End Sub
End Class
