' Toggles single bits of three per-step bytes when the user clicks one of 24 light buttons in a
' row of LED24 controls, so each row holds a 24-bit on/off pattern across three labels. Buttons
' 1–8 flip bits of LB_Wert1 and copy it into K2_wert, 9–16 do the same for LB_Wert2 and K3_wert,
' and 17–24 for LB_Wert3 and K4_wert. Each handler finds the clicked row by scanning LED24 from 1
' to Schritte_EEPROM, reads the label text as a byte, tests one bit weight, subtracts or adds that
' weight, recolours the button, and stores the new value in the step array at the same index. The
' label text is the working state, and the arrays are only ever refreshed from it. Outside demo
' mode every handler then raises Daten_schreiben before calling Aktiv_inaktiv.
Partial Public Class Haupt
    Inherits System.Windows.Forms.Form

#Region "LED24-Tasten-Ereignisse"
    'Lichttasten LED24
    Private Sub pb24_1_click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Scans every step row until the one whose PB1 raised the click is found; the same index t
        ' then picks the K2_wert slot, so the LED24 and K2_wert arrays must share indexing that
        ' starts at 1.
        For t = 1 To Schritte_EEPROM
            ' The sender is compared with each row's own button, which is how one handler serves
            ' the PB1 of every row.
            If sender.Equals(LED24(t).PB1) Then
                ' CByte needs the label text to be a whole number from 0 to 255, otherwise the
                ' conversion throws. The bit is tested first so that the weight is only subtracted
                ' when present and only added when absent, which keeps the value inside 0 to 255.
                ' For example, text "6" And 1 is 0, so the else branch writes 7.
                If (CByte(LED24(t).LB_Wert1.Text) And 1) = 1 Then
                    ' The arithmetic is done in a wider integer type and written back into the
                    ' label as text.
                    LED24(t).LB_Wert1.Text = CByte(LED24(t).LB_Wert1.Text) - 1
                    ' Dark gray marks a cleared bit and yellow a set one, so the button colour
                    ' follows the bit just written.
                    LED24(t).PB1.BackColor = Color.DarkGray
                Else
                    LED24(t).LB_Wert1.Text = CByte(LED24(t).LB_Wert1.Text) + 1
                    LED24(t).PB1.BackColor = Color.Yellow
                End If
                ' Refreshes the step array from the label through implicit conversion of the text.
                K2_wert(t) = LED24(t).LB_Wert1.Text ' Byte in Array übertragen
                ' A button belongs to only one row, so the scan stops at the first match.
                Exit For
            End If
        Next t
        ' In demo mode the change stays in the labels and arrays. Otherwise the write flag is
        ' raised before Aktiv_inaktiv runs, so that call already sees it. The flag is set even
        ' when no row matched the sender.
        If demo = False Then
            Daten_schreiben = True
            Aktiv_inaktiv()
        End If
    End Sub
    ''' <summary>
    ''' Same steps as pb24_1_click for weight 2 of LB_Wert1: with text "3", 3 And 2 is 2, so the
    ''' value drops to 1 and PB2 turns dark gray.
    ''' </summary>
    Private Sub pb24_2_click(ByVal sender As Object, ByVal e As System.EventArgs)
        For t = 1 To Schritte_EEPROM
            If sender.Equals(LED24(t).PB2) Then
                If (CByte(LED24(t).LB_Wert1.Text) And 2) = 2 Then
                    LED24(t).LB_Wert1.Text = CByte(LED24(t).LB_Wert1.Text) - 2
                    LED24(t).PB2.BackColor = Color.DarkGray
                Else
                    LED24(t).LB_Wert1.Text = CByte(LED24(t).LB_Wert1.Text) + 2
                    LED24(t).PB2.BackColor = Color.Yellow
                End If
                K2_wert(t) = LED24(t).LB_Wert1.Text ' Byte in Array übertragen
                Exit For
            End If
        Next t
        If demo = False Then
            Daten_schreiben = True
            Aktiv_inaktiv()
        End If
    End Sub
    ''' <summary>
    ''' Weight 4 of LB_Wert1: with text "9", 9 And 4 is 0, so the value becomes 13 and PB3 turns
    ''' yellow.
    ''' </summary>
    Private Sub pb24_3_click(ByVal sender As Object, ByVal e As System.EventArgs)
        For t = 1 To Schritte_EEPROM
            If sender.Equals(LED24(t).PB3) Then
                If (CByte(LED24(t).LB_Wert1.Text) And 4) = 4 Then
                    LED24(t).LB_Wert1.Text = CByte(LED24(t).LB_Wert1.Text) - 4
                    LED24(t).PB3.BackColor = Color.DarkGray
                Else
                    LED24(t).LB_Wert1.Text = CByte(LED24(t).LB_Wert1.Text) + 4
                    LED24(t).PB3.BackColor = Color.Yellow
                End If
                K2_wert(t) = LED24(t).LB_Wert1.Text ' Byte in Array übertragen
                Exit For
            End If
        Next t
        If demo = False Then
            Daten_schreiben = True
            Aktiv_inaktiv()
        End If
    End Sub
    ''' <summary>
    ''' Weight 8 of LB_Wert1: with text "12", 12 And 8 is 8, so the value becomes 4 and PB4 turns
    ''' dark gray.
    ''' </summary>
    Private Sub pb24_4_click(ByVal sender As Object, ByVal e As System.EventArgs)
        For t = 1 To Schritte_EEPROM
            If sender.Equals(LED24(t).PB4) Then
                If (CByte(LED24(t).LB_Wert1.Text) And 8) = 8 Then
                    LED24(t).LB_Wert1.Text = CByte(LED24(t).LB_Wert1.Text) - 8
                    LED24(t).PB4.BackColor = Color.DarkGray
                Else
                    LED24(t).LB_Wert1.Text = CByte(LED24(t).LB_Wert1.Text) + 8
                    LED24(t).PB4.BackColor = Color.Yellow
                End If
                K2_wert(t) = LED24(t).LB_Wert1.Text ' Byte in Array übertragen
                Exit For
            End If
        Next t
        If demo = False Then
            Daten_schreiben = True
            Aktiv_inaktiv()
        End If
    End Sub
    ''' <summary>
    ''' Weight 16 of LB_Wert1: with text "200", 200 And 16 is 0, so the value becomes 216 and PB5
    ''' turns yellow.
    ''' </summary>
    Private Sub pb24_5_click(ByVal sender As Object, ByVal e As System.EventArgs)
        For t = 1 To Schritte_EEPROM
            If sender.Equals(LED24(t).PB5) Then
                If (CByte(LED24(t).LB_Wert1.Text) And 16) = 16 Then
                    LED24(t).LB_Wert1.Text = CByte(LED24(t).LB_Wert1.Text) - 16
                    LED24(t).PB5.BackColor = Color.DarkGray
                Else
                    LED24(t).LB_Wert1.Text = CByte(LED24(t).LB_Wert1.Text) + 16
                    LED24(t).PB5.BackColor = Color.Yellow
                End If
                K2_wert(t) = LED24(t).LB_Wert1.Text ' Byte in Array übertragen
                Exit For
            End If
        Next t
        If demo = False Then
            Daten_schreiben = True
            Aktiv_inaktiv()
        End If
    End Sub
    ''' <summary>
    ''' Weight 32 of LB_Wert1: with text "255", the bit is set, so the value becomes 223.
    ''' </summary>
    Private Sub pb24_6_click(ByVal sender As Object, ByVal e As System.EventArgs)
        For t = 1 To Schritte_EEPROM
            If sender.Equals(LED24(t).PB6) Then
                If (CByte(LED24(t).LB_Wert1.Text) And 32) = 32 Then
                    LED24(t).LB_Wert1.Text = CByte(LED24(t).LB_Wert1.Text) - 32
                    LED24(t).PB6.BackColor = Color.DarkGray
                Else
                    LED24(t).LB_Wert1.Text = CByte(LED24(t).LB_Wert1.Text) + 32
                    LED24(t).PB6.BackColor = Color.Yellow
                End If
                K2_wert(t) = LED24(t).LB_Wert1.Text ' Byte in Array übertragen
                Exit For
            End If
        Next t
        If demo = False Then
            Daten_schreiben = True
            Aktiv_inaktiv()
        End If
    End Sub
    ''' <summary>
    ''' Weight 64 of LB_Wert1: with text "64", the only set bit is cleared and the label reads 0.
    ''' </summary>
    Private Sub pb24_7_click(ByVal sender As Object, ByVal e As System.EventArgs)
        For t = 1 To Schritte_EEPROM
            If sender.Equals(LED24(t).PB7) Then
                If (CByte(LED24(t).LB_Wert1.Text) And 64) = 64 Then
                    LED24(t).LB_Wert1.Text = CByte(LED24(t).LB_Wert1.Text) - 64
                    LED24(t).PB7.BackColor = Color.DarkGray
                Else
                    LED24(t).LB_Wert1.Text = CByte(LED24(t).LB_Wert1.Text) + 64
                    LED24(t).PB7.BackColor = Color.Yellow
                End If
                K2_wert(t) = LED24(t).LB_Wert1.Text ' Byte in Array übertragen
                Exit For
            End If
        Next t
        If demo = False Then
            Daten_schreiben = True
            Aktiv_inaktiv()
        End If
    End Sub
    ''' <summary>
    ''' Weight 128, the top bit of LB_Wert1: with text "127", 127 And 128 is 0, so the value becomes
    ''' 255. That is the largest a byte holds, and it is reached only because the add runs solely
    ''' while the bit is clear.
    ''' </summary>
    Private Sub pb24_8_click(ByVal sender As Object, ByVal e As System.EventArgs)
        For t = 1 To Schritte_EEPROM
            If sender.Equals(LED24(t).PB8) Then
                If (CByte(LED24(t).LB_Wert1.Text) And 128) = 128 Then
                    LED24(t).LB_Wert1.Text = CByte(LED24(t).LB_Wert1.Text) - 128
                    LED24(t).PB8.BackColor = Color.DarkGray
                Else
                    LED24(t).LB_Wert1.Text = CByte(LED24(t).LB_Wert1.Text) + 128
                    LED24(t).PB8.BackColor = Color.Yellow
                End If
                K2_wert(t) = LED24(t).LB_Wert1.Text ' Byte in Array übertragen
                Exit For
            End If
        Next t
        If demo = False Then
            Daten_schreiben = True
            Aktiv_inaktiv()
        End If
    End Sub
    ''' <summary>
    ''' Starts the second group. PB9 to PB16 work on LB_Wert2 and feed K3_wert, and PB9 carries
    ''' weight 1: text "0" becomes 1.
    ''' </summary>
    Private Sub pb24_9_click(ByVal sender As Object, ByVal e As System.EventArgs)
        For t = 1 To Schritte_EEPROM
            If sender.Equals(LED24(t).PB9) Then
                If (CByte(LED24(t).LB_Wert2.Text) And 1) = 1 Then
                    LED24(t).LB_Wert2.Text = CByte(LED24(t).LB_Wert2.Text) - 1
                    LED24(t).PB9.BackColor = Color.DarkGray
                Else
                    LED24(t).LB_Wert2.Text = CByte(LED24(t).LB_Wert2.Text) + 1
                    LED24(t).PB9.BackColor = Color.Yellow
                End If
                ' The target array follows the label group: K3_wert for LB_Wert2, and K4_wert for
                ' LB_Wert3 further on.
                K3_wert(t) = LED24(t).LB_Wert2.Text ' Byte in Array übertragen
                Exit For
            End If
        Next t
        If demo = False Then
            Daten_schreiben = True
            Aktiv_inaktiv()
        End If
    End Sub
    ''' <summary>
    ''' Weight 2 of LB_Wert2: with text "2", the bit is set, so the label returns to 0 and PB10
    ''' turns dark gray.
    ''' </summary>
    Private Sub pb24_10_click(ByVal sender As Object, ByVal e As System.EventArgs)
        For t = 1 To Schritte_EEPROM
            If sender.Equals(LED24(t).PB10) Then
                If (CByte(LED24(t).LB_Wert2.Text) And 2) = 2 Then
                    LED24(t).LB_Wert2.Text = CByte(LED24(t).LB_Wert2.Text) - 2
                    LED24(t).PB10.BackColor = Color.DarkGray
                Else
                    LED24(t).LB_Wert2.Text = CByte(LED24(t).LB_Wert2.Text) + 2
                    LED24(t).PB10.BackColor = Color.Yellow
                End If
                K3_wert(t) = LED24(t).LB_Wert2.Text ' Byte in Array übertragen
                Exit For
            End If
        Next t
        If demo = False Then
            Daten_schreiben = True
            Aktiv_inaktiv()
        End If
    End Sub
    ''' <summary>
    ''' Weight 4 of LB_Wert2: with text "10", 10 And 4 is 0, so the value becomes 14.
    ''' </summary>
    Private Sub pb24_11_click(ByVal sender As Object, ByVal e As System.EventArgs)
        For t = 1 To Schritte_EEPROM
            If sender.Equals(LED24(t).PB11) Then
                If (CByte(LED24(t).LB_Wert2.Text) And 4) = 4 Then
                    LED24(t).LB_Wert2.Text = CByte(LED24(t).LB_Wert2.Text) - 4
                    LED24(t).PB11.BackColor = Color.DarkGray
                Else
                    LED24(t).LB_Wert2.Text = CByte(LED24(t).LB_Wert2.Text) + 4
                    LED24(t).PB11.BackColor = Color.Yellow
                End If
                K3_wert(t) = LED24(t).LB_Wert2.Text ' Byte in Array übertragen
                Exit For
            End If
        Next t
        If demo = False Then
            Daten_schreiben = True
            Aktiv_inaktiv()
        End If
    End Sub
    ''' <summary>
    ''' Weight 8 of LB_Wert2: with text "15", the bit is set, so the value becomes 7.
    ''' </summary>
    Private Sub pb24_12_click(ByVal sender As Object, ByVal e As System.EventArgs)
        For t = 1 To Schritte_EEPROM
            If sender.Equals(LED24(t).PB12) Then
                If (CByte(LED24(t).LB_Wert2.Text) And 8) = 8 Then
                    LED24(t).LB_Wert2.Text = CByte(LED24(t).LB_Wert2.Text) - 8
                    LED24(t).PB12.BackColor = Color.DarkGray
                Else
                    LED24(t).LB_Wert2.Text = CByte(LED24(t).LB_Wert2.Text) + 8
                    LED24(t).PB12.BackColor = Color.Yellow
                End If
                K3_wert(t) = LED24(t).LB_Wert2.Text ' Byte in Array übertragen
                Exit For
            End If
        Next t
        If demo = False Then
            Daten_schreiben = True
            Aktiv_inaktiv()
        End If
    End Sub
    ''' <summary>
    ''' Weight 16 of LB_Wert2: with text "48", 48 And 16 is 16, so the value becomes 32.
    ''' </summary>
    Private Sub pb24_13_click(ByVal sender As Object, ByVal e As System.EventArgs)
        For t = 1 To Schritte_EEPROM
            If sender.Equals(LED24(t).PB13) Then
                If (CByte(LED24(t).LB_Wert2.Text) And 16) = 16 Then
                    LED24(t).LB_Wert2.Text = CByte(LED24(t).LB_Wert2.Text) - 16
                    LED24(t).PB13.BackColor = Color.DarkGray
                Else
                    LED24(t).LB_Wert2.Text = CByte(LED24(t).LB_Wert2.Text) + 16
                    LED24(t).PB13.BackColor = Color.Yellow
                End If
                K3_wert(t) = LED24(t).LB_Wert2.Text ' Byte in Array übertragen
                Exit For
            End If
        Next t
        If demo = False Then
            Daten_schreiben = True
            Aktiv_inaktiv()
        End If
    End Sub
    ''' <summary>
    ''' Weight 32 of LB_Wert2: with text "1", the bit is clear, so the value becomes 33 and PB14
    ''' turns yellow.
    ''' </summary>
    Private Sub pb24_14_click(ByVal sender As Object, ByVal e As System.EventArgs)
        For t = 1 To Schritte_EEPROM
            If sender.Equals(LED24(t).PB14) Then
                If (CByte(LED24(t).LB_Wert2.Text) And 32) = 32 Then
                    LED24(t).LB_Wert2.Text = CByte(LED24(t).LB_Wert2.Text) - 32
                    LED24(t).PB14.BackColor = Color.DarkGray
                Else
                    LED24(t).LB_Wert2.Text = CByte(LED24(t).LB_Wert2.Text) + 32
                    LED24(t).PB14.BackColor = Color.Yellow
                End If
                K3_wert(t) = LED24(t).LB_Wert2.Text ' Byte in Array übertragen
                Exit For
            End If
        Next t
        If demo = False Then
            Daten_schreiben = True
            Aktiv_inaktiv()
        End If
    End Sub
    ''' <summary>
    ''' Weight 64 of LB_Wert2: with text "192", 192 And 64 is 64, so the value becomes 128.
    ''' </summary>
    Private Sub pb24_15_click(ByVal sender As Object, ByVal e As System.EventArgs)
        For t = 1 To Schritte_EEPROM
            If sender.Equals(LED24(t).PB15) Then
                If (CByte(LED24(t).LB_Wert2.Text) And 64) = 64 Then
                    LED24(t).LB_Wert2.Text = CByte(LED24(t).LB_Wert2.Text) - 64
                    LED24(t).PB15.BackColor = Color.DarkGray
                Else
                    LED24(t).LB_Wert2.Text = CByte(LED24(t).LB_Wert2.Text) + 64
                    LED24(t).PB15.BackColor = Color.Yellow
                End If
                K3_wert(t) = LED24(t).LB_Wert2.Text ' Byte in Array übertragen
                Exit For
            End If
        Next t
        If demo = False Then
            Daten_schreiben = True
            Aktiv_inaktiv()
        End If
    End Sub
    ''' <summary>
    ''' Weight 128 of LB_Wert2, its highest bit: with text "128", the value becomes 0. This handler
    ''' completes the second byte of the row.
    ''' </summary>
    Private Sub pb24_16_click(ByVal sender As Object, ByVal e As System.EventArgs)
        For t = 1 To Schritte_EEPROM
            If sender.Equals(LED24(t).PB16) Then
                If (CByte(LED24(t).LB_Wert2.Text) And 128) = 128 Then
                    LED24(t).LB_Wert2.Text = CByte(LED24(t).LB_Wert2.Text) - 128
                    LED24(t).PB16.BackColor = Color.DarkGray
                Else
                    LED24(t).LB_Wert2.Text = CByte(LED24(t).LB_Wert2.Text) + 128
                    LED24(t).PB16.BackColor = Color.Yellow
                End If
                K3_wert(t) = LED24(t).LB_Wert2.Text ' Byte in Array übertragen
                Exit For
            End If
        Next t
        If demo = False Then
            Daten_schreiben = True
            Aktiv_inaktiv()
        End If
    End Sub
    ''' <summary>
    ''' Starts the third group. PB17 to PB24 work on LB_Wert3 and feed K4_wert, and PB17 carries
    ''' weight 1: text "254" becomes 255.
    ''' </summary>
    Private Sub pb24_17_click(ByVal sender As Object, ByVal e As System.EventArgs)
        For t = 1 To Schritte_EEPROM
            If sender.Equals(LED24(t).PB17) Then
                If (CByte(LED24(t).LB_Wert3.Text) And 1) = 1 Then
                    LED24(t).LB_Wert3.Text = CByte(LED24(t).LB_Wert3.Text) - 1
                    LED24(t).PB17.BackColor = Color.DarkGray
                Else
                    LED24(t).LB_Wert3.Text = CByte(LED24(t).LB_Wert3.Text) + 1
                    LED24(t).PB17.BackColor = Color.Yellow
                End If
                ' K4_wert is the only array touched by the third group.
                K4_wert(t) = LED24(t).LB_Wert3.Text ' Byte in Array übertragen
                Exit For
            End If
        Next t
        If demo = False Then
            Daten_schreiben = True
            Aktiv_inaktiv()
        End If
    End Sub
    ''' <summary>
    ''' Weight 2 of LB_Wert3: with text "6", 6 And 2 is 2, so the value becomes 4.
    ''' </summary>
    Private Sub pb24_18_click(ByVal sender As Object, ByVal e As System.EventArgs)
        For t = 1 To Schritte_EEPROM
            If sender.Equals(LED24(t).PB18) Then
                If (CByte(LED24(t).LB_Wert3.Text) And 2) = 2 Then
                    LED24(t).LB_Wert3.Text = CByte(LED24(t).LB_Wert3.Text) - 2
                    LED24(t).PB18.BackColor = Color.DarkGray
                Else
                    LED24(t).LB_Wert3.Text = CByte(LED24(t).LB_Wert3.Text) + 2
                    LED24(t).PB18.BackColor = Color.Yellow
                End If
                K4_wert(t) = LED24(t).LB_Wert3.Text ' Byte in Array übertragen
                Exit For
            End If
        Next t
        If demo = False Then
            Daten_schreiben = True
            Aktiv_inaktiv()
        End If
    End Sub
    ''' <summary>
    ''' Weight 4 of LB_Wert3: with text "4", the bit is cleared and the label reads 0.
    ''' </summary>
    Private Sub pb24_19_click(ByVal sender As Object, ByVal e As System.EventArgs)
        For t = 1 To Schritte_EEPROM
            If sender.Equals(LED24(t).PB19) Then
                If (CByte(LED24(t).LB_Wert3.Text) And 4) = 4 Then
                    LED24(t).LB_Wert3.Text = CByte(LED24(t).LB_Wert3.Text) - 4
                    LED24(t).PB19.BackColor = Color.DarkGray
                Else
                    LED24(t).LB_Wert3.Text = CByte(LED24(t).LB_Wert3.Text) + 4
                    LED24(t).PB19.BackColor = Color.Yellow
                End If
                K4_wert(t) = LED24(t).LB_Wert3.Text ' Byte in Array übertragen
                Exit For
            End If
        Next t
        If demo = False Then
            Daten_schreiben = True
            Aktiv_inaktiv()
        End If
    End Sub
    ''' <summary>
    ''' Weight 8 of LB_Wert3: with text "16", 16 And 8 is 0, so the value becomes 24.
    ''' </summary>
    Private Sub pb24_20_click(ByVal sender As Object, ByVal e As System.EventArgs)
        For t = 1 To Schritte_EEPROM
            If sender.Equals(LED24(t).PB20) Then
                If (CByte(LED24(t).LB_Wert3.Text) And 8) = 8 Then
                    LED24(t).LB_Wert3.Text = CByte(LED24(t).LB_Wert3.Text) - 8
                    LED24(t).PB20.BackColor = Color.DarkGray
                Else
                    LED24(t).LB_Wert3.Text = CByte(LED24(t).LB_Wert3.Text) + 8
                    LED24(t).PB20.BackColor = Color.Yellow
                End If
                K4_wert(t) = LED24(t).LB_Wert3.Text ' Byte in Array übertragen
                Exit For
            End If
        Next t
        If demo = False Then
            Daten_schreiben = True
            Aktiv_inaktiv()
        End If
    End Sub
    ''' <summary>
    ''' Weight 16 of LB_Wert3: with text "17", the bit is set, so the value becomes 1.
    ''' </summary>
    Private Sub pb24_21_click(ByVal sender As Object, ByVal e As System.EventArgs)
        For t = 1 To Schritte_EEPROM
            If sender.Equals(LED24(t).PB21) Then
                If (CByte(LED24(t).LB_Wert3.Text) And 16) = 16 Then
                    LED24(t).LB_Wert3.Text = CByte(LED24(t).LB_Wert3.Text) - 16
                    LED24(t).PB21.BackColor = Color.DarkGray
                Else
                    LED24(t).LB_Wert3.Text = CByte(LED24(t).LB_Wert3.Text) + 16
                    LED24(t).PB21.BackColor = Color.Yellow
                End If
                K4_wert(t) = LED24(t).LB_Wert3.Text ' Byte in Array übertragen
                Exit For
            End If
        Next t
        If demo = False Then
            Daten_schreiben = True
            Aktiv_inaktiv()
        End If
    End Sub
    ''' <summary>
    ''' Weight 32 of LB_Wert3: with text "96", 96 And 32 is 32, so the value becomes 64.
    ''' </summary>
    Private Sub pb24_22_click(ByVal sender As Object, ByVal e As System.EventArgs)
        For t = 1 To Schritte_EEPROM
            If sender.Equals(LED24(t).PB22) Then
                If (CByte(LED24(t).LB_Wert3.Text) And 32) = 32 Then
                    LED24(t).LB_Wert3.Text = CByte(LED24(t).LB_Wert3.Text) - 32
                    LED24(t).PB22.BackColor = Color.DarkGray
                Else
                    LED24(t).LB_Wert3.Text = CByte(LED24(t).LB_Wert3.Text) + 32
                    LED24(t).PB22.BackColor = Color.Yellow
                End If
                K4_wert(t) = LED24(t).LB_Wert3.Text ' Byte in Array übertragen
                Exit For
            End If
        Next t
        If demo = False Then
            Daten_schreiben = True
            Aktiv_inaktiv()
        End If
    End Sub
    ''' <summary>
    ''' Weight 64 of LB_Wert3: with text "63", 63 And 64 is 0, so the value becomes 127 and PB23
    ''' turns yellow.
    ''' </summary>
    Private Sub pb24_23_click(ByVal sender As Object, ByVal e As System.EventArgs)
        For t = 1 To Schritte_EEPROM
            If sender.Equals(LED24(t).PB23) Then
                If (CByte(LED24(t).LB_Wert3.Text) And 64) = 64 Then
                    LED24(t).LB_Wert3.Text = CByte(LED24(t).LB_Wert3.Text) - 64
                    LED24(t).PB23.BackColor = Color.DarkGray
                Else
                    LED24(t).LB_Wert3.Text = CByte(LED24(t).LB_Wert3.Text) + 64
                    LED24(t).PB23.BackColor = Color.Yellow
                End If
                K4_wert(t) = LED24(t).LB_Wert3.Text ' Byte in Array übertragen
                Exit For
            End If
        Next t
        If demo = False Then
            Daten_schreiben = True
            Aktiv_inaktiv()
        End If
    End Sub
    ''' <summary>
    ''' Weight 128 of LB_Wert3, the highest of the row's 24 bits: with text "129", 129 And 128 is
    ''' 128, so the value becomes 1.
    ''' </summary>
    Private Sub pb24_24_click(ByVal sender As Object, ByVal e As System.EventArgs)
        For t = 1 To Schritte_EEPROM
            If sender.Equals(LED24(t).PB24) Then
                If (CByte(LED24(t).LB_Wert3.Text) And 128) = 128 Then
                    LED24(t).LB_Wert3.Text = CByte(LED24(t).LB_Wert3.Text) - 128
                    LED24(t).PB24.BackColor = Color.DarkGray
                Else
                    LED24(t).LB_Wert3.Text = CByte(LED24(t).LB_Wert3.Text) + 128
                    LED24(t).PB24.BackColor = Color.Yellow
                End If
                K4_wert(t) = LED24(t).LB_Wert3.Text ' Byte in Array übertragen
                Exit For
            End If
        Next t
        ' Ends like the other 23 handlers. Outside demo mode the flag is set first and
        ' Aktiv_inaktiv is called afterwards, whether or not a row matched.
        If demo = False Then
            Daten_schreiben = True
            Aktiv_inaktiv()
        End If
    End Sub
#End Region

End Class
