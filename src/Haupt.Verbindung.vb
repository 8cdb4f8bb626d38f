' Handles the main form's serial link to the light controller: it opens and closes the port,
' requests the stored settings, interprets each received line and sends changed settings back.
' BT_Port_Click opens the port and waits up to one second for the "Lichtcomputer" greeting. It
' then sends the "Ausgabe" request and polls until the "Ende" line clears init or five seconds
' pass, while Timer1 animates the transfer and aborts after 300 ticks. Anzeigen turns the line
' held in IFDATEN into shared fields such as Modus_k2, Max_schritte_k3 or the K2_wert to K4_wert
' arrays, and into control states. The radio buttons and combo boxes rebuild their lists from
' these fields and send 14-character commands back. The shared init flag stops that sending while
' the form is being filled from code.
Partial Public Class Haupt
    Inherits System.Windows.Forms.Form

#Region "Datenübertragung"



    ''' <summary>
    ''' Interprets the single received line in IFDATEN. Each prefix is tested in its own If, and
    ''' none of the tested prefixes starts another one ("Modus_k2:" does not start with "Modus:"),
    ''' so at most one branch acts on a line. Values are read with Val, which gives 0 for
    ''' non-numeric text instead of throwing. The Catch blocks are therefore reached mainly when the
    ''' field after the colon is missing, the number overflows Integer, or a derived list index is
    ''' out of range.
    ''' </summary>
    Private Sub Anzeigen()
        'Konsole im Programm anzeigen
        TB_kommunikation.AppendText(IFDATEN)
        TB_kommunikation.AppendText(vbCrLf)
        ' AppendText leaves the caret at the end of the text, so scrolling to it keeps the newest
        ' received line visible.
        TB_kommunikation.ScrollToCaret()
        'hier alle Daten aus den Lichtcomputer interpretieren


        If IFDATEN.StartsWith("Modus:") Then
            Try
                testarray = IFDATEN.Split(CChar(":"))
                ' Only 0 and 2 map to a radio button; 1 and any other value show a message.
                ' Checking RB_Jumper or RB_PC here fires their CheckedChanged handlers, which
                ' return at once while init is True, so no confirmation dialog opens during
                ' loading.
                Modus = CInt(Val(testarray(1)))
                Select Case Modus
                    Case 0
                        RB_Jumper.Checked = True
                    Case 2
                        RB_PC.Checked = True
                    Case Else
                        MsgBox("Komischer Modus")
                End Select
            Catch ex As Exception
                MsgBox("Parameter 'Modus' wurde nicht richtig übertragen", MsgBoxStyle.OkOnly, "Datenübertragung")
            End Try
        End If

        If IFDATEN.StartsWith("Modus_k2:") Then
            Try
                testarray = IFDATEN.Split(CChar(":"))
                Modus_k2 = CInt(Val(testarray(1)))
            Catch ex As Exception
                MsgBox("Parameter 'Modus_k2' wurde nicht richtig übertragen", MsgBoxStyle.OkOnly, "Datenübertragung")
            End Try
        End If

        If IFDATEN.StartsWith("Modus_k3:") Then
            Try
                testarray = IFDATEN.Split(CChar(":"))
                Modus_k3 = CInt(Val(testarray(1)))
            Catch ex As Exception
                MsgBox("Parameter 'Modus_k3' wurde nicht richtig übertragen", MsgBoxStyle.OkOnly, "Datenübertragung")
            End Try
        End If

        If IFDATEN.StartsWith("Modus_k4:") Then
            Try
                testarray = IFDATEN.Split(CChar(":"))
                Modus_k4 = CInt(Val(testarray(1)))
            Catch ex As Exception
                MsgBox("Parameter 'Modus_k4' wurde nicht richtig übertragen", MsgBoxStyle.OkOnly, "Datenübertragung")
            End Try
        End If

        If IFDATEN.StartsWith("Zaehlerk2_max:") Then
            Try
                testarray = IFDATEN.Split(CChar(":"))
                Zaehlerk2_max = CInt(Val(testarray(1)))
                ' Only the channel whose radio button is checked updates the combo box; the others
                ' just keep the value for when their button is selected. The list is zero-based,
                ' so a received 5 selects index 4 and a 0 clears the selection. Setting
                ' SelectedIndex fires CB_Zaehler_max_SelectedIndexChanged, which sends the value
                ' back unless init is True.
                If RB_K2.Checked = True Then
                    CB_Zaehler_max.SelectedIndex = Zaehlerk2_max - 1

                End If
            Catch ex As Exception
                MsgBox("Parameter 'Zaehlerk2_max' wurde nicht richtig übertragen", MsgBoxStyle.OkOnly, "Datenübertragung")
            End Try
        End If

        If IFDATEN.StartsWith("Zaehlerk3_max:") Then
            Try
                testarray = IFDATEN.Split(CChar(":"))
                Zaehlerk3_max = CInt(Val(testarray(1)))
                If RB_K3.Checked = True Then
                    CB_Zaehler_max.SelectedIndex = Zaehlerk3_max - 1

                End If
            Catch ex As Exception
                MsgBox("Parameter 'Zaehlerk3_max' wurde nicht richtig übertragen", MsgBoxStyle.OkOnly, "Datenübertragung")
            End Try
        End If

        If IFDATEN.StartsWith("Zaehlerk4_max:") Then
            Try
                testarray = IFDATEN.Split(CChar(":"))
                Zaehlerk4_max = CInt(Val(testarray(1)))
                If RB_K4.Checked = True Then
                    CB_Zaehler_max.SelectedIndex = Zaehlerk4_max - 1
                End If
            Catch ex As Exception
                MsgBox("Parameter 'Zaehlerk4_max' wurde nicht richtig übertragen", MsgBoxStyle.OkOnly, "Datenübertragung")
            End Try
        End If

        If IFDATEN.StartsWith("Max_schritte_k2:") Then
            Try
                testarray = IFDATEN.Split(CChar(":"))
                Max_schritte_k2 = CInt(Val(testarray(1)))
                ' Steps are stored with an offset of 17: a received 20 selects index 3, and
                ' CB_Max_Schritte_SelectedIndexChanged adds the 17 back. A value of 16 clears the
                ' selection, and anything lower gives an index the combo box rejects, which ends
                ' in the Catch.
                If RB_K2.Checked = True Then
                    CB_Max_Schritte.SelectedIndex = Max_schritte_k2 - 17
                End If
            Catch ex As Exception
                MsgBox("Parameter 'Max_schritte_k2' wurde nicht richtig übertragen", MsgBoxStyle.OkOnly, "Datenübertragung")
            End Try
        End If

        If IFDATEN.StartsWith("Max_schritte_k3:") Then
            Try
                testarray = IFDATEN.Split(CChar(":"))
                Max_schritte_k3 = CInt(Val(testarray(1)))
                If RB_K3.Checked = True Then
                    CB_Max_Schritte.SelectedIndex = Max_schritte_k3 - 17
                End If
            Catch ex As Exception
                MsgBox("Parameter 'Max_schritte_k3' wurde nicht richtig übertragen", MsgBoxStyle.OkOnly, "Datenübertragung")
            End Try
        End If

        If IFDATEN.StartsWith("Max_schritte_k4:") Then
            Try
                testarray = IFDATEN.Split(CChar(":"))
                Max_schritte_k4 = CInt(Val(testarray(1)))
                If RB_K4.Checked = True Then
                    CB_Max_Schritte.SelectedIndex = Max_schritte_k4 - 17
                End If
            Catch ex As Exception
                MsgBox("Parameter 'Max_schritte_k4' wurde nicht richtig übertragen", MsgBoxStyle.OkOnly, "Datenübertragung")
            End Try
        End If

        'Invertierung im Datenstrom
        If IFDATEN.StartsWith("Invertiert:") Then
            Try
                testarray = IFDATEN.Split(CChar(":"))
                Invertiert = CInt(Val(testarray(1)))
                ' Only 1 checks the box; 0 or any other number clears it.
                If Invertiert = 1 Then
                    CB_Invertiert.Checked = True
                Else
                    CB_Invertiert.Checked = False
                End If
            Catch ex As Exception
                MsgBox("Parameter 'Invertiert' wurde nicht richtig übertragen", MsgBoxStyle.OkOnly, "Datenübertragung")
            End Try
        End If

        'Synchron im Datenstrom
        If IFDATEN.StartsWith("Synchron:") Then
            Try
                testarray = IFDATEN.Split(CChar(":"))
                Synchron = CInt(Val(testarray(1)))
                If Synchron = 1 Then
                    CB_Synchron.Checked = True
                Else
                    CB_Synchron.Checked = False
                End If
            Catch ex As Exception
                MsgBox("Parameter 'Synchron' wurde nicht richtig übertragen", MsgBoxStyle.OkOnly, "Datenübertragung")
            End Try
        End If


        'interpretieren der Kanalübergreifenden Daten
        'Daten mit Wert:
        If IFDATEN.StartsWith("K:") Then
            ' The line format is K:<channel>:<step>:<value>. Only channels 2, 3 and 4 are stored.
            ' A line with fewer fields, or a step outside the bounds of the array, throws inside
            ' the Try and is reported.
            Try
                testarray = IFDATEN.Split(CChar(":"))
                Verbinder = testarray(0)
                ' Val turns a non-numeric channel into 0, which matches none of the three channels
                ' below, so such a line is dropped without a message.
                Nummer_verbinder = CInt(Val(testarray(1)))
                Schritt = CInt(Val(testarray(2)))
                Wert = CInt(Val(testarray(3)))

                If Nummer_verbinder = 2 Then K2_wert(Schritt) = Wert
                If Nummer_verbinder = 3 Then K3_wert(Schritt) = Wert
                If Nummer_verbinder = 4 Then K4_wert(Schritt) = Wert
            Catch
                MsgBox(IFDATEN & " konnte nicht interpretiert werden!", , "Datenübertragung")
            End Try
        End If

        If IFDATEN.StartsWith("Timer0:") Then
            Try
                testarray = IFDATEN.Split(CChar(":"))
                Vorteiler = CInt(Val(testarray(1)))
                ' Receiving a Timer0 line is what makes the prescaler checkbox visible; the
                ' disconnect branch of BT_Port_Click sets this flag back to False.
                Vorteiler_einstellbar = True
                If Vorteiler_einstellbar = True Then
                    CB_Timer0.Visible = True
                Else
                    CB_Timer0.Visible = False
                End If
                ' The box is checked only for a prescaler of exactly 256; any other value clears
                ' it.
                If Vorteiler = 256 Then
                    CB_Timer0.Checked = True
                Else
                    CB_Timer0.Checked = False
                End If
            Catch ex As Exception
                MsgBox("Parameter 'Timer0' wurde nicht richtig übertragen", MsgBoxStyle.OkOnly, "Datenübertragung")
            End Try
        End If

        'Daten über die Firmware des Lichtcomputers
        If IFDATEN = "Lichtcomputer" Then
            ' The whole line must equal "Lichtcomputer" to set Antwort, the flag the one-second
            ' wait in BT_Port_Click polls for.
            Antwort = True
            Label1.Text = IFDATEN
        End If

        If IFDATEN.StartsWith("Version") Then
            ' Firmware keeps the complete line including the word Version, and the label shows it
            ' with the device name in front.
            Firmware = IFDATEN
            Label1.Text = "Lichtcomputer " & IFDATEN
        End If


        If IFDATEN.StartsWith("Ende") Then
            ' Ende ends every wait that polls for it. Clearing init stops the five-second loop in
            ' BT_Port_Click and lets the combo box handlers send again. Antwort_Ende stops the
            ' loops in the Jumper and PC mode handlers.
            Antwort_Ende = True
            init = False
            Aktiv_inaktiv()
        End If

        If IFDATEN.StartsWith("Schritte") Then
            Try
                testarray = IFDATEN.Split(CChar(":"))
                ' Schritte_EEPROM becomes the last entry of the step lists built in the RB_K
                ' handlers; the disconnect branch resets it to 128.
                Schritte_EEPROM = CInt(Val(testarray(1)))
            Catch ex As Exception
                MsgBox("Parameter 'Schritte' wurde nicht richtig übertragen", MsgBoxStyle.OkOnly, "Datenübertragung")
            End Try
        End If

        If IFDATEN.StartsWith("Fertig") Then
            PB_Uebertragung.Visible = False
            ' Stopping Timer1 here keeps its 300-tick limit from closing the form after a
            ' successful transfer.
            Timer1.Enabled = False
            DatenEingelesen = True
            BT_Port.Enabled = True
            ' Checking RB_K2 raises RB_K2_CheckedChanged, which rebuilds the mode and step lists
            ' from the values just received. The event fires only if RB_K2 was unchecked before,
            ' as it is after the disconnect branch of BT_Port_Click.
            RB_K2.Checked = True
            CB_Zeit_Bestücken()

        End If

    End Sub

