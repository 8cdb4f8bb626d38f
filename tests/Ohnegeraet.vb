''' <summary>The jobs that need no device, run in demo mode.</summary>
Public Class Ohnegeraet
    Inherits Bedienung

    ''' <summary>
    ''' A folder of its own for each test instance; the constructor creates it, and Dispose deletes
    ''' it with its files once the base has closed the window.
    ''' </summary>
    Private ReadOnly Ordner As String = Path.Combine(Path.GetTempPath(), "lichtcomputer-test-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(Ordner)
    End Sub

    Public Overrides Sub Dispose()
        MyBase.Dispose()
        Directory.Delete(Ordner, True)
    End Sub

    Private Shared Function Zeile(ByVal f As Haupt, ByVal nr As Integer) As UC_LED8
        ' Rows are found by their number label, not by position, because scrolling moves and hides
        ' them.
        Return f.Controls.OfType(Of UC_LED8)().First(Function(z) z.LB_Nr.Text = CStr(nr))
    End Function

    Private Shared Function Zeile24(ByVal f As Haupt, ByVal nr As Integer) As UC_LED24
        Return f.Controls.OfType(Of UC_LED24)().First(Function(z) z.LB_Nr.Text = CStr(nr))
    End Function

    Private Function Lesen(ByVal f As Haupt, ByVal name As String, ByVal ParamArray zeilen As String()) As String
        Dim datei = Path.Combine(Ordner, name)
        File.WriteAllLines(datei, zeilen)
        DateiWaehlen(datei)
        f.BT_PC_Lesen.PerformClick()
        ' The last message is the one that ends the read; when a read raises two boxes, the
        ' warning before it sits at Meldungen.Count - 2.
        Return Meldungen.Last()
    End Function

    <Fact>
    Public Sub Anschluss_K3_und_K4_zeigen_ihre_Listen_und_Zeilen()
        Dim f = Demo(Ordner)
        f.RB_K3.Checked = True
        Assert.Equal({"Leuchtstoffröhren", "Wohnhaus/programmierbar"}, f.CB_Modus.Items.Cast(Of String)())
        Assert.Equal(1, f.CB_Modus.SelectedIndex)
        Assert.Equal(38, f.CB_Zaehler_max.SelectedIndex)
        Assert.Equal("Anschlüsse 1 bis 8 an K3", f.LB_Anschluss.Text)
        ' Lampen lists PB1 to PB8 from the lowest bit up, so 8 = 2^3 lights the fourth lamp.
        Assert.Equal("00010000", Lampen(Zeile(f, 1)))   ' K3 step 1 is 8
        f.RB_K4.Checked = True
        Assert.Equal(3, f.CB_Modus.SelectedIndex)
        ' 32 = 2^5, so the sixth lamp lights.
        Assert.Equal("00000100", Lampen(Zeile(f, 1)))   ' K4 step 1 is 32
        Assert.True(Zeile(f, 1).Visible)
    End Sub

    <Fact>
    Public Sub Achter_Zeile_Lampe_alle_an_alle_aus_kopieren_einfuegen()
        Dim f = Demo(Ordner)
        Dim z1 = Zeile(f, 1)
        ' Demo step 1 is &H81 = 129 (bits 0 and 7); each click toggles one bit: PB2 adds 2 to give
        ' &H83, PB1 then clears bit 0 to give &H82, shown as "01000001".
        Klicken(z1.PB2)
        Assert.Equal(&H83, f.K2_wert(1))
        Klicken(z1.PB1)
        Assert.Equal(&H82, f.K2_wert(1))
        Assert.Equal("01000001", Lampen(z1))
        z1.BT_set.PerformClick()
        Assert.Equal(255, f.K2_wert(1))
        Assert.Equal("11111111", Lampen(z1))
        z1.BT_reset.PerformClick()
        Assert.Equal(0, f.K2_wert(1))
        Zeile(f, 16).BT_Kopie.PerformClick()   ' K2 step 16 is 15
        z1.BT_Einfügen.PerformClick()
        Assert.Equal(15, f.K2_wert(1))
        Assert.Equal("11110000", Lampen(z1))
        ' 8 is K3 step 1 from the demo table, as in the test above.
        Assert.Equal(8, f.K3_wert(1))   ' only the chosen connector changes
    End Sub

    <Fact>
    Public Sub Vierundzwanziger_Zeile_Lampen_gehoeren_zu_K2_K3_K4()
        Dim f = Demo(Ordner)
        f.CB_Synchron.Checked = True
        Dim z1 = Zeile24(f, 1)
        ' In a 24-lamp row, PB9 is K3's bit 0 (8 becomes 9) and PB24 is K4's bit 7 (32 + 128 =
        ' 160); K2 keeps &H81.
        Klicken(z1.PB9)
        Klicken(z1.PB24)
        Assert.Equal({&H81, 9, 160}, {f.K2_wert(1), f.K3_wert(1), f.K4_wert(1)})
        z1.BT_Kopie.PerformClick()
        Zeile24(f, 2).BT_Einfügen.PerformClick()
        Assert.Equal({&H81, 9, 160}, {f.K2_wert(2), f.K3_wert(2), f.K4_wert(2)})
        Assert.Equal(Color.Yellow, Zeile24(f, 2).PB9.BackColor)
        z1.BT_set.PerformClick()
        Assert.Equal({255, 255, 255}, {f.K2_wert(1), f.K3_wert(1), f.K4_wert(1)})
        z1.BT_reset.PerformClick()
        Assert.Equal({0, 0, 0}, {f.K2_wert(1), f.K3_wert(1), f.K4_wert(1)})
        Assert.Equal(Color.DarkGray, z1.PB17.BackColor)
    End Sub

    <Fact>
    Public Sub Blaettern_zeigt_16_Zeilen_ab_dem_Wert_der_Bildlaufleiste()
        Dim f = Demo(Ordner)
        ' Value 113 shows steps 113 to 128, that is 16 rows, ending at the last step.
        f.VScrollBar1.Value = 113
        Dim sichtbar = f.Controls.OfType(Of UC_LED8)().Where(Function(z) z.Visible).OrderBy(Function(z) z.Top).ToList()
        Assert.Equal(16, sichtbar.Count)
        Assert.Equal("113", sichtbar.First().LB_Nr.Text)
        Assert.Equal(82, sichtbar.First().Top)
        Assert.Equal("128", sichtbar.Last().LB_Nr.Text)
    End Sub

    <Fact>
    Public Sub Speichern_als_led8_und_led24()
        Dim f = Demo(Ordner)
        Dim led8 = Path.Combine(Ordner, "tabelle.led8")
        DateiWaehlen(led8)
        f.BT_PC_save.PerformClick()
        Dim zeilen = File.ReadAllLines(led8)
        ' The count in the header is one more than the 128 steps; two header lines plus 128 step
        ' lines give the 130 lines.
        Assert.Equal({"Schritte:129", "Intervall:39", "1:129", "2:129"}, zeilen.Take(4))
        Assert.Equal(130, zeilen.Length)

        f.CB_Synchron.Checked = True
        Dim led24 = Path.Combine(Ordner, "tabelle.led24")
        DateiWaehlen(led24)
        f.BT_PC_save.PerformClick()
        Assert.Equal("1:129:8:32", File.ReadAllLines(led24)(2))
        Assert.Equal(Ordner, Global.Lichtcomputer.My.Settings.ArbeitsVerzeichnis)
    End Sub

    <Fact>
    Public Sub Lesen_einer_led8_Datei_mit_Kopfzeilen()
        Dim f = Demo(Ordner)
        ' Schritte:33 selects "32" (one less), Intervall:5 gives Zaehlerk2_max 5, and 7 lights the
        ' three lowest lamps.
        Assert.Equal("Datei gut.led8 erfolgreich eingelesen", Lesen(f, "gut.led8", "Schritte:33", "Intervall:5", "1:7", "2:255"))
        Assert.Equal({7, 255}, {f.K2_wert(1), f.K2_wert(2)})
        Assert.Equal("32", f.CB_Max_Schritte.SelectedItem)
        Assert.Equal(5, f.Zaehlerk2_max)
        Assert.Equal("11100000", Lampen(Zeile(f, 1)))
        Using anderesProgramm = File.OpenRead(Path.Combine(Ordner, "gut.led8"))   ' holds the file open for reading
            DateiWaehlen(anderesProgramm.Name)
            f.BT_PC_Lesen.PerformClick()
        End Using
        Assert.Equal("Datei gut.led8 erfolgreich eingelesen", Meldungen.Last())
    End Sub

    <Fact>
    Public Sub Lesen_prueft_Endung_Modus_Schrittnummer_und_Felderzahl()
        Dim f = Demo(Ordner)
        Assert.Equal("Die angegebene Datei kann nicht verwendet werden", Lesen(f, "tabelle.ledx", "1:1"))
        Assert.Equal("Im nicht-synchronen Modus können nur Dateien mit der Endung 'led8' eingelesen werden", Lesen(f, "t.led24", "1:1:1:1"))
        ' Step 129 is out of range, so reading stops there: step 1 becomes 3, and step 2 keeps the
        ' demo's &H81 because the line after it is never read.
        Assert.Equal("Datei zu_weit.led8 fehlerhaft eingelesen", Lesen(f, "zu_weit.led8", "1:3", "129:5", "2:4"))
        Assert.StartsWith("Dies ist möglicherweise keine gültige Datei für diesen Lichtcomputer!", Meldungen(Meldungen.Count - 2))
        Assert.Equal({3, &H81}, {f.K2_wert(1), f.K2_wert(2)})   ' read up to the faulty line
        Lesen(f, "felder.led8", "1:2:3")
        Assert.Equal("Dies ist leider keine gültige Datei für den nicht-synchronen Modus!", Meldungen(Meldungen.Count - 2))

        f.CB_Synchron.Checked = True
        Assert.Equal("Im synchronen Modus können nur Dateien mit der Endung 'led24' eingelesen werden", Lesen(f, "t.led8", "1:1"))
        ' A led24 line needs four fields; "1:1" has only two.
        Assert.Equal("Datei s.led24 fehlerhaft eingelesen", Lesen(f, "s.led24", "1:1"))
        Assert.Equal("Dies ist leider keine gültige Datei für den synchronen Modus!", Meldungen(Meldungen.Count - 2))
    End Sub

    <Fact>
    Public Sub Simulation_spielt_die_Schritte_ab()
        Dim f = Demo(Ordner)
        f.CB_Zaehler_max.SelectedIndex = 0   ' 131 ms a step
        Dim gesehen As New List(Of String)
        Dialoge.Enqueue(Sub(dialog)
                            Dim sim = CType(dialog, Frm_Simulation)
                            ' Warten runs the message loop inside the dialog action; the timer
                            ' stays stopped meanwhile, so it does not act on the window again. K2
                            ' step 17 is 14 (bits 1 to 3), so the lamps read "0111".
                            Warten(Function() sim.UC_LED1.LB_Nr.Text = "17")   ' K2 step 17 is 14
                            gesehen.Add(sim.Text)
                            gesehen.Add(Lampen(sim.UC_LED1.PB1, sim.UC_LED1.PB2, sim.UC_LED1.PB3, sim.UC_LED1.PB4))
                            sim.Close()
                        End Sub)
        f.BT_Sim.PerformClick()
        Assert.Equal({"Simulation Lichtcomputer - K2", "0111"}, gesehen)
    End Sub

    <Fact>
    Public Sub Infobox_zeigt_Name_und_Version()
        Dim f = Demo(Ordner)
        Dim text As String = Nothing
        Dialoge.Enqueue(Sub(dialog)
                            text = CType(dialog, Infobox).LB_Info.Text
                            CType(dialog, Infobox).BT_OK.PerformClick()
                        End Sub)
        ' Klicken raises OnClick by reflection because a PictureBox has no PerformClick.
        Klicken(f.PB_Info)
        Assert.Contains(vbCrLf & "Version ", text)
    End Sub

    <Fact>
    Public Sub Debug_Ansicht_zeigt_das_Protokoll_und_verbreitert_das_Fenster()
        Dim f = Demo(Ordner)
        f.BT_Debug.PerformClick()
        Assert.True(f.TB_kommunikation.Visible)
        Assert.Equal(830, f.Width)
        Assert.Equal("Nur Demo-Modus!", f.TB_kommunikation.Text)
        f.BT_Debug.PerformClick()
        Assert.False(f.TB_kommunikation.Visible)
        Assert.Equal(527, f.Width)
    End Sub

    <Fact>
    Public Sub Port_und_Arbeitsverzeichnis_bleiben_fuer_den_naechsten_Start()
        ' The Geraet provides a device file for the port, so it can be chosen and tried at the
        ' restart.
        Using lc As New Geraet
            Dim f = Demo(Ordner)
            f.CBComPort.SelectedItem = Geraet.Port
            DateiWaehlen(Path.Combine(Ordner, "a.led8"))
            f.BT_PC_save.PerformClick()
            Global.Lichtcomputer.My.Settings.Save()   ' as My.Application does when the program ends
            ' Reload reads back what Save stored, so the restart sees the saved values, not those
            ' held in memory.
            Global.Lichtcomputer.My.Settings.Reload()
            ' The restart's load opens the port for a trial, so the port has to be served anew
            ' first.
            lc.Bereit()
            f = Neustart()
            Assert.Equal(Geraet.Port, f.CBComPort.SelectedItem)
            ' ArbeitsVerzeichnis is a private field of the window, so Feld reads it by reflection.
            Assert.Equal(Ordner, Feld(f, "ArbeitsVerzeichnis"))
        End Using
    End Sub
End Class
