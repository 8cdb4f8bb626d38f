' Saves and loads LED step tables as text files, restores factory values, opens helper dialogs and
' starts a demo mode. Saving writes the values in K2_wert, K3_wert and K4_wert, plus header lines
' for the selected channel. Loading parses the same format back into those arrays and sends header
' values to the device through seriell_schreiben. The factory reset sends the whole table and a
' fixed series of settings line by line, with short busy-wait pauses, and then ends the program.
' All serial output in this file goes through seriell_schreiben, which only reports success in
' demo mode, and the working folder is shared by the dialogs and stored in My.Settings after each
' successful pick.
Imports System.IO

Partial Public Class Haupt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes optional "Schritte:" and "Intervall:" headers for whichever of RB_K2, RB_K3 or RB_K4
    ''' is checked, then one line per step from 1 to Schritte_EEPROM. In non-synchronous mode each
    ''' line is "step:value" for that one channel and the file is a .led8. In synchronous mode each
    ''' line is "step:K2:K3:K4" in a .led24, which is the layout BT_PC_Lesen_Click expects for each
    ''' extension.
    ''' </summary>
    Private Sub BT_PC_save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_PC_save.Click

        ' Datei auf dem PC als LED-Datei abspeichern, einlesen über FileDialog

        Dim öffnen As New FolderBrowserDialog        ' für Festlegung des Arbeitsverzeichnis

        ' A folder is asked for only when none is known yet, and cancelling here aborts the whole
        ' save.
        If ArbeitsVerzeichnis = "" Then

            With öffnen
                .SelectedPath = ArbeitsVerzeichnis
                .Description = "ArbeitsVerzeichnis auswählen"

                If .ShowDialog() = DialogResult.OK Then
                    ' The choice is stored in My.Settings at once, so later runs start in the same
                    ' folder.
                    ArbeitsVerzeichnis = .SelectedPath
                    My.Settings.ArbeitsVerzeichnis = ArbeitsVerzeichnis
                    My.Settings.Save()
                Else
                    MsgBox("Bitte ein Verzeichnis auswählen", MsgBoxStyle.Critical, Title:="Daten Speichern")
                    Exit Sub
                End If
            End With
        End If
        Dim speichern As New SaveFileDialog         ' FileDialog zum Speichern durchführen
        Try
            With speichern

                'Parameter des FileDialogs setzen
                .InitialDirectory = ArbeitsVerzeichnis      ' Startverzeichnis
                .Title = "Daten abspeichern unter ..."

                ' The same checkbox chooses the line format below, so the offered extension and
                ' the file content stay matched.
                If CB_Synchron.Checked = False Then
                    .Filter = "LED-Dateien|*.led8"   ' nur Dateien mit der Endung led8 anzeigen
                Else
                    .Filter = "LED-Dateien|*.led24"  ' nur Dateien mit der Endung led24 anzeigen
                End If

                If .ShowDialog() = DialogResult.OK Then
                    ' Whatever folder the user navigated to becomes the new working folder, even
                    ' if it differs from the one first opened.
                    ArbeitsVerzeichnis = Path.GetDirectoryName(.FileName) 'Arbeitsverzeichnis neu speichern
                    My.Settings.ArbeitsVerzeichnis = ArbeitsVerzeichnis
                    My.Settings.Save()

                    'Die Datei öffnen
                    Using aFile As FileStream = New FileStream(.FileName, FileMode.Create)
                    ' The file was opened with FileMode.Create, so an existing file of the same
                    ' name is replaced completely.
                    Dim sw As StreamWriter = New StreamWriter(aFile)

                    ''an StreamWriter übergeben und mit WriteLine() ausgeben
                    ' Parameter eintragen: Maximalzahl der Schritte und der Zähler
                    If RB_K2.Checked Then
                        sw.WriteLine("Schritte:" & Max_schritte_k2)
                        sw.WriteLine("Intervall:" & Zaehlerk2_max)
                    End If
                    If RB_K3.Checked Then
                        sw.WriteLine("Schritte:" & Max_schritte_k3)
                        sw.WriteLine("Intervall:" & Zaehlerk3_max)
                    End If
                    If RB_K4.Checked Then
                        sw.WriteLine("Schritte:" & Max_schritte_k4)
                        sw.WriteLine("Intervall:" & Zaehlerk4_max)
                    End If

                    ' Index in der Datei: Zahlwert von K2, Zahlwert von K3, Zahlwert von K4
                    'Übertragung in Datei per SW, hier erfolgt automatisch ein Konvertierung in Bytes
                    For z = 1 To Schritte_EEPROM
                        If CB_Synchron.Checked = False Then
                            ' Example with z = 5 and RB_K3 checked, holding 40: the line is
                            ' "5:40".
                            If RB_K2.Checked = True Then sw.WriteLine(z & ":" & K2_wert(z))
                            If RB_K3.Checked = True Then sw.WriteLine(z & ":" & K3_wert(z))
                            If RB_K4.Checked = True Then sw.WriteLine(z & ":" & K4_wert(z))
                        Else
                            ' Example with z = 5 and values 12, 40 and 7: the line is "5:12:40:7".
                            sw.WriteLine(z & ":" & K2_wert(z) & ":" & K3_wert(z) & ":" & K4_wert(z))
                        End If
                    Next


                    'Datei schließen
                    sw.Close()
                    ' Closing the writer already closes the stream under it, so this Close and the
                    ' end of the Using block have nothing left to release.
                    aFile.Close()
                    End Using
                End If
            End With
        Catch ex As Exception
            ' Failures while creating or writing the file end up here after the Using block has
            ' released the file, and a file cut short by the error stays on disk.
            MsgBox("Beim Speichern der Datei trat ein Fehler auf", MsgBoxStyle.Critical, Title:="Fehler")
        End Try

    End Sub
    ''' <summary>
    ''' Reads a .led8 or .led24 file line by line into K2_wert, K3_wert and K4_wert, applying header
    ''' values and sending them to the device, then refreshes the controls. Reading stops at the
    ''' first faulty line, but values stored before it are kept and displayed.
    ''' </summary>
    Private Sub BT_PC_Lesen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_PC_Lesen.Click
        Dim öffnen As New OpenFileDialog
        Dim Dateiname As String                  ' komplett mit Pfad
        Dim EinlesenNeu As StreamReader
        Dim zeileninhalt As String
        Dim ParameterIndex() As String
        Dim EinlesenFehler As Boolean

        With öffnen

            ' The pattern "*.led*" also lists other extensions beginning with .led, and the exact
            ' check below rejects them.
            .Filter = "LED-Dateien|*.led*" ' nur Dateien mit der Endung led anzeigen
            .FilterIndex = 1
            .InitialDirectory = ArbeitsVerzeichnis
            .Title = "LED-Datei Öffnen"

            If .ShowDialog() = DialogResult.OK Then

                Dateiname = .FileName           ' Name der Datei incl. Pfad einlesen
                ArbeitsVerzeichnis = Path.GetDirectoryName(Dateiname)
                My.Settings.ArbeitsVerzeichnis = ArbeitsVerzeichnis
                My.Settings.Save()
                ' Only .led24 and .led8 pass here, and the two mode checks below then require the
                ' one that matches CB_Synchron.
                If Path.GetExtension(Dateiname) <> ".led24" And Path.GetExtension(Dateiname) <> ".led8" Then        ' gültige Datei?
                    MsgBox("Die angegebene Datei kann nicht verwendet werden", MsgBoxStyle.Critical, Title:="LED-Datei einlesen: " & Path.GetFileName(Dateiname))
                    Exit Sub
                End If
                If CB_Synchron.Checked = False And Path.GetExtension(Dateiname) = ".led24" Then        ' passt Datei zum Modus
                    MsgBox("Im nicht-synchronen Modus können nur Dateien mit der Endung 'led8' eingelesen werden", MsgBoxStyle.Critical, Title:="LED-Datei einlesen: " & Path.GetFileName(Dateiname))
                    Exit Sub
                End If

                If CB_Synchron.Checked = True And Path.GetExtension(Dateiname) = ".led8" Then        ' passt Datei zum Modus
                    MsgBox("Im synchronen Modus können nur Dateien mit der Endung 'led24' eingelesen werden", MsgBoxStyle.Critical, Title:="LED-Datei einlesen: " & Path.GetFileName(Dateiname))
                    Exit Sub
                End If

                Dim fsNeu As New FileStream(Dateiname, FileMode.Open, FileAccess.Read)
                EinlesenNeu = New StreamReader(fsNeu)

                ' The loop ends at end of file or at the first line flagged as faulty, so lines
                ' after an error are never read.
                While EinlesenNeu.EndOfStream = False And EinlesenFehler = False

                    zeileninhalt = EinlesenNeu.ReadLine
                    ' Splitting on ":" yields the fields: "Schritte:129" gives ("Schritte", "129")
                    ' and "7:10:20:30" gives four fields.
                    ParameterIndex = zeileninhalt.Split(New Char() {":"c})

                    ' A line whose fields are not numbers, including an empty line, makes CInt
                    ' throw. The Catch sets EinlesenFehler, so reading ends there as faulty.
                    Try
                        ' Header lines are recognised by their first field, and every other line
                        ' is treated as a step line whose first field must be a number.
                        If ParameterIndex(0) = "Schritte" Or ParameterIndex(0) = "Intervall" Then
                            If ParameterIndex(0) = "Schritte" Then
                                ' Headers are applied only in non-synchronous mode and only to the
                                ' checked channel. In synchronous mode they are read and skipped.
                                If CB_Synchron.Checked = False Then
                                    ' init is raised before any header command is sent and lowered
                                    ' again after the loop, so it spans the whole header transfer.
                                    init = True
                                    If RB_K2.Checked = True Then           ' Max_Schritte auswerten
                                        Max_schritte_k2 = CInt(ParameterIndex(1))
                                        ' The step list starts at 17 steps, so 129 steps selects
                                        ' index 112. A value outside the list throws, the K2_sch
                                        ' command below is then not sent, and the read is faulty.
                                        CB_Max_Schritte.SelectedIndex = Max_schritte_k2 - 17
                                        ' PadLeft(3) right-aligns the number, so 129 gives
                                        ' "K2_sch:129:   " and 5 gives "K2_sch:  5:   ", both 14
                                        ' characters. A value above 999 would make the command
                                        ' longer.
                                        seriell_schreiben("K2_sch:" & CStr(Max_schritte_k2).PadLeft(3) & ":   ")
                                    End If
                                    If RB_K3.Checked = True Then   ' Max_Schritte auswerten
                                        ' Unlike the K2 branch, the K3 and K4 branches set no
                                        ' step-list selection.
                                        Max_schritte_k3 = CInt(ParameterIndex(1))
                                        seriell_schreiben("K3_sch:" & CStr(Max_schritte_k3).PadLeft(3) & ":   ")
                                    End If
                                    If RB_K4.Checked = True Then   ' Max_Schritte auswerten
                                        Max_schritte_k4 = CInt(ParameterIndex(1))
                                        seriell_schreiben("K4_sch:" & CStr(Max_schritte_k4).PadLeft(3) & ":   ")
                                    End If
                                End If
                            End If
                            If ParameterIndex(0) = "Intervall" Then
                                If CB_Synchron.Checked = False Then
                                    init = True
                                    If RB_K2.Checked = True Then   ' K2_max auswerten
                                        ' The counter is padded the same way, so a value of 39 is
                                        ' sent as "K2_max: 39:   ".
                                        Zaehlerk2_max = CInt(ParameterIndex(1))
                                        seriell_schreiben("K2_max:" & CStr(Zaehlerk2_max).PadLeft(3) & ":   ")
                                    End If
                                    If RB_K3.Checked = True Then   ' K3_max auswerten
                                        Zaehlerk3_max = CInt(ParameterIndex(1))
                                        seriell_schreiben("K3_max:" & CStr(Zaehlerk3_max).PadLeft(3) & ":   ")
                                    End If
                                    If RB_K4.Checked = True Then   ' K4_max auswerten
                                        Zaehlerk4_max = CInt(ParameterIndex(1))
                                        seriell_schreiben("K4_max:" & CStr(Zaehlerk4_max).PadLeft(3) & ":   ")
                                    End If
                                Else

                                End If
                            End If
                        Else
                            ' A step number must lie between 1 and Schritte_EEPROM. Any other
                            ' number, such as 0 in "0:5", ends reading with the message below.
                            If CInt(ParameterIndex(0)) > 0 And CInt(ParameterIndex(0)) < Schritte_EEPROM + 1 Then
                                If CB_Synchron.Checked = False Then        ' Zahlwerte auswerten
                                    ' The field count is checked only after the step number, so a
                                    ' step line with the wrong layout still has to begin with a
                                    ' valid number to reach this message.
                                    If ParameterIndex.Length <> 2 Then      ' Fehler
                                        MsgBox("Dies ist leider keine gültige Datei für den nicht-synchronen Modus!")
                                        EinlesenFehler = True
                                    Else
                                        If RB_K2.Checked = True Then           ' Wert eintragen 
                                            ' Example: "3:45" with RB_K2 checked stores 45 in
                                            ' K2_wert(3). The value itself gets no range check
                                            ' here.
                                            K2_wert(CInt(ParameterIndex(0))) = CInt(ParameterIndex(1))
                                        End If
                                        If RB_K3.Checked = True Then           ' Wert eintragen 
                                            K3_wert(CInt(ParameterIndex(0))) = CInt(ParameterIndex(1))
                                        End If
                                        If RB_K4.Checked = True Then           ' Wert eintragen 
                                            K4_wert(CInt(ParameterIndex(0))) = CInt(ParameterIndex(1))
                                        End If
                                    End If


                                Else        'synchroner Betrieb: 4Zahlwerte verfügbar
                                    ' A synchronous line needs exactly four fields. For example,
                                    ' "3:45:0:12" stores 45, 0 and 12 for step 3 in the three
                                    ' arrays.
                                    If ParameterIndex.Length <> 4 Then      ' Fehler
                                        MsgBox("Dies ist leider keine gültige Datei für den synchronen Modus!")
                                        EinlesenFehler = True
                                    Else
                                        K2_wert(CInt(ParameterIndex(0))) = CInt(ParameterIndex(1))
                                        K3_wert(CInt(ParameterIndex(0))) = CInt(ParameterIndex(2))
                                        K4_wert(CInt(ParameterIndex(0))) = CInt(ParameterIndex(3))
                                    End If
                                End If
                            Else
                                ' Chr(13) & Chr(10) splits the message into lines, and the
                                ' offending line is shown so the user can find it in the file.
                                MsgBox("Dies ist möglicherweise keine gültige Datei für diesen Lichtcomputer!" & Chr(13) & Chr(10) & _
                                       "Erwartet werden " & Schritte_EEPROM & " Schritte, es sind mehr vorhanden!" & Chr(13) & Chr(10) & _
                                       "Zeile = " & zeileninhalt)
                                EinlesenFehler = True
                            End If
                        End If
                    Catch ex As Exception
                        ' No message appears at this point, because the summary after the loop
                        ' reports the file as faulty.
                        EinlesenFehler = True
                    End Try
                End While
                fsNeu.Close()
                ' This also runs after a faulty read, so init is lowered in either case.
                init = False                    ' Kopfzeilen sind gesendet, Änderungen wieder senden

                'Datei ist eingelesen, nun wird alles neu angzeigt
                UserControlsAnzeigen()
                ' Writing to the device is enabled after faulty reads too, while the partly loaded
                ' table is displayed.
                If Not demo Then BT_DatenSchreiben.Enabled = True
                If EinlesenFehler = True Then
                    MsgBox("Datei " & Path.GetFileName(Dateiname) & " fehlerhaft eingelesen", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Title:="Datei vom PC lesen")
                Else
                    MsgBox("Datei " & Path.GetFileName(Dateiname) & " erfolgreich eingelesen", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Title:="Datei vom PC lesen")
                    If Not demo Then
                        ' Daten_schreiben is raised only after a clean read outside demo mode, and
                        ' before Aktiv_inaktiv is called.
                        Daten_schreiben = True
                        Aktiv_inaktiv()
                    End If
                End If

            Else
                ' Cancelling changes nothing: neither the arrays nor the working folder.
                MsgBox("Keine Datei ausgewählt!", MsgBoxStyle.Critical, Title:="Datei auswählen")
                Exit Sub
            End If
        End With
    End Sub

    Private Sub BT_Test_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_Test.Click
        ' ShowDialog opens the form modally, and this handler waits until it is closed.
        FRM_Test.ShowDialog()
    End Sub
    Private Sub BT_Sim_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_Sim.Click
        ' The simulation form is also modal, so the main form is blocked while it is open.
        Frm_Simulation.ShowDialog()
    End Sub

    ''' <summary>
    ''' Runs the program without a port. demo is set first so seriell_schreiben only reports
    ''' success, BT_Port is disabled, and the tables are filled with factory values and fixed
    ''' parameters as if they had been read from the device.
    ''' </summary>
    Private Sub Demo_Modus()
        Dim showtime As DateTime
        demo = True
        BT_Port.Enabled = False
        Label6.Visible = False

        Label1.Text = "Simulation eines angeschlossenen Lichtcomputers"
        MsgBox("So können einige Funktionen getestet werden in dem ein Lichtcomputer simuliert wird." & Chr(13) & Chr(10) & _
               "Die Simulation wird durch Schliessen des Programms bendet.", MsgBoxStyle.Information, "Demo-Modus Lichtcomputer")
        RB_PC.Checked = True
        PB_Uebertragung.Visible = True
        Zeit = 0
        Timer1.Enabled = True
        showtime = DateTime.Now
        ' Busy-waits one second while Application.DoEvents keeps the form and Timer1 running.
        ' PB_Uebertragung is visible only during this pause.
        Do While DateTime.Now.Subtract(showtime).TotalMilliseconds <= 1000
            Application.DoEvents()
        Loop
        PB_Uebertragung.Visible = False
        Timer1.Enabled = False
        DatenEingelesen = True


        ' Modus is set before Aktiv_inaktiv, which then runs with this value.
        Modus = 2
        Aktiv_inaktiv()

        '******************** Daten generieren wie sie vom Lichtcomputer übertragen werden
        Werte_Werkseinstellung()                 ' Wertetabelle füllen
        Zaehlerk2_max = 39
        Zaehlerk3_max = 39
        Zaehlerk4_max = 39
        ' The 129 steps match the step count that the factory reset sends as "K2_sch:129:   ".
        Max_schritte_k2 = 129
        Max_schritte_k3 = 129
        Max_schritte_k4 = 129
        Modus_k2 = 1
        Modus_k3 = 1
        Modus_k4 = 3


        '***********************************************************
        RB_K2.Checked = True
        TB_kommunikation.Text = "Nur Demo-Modus!"

        ' Saving and loading to the PC stay usable in demo mode, while seriell_schreiben sends
        ' nothing.
        BT_PC_Lesen.Enabled = True
        BT_PC_save.Enabled = True

    End Sub

    Private Sub Haupt_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        ' MousePosition is in screen coordinates and Location is the form's outer top-left corner,
        ' so the offset is measured from the window frame, not the client area. With the mouse at
        ' (300, 200) and the form at (100, 50), the box shows "X= 200 Y= 150".
        TextBox1.Text = "X= " & MousePosition.X - Location.X & " Y= " & MousePosition.Y - Location.Y
    End Sub

    Private Sub PB_Info_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PB_Info.Click
        Infobox.ShowDialog()
    End Sub


    ''' <summary>
    ''' After confirmation, resets the table to factory values and sends it to the device value by
    ''' value. It then sends fixed mode, counter, step, synchronous, invert and timer commands and
    ''' ends the program with End. Cancel leaves everything unchanged.
    ''' </summary>
    Private Sub BT_Werkseinstellung_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_Werkseinstellung.Click

        Dim aktuelleZeit As DateTime
        Dim Ergebnis As MsgBoxResult
        Ergebnis = MsgBox("Hiermit wird die Programmierung auf die ursprünglichen Werte zurückgestellt." & Chr(13) & Chr(10) & Chr(13) & Chr(10), MsgBoxStyle.OkCancel + MsgBoxStyle.Critical, "Auf Werkseinstellung zurückgehen?")
        If Ergebnis = MsgBoxResult.Ok Then
            Werte_Werkseinstellung()
            PB_Uebertragung.Image = My.Resources.Uebertragung1

            PB_Uebertragung.Visible = True
            Zeit = 0
            Timer1.Enabled = True
            ' Each step goes out as "K2wert:", the step padded to three characters, ":" and the
            ' value padded to three. Step 5 with value 12 gives "K2wert:  5: 12", 14 characters
            ' plus the carriage return added by seriell_schreiben.
            For i = 1 To Schritte_EEPROM
                aktuelleZeit = DateTime.Now
                ' The Debug.Print copy ends in "!", which the serial command does not; it appears
                ' only in debug output.
                Debug.Print("K2wert:" & CStr(i).PadLeft(3) & ":" & CStr(K2_wert(i)).PadLeft(3) & "!")
                seriell_schreiben("K2wert:" & CStr(i).PadLeft(3) & ":" & CStr(K2_wert(i)).PadLeft(3))
                ' The 20 ms busy wait spaces out the commands while DoEvents keeps the form
                ' responsive. Over all three channels the table transfer takes at least 3 ×
                ' Schritte_EEPROM × 20 ms.
                Do While DateTime.Now.Subtract(aktuelleZeit).TotalMilliseconds <= 20
                    Application.DoEvents()
                Loop

            Next i
            For i = 1 To Schritte_EEPROM
                aktuelleZeit = DateTime.Now
                Debug.Print("K3wert:" & CStr(i).PadLeft(3) & ":" & CStr(K3_wert(i)).PadLeft(3) & "!")
                seriell_schreiben("K3wert:" & CStr(i).PadLeft(3) & ":" & CStr(K3_wert(i)).PadLeft(3))
                Do While DateTime.Now.Subtract(aktuelleZeit).TotalMilliseconds <= 20
                    Application.DoEvents()
                Loop

            Next i

            For i = 1 To Schritte_EEPROM
                aktuelleZeit = DateTime.Now
                Debug.Print("K4wert:" & CStr(i).PadLeft(3) & ":" & CStr(K4_wert(i)).PadLeft(3) & "!")
                seriell_schreiben("K4wert:" & CStr(i).PadLeft(3) & ":" & CStr(K4_wert(i)).PadLeft(3))
                Do While DateTime.Now.Subtract(aktuelleZeit).TotalMilliseconds <= 20
                    Application.DoEvents()
                Loop

            Next i

            'Modus 0
            init = True
            ' Each single command below is sent with init raised first and followed by a 50 ms
            ' pause. Every one is exactly 14 characters long, like the value commands.
            aktuelleZeit = DateTime.Now
            seriell_schreiben("Modus:0       ")
            Do While DateTime.Now.Subtract(aktuelleZeit).TotalMilliseconds <= 50
                Application.DoEvents()
            Loop

            'Modus der 3 Instrumente setzen
            init = True
            aktuelleZeit = DateTime.Now
            seriell_schreiben("Modus_k2:1    ")
            Do While DateTime.Now.Subtract(aktuelleZeit).TotalMilliseconds <= 50
                Application.DoEvents()
            Loop
            init = True
            aktuelleZeit = DateTime.Now
            seriell_schreiben("Modus_k3:1    ")
            Do While DateTime.Now.Subtract(aktuelleZeit).TotalMilliseconds <= 50
                Application.DoEvents()
            Loop
            init = True
            aktuelleZeit = DateTime.Now
            seriell_schreiben("Modus_k4:3    ")
            Do While DateTime.Now.Subtract(aktuelleZeit).TotalMilliseconds <= 50
                Application.DoEvents()
            Loop
            '******************** Zählerwerte zurücksetzen:
            init = True
            aktuelleZeit = DateTime.Now
            seriell_schreiben("K2_max: 38:   ")
            Do While DateTime.Now.Subtract(aktuelleZeit).TotalMilliseconds <= 50
                Application.DoEvents()
            Loop
            init = True
            aktuelleZeit = DateTime.Now
            seriell_schreiben("K3_max: 38:   ")
            Do While DateTime.Now.Subtract(aktuelleZeit).TotalMilliseconds <= 50
                Application.DoEvents()
            Loop
            init = True
            aktuelleZeit = DateTime.Now
            seriell_schreiben("K4_max: 38:   ")
            Do While DateTime.Now.Subtract(aktuelleZeit).TotalMilliseconds <= 50
                Application.DoEvents()
            Loop
            'Schrittzahlen auf 129 setzen
            init = True
            aktuelleZeit = DateTime.Now
            seriell_schreiben("K2_sch:129:   ")
            Do While DateTime.Now.Subtract(aktuelleZeit).TotalMilliseconds <= 50
                Application.DoEvents()
            Loop
            init = True
            aktuelleZeit = DateTime.Now
            seriell_schreiben("K3_sch:129:   ")
            Do While DateTime.Now.Subtract(aktuelleZeit).TotalMilliseconds <= 50
                Application.DoEvents()
            Loop
            init = True
            aktuelleZeit = DateTime.Now
            seriell_schreiben("K4_sch:129:   ")
            Do While DateTime.Now.Subtract(aktuelleZeit).TotalMilliseconds <= 50
                Application.DoEvents()
            Loop

            ' Diverse Parameter zurücksetzen
            'Synchronmodus ausschalten
            init = True
            aktuelleZeit = DateTime.Now
            seriell_schreiben("Synchr:  0:   ")
            Do While DateTime.Now.Subtract(aktuelleZeit).TotalMilliseconds <= 50
                Application.DoEvents()
            Loop

            'Invert ausschalten
            init = True
            aktuelleZeit = DateTime.Now
            seriell_schreiben("Invert:  0:   ")
            Do While DateTime.Now.Subtract(aktuelleZeit).TotalMilliseconds <= 50
                Application.DoEvents()
            Loop

            ' Timer auf 1 Sekunde einstellen
            init = True
            aktuelleZeit = DateTime.Now
            seriell_schreiben("Timer0  :1024 ")
            Do While DateTime.Now.Subtract(aktuelleZeit).TotalMilliseconds <= 50
                Application.DoEvents()
            Loop

            ' Timer1 stops before the final message, and End then terminates the application
            ' instead of returning to the form.
            Timer1.Enabled = False
            MsgBox("Die Daten wurden übertragen, der Lichtcomputer ist nun wieder im Auslieferungszustand." & Chr(13) & Chr(10) & _
                    "Das Programm wird nun beendet.", MsgBoxStyle.Information, "Werkseinstellung wiederherstellen")
            End
        Else
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Sends one command to SerialPort1 with a carriage return appended and returns True. In demo
    ''' mode nothing is written and True comes back at once. A failed write shows a message and ends
    ''' the program with End instead of returning, and the callers in this file ignore the result.
    ''' </summary>
    Public Function seriell_schreiben(ByVal Ausgabetext As String) As Boolean
        seriell_schreiben = False

        If (demo) Then
            seriell_schreiben = True
            Exit Function
        End If

        Try
            ' Chr(13) ends each command, because the texts passed in carry no terminator of their
            ' own.
            SerialPort1.Write(Ausgabetext & Chr(13))
            seriell_schreiben = True
            Exit Function

        Catch ex As Exception
            MsgBox("Die Verbindung zum Lichtcomputer wurde unterbrochen, Programm muss beendet werden", MsgBoxStyle.Critical, "Lichtcomputer ")
            End
            seriell_schreiben = False

        End Try
    End Function

End Class
