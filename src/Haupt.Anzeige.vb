' Keeps a table of step rows in sync with three per-step value arrays, K2_wert, K3_wert and
' K4_wert, one for each connector, and sends those arrays over the serial link. When CB_Synchron
' is unchecked, the rows use the LED layout: eight lamps per step for the connector chosen by
' RB_K2, RB_K3 or RB_K4. When it is checked, they use the LED24 layout: 24 lamps per step spanning
' all three connectors. The set handlers write 255 into a row and its arrays, UserControlsAnzeigen
' repaints the lamps bit by bit from the arrays, and uc_anzeigen places at most 16 rows starting
' at the scrollbar value. Aktiv_inaktiv recomputes which controls are enabled from the shared
' flags Modus, Synchron, demo, Antwort_Ende and Daten_schreiben. BT_DatenSchreiben_Click streams
' the arrays as fixed 14-character text commands and then clears Daten_schreiben.
Partial Public Class Haupt
    Inherits System.Windows.Forms.Form

#Region "  Set  "
    '==============================================================================================
    ' set   Werte in Arrays eintragen und Farbe aendern                                    12.03.13
    '==============================================================================================

    Private Sub set_click(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Finds the row whose BT_set raised the click by comparing sender with each row from 1 up
        ' to Schritte_EEPROM. If no row matches, nothing changes.
        For i As Integer = 1 To Schritte_EEPROM
            If sender.Equals(LED(i).BT_set) Then
                ' 255 has all eight bits set, so painting every lamp yellow gives the same picture
                ' UserControlsAnzeigen would draw from that value.
                LED(i).LB_Wert.Text = "255"
                LED(i).PB1.BackColor = Color.Yellow
                LED(i).PB2.BackColor = Color.Yellow
                LED(i).PB3.BackColor = Color.Yellow
                LED(i).PB4.BackColor = Color.Yellow
                LED(i).PB5.BackColor = Color.Yellow
                LED(i).PB6.BackColor = Color.Yellow
                LED(i).PB7.BackColor = Color.Yellow
                LED(i).PB8.BackColor = Color.Yellow

                ' Only the array of the connector whose radio button is checked receives the label
                ' text. If none is checked, only the display changes.
                If RB_K2.Checked Then Me.K2_wert(i) = LED(i).LB_Wert.Text
                If RB_K3.Checked Then Me.K3_wert(i) = LED(i).LB_Wert.Text
                If RB_K4.Checked Then Me.K4_wert(i) = LED(i).LB_Wert.Text


                ' In demo mode the unsaved flag is not raised. Otherwise Daten_schreiben becomes
                ' True, and Aktiv_inaktiv enables BT_DatenSchreiben from it in its last step.
                If Not demo Then
                    Daten_schreiben = True
                    Aktiv_inaktiv()
                End If
                ' Each click belongs to exactly one row, so the search stops at the first match.
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Same as set_click for the 24-lamp rows, where each of the three labels holds one byte for
    ''' one connector.
    ''' </summary>
    Private Sub set24_click(ByVal sender As Object, ByVal e As System.EventArgs)

        For i As Integer = 1 To Schritte_EEPROM
            If sender.Equals(LED24(i).BT_set) Then

                LED24(i).LB_Wert1.Text = "255"
                LED24(i).LB_Wert2.Text = "255"
                LED24(i).LB_Wert3.Text = "255"

                ' PB1 to PB8 follow LB_Wert1 (K2), PB9 to PB16 follow LB_Wert2 (K3), and PB17 to
                ' PB24 follow LB_Wert3 (K4), matching the bit mapping in UserControlsAnzeigen.
                LED24(i).PB1.BackColor = Color.Yellow
                LED24(i).PB2.BackColor = Color.Yellow
                LED24(i).PB3.BackColor = Color.Yellow
                LED24(i).PB4.BackColor = Color.Yellow
                LED24(i).PB5.BackColor = Color.Yellow
                LED24(i).PB6.BackColor = Color.Yellow
                LED24(i).PB7.BackColor = Color.Yellow
                LED24(i).PB8.BackColor = Color.Yellow
                LED24(i).PB9.BackColor = Color.Yellow
                LED24(i).PB10.BackColor = Color.Yellow
                LED24(i).PB11.BackColor = Color.Yellow
                LED24(i).PB12.BackColor = Color.Yellow
                LED24(i).PB13.BackColor = Color.Yellow
                LED24(i).PB14.BackColor = Color.Yellow
                LED24(i).PB15.BackColor = Color.Yellow
                LED24(i).PB16.BackColor = Color.Yellow
                LED24(i).PB17.BackColor = Color.Yellow
                LED24(i).PB18.BackColor = Color.Yellow
                LED24(i).PB19.BackColor = Color.Yellow
                LED24(i).PB20.BackColor = Color.Yellow
                LED24(i).PB21.BackColor = Color.Yellow
                LED24(i).PB22.BackColor = Color.Yellow
                LED24(i).PB23.BackColor = Color.Yellow
                LED24(i).PB24.BackColor = Color.Yellow


                ' All three arrays are written whichever radio button is checked, because one
                ' 24-lamp row covers all three connectors.
                K2_wert(i) = LED24(i).LB_Wert1.Text
                K3_wert(i) = LED24(i).LB_Wert2.Text
                K4_wert(i) = LED24(i).LB_Wert3.Text

                If Not demo Then
                    Daten_schreiben = True
                    Aktiv_inaktiv()
                End If

                Exit For
            End If
        Next

    End Sub
#End Region

    ''' <summary>
    ''' Copies the arrays into the row labels and recolours every lamp from the label value: lamp n
    ''' is yellow when bit n-1 is set and dark grey otherwise. For example, the value 5 (binary
    ''' 00000101) lights PB1 and PB3 and greys the other six. The layout is chosen from CB_Synchron,
    ''' so this must run after that box changes.
    ''' </summary>
    Private Sub UserControlsAnzeigen()
        '===============================================================================================================================================================================
        ' Usersontrolls anzeigen, neu positionieren                                                                                                               bearbeitung beendet
        '===============================================================================================================================================================================
        If Not CB_Synchron.Checked Then

            For i As Integer = 1 To Schritte_EEPROM
                If RB_K2.Checked Then
                    Me.LED(i).LB_Wert.Text = Me.K2_wert(i)
                    LB_Anschluss.Text = "Anschlüsse 1 bis 8 an K2"
                End If
                If RB_K3.Checked Then
                    Me.LED(i).LB_Wert.Text = Me.K3_wert(i)
                    LB_Anschluss.Text = "Anschlüsse 1 bis 8 an K3"
                End If
                If RB_K4.Checked Then
                    Me.LED(i).LB_Wert.Text = Me.K4_wert(i)
                    LB_Anschluss.Text = "Anschlüsse 1 bis 8 an K4"
                End If

                ' CByte accepts only whole-number text from 0 to 255. Any other label text raises
                ' a conversion or overflow exception here, so the arrays must hold such values.
                If (CByte(LED(i).LB_Wert.Text) And 1) = 1 Then LED(i).PB1.BackColor = Color.Yellow Else LED(i).PB1.BackColor = Color.DarkGray
                If (CByte(LED(i).LB_Wert.Text) And 2) = 2 Then LED(i).PB2.BackColor = Color.Yellow Else LED(i).PB2.BackColor = Color.DarkGray
                If (CByte(LED(i).LB_Wert.Text) And 4) = 4 Then LED(i).PB3.BackColor = Color.Yellow Else LED(i).PB3.BackColor = Color.DarkGray
                If (CByte(LED(i).LB_Wert.Text) And 8) = 8 Then LED(i).PB4.BackColor = Color.Yellow Else LED(i).PB4.BackColor = Color.DarkGray
                If (CByte(LED(i).LB_Wert.Text) And 16) = 16 Then LED(i).PB5.BackColor = Color.Yellow Else LED(i).PB5.BackColor = Color.DarkGray
                If (CByte(LED(i).LB_Wert.Text) And 32) = 32 Then LED(i).PB6.BackColor = Color.Yellow Else LED(i).PB6.BackColor = Color.DarkGray
                If (CByte(LED(i).LB_Wert.Text) And 64) = 64 Then LED(i).PB7.BackColor = Color.Yellow Else LED(i).PB7.BackColor = Color.DarkGray
                If (CByte(LED(i).LB_Wert.Text) And 128) = 128 Then LED(i).PB8.BackColor = Color.Yellow Else LED(i).PB8.BackColor = Color.DarkGray
            Next i

        Else
            ' Synchron layout: K2 drives lamps 1 to 8, K3 lamps 9 to 16 and K4 lamps 17 to 24. For
            ' example, a K3 value of 128 lights only PB16.
            LB_Anschluss.Text = "Anschlüsse 1 bis 24 an K2, K3 und K4"
            For i As Integer = 1 To Schritte_EEPROM
                LED24(i).LB_Wert1.Text = K2_wert(i)
                LED24(i).LB_Wert2.Text = K3_wert(i)
                LED24(i).LB_Wert3.Text = K4_wert(i)

                If (CByte(LED24(i).LB_Wert1.Text) And 1) = 1 Then LED24(i).PB1.BackColor = Color.Yellow Else LED24(i).PB1.BackColor = Color.DarkGray
                If (CByte(LED24(i).LB_Wert1.Text) And 2) = 2 Then LED24(i).PB2.BackColor = Color.Yellow Else LED24(i).PB2.BackColor = Color.DarkGray
                If (CByte(LED24(i).LB_Wert1.Text) And 4) = 4 Then LED24(i).PB3.BackColor = Color.Yellow Else LED24(i).PB3.BackColor = Color.DarkGray
                If (CByte(LED24(i).LB_Wert1.Text) And 8) = 8 Then LED24(i).PB4.BackColor = Color.Yellow Else LED24(i).PB4.BackColor = Color.DarkGray
                If (CByte(LED24(i).LB_Wert1.Text) And 16) = 16 Then LED24(i).PB5.BackColor = Color.Yellow Else LED24(i).PB5.BackColor = Color.DarkGray
                If (CByte(LED24(i).LB_Wert1.Text) And 32) = 32 Then LED24(i).PB6.BackColor = Color.Yellow Else LED24(i).PB6.BackColor = Color.DarkGray
                If (CByte(LED24(i).LB_Wert1.Text) And 64) = 64 Then LED24(i).PB7.BackColor = Color.Yellow Else LED24(i).PB7.BackColor = Color.DarkGray
                If (CByte(LED24(i).LB_Wert1.Text) And 128) = 128 Then LED24(i).PB8.BackColor = Color.Yellow Else LED24(i).PB8.BackColor = Color.DarkGray

                If (CByte(LED24(i).LB_Wert2.Text) And 1) = 1 Then LED24(i).PB9.BackColor = Color.Yellow Else LED24(i).PB9.BackColor = Color.DarkGray
                If (CByte(LED24(i).LB_Wert2.Text) And 2) = 2 Then LED24(i).PB10.BackColor = Color.Yellow Else LED24(i).PB10.BackColor = Color.DarkGray
                If (CByte(LED24(i).LB_Wert2.Text) And 4) = 4 Then LED24(i).PB11.BackColor = Color.Yellow Else LED24(i).PB11.BackColor = Color.DarkGray
                If (CByte(LED24(i).LB_Wert2.Text) And 8) = 8 Then LED24(i).PB12.BackColor = Color.Yellow Else LED24(i).PB12.BackColor = Color.DarkGray
                If (CByte(LED24(i).LB_Wert2.Text) And 16) = 16 Then LED24(i).PB13.BackColor = Color.Yellow Else LED24(i).PB13.BackColor = Color.DarkGray
                If (CByte(LED24(i).LB_Wert2.Text) And 32) = 32 Then LED24(i).PB14.BackColor = Color.Yellow Else LED24(i).PB14.BackColor = Color.DarkGray
                If (CByte(LED24(i).LB_Wert2.Text) And 64) = 64 Then LED24(i).PB15.BackColor = Color.Yellow Else LED24(i).PB15.BackColor = Color.DarkGray
                If (CByte(LED24(i).LB_Wert2.Text) And 128) = 128 Then LED24(i).PB16.BackColor = Color.Yellow Else LED24(i).PB16.BackColor = Color.DarkGray

                If (CByte(LED24(i).LB_Wert3.Text) And 1) = 1 Then LED24(i).PB17.BackColor = Color.Yellow Else LED24(i).PB17.BackColor = Color.DarkGray
                If (CByte(LED24(i).LB_Wert3.Text) And 2) = 2 Then LED24(i).PB18.BackColor = Color.Yellow Else LED24(i).PB18.BackColor = Color.DarkGray
                If (CByte(LED24(i).LB_Wert3.Text) And 4) = 4 Then LED24(i).PB19.BackColor = Color.Yellow Else LED24(i).PB19.BackColor = Color.DarkGray
                If (CByte(LED24(i).LB_Wert3.Text) And 8) = 8 Then LED24(i).PB20.BackColor = Color.Yellow Else LED24(i).PB20.BackColor = Color.DarkGray
                If (CByte(LED24(i).LB_Wert3.Text) And 16) = 16 Then LED24(i).PB21.BackColor = Color.Yellow Else LED24(i).PB21.BackColor = Color.DarkGray
                If (CByte(LED24(i).LB_Wert3.Text) And 32) = 32 Then LED24(i).PB22.BackColor = Color.Yellow Else LED24(i).PB22.BackColor = Color.DarkGray
                If (CByte(LED24(i).LB_Wert3.Text) And 64) = 64 Then LED24(i).PB23.BackColor = Color.Yellow Else LED24(i).PB23.BackColor = Color.DarkGray
                If (CByte(LED24(i).LB_Wert3.Text) And 128) = 128 Then LED24(i).PB24.BackColor = Color.Yellow Else LED24(i).PB24.BackColor = Color.DarkGray

            Next i
        End If
        ' Puts the first step back at the top after a redraw. If the value actually changes,
        ' ValueChanged also triggers uc_anzeigen.
        VScrollBar1.Value = 1                                                                                       ' Scrollbar auf 1 setzen
        ' The timer box follows Vorteiler_einstellbar here, but a later Aktiv_inaktiv call may
        ' hide or disable it again depending on Modus and demo.
        CB_Timer0.Visible = Vorteiler_einstellbar
        CB_Timer0.Enabled = Vorteiler_einstellbar
        uc_anzeigen()                                                                                               ' User-Controlls neu positionieren geht erst jetzt
        Formulargroesse()                                                                                           ' Form anpassen
    End Sub

    Private Sub UserControlsAusblenden()
        '===============================================================================================================================================================================
        ' Usersontrolls ausblenden damit keins vorne drauf hängen bleibt
        '===============================================================================================================================================================================
        LB_Schritt.Visible = False
        LB_Anschluss.Visible = False
        LB_Alle.Visible = False
        VScrollBar1.Visible = False

        ' The loop runs over a fixed 1 to 254 instead of Schritte_EEPROM, so both row arrays must
        ' hold created controls at every one of those indices.
        For i As Integer = 1 To 254
            LED(i).Visible = False
            LED24(i).Visible = False
        Next i
        ' Resizing here shrinks or widens the form to match the layout flags even while no rows
        ' are shown.
        Formulargroesse()
    End Sub

    ''' <summary>
    ''' Picks one of four form widths from two flags. debugg adds room for TB_kommunikation (527
    ''' becomes 830 in single layout, 785 becomes 1050 in synchron layout), and CB_Synchron widens
    ''' the form for the 24-lamp rows.
    ''' </summary>
    Private Sub Formulargroesse()
        '==============================================================================================
        ' Form anpassen, Position anpassen neu initialisieren                                  26.01.13
        '==============================================================================================

        If debugg = True Then
            ' The positions of the scrollbar, text box and LB_Alle depend only on CB_Synchron.
            ' Both debugg branches set the same coordinates.
            If Not CB_Synchron.Checked Then
                Me.Width = 830
                ' Position is a shared Point field reused for every control. Because Point is a
                ' structure, each assignment to Location copies the current X and Y, so reusing
                ' the field does not move earlier controls.
                Position.X = 463 : Position.Y = 82 : VScrollBar1.Location = Position
                Position.X = 500 : Position.Y = 13 : TB_kommunikation.Location = Position
                Position.X = 419 : Position.Y = 69 : LB_Alle.Location = Position
            Else
                Me.Width = 1050
                Position.X = 715 : Position.Y = 82 : VScrollBar1.Location = Position
                Position.X = 737 : Position.Y = 13 : TB_kommunikation.Location = Position
                Position.X = 670 : Position.Y = 69 : LB_Alle.Location = Position
            End If
            ' Text box visibility is forced from debugg on every call, so it always matches the
            ' debug button state after a resize.
            TB_kommunikation.Visible = True

        Else
            If Not CB_Synchron.Checked Then
                Me.Width = 527
                Position.X = 463 : Position.Y = 82 : VScrollBar1.Location = Position
                Position.X = 500 : Position.Y = 13 : TB_kommunikation.Location = Position
                Position.X = 419 : Position.Y = 69 : LB_Alle.Location = Position
            Else
                Me.Width = 785
                Position.X = 715 : Position.Y = 82 : VScrollBar1.Location = Position
                Position.X = 737 : Position.Y = 13 : TB_kommunikation.Location = Position
                Position.X = 670 : Position.Y = 69 : LB_Alle.Location = Position
            End If
            TB_kommunikation.Visible = False
        End If

    End Sub

#Region " ========= Scrollbar positionieren und USerControl positionieren ================="


    ''' <summary>
    ''' Repositions rows while the thumb is dragged. DoEvents lets the form repaint between scroll
    ''' events.
    ''' </summary>
    Private Sub VScrollBar1_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScrollBar1.Scroll
        uc_anzeigen()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Shows a window of at most 16 rows. Rows before VScrollBar1.Value are hidden, the next 16 are
    ''' placed at Y = 58 + n*24 (82, 106, ... 442), and the rest are hidden. For example, with Value
    ''' 5 and 30 steps, rows 5 to 20 are shown and rows 1 to 4 and 21 to 30 are hidden.
    ''' </summary>
    Private Sub uc_anzeigen()
        '=========================================================================================================================
        ' Anzahl der Schritte anpassen, Scrollbar anpassen, neu positionieren                                         bearbeitung beendet
        '=========================================================================================================================
        Dim maximum As Integer
        Dim anzahl_gzeigt As Integer

        LB_Schritt.Visible = True
        LB_Anschluss.Visible = True
        LB_Alle.Visible = True

        If Not CB_Synchron.Checked Then                                                                         ' Einzelanzeige
            ' The scroll maximum is the selected connector's step count minus one. With
            ' Max_schritte_k2 = 20 it becomes 19. If no radio button is checked, maximum stays 0.
            If RB_K2.Checked Then maximum = Max_schritte_k2 - 1
            If RB_K3.Checked Then maximum = Max_schritte_k3 - 1
            If RB_K4.Checked Then maximum = Max_schritte_k4 - 1
            ' Value is reset to 1 before Maximum is lowered, so it never lies beyond the new
            ' range. Because of the Or, it is also reset whenever the maximum merely shrinks, even
            ' if Value would still fit.
            If VScrollBar1.Maximum > maximum Or VScrollBar1.Value > maximum Then VScrollBar1.Value = 1          ' um Probleme wegen Index zu vermeiden
            VScrollBar1.Maximum = maximum                                                                       ' Maximaler Schritt wird  bis 255 angezeigt
            VScrollBar1.Visible = True
            '--------------------------------- Anzeigestart,Index, Up-Down-scrollbar---------------------------
            Position.X = 200
            ' The counter starts at 1, so the first visible row lands at Y = 82, just below the
            ' header labels.
            anzahl_gzeigt = 1

            For index_von As Integer = 1 To Schritte_EEPROM                                                     ' von 1, auslesen vom 1., nicht 0. Element  !!!

                ' Rows before the scroll position are hidden, so scrolling down by one hides one
                ' more row at the top.
                If index_von < VScrollBar1.Value Then
                    LED(index_von).Visible = False
                Else
                    If anzahl_gzeigt <= 16 Then                                                                 ' Max. sind 16 Schritte anzeigbar
                        Position.Y = 58 + anzahl_gzeigt * 24
                        LED(index_von).Location = Position
                        LED(index_von).Visible = True
                        anzahl_gzeigt += 1
                    Else
                        LED(index_von).Visible = False
                    End If
                End If
            Next index_von
        Else                                                                                                    ' 24er -Anzeige
            ' In synchron mode the scroll range always uses K2's step count, because all three
            ' connectors follow K2's settings. Value is not reset on this path.
            maximum = Max_schritte_k2 - 1
            VScrollBar1.Maximum = maximum                                                                       ' Maximaler Schritt wird  bis 255 angezeigt
            ' The form is resized before the rows are placed, so the wider 24-lamp layout and the
            ' moved scrollbar are in place first.
            Formulargroesse()
            VScrollBar1.Visible = True
            '--------------------------------- Anzeigestart,Index, Up-Down-scrollbar---------------------------
            Position.X = 200
            anzahl_gzeigt = 1

            For index_von As Integer = 1 To Schritte_EEPROM                                                     ' von 1, auslesen vom 1., nicht 0. Element  !!!

                If index_von < VScrollBar1.Value Then
                    LED24(index_von).Visible = False
                Else
                    If anzahl_gzeigt <= 16 Then                                                                 ' Max. sind 16 Schritte anzeigbar
                        ' Uses the same 24-pixel spacing and 16-row limit as the single layout, so
                        ' both layouts scroll the same way.
                        Position.Y = 58 + anzahl_gzeigt * 24
                        LED24(index_von).Location = Position
                        LED24(index_von).Visible = True
                        anzahl_gzeigt += 1
                    Else
                        LED24(index_von).Visible = False
                    End If
                End If

            Next index_von
        End If
    End Sub

#End Region

    Private Sub VScrollBar1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VScrollBar1.ValueChanged
        ' Mono raises ValueChanged already in InitializeComponent, before Haupt_Load made the rows.
        If LED(1) Is Nothing Then Exit Sub
        ' Each value change re-lays the rows. This covers both user scrolling and the reset to 1
        ' in UserControlsAnzeigen.
        uc_anzeigen()
    End Sub

#Region " Uebertragung des Progr. in den Prozessor "
    ''' <summary>
    ''' Sends step values as 14-character commands: "K2wert:", the step number right-aligned in 3, a
    ''' colon, and the value right-aligned in 3. For example, step 7 with value 5 becomes "K2wert:
    ''' 7:  5".
    ''' </summary>
    Private Sub BT_DatenSchreiben_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_DatenSchreiben.Click
        ' -------------------------   Uebertragung des Programms in Prozessor  -----------------------------------------------------
        Dim jetzt As DateTime

        PB_Uebertragung.Image = My.Resources.Uebertragung1
        PB_Uebertragung.Visible = True
        ' Zeit is reset and Timer1 runs only for the duration of the transfer, while the transfer
        ' picture is shown.
        Zeit = 0 : Timer1.Enabled = True

        ' In synchron mode all three arrays are sent, K2 then K3 then K4. Otherwise only the
        ' selected connector's array is sent. Each connector sends every step from 1 to
        ' Schritte_EEPROM, not just its maximum step count.
        If CB_Synchron.Checked Or RB_K2.Checked Then                                                            ' ---Werte von K2 uebertragen
            For i_schritt As Integer = 1 To Schritte_EEPROM
                jetzt = DateTime.Now
                ' The debug copy has a trailing "!" that is not part of the sent command.
                Debug.Print("K2wert:" & CStr(i_schritt).PadLeft(3) & ":" & CStr(K2_wert(i_schritt)).PadLeft(3) & "!")
                seriell_schreiben("K2wert:" & CStr(i_schritt).PadLeft(3) & ":" & CStr(K2_wert(i_schritt)).PadLeft(3))
                ' Waits at least 20 ms after each command while pumping window messages. With 100
                ' steps, one connector takes over two seconds and synchron mode over six.
                Do Until DateTime.Now.Subtract(jetzt).TotalMilliseconds > 20
                    Application.DoEvents()
                Loop
            Next
        End If

        If CB_Synchron.Checked Or RB_K3.Checked Then                                                            ' ---Werte von K3 uebertragen
            For i_schritt As Integer = 1 To Schritte_EEPROM
                jetzt = DateTime.Now
                Debug.Print("K3wert:" & CStr(i_schritt).PadLeft(3) & ":" & CStr(K3_wert(i_schritt)).PadLeft(3) & "!")
                seriell_schreiben("K3wert:" & CStr(i_schritt).PadLeft(3) & ":" & CStr(K3_wert(i_schritt)).PadLeft(3))
                Do Until DateTime.Now.Subtract(jetzt).TotalMilliseconds > 20
                    Application.DoEvents()
                Loop
            Next
        End If

        If CB_Synchron.Checked Or RB_K4.Checked Then
            For i_schritt As Integer = 1 To Schritte_EEPROM                                                     ' ---Werte von K4 uebertragen
                jetzt = DateTime.Now
                Debug.Print("K4wert:" & CStr(i_schritt).PadLeft(3) & ":" & CStr(K4_wert(i_schritt)).PadLeft(3) & "!")
                seriell_schreiben("K4wert:" & CStr(i_schritt).PadLeft(3) & ":" & CStr(K4_wert(i_schritt)).PadLeft(3))
                Do Until DateTime.Now.Subtract(jetzt).TotalMilliseconds > 20
                    Application.DoEvents()
                Loop
            Next
        End If

        ' After the last command, the unsaved flag is cleared, and Aktiv_inaktiv then disables
        ' BT_DatenSchreiben.
        PB_Uebertragung.Visible = False
        Timer1.Enabled = False
        Daten_schreiben = False
        Aktiv_inaktiv()

    End Sub

#End Region

#Region " Checkboxen "

    Private Sub CB_Synchron_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_Synchron.CheckedChanged
        '==============================================================================================
        ' CB_Synchron       26.01.13
        '==============================================================================================
        Dim jetzt As DateTime
        ' Skipped while init is True, so setting the box during start-up neither sends commands
        ' nor rebuilds the rows.
        If init = False Then
            ' All rows are hidden before the layout flag takes effect, so no row of the old layout
            ' stays on top of the new one.
            UserControlsAusblenden()

            If CB_Synchron.Checked Then
                Synchron = 1
                ' The combo index is zero-based, so the first entry gives 1. With no selection,
                ' SelectedIndex is -1 and the result is 0.
                Zaehlerk2_max = Me.CB_Zaehler_max.SelectedIndex + 1
                MsgBox("In dieser Betriebsart werden 'Zeit pro Schritt' und " & _
                       "'Anzahl Schritte' aller drei Anschlüsse auf die Werte von K2 eingestellt.", MsgBoxStyle.Exclamation, "Hinweis zu 'synchron'")
                If Not demo Then
                    ' Switches synchron on, then sets mode 1 for K2 and K3 and mode 3 for K4,
                    ' waiting 200 ms after each 14-character command. These are the same mode
                    ' values Aktiv_inaktiv checks before enabling the step settings for each
                    ' connector.
                    seriell_schreiben("Synchr:  1:   ")
                    jetzt = DateTime.Now
                    Do Until DateTime.Now.Subtract(jetzt).TotalMilliseconds > 200
                        Application.DoEvents()
                    Loop

                    Modus_k2 = 1
                    seriell_schreiben("Modus_k2:" & CStr(Modus_k2) & "    ")                                     ' ---- K2 Modus einschreiben, warten ---
                    jetzt = DateTime.Now
                    Do Until DateTime.Now.Subtract(jetzt).TotalMilliseconds > 200
                        Application.DoEvents()
                    Loop

                    Modus_k3 = 1
                    seriell_schreiben("Modus_k3:" & CStr(Modus_k3) & "    ")                                     ' ---- K3 Modus einschreiben, warten ---
                    jetzt = DateTime.Now
                    Do Until DateTime.Now.Subtract(jetzt).TotalMilliseconds > 200
                        Application.DoEvents()
                    Loop

                    Modus_k4 = 3
                    seriell_schreiben("Modus_k4:" & CStr(Modus_k4) & "    ")                                     ' ---- K4 Modus einschreiben, warten ---
                    jetzt = DateTime.Now
                    Do Until DateTime.Now.Subtract(jetzt).TotalMilliseconds > 200
                        Application.DoEvents()
                    Loop
                End If
            Else
                ' Switching synchron off sends only the off command. Modus_k2, Modus_k3 and
                ' Modus_k4 keep the values they had.
                Synchron = 0
                If Not demo Then seriell_schreiben("Synchr:  0:   ")
            End If
            ' Rebuilds the rows in the layout that now matches CB_Synchron.Checked.
            UserControlsAnzeigen()
        End If
    End Sub

    ''' <summary>
    ''' Sends the inversion flag as a 14-character command each time the box changes, and mirrors it
    ''' in Invertiert.
    ''' </summary>
    Private Sub CB_Invertiert_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_Invertiert.CheckedChanged
        '==============================================================================================
        ' CB_Invertiert                                                                        07.04.13
        '==============================================================================================

        If CB_Invertiert.Checked Then
            Invertiert = 1
            seriell_schreiben("Invert:  1:   ")
        Else
            Invertiert = 0
            seriell_schreiben("Invert:  0:   ")
        End If

    End Sub

#End Region

#Region "  -------------- Aktiv inaktiv -----------------------"

    ''' <summary>
    ''' Disables every control first, then enables controls block by block. A control ends up
    ''' enabled only if a later block turns it on. The demo block runs after the Antwort_Ende block,
    ''' so in demo mode it re-enables the connector buttons even when Synchron is 1.
    ''' </summary>
    Private Sub Aktiv_inaktiv()
        '===================================================================================================================
        ' Buttons oder Eingabemoeglichkeiten (aktiv/inaktiv) O.K.                                                 09.02.14
        '===================================================================================================================

        RB_Jumper.Enabled = False
        RB_PC.Enabled = False
        RB_K2.Enabled = False
        RB_K3.Enabled = False
        RB_K4.Enabled = False
        CB_Modus.Enabled = False
        CB_Zaehler_max.Enabled = False
        CB_Max_Schritte.Enabled = False
        CB_Synchron.Enabled = False
        CB_Timer0.Enabled = False
        CB_Timer0.Visible = False
        CB_Invertiert.Enabled = False
        BT_DatenSchreiben.Enabled = False
        BT_PC_Lesen.Enabled = False
        BT_PC_save.Enabled = False
        BT_Test.Enabled = False
        BT_Sim.Visible = False
        BT_Werkseinstellung.Enabled = False

        Dim aktivierung_LED As Boolean

        ' Lamps and row buttons become editable only in Modus 2 outside demo mode. CB_Synchron
        ' additionally requires K2 to be selected with Modus_k2 = 1.
        If Modus = 2 And Not demo Then
            CB_Invertiert.Enabled = True
            If RB_K2.Checked And Modus_k2 = 1 Then CB_Synchron.Enabled = True
            aktivierung_LED = True
            BT_Werkseinstellung.Enabled = True
            If Vorteiler_einstellbar Then
                CB_Timer0.Visible = True
                CB_Timer0.Enabled = True
            End If
        Else
            CB_Invertiert.Enabled = False
            CB_Synchron.Enabled = False
            CB_Timer0.Visible = False
            aktivierung_LED = False
        End If

        ' Demo mode always allows editing the rows and toggling synchron, whatever Modus is.
        If demo Then
            aktivierung_LED = True
            CB_Synchron.Enabled = True
        End If

        '------------- ---------- Shift-Out immer aendern und synchron oder K2 ---------------------------------------------------
        If Synchron = 1 Then
            CB_Modus.Enabled = False
            RB_K3.Enabled = False
            RB_K4.Enabled = False
        End If
        '----------------------------- UserControls Aktiv/Inaktiv setzen/sperren --------------------------------------------------
        For i As Integer = 1 To Schritte_EEPROM
            LED(i).PB1.Enabled = aktivierung_LED                                                            ' LED aktivieren/desaktivieren
            LED(i).PB2.Enabled = aktivierung_LED
            LED(i).PB3.Enabled = aktivierung_LED
            LED(i).PB4.Enabled = aktivierung_LED
            LED(i).PB5.Enabled = aktivierung_LED
            LED(i).PB6.Enabled = aktivierung_LED
            LED(i).PB7.Enabled = aktivierung_LED
            LED(i).PB8.Enabled = aktivierung_LED
            LED(i).BT_set.Enabled = aktivierung_LED
            LED(i).BT_reset.Enabled = aktivierung_LED
            LED(i).BT_Kopie.Enabled = aktivierung_LED
            LED(i).BT_Einfügen.Enabled = aktivierung_LED
        Next
        '--------------------------------------------- Alle Buttons bei Antwort_ende aktivieren ---------------------------------------------------------
        If Antwort_Ende = True And Not demo Then
            RB_Jumper.Enabled = True
            RB_PC.Enabled = True
            RB_K2.Enabled = True
            If Synchron = 0 Then
                RB_K3.Enabled = True
                RB_K4.Enabled = True
            End If
            If Modus = 2 Then                                                       ' Modus 2, das bedeutet Abspeichern möglich
                BT_Test.Enabled = True
                ' The mode box needs synchron off and a connector chosen.
                If Synchron = 0 And (RB_K2.Checked Or RB_K3.Checked Or RB_K4.Checked) Then CB_Modus.Enabled = True
                '----------------------------------------------------------- Maximale  Schritte aktivieren,------------------------------------------------
                If RB_K2.Checked And Modus_k2 = 1 Then
                    CB_Zaehler_max.Enabled = True                                   ' Zaehlermaximum
                    CB_Max_Schritte.Enabled = True
                    BT_PC_save.Enabled = True
                    BT_PC_Lesen.Enabled = True
                    BT_Sim.Visible = True
                End If
                '---------------------------------------------------------------------------- Maximale  Schritte aktivieren für K3 --------------------------
                If RB_K3.Checked And Modus_k3 = 1 Then
                    If Synchron = 0 Then
                        CB_Zaehler_max.Enabled = True
                        CB_Max_Schritte.Enabled = True
                    End If
                    BT_PC_save.Enabled = True
                    BT_PC_Lesen.Enabled = True
                    BT_Sim.Visible = True
                End If
                '---------------------------------------------------------------------------- Maximale  Schritte aktivieren für K4 --------------------------
                If RB_K4.Checked And Modus_k4 = 3 Then
                    If Synchron = 0 Then
                        CB_Zaehler_max.Enabled = True
                        CB_Max_Schritte.Enabled = True
                    End If
                    BT_PC_save.Enabled = True
                    BT_PC_Lesen.Enabled = True
                    BT_Sim.Visible = True
                End If
            End If
        End If
        ' Demo mode enables connector selection, step settings and file buttons regardless of the
        ' earlier blocks.
        If demo Then
            RB_K2.Enabled = True
            RB_K3.Enabled = True
            RB_K4.Enabled = True
            CB_Zaehler_max.Enabled = True
            CB_Max_Schritte.Enabled = True
            BT_Sim.Visible = True
            BT_PC_Lesen.Enabled = True
            BT_PC_save.Enabled = True
        End If
        ' The write button is set last from Daten_schreiben, so no earlier branch can override it.
        BT_DatenSchreiben.Enabled = Daten_schreiben
    End Sub

#End Region

#Region "  -------------- Buttons rechts unten  -----------------------"

    ''' <summary>
    ''' Toggles debugg and shows the button image for the opposite action. Formulargroesse then adds
    ''' or removes the width for the communication box.
    ''' </summary>
    Private Sub BT_Debug_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_Debug.Click

        If debugg = False Then
            TB_kommunikation.Visible = True
            debugg = True
            Me.BT_Debug.Image = My.Resources.debug_aus
        Else
            TB_kommunikation.Visible = False
            debugg = False
            Me.BT_Debug.Image = My.Resources.debug_ein
        End If
        Formulargroesse()
    End Sub

#End Region

End Class