#End Region

    ''' <summary>
    ''' Toggles the connection. With the port open it closes it and resets all transfer state;
    ''' otherwise it starts the demo, or opens the selected port and runs the two-stage handshake.
    ''' The waits are DoEvents loops on the UI thread, so the form keeps processing messages and
    ''' other handlers can run before this method returns.
    ''' </summary>
    Private Sub BT_Port_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_Port.Click
        Dim StartZeit As Date
        If SerialPort1.IsOpen = True Then
            BT_Port.Text = "Öffnen"
            Try
                ' Errors while closing are ignored so that the reset below always runs.
                SerialPort1.Close()
            Catch

            End Try
            CBComPort.Enabled = True
            Label1.Text = "Version unbekannt"
            TB_kommunikation.Text = ""
            CB_Modus.Items.Clear()
            CB_Max_Schritte.Items.Clear()
            CB_Zaehler_max.Items.Clear()

            ' Unchecking these radio buttons fires their handlers, which leave init False. That is
            ' why init is set to True only after these lines.
            RB_K2.Checked = False
            RB_K3.Checked = False
            RB_K4.Checked = False
            RB_PC.Checked = False

            Antwort = False
            DatenEingelesen = False
            Antwort_Ende = False
            PB_Uebertragung.Visible = False
            Timer1.Enabled = False
            Vorteiler_einstellbar = False
            ' 128 is the step limit used for the step lists until a Schritte line arrives.
            Schritte_EEPROM = 128
            init = True
            UserControlsAusblenden()
            Daten_schreiben = False
            Aktiv_inaktiv()
            Exit Sub
        End If

        ' Demo is an entry in the port list rather than a real port; it runs Demo_Modus instead of
        ' opening anything.
        If CStr(CBComPort.SelectedItem) = "Demo" Then
            Call Demo_Modus()
            Exit Sub
        End If

        ' The button stays disabled during the handshake. It is enabled again on the no-answer
        ' path below, on the Fertig line, or by the Timer1 timeout.
        BT_Port.Enabled = False
        'jetzt funktioniert der Button als "schliessen"
        BT_Port.Text = "Schliessen"
        SerialPort1.PortName = CType(CBComPort.SelectedItem, String)
        CBComPort.Enabled = False
        Try
            ' If opening fails, only a message is shown. The one-second wait still runs and ends
            ' in the no-answer message and Close.
            SerialPort1.Open()
            SerialPort1.DtrEnable = True
            SerialPort1.RtsEnable = True
        Catch
            MsgBox(SerialPort1.PortName & " funktioniert nicht!")
        End Try


        'starten kurz warten ob der Lichtcomputer sich meldet
        StartZeit = Date.Now
        ' Waits at most 1000 ms for Antwort, which is set when the line "Lichtcomputer" is
        ' interpreted.
        While Antwort = False And Date.Now.Subtract(StartZeit).TotalMilliseconds <= 1000
            Windows.Forms.Application.DoEvents()
        End While
        If Antwort = False Then
            MsgBox("Der Lichtcomputer hat nicht auf " & CStr(CBComPort.SelectedItem) & " geantwortet!" & vbCrLf & "Bitte an den richtigen Port anschliessen", MsgBoxStyle.Critical)
            SerialPort1.Close()
            CBComPort.Enabled = True
            BT_Port.Enabled = True
            BT_Port.Text = "Öffnen"
            Exit Sub
        End If

        'Datenübertragung des Lichtcomputers initieren
        'Datenübertragung starten
        StartZeit = Date.Now
        ' The request is padded with spaces to 14 characters, the same length as the other
        ' commands in this file, for example "K2_max:  5:   ".
        seriell_schreiben("Ausgabe       ")
        PB_Uebertragung.Image = My.Resources.Uebertragung1
        PB_Uebertragung.Visible = True
        ' Zeit is reset so the 300-tick abort limit in Timer1_Tick counts from this request.
        Zeit = 0
        Timer1.Enabled = True
        'Warten auf fertige Übertragung...
        While init = True And Date.Now.Subtract(StartZeit).TotalMilliseconds <= 5000
            Windows.Forms.Application.DoEvents()
        End While
        ' DatenEingelesen is set by the Fertig line; if that has not arrived yet, the animation
        ' and Timer1 stay active.
        If DatenEingelesen = True Then
            PB_Uebertragung.Visible = False
            Timer1.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Repeats the transfer request and animation start of BT_Port_Click, including the reset of
    ''' Zeit, without waiting for any answer.
    ''' </summary>
    Private Sub BT_Ausgabe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        seriell_schreiben("Ausgabe       ")
        PB_Uebertragung.Image = My.Resources.Uebertragung1
        PB_Uebertragung.Visible = True
        Zeit = 0
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Fills the mode and step combo boxes for channel 2 from the stored values. The handler also
    ''' runs when RB_K2 is unchecked, and then only touches init and Aktiv_inaktiv. init is held
    ''' True during the rebuild so the SelectedIndexChanged handlers fired by the new selections
    ''' send nothing back, and it is left False afterwards.
    ''' </summary>
    Private Sub RB_K2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_K2.CheckedChanged
        Dim i As Integer
        init = True

        If RB_K2.Checked = True Then
            'Listeninhalt der Modus-Auswahl löschen...
            CB_Modus.Items.Clear()
            CB_Modus.Items.Add("Blinklichter")
            CB_Modus.Items.Add("Wohnhaus/programmierbar")
            ' Modus_k2 must be 0 or 1 to be a valid index into the two entries; index 1 is the
            ' programmable mode that shows the user controls.
            CB_Modus.SelectedIndex = Modus_k2
            If Modus_k2 = 1 Then
                UserControlsAnzeigen()
            Else
                UserControlsAusblenden()
            End If

            CB_Zeit_Bestücken()
            'Listeninhalt der Max-schritte auswahl löschen...
            CB_Max_Schritte.Items.Clear()

            ' With Schritte_EEPROM at 128 this adds the entries 16 to 128, 113 in all. Indices 0
            ' to 112 are valid, so Max_schritte_k2 must lie between 16 and 129 for the line below
            ' (16 clears the selection).
            For i = 16 To Schritte_EEPROM
                CB_Max_Schritte.Items.Add(CStr(i))
            Next
            CB_Max_Schritte.SelectedIndex = Max_schritte_k2 - 17
        End If
        init = False

        Call Aktiv_inaktiv()
    End Sub


    ''' <summary>
    ''' Same flow as the channel 2 handler, with its own first mode name. Channel 3 has two modes,
    ''' and index 1 shows the user controls.
    ''' </summary>
    Private Sub RB_K3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_K3.CheckedChanged
        Dim i As Integer
        init = True
        If RB_K3.Checked = True Then
            'Listeninhalt der Modus-Auswahl löschen...
            CB_Modus.Items.Clear()
            CB_Modus.Items.Add("Leuchtstoffröhren")
            CB_Modus.Items.Add("Wohnhaus/programmierbar")
            CB_Modus.SelectedIndex = Modus_k3
            If Modus_k3 = 1 Then
                UserControlsAnzeigen()
            Else
                UserControlsAusblenden()
            End If
            CB_Zeit_Bestücken()

            'Listeninhalt der Max-schritte auswahl löschen...
            CB_Max_Schritte.Items.Clear()
            For i = 16 To Schritte_EEPROM
                CB_Max_Schritte.Items.Add(CStr(i))
            Next
            CB_Max_Schritte.SelectedIndex = Max_schritte_k3 - 17
        End If
        init = False
        Call Aktiv_inaktiv()
    End Sub

    ''' <summary>
    ''' Channel 4 offers four modes, so Modus_k4 must be between 0 and 3. Only index 3 is the
    ''' programmable mode that shows the user controls.
    ''' </summary>
    Private Sub RB_K4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_K4.CheckedChanged
        Dim i As Integer
        init = True
        If RB_K4.Checked = True Then
            'Listeninhalt der Modus-Auswahl löschen...
            CB_Modus.Items.Clear()
            CB_Modus.Items.Add("Lichtpunkt rechts-links")
            CB_Modus.Items.Add("Lichtpunkt rechts")
            CB_Modus.Items.Add("Lichtbalken")
            CB_Modus.Items.Add("Wohnhaus/programmierbar")
            CB_Modus.SelectedIndex = Modus_k4
            If Modus_k4 = 3 Then
                UserControlsAnzeigen()
            Else
                UserControlsAusblenden()
            End If

            CB_Zeit_Bestücken()

            'Listeninhalt der Max-schritte auswahl löschen...
            CB_Max_Schritte.Items.Clear()
            For i = 16 To Schritte_EEPROM
                CB_Max_Schritte.Items.Add(CStr(i))
            Next
            CB_Max_Schritte.SelectedIndex = Max_schritte_k4 - 17
        End If
        init = False
        Call Aktiv_inaktiv()
    End Sub

    ''' <summary>
    ''' Asks for confirmation before switching the controller to jumper mode. The init check keeps
    ''' changes made from code, such as a Modus line or the Cancel branch of RB_PC_CheckedChanged,
    ''' from opening the dialog.
    ''' </summary>
    Private Sub RB_Jumper_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_Jumper.CheckedChanged
        Dim IFAntwort As MsgBoxResult
        If init = True Then Exit Sub
        If RB_Jumper.Checked = True Then
            IFAntwort = MsgBox("In dieser Einstellung werden die Betriebsarten ausschließlich durch die Jumper festgelegt." & vbCrLf & vbCrLf & "Die bisherige Programmierung wird beibehalten, jedoch wird die Schrittzahl wieder auf " & Schritte_EEPROM & " eingestellt." & vbCrLf & vbCrLf & "Die Zeitsteuerung erfolgt wieder per Jumper.", MsgBoxStyle.Information + MsgBoxStyle.OkCancel, "Einstellung Lichtcomputer 'Jumper'")
            ' After OK, init stays True until the controller's Ende line clears it, so radio and
            ' combo changes during the reload send no commands.
            init = True
            If IFAntwort = MsgBoxResult.Ok Then
                ' After Modus:0 is sent, the code waits 50 ms and drops RTS and DTR for 50 ms. It
                ' then raises them again and waits up to 5000 ms for the Ende line.
                seriell_schreiben("Modus:0       ")
                StartZeit = Date.Now

                While Date.Now.Subtract(StartZeit).TotalMilliseconds <= 50
                    Windows.Forms.Application.DoEvents()
                End While
                SerialPort1.RtsEnable = False
                SerialPort1.DtrEnable = False
                StartZeit = Date.Now
                While Date.Now.Subtract(StartZeit).TotalMilliseconds <= 50
                    Windows.Forms.Application.DoEvents()
                End While
                SerialPort1.RtsEnable = True
                SerialPort1.DtrEnable = True
                'Antwort "Ende" vom Lichtcomputer...starten kurz warten ob der Lichtcomputer sich meldet
                StartZeit = Date.Now
                Antwort_Ende = False
                While Date.Now.Subtract(StartZeit).TotalMilliseconds <= 5000 And Antwort_Ende = False
                    Windows.Forms.Application.DoEvents()
                End While
                'UserControl neu laden
                UserControlsAusblenden()
                UserControlsAnzeigen()
                CB_Timer0.Visible = False
            Else
                ' On Cancel the previous selection is restored. The RB_PC_CheckedChanged call this
                ' triggers returns at once because init is still True, and only then is init
                ' cleared.
                RB_Jumper.Checked = False
                RB_PC.Checked = True
                init = False
            End If
        End If
    End Sub


    ''' <summary>
    ''' Mirrors RB_Jumper_CheckedChanged for PC mode, sending Modus:2 with the same RTS and DTR
    ''' pulse and wait for Ende. Unlike the jumper handler, it leaves CB_Timer0 visible.
    ''' </summary>
    Private Sub RB_PC_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_PC.CheckedChanged
        Dim IFAntwort As MsgBoxResult
        If init = True Then Exit Sub
        If RB_PC.Checked = True Then
            IFAntwort = MsgBox("In dieser Einstellung werden die Betriebsarten des Lichtcomputers durch dieses Programms festgelegt." & vbCrLf & vbCrLf & "Die Jumper sind nun wirkungslos." & vbCrLf, MsgBoxStyle.Information + MsgBoxStyle.OkCancel, "Einstellung Lichtcomputer 'PC'")
            init = True
            If IFAntwort = MsgBoxResult.Ok Then
                seriell_schreiben("Modus:2       ")
                StartZeit = Date.Now
                While Date.Now.Subtract(StartZeit).TotalMilliseconds <= 50
                    Windows.Forms.Application.DoEvents()
                End While
                SerialPort1.RtsEnable = False
                SerialPort1.DtrEnable = False
                StartZeit = Date.Now
                While Date.Now.Subtract(StartZeit).TotalMilliseconds <= 50
                    Windows.Forms.Application.DoEvents()
                End While
                SerialPort1.RtsEnable = True
                SerialPort1.DtrEnable = True
                'Antwort "Ende" vom Lichtcomputer...starten kurz warten ob der Lichtcomputer sich meldet
                StartZeit = Date.Now
                Antwort_Ende = False
                While Date.Now.Subtract(StartZeit).TotalMilliseconds <= 5000 And Antwort_Ende = False
                    Windows.Forms.Application.DoEvents()
                End While
                'User neu laden
                UserControlsAusblenden()
                UserControlsAnzeigen()
            Else
                RB_PC.Checked = False
                RB_Jumper.Checked = True
                init = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Advances the transfer animation on each tick and enforces a limit of 300 ticks from the last
    ''' reset of Zeit. Past that limit the transfer is reported as aborted and the form is closed.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        'Zeichenanimation fürs Einlesen...stupid aber ist halt so :-)
        Bildnummer = Bildnummer + 1
        Zeit = Zeit + 1
        If Zeit > 300 Then
            Timer1.Enabled = False
            PB_Uebertragung.Visible = False
            Timer1.Enabled = False
            BT_Port.Enabled = True
            MsgBox("Die Datenübertragung vom Lichtcomputer ist abgebrochen!" & vbCrLf & "Bitte alle Verbindungen überprüfen und das Programm neustarten.", MsgBoxStyle.Critical, "Fehler")
            Me.Close()
        End If
        ' Bildnummer cycles through 1 to 4, one image per tick. Reaching 5 wraps it back to 1.
        If Bildnummer = 5 Then Bildnummer = 1

        Select Case Bildnummer
            Case 1
                PB_Uebertragung.Image = My.Resources.Uebertragung1
            Case 2
                PB_Uebertragung.Image = My.Resources.Uebertragung2
            Case 3
                PB_Uebertragung.Image = My.Resources.Uebertragung3
            Case 4
                PB_Uebertragung.Image = My.Resources.Uebertragung4
        End Select
    End Sub

