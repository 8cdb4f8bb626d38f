' Handles clicks on the per-step rows of an 8-bit grid (LED) and a 24-bit grid (LED24), with rows
' numbered 1 to Schritte_EEPROM, keeping each row's label text, button colours and stored values
' in step. Every handler first finds its row by comparing sender with that row's control and stops
' at the first match, so a sender that belongs to no row does nothing. The 8-bit handlers write
' the value into K2_wert, K3_wert or K4_wert, whichever of RB_K2, RB_K3 or RB_K4 is checked, while
' the 24-bit handlers fill all three arrays at once. Copy and paste go through the shared fields
' Kopie1 to Kopie3, so a copy must come before a paste. Outside demo mode every edit sets
' Daten_schreiben and calls Aktiv_inaktiv.
Partial Public Class Haupt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Toggles bit 0 (value 1) of the row's byte: the label text is the value, and PB1 is yellow
    ''' when the bit is set and dark gray when it is clear.
    ''' </summary>
    Private Sub pb1_click(sender As Object, e As EventArgs)
        ' Rows start at index 1, so LED is read from 1 to Schritte_EEPROM, and slot 0 is never
        ' touched here.
        For i = 1 To Schritte_EEPROM
            ' sender is tested against each row's PB1 in turn, because one handler serves every
            ' row.
            If sender.Equals(LED(i).PB1) Then
                ' CByte throws if the label holds text that is not a number, or a number outside 0
                ' to 255. Example: with value 5 the bit is set (5 And 1 = 1), so the value drops
                ' to 4 and the button turns dark gray. With value 4 it rises to 5 and the button
                ' turns yellow.
                If (CByte(LED(i).LB_Wert.Text) And 1) = 1 Then
                    ' A set bit is cleared by subtracting it and a clear bit is set by adding it,
                    ' so the result stays within 0 to 255 and later CByte calls keep working.
                    LED(i).LB_Wert.Text = CByte(LED(i).LB_Wert.Text) - 1
                    LED(i).PB1.BackColor = Color.DarkGray
                Else
                    LED(i).LB_Wert.Text = CByte(LED(i).LB_Wert.Text) + 1
                    LED(i).PB1.BackColor = Color.Yellow
                End If
                ' If none of the three radio buttons is checked, only the label changes and no
                ' array is updated.
                If RB_K2.Checked = True Then K2_wert(i) = CInt(LED(i).LB_Wert.Text)
                If RB_K3.Checked = True Then K3_wert(i) = CInt(LED(i).LB_Wert.Text)
                If RB_K4.Checked = True Then K4_wert(i) = CInt(LED(i).LB_Wert.Text)
                ' In demo mode the edit stays in the label and the array, and Daten_schreiben is
                ' not raised.
                If demo = False Then
                    Daten_schreiben = True
                    Aktiv_inaktiv()
                End If
                ' Stops after the first row whose button matches, so later rows are never
                ' compared.
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Same pattern as pb1_click for bit 1 (value 2) and PB2. Example: value 5 And 2 = 0, so the
    ''' value becomes 7 and PB2 turns yellow.
    ''' </summary>
    Private Sub pb2_click(sender As Object, e As EventArgs)
        For i = 1 To Schritte_EEPROM
            If sender.Equals(LED(i).PB2) Then
                ' Subtracting 2 only happens when the bit is present, so the value cannot go below
                ' 0.
                If (CByte(LED(i).LB_Wert.Text) And 2) = 2 Then
                    LED(i).LB_Wert.Text = CByte(LED(i).LB_Wert.Text) - 2
                    LED(i).PB2.BackColor = Color.DarkGray
                Else
                    LED(i).LB_Wert.Text = CByte(LED(i).LB_Wert.Text) + 2
                    LED(i).PB2.BackColor = Color.Yellow
                End If
                If RB_K2.Checked = True Then K2_wert(i) = CInt(LED(i).LB_Wert.Text)
                If RB_K3.Checked = True Then K3_wert(i) = CInt(LED(i).LB_Wert.Text)
                If RB_K4.Checked = True Then K4_wert(i) = CInt(LED(i).LB_Wert.Text)
                If demo = False Then
                    Daten_schreiben = True
                    Aktiv_inaktiv()
                End If
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Same pattern for bit 2 (value 4) and PB3. Example: value 5 And 4 = 4, so the value becomes 1
    ''' and PB3 turns dark gray.
    ''' </summary>
    Private Sub pb3_click(sender As Object, e As EventArgs)
        For i = 1 To Schritte_EEPROM
            If sender.Equals(LED(i).PB3) Then
                ' The test on the label decides the direction of the change, so the button colour
                ' is never read back; it only mirrors the bit.
                If (CByte(LED(i).LB_Wert.Text) And 4) = 4 Then
                    LED(i).LB_Wert.Text = CByte(LED(i).LB_Wert.Text) - 4
                    LED(i).PB3.BackColor = Color.DarkGray
                Else
                    LED(i).LB_Wert.Text = CByte(LED(i).LB_Wert.Text) + 4
                    LED(i).PB3.BackColor = Color.Yellow
                End If
                If RB_K2.Checked = True Then K2_wert(i) = CInt(LED(i).LB_Wert.Text)
                If RB_K3.Checked = True Then K3_wert(i) = CInt(LED(i).LB_Wert.Text)
                If RB_K4.Checked = True Then K4_wert(i) = CInt(LED(i).LB_Wert.Text)
                If demo = False Then
                    Daten_schreiben = True
                    Aktiv_inaktiv()
                End If
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Same pattern for bit 3 (value 8) and PB4. Example: value 7 And 8 = 0, so the value becomes
    ''' 15.
    ''' </summary>
    Private Sub pb4_click(sender As Object, e As EventArgs)
        For i = 1 To Schritte_EEPROM
            If sender.Equals(LED(i).PB4) Then
                ' Adding 8 is reached only while bit 3 is clear, so no carry spills into bit 4.
                If (CByte(LED(i).LB_Wert.Text) And 8) = 8 Then
                    LED(i).LB_Wert.Text = CByte(LED(i).LB_Wert.Text) - 8
                    LED(i).PB4.BackColor = Color.DarkGray
                Else
                    LED(i).LB_Wert.Text = CByte(LED(i).LB_Wert.Text) + 8
                    LED(i).PB4.BackColor = Color.Yellow
                End If
                If RB_K2.Checked = True Then K2_wert(i) = CInt(LED(i).LB_Wert.Text)
                If RB_K3.Checked = True Then K3_wert(i) = CInt(LED(i).LB_Wert.Text)
                If RB_K4.Checked = True Then K4_wert(i) = CInt(LED(i).LB_Wert.Text)
                If demo = False Then
                    Daten_schreiben = True
                    Aktiv_inaktiv()
                End If
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Same pattern for bit 4 (value 16) and PB5. Example: value 16 And 16 = 16, so the value
    ''' becomes 0.
    ''' </summary>
    Private Sub pb5_click(sender As Object, e As EventArgs)
        For i = 1 To Schritte_EEPROM
            If sender.Equals(LED(i).PB5) Then
                ' If the label no longer matches the button colours, this test trusts the label
                ' and recolours only this one button.
                If (CByte(LED(i).LB_Wert.Text) And 16) = 16 Then
                    LED(i).LB_Wert.Text = CByte(LED(i).LB_Wert.Text) - 16
                    LED(i).PB5.BackColor = Color.DarkGray
                Else
                    LED(i).LB_Wert.Text = CByte(LED(i).LB_Wert.Text) + 16
                    LED(i).PB5.BackColor = Color.Yellow
                End If
                If RB_K2.Checked = True Then K2_wert(i) = CInt(LED(i).LB_Wert.Text)
                If RB_K3.Checked = True Then K3_wert(i) = CInt(LED(i).LB_Wert.Text)
                If RB_K4.Checked = True Then K4_wert(i) = CInt(LED(i).LB_Wert.Text)
                If demo = False Then
                    Daten_schreiben = True
                    Aktiv_inaktiv()
                End If
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Same pattern for bit 5 (value 32) and PB6. Example: value 1 becomes 33 and PB6 turns yellow.
    ''' </summary>
    Private Sub pb6_click(sender As Object, e As EventArgs)
        For i = 1 To Schritte_EEPROM
            If sender.Equals(LED(i).PB6) Then
                ' The bit test and the step of 32 must use the same mask, or the value would drift
                ' into other bits.
                If (CByte(LED(i).LB_Wert.Text) And 32) = 32 Then
                    LED(i).LB_Wert.Text = CByte(LED(i).LB_Wert.Text) - 32
                    LED(i).PB6.BackColor = Color.DarkGray
                Else
                    LED(i).LB_Wert.Text = CByte(LED(i).LB_Wert.Text) + 32
                    LED(i).PB6.BackColor = Color.Yellow
                End If
                If RB_K2.Checked = True Then K2_wert(i) = CInt(LED(i).LB_Wert.Text)
                If RB_K3.Checked = True Then K3_wert(i) = CInt(LED(i).LB_Wert.Text)
                If RB_K4.Checked = True Then K4_wert(i) = CInt(LED(i).LB_Wert.Text)
                If demo = False Then
                    Daten_schreiben = True
                    Aktiv_inaktiv()
                End If
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Same pattern for bit 6 (value 64) and PB7. Example: value 100 And 64 = 64, so the value
    ''' becomes 36.
    ''' </summary>
    Private Sub pb7_click(sender As Object, e As EventArgs)
        For i = 1 To Schritte_EEPROM
            If sender.Equals(LED(i).PB7) Then
                ' Only bit 6 is touched. The other seven bits and their button colours keep their
                ' state.
                If (CByte(LED(i).LB_Wert.Text) And 64) = 64 Then
                    LED(i).LB_Wert.Text = CByte(LED(i).LB_Wert.Text) - 64
                    LED(i).PB7.BackColor = Color.DarkGray
                Else
                    LED(i).LB_Wert.Text = CByte(LED(i).LB_Wert.Text) + 64
                    LED(i).PB7.BackColor = Color.Yellow
                End If
                If RB_K2.Checked = True Then K2_wert(i) = CInt(LED(i).LB_Wert.Text)
                If RB_K3.Checked = True Then K3_wert(i) = CInt(LED(i).LB_Wert.Text)
                If RB_K4.Checked = True Then K4_wert(i) = CInt(LED(i).LB_Wert.Text)
                If demo = False Then
                    Daten_schreiben = True
                    Aktiv_inaktiv()
                End If
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Same pattern for the top bit 7 (value 128) and PB8.
    ''' </summary>
    Private Sub pb8_click(sender As Object, e As EventArgs)
        For i = 1 To Schritte_EEPROM
            If sender.Equals(LED(i).PB8) Then
                ' Example: value 200 And 128 = 128, so the value becomes 72 and PB8 turns dark
                ' gray.
                If (CByte(LED(i).LB_Wert.Text) And 128) = 128 Then
                    LED(i).LB_Wert.Text = CByte(LED(i).LB_Wert.Text) - 128
                    LED(i).PB8.BackColor = Color.DarkGray
                Else
                    ' The highest reachable result is 127 + 128 = 255, which still fits CByte on
                    ' the next click.
                    LED(i).LB_Wert.Text = CByte(LED(i).LB_Wert.Text) + 128
                    LED(i).PB8.BackColor = Color.Yellow
                End If
                If RB_K2.Checked = True Then K2_wert(i) = CInt(LED(i).LB_Wert.Text)
                If RB_K3.Checked = True Then K3_wert(i) = CInt(LED(i).LB_Wert.Text)
                If RB_K4.Checked = True Then K4_wert(i) = CInt(LED(i).LB_Wert.Text)
                If demo = False Then
                    Daten_schreiben = True
                    Aktiv_inaktiv()
                End If
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Copies the row's whole byte from the 8-bit grid into Kopie1. Nothing is written to the
    ''' arrays or flagged for writing.
    ''' </summary>
    Private Sub ButtonKopie8_Click(sender As Object, e As EventArgs)
        For i = 1 To Schritte_EEPROM
            If sender.Equals(LED(i).BT_Kopie) Then  'wenn Kopieknopf geklickt dann kopiere
                ' Kopie1 is shared with the 24-bit grid, so this value can also be pasted there as
                ' the first byte of a row.
                Kopie1 = CInt(LED(i).LB_Wert.Text)
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Copies all three bytes of a 24-bit row into Kopie1, Kopie2 and Kopie3 for a later
    ''' ButtonEinfügen24_Click.
    ''' </summary>
    Private Sub ButtonKopie24_Click(sender As Object, e As EventArgs)
        For i = 1 To Schritte_EEPROM
            If sender.Equals(LED24(i).BT_Kopie) Then  'wenn Kopieknopf geklickt, dann kopiere 
                ' LB_Wert1 goes to Kopie1, the same field the 8-bit paste reads, so pasting into
                ' the 8-bit grid takes only this first byte.
                Kopie1 = CInt(LED24(i).LB_Wert1.Text)
                Kopie2 = CInt(LED24(i).LB_Wert2.Text)
                Kopie3 = CInt(LED24(i).LB_Wert3.Text)
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Pastes Kopie1 into the matching 8-bit row, updates the array for the checked radio button,
    ''' then recolours all eight buttons from the new value.
    ''' </summary>
    Private Sub ButtonEinfügen8_Click(sender As Object, e As EventArgs)
        For i = 1 To Schritte_EEPROM
            If sender.Equals(LED(i).BT_Einfügen) Then  'wenn Einfügeknopf geklickt, dann einfügen
                ' Kopie1 keeps whatever it last held, so a paste without an earlier copy writes
                ' the field's current value.
                LED(i).LB_Wert.Text = Kopie1           'tabellenwert = kopierter Wert
                ' The array is written before the buttons are recoloured. Both read the same label
                ' text, so this order does not change the result.
                If RB_K2.Checked = True Then K2_wert(i) = CInt(LED(i).LB_Wert.Text)  'setzen der Arraywerte
                If RB_K3.Checked = True Then K3_wert(i) = CInt(LED(i).LB_Wert.Text)
                If RB_K4.Checked = True Then K4_wert(i) = CInt(LED(i).LB_Wert.Text)
                ' Each of the eight tests below checks one mask from 1 to 128. Example: a pasted
                ' 129 turns PB1 and PB8 yellow and leaves PB2 to PB7 dark gray.
                If (CByte(LED(i).LB_Wert.Text) And 1) = 1 Then   'togglegreen einstellen
                    LED(i).PB1.BackColor = Color.Yellow
                Else
                    LED(i).PB1.BackColor = Color.DarkGray
                End If
                If (CByte(LED(i).LB_Wert.Text) And 2) = 2 Then
                    LED(i).PB2.BackColor = Color.Yellow
                Else
                    LED(i).PB2.BackColor = Color.DarkGray
                End If
                If (CByte(LED(i).LB_Wert.Text) And 4) = 4 Then
                    LED(i).PB3.BackColor = Color.Yellow
                Else
                    LED(i).PB3.BackColor = Color.DarkGray
                End If
                If (CByte(LED(i).LB_Wert.Text) And 8) = 8 Then
                    LED(i).PB4.BackColor = Color.Yellow
                Else
                    LED(i).PB4.BackColor = Color.DarkGray
                End If
                If (CByte(LED(i).LB_Wert.Text) And 16) = 16 Then
                    LED(i).PB5.BackColor = Color.Yellow
                Else
                    LED(i).PB5.BackColor = Color.DarkGray
                End If
                If (CByte(LED(i).LB_Wert.Text) And 32) = 32 Then
                    LED(i).PB6.BackColor = Color.Yellow
                Else
                    LED(i).PB6.BackColor = Color.DarkGray
                End If
                If (CByte(LED(i).LB_Wert.Text) And 64) = 64 Then
                    LED(i).PB7.BackColor = Color.Yellow
                Else
                    LED(i).PB7.BackColor = Color.DarkGray
                End If
                If (CByte(LED(i).LB_Wert.Text) And 128) = 128 Then
                    LED(i).PB8.BackColor = Color.Yellow
                Else
                    LED(i).PB8.BackColor = Color.DarkGray
                End If
                ' The paste counts as an edit like a single toggle, so it is flagged the same way
                ' outside demo mode.
                If demo = False Then
                    Daten_schreiben = True
                    Aktiv_inaktiv()
                End If
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Pastes all three copied bytes into a 24-bit row and recolours its 24 buttons, eight buttons
    ''' per byte.
    ''' </summary>
    Private Sub ButtonEinfügen24_Click(sender As Object, e As EventArgs)
        For i = 1 To Schritte_EEPROM
            If sender.Equals(LED24(i).BT_Einfügen) Then  'wenn Einfügeknopf geklickt dann einfügen
                ' The three labels are set before any CByte or CInt reads them, so every later
                ' step uses the pasted values.
                LED24(i).LB_Wert1.Text = Kopie1          'tabellenwert = kopierter Wert
                LED24(i).LB_Wert2.Text = Kopie2
                LED24(i).LB_Wert3.Text = Kopie3
                ' Unlike the 8-bit handlers, all three arrays are written here whatever the radio
                ' buttons show: byte 1 goes to K2_wert, byte 2 to K3_wert and byte 3 to K4_wert.
                K2_wert(i) = CInt(LED24(i).LB_Wert1.Text)  'setzen der Arraywerte
                K3_wert(i) = CInt(LED24(i).LB_Wert2.Text)
                K4_wert(i) = CInt(LED24(i).LB_Wert3.Text)
                ' PB1 to PB8 follow LB_Wert1, bit 0 to bit 7. Example: Kopie1 = 3 turns PB1 and
                ' PB2 yellow.
                If (CByte(LED24(i).LB_Wert1.Text) And 1) = 1 Then   'togglegreen einstellen
                    LED24(i).PB1.BackColor = Color.Yellow
                Else
                    LED24(i).PB1.BackColor = Color.DarkGray
                End If
                If (CByte(LED24(i).LB_Wert1.Text) And 2) = 2 Then
                    LED24(i).PB2.BackColor = Color.Yellow
                Else
                    LED24(i).PB2.BackColor = Color.DarkGray
                End If
                If (CByte(LED24(i).LB_Wert1.Text) And 4) = 4 Then
                    LED24(i).PB3.BackColor = Color.Yellow
                Else
                    LED24(i).PB3.BackColor = Color.DarkGray
                End If
                If (CByte(LED24(i).LB_Wert1.Text) And 8) = 8 Then
                    LED24(i).PB4.BackColor = Color.Yellow
                Else
                    LED24(i).PB4.BackColor = Color.DarkGray
                End If
                If (CByte(LED24(i).LB_Wert1.Text) And 16) = 16 Then
                    LED24(i).PB5.BackColor = Color.Yellow
                Else
                    LED24(i).PB5.BackColor = Color.DarkGray
                End If
                If (CByte(LED24(i).LB_Wert1.Text) And 32) = 32 Then
                    LED24(i).PB6.BackColor = Color.Yellow
                Else
                    LED24(i).PB6.BackColor = Color.DarkGray
                End If
                If (CByte(LED24(i).LB_Wert1.Text) And 64) = 64 Then
                    LED24(i).PB7.BackColor = Color.Yellow
                Else
                    LED24(i).PB7.BackColor = Color.DarkGray
                End If
                If (CByte(LED24(i).LB_Wert1.Text) And 128) = 128 Then
                    LED24(i).PB8.BackColor = Color.Yellow
                Else
                    LED24(i).PB8.BackColor = Color.DarkGray
                End If
                ' PB9 to PB16 follow LB_Wert2 with the same masks 1 to 128. Example: a value of 1
                ' lights only PB9.
                If (CByte(LED24(i).LB_Wert2.Text) And 1) = 1 Then
                    LED24(i).PB9.BackColor = Color.Yellow
                Else
                    LED24(i).PB9.BackColor = Color.DarkGray
                End If
                If (CByte(LED24(i).LB_Wert2.Text) And 2) = 2 Then
                    LED24(i).PB10.BackColor = Color.Yellow
                Else
                    LED24(i).PB10.BackColor = Color.DarkGray
                End If
                If (CByte(LED24(i).LB_Wert2.Text) And 4) = 4 Then
                    LED24(i).PB11.BackColor = Color.Yellow
                Else
                    LED24(i).PB11.BackColor = Color.DarkGray
                End If
                If (CByte(LED24(i).LB_Wert2.Text) And 8) = 8 Then
                    LED24(i).PB12.BackColor = Color.Yellow
                Else
                    LED24(i).PB12.BackColor = Color.DarkGray
                End If
                If (CByte(LED24(i).LB_Wert2.Text) And 16) = 16 Then
                    LED24(i).PB13.BackColor = Color.Yellow
                Else
                    LED24(i).PB13.BackColor = Color.DarkGray
                End If
                If (CByte(LED24(i).LB_Wert2.Text) And 32) = 32 Then
                    LED24(i).PB14.BackColor = Color.Yellow
                Else
                    LED24(i).PB14.BackColor = Color.DarkGray
                End If
                If (CByte(LED24(i).LB_Wert2.Text) And 64) = 64 Then
                    LED24(i).PB15.BackColor = Color.Yellow
                Else
                    LED24(i).PB15.BackColor = Color.DarkGray
                End If
                If (CByte(LED24(i).LB_Wert2.Text) And 128) = 128 Then
                    LED24(i).PB16.BackColor = Color.Yellow
                Else
                    LED24(i).PB16.BackColor = Color.DarkGray
                End If
                ' PB17 to PB24 follow LB_Wert3. Example: a value of 128 lights only PB24.
                If (CByte(LED24(i).LB_Wert3.Text) And 1) = 1 Then
                    LED24(i).PB17.BackColor = Color.Yellow
                Else
                    LED24(i).PB17.BackColor = Color.DarkGray
                End If
                If (CByte(LED24(i).LB_Wert3.Text) And 2) = 2 Then
                    LED24(i).PB18.BackColor = Color.Yellow
                Else
                    LED24(i).PB18.BackColor = Color.DarkGray
                End If
                If (CByte(LED24(i).LB_Wert3.Text) And 4) = 4 Then
                    LED24(i).PB19.BackColor = Color.Yellow
                Else
                    LED24(i).PB19.BackColor = Color.DarkGray
                End If
                If (CByte(LED24(i).LB_Wert3.Text) And 8) = 8 Then
                    LED24(i).PB20.BackColor = Color.Yellow
                Else
                    LED24(i).PB20.BackColor = Color.DarkGray
                End If
                If (CByte(LED24(i).LB_Wert3.Text) And 16) = 16 Then
                    LED24(i).PB21.BackColor = Color.Yellow
                Else
                    LED24(i).PB21.BackColor = Color.DarkGray
                End If
                If (CByte(LED24(i).LB_Wert3.Text) And 32) = 32 Then
                    LED24(i).PB22.BackColor = Color.Yellow
                Else
                    LED24(i).PB22.BackColor = Color.DarkGray
                End If
                If (CByte(LED24(i).LB_Wert3.Text) And 64) = 64 Then
                    LED24(i).PB23.BackColor = Color.Yellow
                Else
                    LED24(i).PB23.BackColor = Color.DarkGray
                End If
                If (CByte(LED24(i).LB_Wert3.Text) And 128) = 128 Then
                    LED24(i).PB24.BackColor = Color.Yellow
                Else
                    LED24(i).PB24.BackColor = Color.DarkGray
                End If
                If demo = False Then
                    Daten_schreiben = True
                    Aktiv_inaktiv()
                End If
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Clears the row's value to 0 and sets all eight buttons dark gray, which is the state eight
    ''' clear bits would give.
    ''' </summary>
    Private Sub reset_click(sender As Object, e As EventArgs)
        For i = 1 To Schritte_EEPROM
            If sender.Equals(LED(i).BT_reset) Then
                ' The label is set before the array is read, so the array below receives 0.
                LED(i).LB_Wert.Text = "0"
                LED(i).PB1.BackColor = Color.DarkGray
                LED(i).PB2.BackColor = Color.DarkGray
                LED(i).PB3.BackColor = Color.DarkGray
                LED(i).PB4.BackColor = Color.DarkGray
                LED(i).PB5.BackColor = Color.DarkGray
                LED(i).PB6.BackColor = Color.DarkGray
                LED(i).PB7.BackColor = Color.DarkGray
                LED(i).PB8.BackColor = Color.DarkGray
                ' As with a toggle, only the array for the checked radio button is zeroed, and the
                ' other two keep their values for this step.
                If RB_K2.Checked = True Then K2_wert(i) = CInt(LED(i).LB_Wert.Text)
                If RB_K3.Checked = True Then K3_wert(i) = CInt(LED(i).LB_Wert.Text)
                If RB_K4.Checked = True Then K4_wert(i) = CInt(LED(i).LB_Wert.Text)
                If demo = False Then
                    Daten_schreiben = True
                    Aktiv_inaktiv()
                End If
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Clears all three bytes of a 24-bit row and sets all 24 buttons dark gray.
    ''' </summary>
    Private Sub reset24_click(sender As Object, e As EventArgs)
        For i = 1 To Schritte_EEPROM
            If sender.Equals(LED24(i).BT_reset) Then    'wenn reset geklickt dann alles auf null
                ' All three labels must read "0" before the arrays are copied from them below.
                LED24(i).LB_Wert1.Text = "0"
                LED24(i).LB_Wert2.Text = "0"
                LED24(i).LB_Wert3.Text = "0"
                LED24(i).PB1.BackColor = Color.DarkGray
                LED24(i).PB2.BackColor = Color.DarkGray
                LED24(i).PB3.BackColor = Color.DarkGray
                LED24(i).PB4.BackColor = Color.DarkGray
                LED24(i).PB5.BackColor = Color.DarkGray
                LED24(i).PB6.BackColor = Color.DarkGray
                LED24(i).PB7.BackColor = Color.DarkGray
                LED24(i).PB8.BackColor = Color.DarkGray
                LED24(i).PB9.BackColor = Color.DarkGray
                LED24(i).PB10.BackColor = Color.DarkGray
                LED24(i).PB11.BackColor = Color.DarkGray
                LED24(i).PB12.BackColor = Color.DarkGray
                LED24(i).PB13.BackColor = Color.DarkGray
                LED24(i).PB14.BackColor = Color.DarkGray
                LED24(i).PB15.BackColor = Color.DarkGray
                LED24(i).PB16.BackColor = Color.DarkGray
                LED24(i).PB17.BackColor = Color.DarkGray
                LED24(i).PB18.BackColor = Color.DarkGray
                LED24(i).PB19.BackColor = Color.DarkGray
                LED24(i).PB20.BackColor = Color.DarkGray
                LED24(i).PB21.BackColor = Color.DarkGray
                LED24(i).PB22.BackColor = Color.DarkGray
                LED24(i).PB23.BackColor = Color.DarkGray
                LED24(i).PB24.BackColor = Color.DarkGray
                ' All three arrays are zeroed for this step regardless of the radio buttons, in
                ' the same way as the 24-bit paste.
                K2_wert(i) = CInt(LED24(i).LB_Wert1.Text)  'setzen der Arraywerte
                K3_wert(i) = CInt(LED24(i).LB_Wert2.Text)
                K4_wert(i) = CInt(LED24(i).LB_Wert3.Text)
                ' A reset is flagged as a change like any other edit, unless demo mode is on.
                If demo = False Then
                    Daten_schreiben = True
                    Aktiv_inaktiv()
                End If
                Exit For
            End If
        Next
    End Sub
End Class