#Region "Combobox"

    ''' <summary>
    ''' Sends the user's mode choice for the checked channel and stores it. While init is True, as
    ''' during the list rebuild in the RB_K handlers, nothing is sent and only Aktiv_inaktiv runs.
    ''' </summary>
    Private Sub CB_Modus_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_Modus.SelectedIndexChanged
        Dim StartZeit As Date
        'Combobox wurde im Programm neu gesetzt und wird zum Lichtcomputer gesendet
        If init = False Then
            If RB_K2.Checked = True Then
                'bei einer Neueinstellung den aktuellen Datenstring zurücksetzen
                seriell_schreiben("Modus_k2:" & CB_Modus.SelectedIndex & "    ")
                Modus_k2 = CB_Modus.SelectedIndex
                StartZeit = Date.Now
                While Date.Now.Subtract(StartZeit).TotalMilliseconds <= 100
                    Windows.Forms.Application.DoEvents()
                End While
                ' Only the channel 2 branch closes and reopens the port after sending. It waits
                ' 100 ms before and after the close, and raises DTR and RTS again after reopening.
                SerialPort1.Close()
                StartZeit = Date.Now
                While Date.Now.Subtract(StartZeit).TotalMilliseconds <= 100
                    Windows.Forms.Application.DoEvents()
                End While
                SerialPort1.Open()
                SerialPort1.DtrEnable = True
                SerialPort1.RtsEnable = True
                If Modus_k2 = 1 Then
                    UserControlsAnzeigen()
                Else
                    UserControlsAusblenden()
                End If
            End If

            If RB_K3.Checked = True Then
                'bei einer Neueinstellung den aktuellen Datenstring zurücksetzen
                seriell_schreiben("Modus_k3:" & CB_Modus.SelectedIndex & "    ")
                Modus_k3 = CB_Modus.SelectedIndex

                If Modus_k3 = 1 Then
                    UserControlsAnzeigen()
                Else
                    UserControlsAusblenden()
                End If
            End If

            If RB_K4.Checked = True Then
                'bei einer Neueinstellung den aktuellen Datenstring zurücksetzen
                seriell_schreiben("Modus_k4:" & CB_Modus.SelectedIndex & "    ")
                Modus_k4 = CB_Modus.SelectedIndex

                If Modus_k4 = 3 Then
                    UserControlsAnzeigen()
                Else
                    UserControlsAusblenden()
                End If
            End If
        End If

        Call Aktiv_inaktiv()
    End Sub

    ''' <summary>
    ''' The guard exits only when init is True outside demo mode; in demo mode the value is always
    ''' stored but never sent. The count is one more than the index, so index 4 sends "K2_max:  5:
    ''' " and stores 5.
    ''' </summary>
    Private Sub CB_Zaehler_max_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_Zaehler_max.SelectedIndexChanged
        'Combobox wurde im Programm neu gesetzt und wird zum Lichtcomputer gesendet
        If init = True And demo = False Then Exit Sub
        If RB_K2.Checked = True Then
            If demo = False Then seriell_schreiben("K2_max:" & CStr(CB_Zaehler_max.SelectedIndex + 1).PadLeft(3) & ":   ")
            Zaehlerk2_max = CB_Zaehler_max.SelectedIndex + 1
        End If

        If RB_K3.Checked = True Then
            If demo = False Then seriell_schreiben("K3_max:" & CStr(CB_Zaehler_max.SelectedIndex + 1).PadLeft(3) & ":   ")
            Zaehlerk3_max = CB_Zaehler_max.SelectedIndex + 1
        End If

        If RB_K4.Checked = True Then
            If demo = False Then seriell_schreiben("K4_max:" & CStr(CB_Zaehler_max.SelectedIndex + 1).PadLeft(3) & ":   ")
            Zaehlerk4_max = CB_Zaehler_max.SelectedIndex + 1
        End If
    End Sub


    ''' <summary>
    ''' The step count is the index plus 17, the inverse of the offset used when a Max_schritte line
    ''' is received. Index 3 sends "K2_sch: 20:   " and stores 20. The scroll bar is reset to 1
    ''' before uc_anzeigen is called.
    ''' </summary>
    Private Sub CB_Max_Schritte_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_Max_Schritte.SelectedIndexChanged
        'Combobox wurde im Programm neu gesetzt und wird zum Lichtcomputer gesendet

        If init = True And demo = False Then Exit Sub
        If RB_K2.Checked = True Then
            If demo = False Then
                seriell_schreiben("K2_sch:" & CStr(CB_Max_Schritte.SelectedIndex + 17).PadLeft(3) & ":   ")
            End If
            Max_schritte_k2 = CB_Max_Schritte.SelectedIndex + 17
            VScrollBar1.Value = 1
            Call uc_anzeigen()
        End If

        If RB_K3.Checked = True Then
            If demo = False Then
                seriell_schreiben("K3_sch:" & CStr(CB_Max_Schritte.SelectedIndex + 17).PadLeft(3) & ":   ")
            End If
            Max_schritte_k3 = CB_Max_Schritte.SelectedIndex + 17
            VScrollBar1.Value = 1
            Call uc_anzeigen()
        End If

        If RB_K4.Checked = True Then
            If demo = False Then
                seriell_schreiben("K4_sch:" & CStr(CB_Max_Schritte.SelectedIndex + 17).PadLeft(3) & ":   ")
            End If
            Max_schritte_k4 = CB_Max_Schritte.SelectedIndex + 17
            VScrollBar1.Value = 1
            Call uc_anzeigen()
        End If
    End Sub


    ''' <summary>
    ''' Stores the last real port in My.Settings.comportnr; the Demo entry is never stored.
    ''' </summary>
    Private Sub CBComPort_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBComPort.SelectedIndexChanged
        If CStr(CBComPort.SelectedItem) = "Demo" Then Exit Sub
        My.Settings.comportnr = CStr(CBComPort.SelectedItem)
    End Sub

#End Region


End Class
