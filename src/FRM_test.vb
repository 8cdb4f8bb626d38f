''' <summary>
''' Lets the user switch the eight bits of three byte values by clicking, and streams all three
''' values over the serial port held by Haupt. Each of UC_LED81, UC_LED82 and UC_LED83 keeps its
''' byte as decimal text in LB_Wert. Its picture boxes PB1 to PB8 stand for the bits 1, 2, 4 and so
''' on up to 128, drawn Yellow when set and DarkGray when clear. Load wires every picture box to a
''' toggle handler and sends the Modus:1 command; every toggle, Set and Reset then calls Ausgabe,
''' which writes the K2test, K3test and K4test lines in turn. Haupt.Modus_k2 and Haupt.Modus_k3
''' decide whether bits 1 and 2 of the first byte and bit 128 of the second can be used, and closing
''' the form sends Modus:2 and reopens the port.
''' </summary>
Public Class FRM_Test
    ''' <summary>
    ''' Holds the result of the last Haupt.seriell_schreiben call; Ausgabe and FormClosing test it
    ''' right after each write, so it carries no meaning from one call to the next.
    ''' </summary>
    Dim ergebnis As Boolean

    Private Sub FRM_Test_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.LIGHTON
        ' The number and value labels are hidden, but LB_Wert.Text still holds the state: every
        ' handler below reads and writes it.
        UC_LED81.LB_Nr.Visible = False
        UC_LED82.LB_Nr.Visible = False
        UC_LED83.LB_Nr.Visible = False
        UC_LED81.LB_Wert.Visible = False
        UC_LED82.LB_Wert.Visible = False
        UC_LED83.LB_Wert.Visible = False

        ' Every handler parses LB_Wert.Text with CByte, so it must start as a whole number from 0
        ' to 255; any other text would make the first click throw.
        UC_LED81.LB_Wert.Text = "0"
        UC_LED82.LB_Wert.Text = "0"
        UC_LED83.LB_Wert.Text = "0"
        ' The control's own copy, paste, set and reset buttons are hidden, so the form's BT_K2,
        ' BT_K3 and BT_K4 Set and Reset buttons are what change all bits of a byte at once.
        UC_LED81.BT_Einfügen.Visible = False
        UC_LED81.BT_Kopie.Visible = False
        UC_LED81.BT_reset.Visible = False
        UC_LED81.BT_set.Visible = False

        UC_LED82.BT_Einfügen.Visible = False
        UC_LED82.BT_Kopie.Visible = False
        UC_LED82.BT_reset.Visible = False
        UC_LED82.BT_set.Visible = False

        UC_LED83.BT_Einfügen.Visible = False
        UC_LED83.BT_Kopie.Visible = False
        UC_LED83.BT_reset.Visible = False
        UC_LED83.BT_set.Visible = False


        ' With Modus_k3 = 0 the top bit (128) of the second byte cannot be clicked and its colour
        ' is not set here; BT_K3_Set then stops at 127 to match. Any other mode enables the box
        ' and greys it like the rest.
        If Haupt.Modus_k3 = 0 Then

            UC_LED82.PB8.Enabled = False
        Else
            UC_LED82.PB8.Enabled = True
            UC_LED82.PB8.BackColor = Color.DarkGray
        End If


        ' With Modus_k2 = 0 the two lowest bits (1 and 2) of the first byte are disabled, which
        ' matches BT_K2_Set writing 252 = 255 - 1 - 2 in that mode. The Else branch only greys the
        ' two boxes and leaves their Enabled state as it is.
        If Haupt.Modus_k2 = 0 Then
            UC_LED81.PB1.Enabled = False
            UC_LED81.PB2.Enabled = False
        Else
            UC_LED81.PB1.BackColor = Color.DarkGray
            UC_LED81.PB2.BackColor = Color.DarkGray
        End If

        ' Bits that no mode restricts start DarkGray, agreeing with the value 0 written above.
        UC_LED81.PB3.BackColor = Color.DarkGray
        UC_LED81.PB4.BackColor = Color.DarkGray
        UC_LED81.PB5.BackColor = Color.DarkGray
        UC_LED81.PB6.BackColor = Color.DarkGray
        UC_LED81.PB7.BackColor = Color.DarkGray
        UC_LED81.PB8.BackColor = Color.DarkGray

        UC_LED82.PB1.BackColor = Color.DarkGray
        UC_LED82.PB2.BackColor = Color.DarkGray
        UC_LED82.PB3.BackColor = Color.DarkGray
        UC_LED82.PB4.BackColor = Color.DarkGray
        UC_LED82.PB5.BackColor = Color.DarkGray
        UC_LED82.PB6.BackColor = Color.DarkGray
        UC_LED82.PB7.BackColor = Color.DarkGray

        UC_LED83.PB1.BackColor = Color.DarkGray
        UC_LED83.PB2.BackColor = Color.DarkGray
        UC_LED83.PB3.BackColor = Color.DarkGray
        UC_LED83.PB4.BackColor = Color.DarkGray
        UC_LED83.PB5.BackColor = Color.DarkGray
        UC_LED83.PB6.BackColor = Color.DarkGray
        UC_LED83.PB7.BackColor = Color.DarkGray
        UC_LED83.PB8.BackColor = Color.DarkGray

        ' ====================================================================================   K2
        AddHandler UC_LED81.PB1.Click, AddressOf K2_led_PB1_click
        ' Handlers are attached in code, one per box: the K2 group edits UC_LED81, K3 edits
        ' UC_LED82 and K4 edits UC_LED83, each handler owning one bit of its byte.
        AddHandler UC_LED81.PB2.Click, AddressOf K2_led_PB2_click
        AddHandler UC_LED81.PB3.Click, AddressOf K2_led_PB3_click
        AddHandler UC_LED81.PB4.Click, AddressOf K2_led_PB4_click
        AddHandler UC_LED81.PB5.Click, AddressOf K2_led_PB5_click
        AddHandler UC_LED81.PB6.Click, AddressOf K2_led_PB6_click
        AddHandler UC_LED81.PB7.Click, AddressOf K2_led_PB7_click
        AddHandler UC_LED81.PB8.Click, AddressOf K2_led_PB8_click

        ' ====================================================================================   K3
        AddHandler UC_LED82.PB1.Click, AddressOf K3_led_PB1_click
        AddHandler UC_LED82.PB2.Click, AddressOf K3_led_PB2_click
        AddHandler UC_LED82.PB3.Click, AddressOf K3_led_PB3_click
        AddHandler UC_LED82.PB4.Click, AddressOf K3_led_PB4_click
        AddHandler UC_LED82.PB5.Click, AddressOf K3_led_PB5_click
        AddHandler UC_LED82.PB6.Click, AddressOf K3_led_PB6_click
        AddHandler UC_LED82.PB7.Click, AddressOf K3_led_PB7_click
        AddHandler UC_LED82.PB8.Click, AddressOf K3_led_PB8_click

        ' ====================================================================================   K4
        AddHandler UC_LED83.PB1.Click, AddressOf K4_led_PB1_click
        AddHandler UC_LED83.PB2.Click, AddressOf K4_led_PB2_click
        AddHandler UC_LED83.PB3.Click, AddressOf K4_led_PB3_click
        AddHandler UC_LED83.PB4.Click, AddressOf K4_led_PB4_click
        AddHandler UC_LED83.PB5.Click, AddressOf K4_led_PB5_click
        AddHandler UC_LED83.PB6.Click, AddressOf K4_led_PB6_click
        AddHandler UC_LED83.PB7.Click, AddressOf K4_led_PB7_click
        AddHandler UC_LED83.PB8.Click, AddressOf K4_led_PB8_click




        Dim t1 As DateTime = System.DateTime.Now

        ' Modus:1 is written straight to SerialPort1 with a trailing carriage return, without the
        ' success check that Ausgabe applies to its writes.
        Haupt.SerialPort1.Write("Modus:1       " & vbCr)
        ' The pause of about 20 ms is a busy loop that keeps pumping window messages with
        ' DoEvents, so the form stays responsive and any clicks arriving in that time are handled
        ' inside this loop.
        Do While System.DateTime.Now.Subtract(t1).TotalMilliseconds <= 20
            Application.DoEvents() ' Alle Fensterereignisse abarbeiten
        Loop

    End Sub

    ''' <summary>
    ''' Toggles bit 1 of the first byte: if the bit is set (value And 1 = 1) it is subtracted and
    ''' the box turns DarkGray, otherwise it is added and the box turns Yellow. Subtracting only a
    ''' set bit and adding only a clear one keeps the value within 0 to 255, so the next CByte never
    ''' overflows; 5 goes to 4 and back to 5. Every toggle ends in Ausgabe, which resends all three
    ''' bytes.
    ''' </summary>
    Sub K2_led_PB1_click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Debug.Print("war in k2-pb1")

        ' CByte(...) - 1 is widened to Integer by the literal, and the assignment converts the
        ' result back to text for the next parse.
        If (CByte(UC_LED81.LB_Wert.Text) And 1) = 1 Then
            UC_LED81.LB_Wert.Text = CByte(UC_LED81.LB_Wert.Text) - 1
            UC_LED81.PB1.BackColor = Color.DarkGray
        Else
            UC_LED81.LB_Wert.Text = CByte(UC_LED81.LB_Wert.Text) + 1
            UC_LED81.PB1.BackColor = Color.Yellow
        End If
        Ausgabe()

    End Sub
    ''' <summary>
    ''' The same toggle for bit 2 (mask 2); PB3 to PB8 below repeat it with masks 4, 8, 16, 32, 64
    ''' and 128. This box is disabled in Load when Modus_k2 = 0, and then raises no click.
    ''' </summary>
    Sub K2_led_PB2_click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If (CByte(UC_LED81.LB_Wert.Text) And 2) = 2 Then
            UC_LED81.LB_Wert.Text = CByte(UC_LED81.LB_Wert.Text) - 2
            UC_LED81.PB2.BackColor = Color.DarkGray
        Else
            UC_LED81.LB_Wert.Text = CByte(UC_LED81.LB_Wert.Text) + 2
            UC_LED81.PB2.BackColor = Color.Yellow
        End If
        Ausgabe()
    End Sub
    Sub K2_led_PB3_click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If (CByte(UC_LED81.LB_Wert.Text) And 4) = 4 Then
            UC_LED81.LB_Wert.Text = CByte(UC_LED81.LB_Wert.Text) - 4
            UC_LED81.PB3.BackColor = Color.DarkGray
        Else
            UC_LED81.LB_Wert.Text = CByte(UC_LED81.LB_Wert.Text) + 4
            UC_LED81.PB3.BackColor = Color.Yellow
        End If
        Ausgabe()
    End Sub
    ''' <summary>
    ''' Example: with the byte at 12 (bits 4 and 8), 12 And 8 = 8, so the click clears it to 4 and
    ''' greys PB4; a second click adds 8 back to give 12.
    ''' </summary>
    Sub K2_led_PB4_click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If (CByte(UC_LED81.LB_Wert.Text) And 8) = 8 Then
            UC_LED81.LB_Wert.Text = CByte(UC_LED81.LB_Wert.Text) - 8
            UC_LED81.PB4.BackColor = Color.DarkGray
        Else
            UC_LED81.LB_Wert.Text = CByte(UC_LED81.LB_Wert.Text) + 8
            UC_LED81.PB4.BackColor = Color.Yellow
        End If
        Ausgabe()
    End Sub
    Sub K2_led_PB5_click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If (CByte(UC_LED81.LB_Wert.Text) And 16) = 16 Then
            UC_LED81.LB_Wert.Text = CByte(UC_LED81.LB_Wert.Text) - 16
            UC_LED81.PB5.BackColor = Color.DarkGray
        Else
            UC_LED81.LB_Wert.Text = CByte(UC_LED81.LB_Wert.Text) + 16
            UC_LED81.PB5.BackColor = Color.Yellow
        End If
        Ausgabe()
    End Sub
    Sub K2_led_PB6_click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If (CByte(UC_LED81.LB_Wert.Text) And 32) = 32 Then
            UC_LED81.LB_Wert.Text = CByte(UC_LED81.LB_Wert.Text) - 32
            UC_LED81.PB6.BackColor = Color.DarkGray
        Else
            UC_LED81.LB_Wert.Text = CByte(UC_LED81.LB_Wert.Text) + 32
            UC_LED81.PB6.BackColor = Color.Yellow
        End If
        Ausgabe()
    End Sub
    Sub K2_led_PB7_click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If (CByte(UC_LED81.LB_Wert.Text) And 64) = 64 Then
            UC_LED81.LB_Wert.Text = CByte(UC_LED81.LB_Wert.Text) - 64
            UC_LED81.PB7.BackColor = Color.DarkGray
        Else
            UC_LED81.LB_Wert.Text = CByte(UC_LED81.LB_Wert.Text) + 64
            UC_LED81.PB7.BackColor = Color.Yellow
        End If
        Ausgabe()
    End Sub
    ''' <summary>
    ''' Bit 128 is the top of the byte, and it is added only while clear, so the sum stays at most
    ''' 255, as in 127 + 128 = 255.
    ''' </summary>
    Sub K2_led_PB8_click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If (CByte(UC_LED81.LB_Wert.Text) And 128) = 128 Then
            UC_LED81.LB_Wert.Text = CByte(UC_LED81.LB_Wert.Text) - 128
            UC_LED81.PB8.BackColor = Color.DarkGray
        Else
            UC_LED81.LB_Wert.Text = CByte(UC_LED81.LB_Wert.Text) + 128
            UC_LED81.PB8.BackColor = Color.Yellow
        End If
        Ausgabe()
    End Sub
    '==========================================================================================================================================
    Sub K3_led_PB1_click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Debug.Print("war in k3-pb1")

        ' The K3 handlers toggle UC_LED82's value in exactly the same way; only its PB8 (mask 128)
        ' depends on a mode, Modus_k3.
        If (CByte(UC_LED82.LB_Wert.Text) And 1) = 1 Then
            UC_LED82.LB_Wert.Text = CByte(UC_LED82.LB_Wert.Text) - 1
            UC_LED82.PB1.BackColor = Color.DarkGray
        Else
            UC_LED82.LB_Wert.Text = CByte(UC_LED82.LB_Wert.Text) + 1
            UC_LED82.PB1.BackColor = Color.Yellow
        End If

        Ausgabe()
    End Sub
    Sub K3_led_PB2_click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If (CByte(UC_LED82.LB_Wert.Text) And 2) = 2 Then
            UC_LED82.LB_Wert.Text = CByte(UC_LED82.LB_Wert.Text) - 2
            UC_LED82.PB2.BackColor = Color.DarkGray
        Else
            UC_LED82.LB_Wert.Text = CByte(UC_LED82.LB_Wert.Text) + 2
            UC_LED82.PB2.BackColor = Color.Yellow
        End If
        Ausgabe()
    End Sub
    Sub K3_led_PB3_click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If (CByte(UC_LED82.LB_Wert.Text) And 4) = 4 Then
            UC_LED82.LB_Wert.Text = CByte(UC_LED82.LB_Wert.Text) - 4
            UC_LED82.PB3.BackColor = Color.DarkGray
        Else
            UC_LED82.LB_Wert.Text = CByte(UC_LED82.LB_Wert.Text) + 4
            UC_LED82.PB3.BackColor = Color.Yellow
        End If
        Ausgabe()
    End Sub
    Sub K3_led_PB4_click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If (CByte(UC_LED82.LB_Wert.Text) And 8) = 8 Then
            UC_LED82.LB_Wert.Text = CByte(UC_LED82.LB_Wert.Text) - 8
            UC_LED82.PB4.BackColor = Color.DarkGray
        Else
            UC_LED82.LB_Wert.Text = CByte(UC_LED82.LB_Wert.Text) + 8
            UC_LED82.PB4.BackColor = Color.Yellow
        End If
        Ausgabe()
    End Sub
    Sub K3_led_PB5_click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If (CByte(UC_LED82.LB_Wert.Text) And 16) = 16 Then
            UC_LED82.LB_Wert.Text = CByte(UC_LED82.LB_Wert.Text) - 16
            UC_LED82.PB5.BackColor = Color.DarkGray
        Else
            UC_LED82.LB_Wert.Text = CByte(UC_LED82.LB_Wert.Text) + 16
            UC_LED82.PB5.BackColor = Color.Yellow
        End If
        Ausgabe()
    End Sub
    Sub K3_led_PB6_click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If (CByte(UC_LED82.LB_Wert.Text) And 32) = 32 Then
            UC_LED82.LB_Wert.Text = CByte(UC_LED82.LB_Wert.Text) - 32
            UC_LED82.PB6.BackColor = Color.DarkGray
        Else
            UC_LED82.LB_Wert.Text = CByte(UC_LED82.LB_Wert.Text) + 32
            UC_LED82.PB6.BackColor = Color.Yellow
        End If
        Ausgabe()
    End Sub
    Sub K3_led_PB7_click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If (CByte(UC_LED82.LB_Wert.Text) And 64) = 64 Then
            UC_LED82.LB_Wert.Text = CByte(UC_LED82.LB_Wert.Text) - 64
            UC_LED82.PB7.BackColor = Color.DarkGray
        Else
            UC_LED82.LB_Wert.Text = CByte(UC_LED82.LB_Wert.Text) + 64
            UC_LED82.PB7.BackColor = Color.Yellow
        End If
        Ausgabe()
    End Sub
    ''' <summary>
    ''' This box raises clicks only when Load enabled it, that is when Modus_k3 is not 0; only then
    ''' can the second byte go above 127.
    ''' </summary>
    Sub K3_led_PB8_click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If (CByte(UC_LED82.LB_Wert.Text) And 128) = 128 Then
            UC_LED82.LB_Wert.Text = CByte(UC_LED82.LB_Wert.Text) - 128
            UC_LED82.PB8.BackColor = Color.DarkGray
        Else
            UC_LED82.LB_Wert.Text = CByte(UC_LED82.LB_Wert.Text) + 128
            UC_LED82.PB8.BackColor = Color.Yellow
        End If
        Ausgabe()
    End Sub
    '==========================================================================================================================================

    Sub K4_led_PB1_click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Debug.Print("war in k4-pb1")

        ' The K4 handlers toggle UC_LED83's value; no mode restricts any of its boxes, so all
        ' eight bits are free.
        If (CByte(UC_LED83.LB_Wert.Text) And 1) = 1 Then
            UC_LED83.LB_Wert.Text = CByte(UC_LED83.LB_Wert.Text) - 1
            UC_LED83.PB1.BackColor = Color.DarkGray
        Else
            UC_LED83.LB_Wert.Text = CByte(UC_LED83.LB_Wert.Text) + 1
            UC_LED83.PB1.BackColor = Color.Yellow
        End If
        Ausgabe()
    End Sub
    Sub K4_led_PB2_click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If (CByte(UC_LED83.LB_Wert.Text) And 2) = 2 Then
            UC_LED83.LB_Wert.Text = CByte(UC_LED83.LB_Wert.Text) - 2
            UC_LED83.PB2.BackColor = Color.DarkGray
        Else
            UC_LED83.LB_Wert.Text = CByte(UC_LED83.LB_Wert.Text) + 2
            UC_LED83.PB2.BackColor = Color.Yellow
        End If
        Ausgabe()
    End Sub
    Sub K4_led_PB3_click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If (CByte(UC_LED83.LB_Wert.Text) And 4) = 4 Then
            UC_LED83.LB_Wert.Text = CByte(UC_LED83.LB_Wert.Text) - 4
            UC_LED83.PB3.BackColor = Color.DarkGray
        Else
            UC_LED83.LB_Wert.Text = CByte(UC_LED83.LB_Wert.Text) + 4
            UC_LED83.PB3.BackColor = Color.Yellow
        End If
        Ausgabe()
    End Sub
    Sub K4_led_PB4_click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If (CByte(UC_LED83.LB_Wert.Text) And 8) = 8 Then
            UC_LED83.LB_Wert.Text = CByte(UC_LED83.LB_Wert.Text) - 8
            UC_LED83.PB4.BackColor = Color.DarkGray
        Else
            UC_LED83.LB_Wert.Text = CByte(UC_LED83.LB_Wert.Text) + 8
            UC_LED83.PB4.BackColor = Color.Yellow
        End If
        Ausgabe()
    End Sub
    Sub K4_led_PB5_click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If (CByte(UC_LED83.LB_Wert.Text) And 16) = 16 Then
            UC_LED83.LB_Wert.Text = CByte(UC_LED83.LB_Wert.Text) - 16
            UC_LED83.PB5.BackColor = Color.DarkGray
        Else
            UC_LED83.LB_Wert.Text = CByte(UC_LED83.LB_Wert.Text) + 16
            UC_LED83.PB5.BackColor = Color.Yellow
        End If
        Ausgabe()
    End Sub
    Sub K4_led_PB6_click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If (CByte(UC_LED83.LB_Wert.Text) And 32) = 32 Then
            UC_LED83.LB_Wert.Text = CByte(UC_LED83.LB_Wert.Text) - 32
            UC_LED83.PB6.BackColor = Color.DarkGray
        Else
            UC_LED83.LB_Wert.Text = CByte(UC_LED83.LB_Wert.Text) + 32
            UC_LED83.PB6.BackColor = Color.Yellow
        End If
        Ausgabe()
    End Sub
    Sub K4_led_PB7_click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If (CByte(UC_LED83.LB_Wert.Text) And 64) = 64 Then
            UC_LED83.LB_Wert.Text = CByte(UC_LED83.LB_Wert.Text) - 64
            UC_LED83.PB7.BackColor = Color.DarkGray
        Else
            UC_LED83.LB_Wert.Text = CByte(UC_LED83.LB_Wert.Text) + 64
            UC_LED83.PB7.BackColor = Color.Yellow
        End If
        Ausgabe()
    End Sub
    Sub K4_led_PB8_click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Example: 200 And 128 = 128, so the click clears the bit and leaves 72.
        If (CByte(UC_LED83.LB_Wert.Text) And 128) = 128 Then
            UC_LED83.LB_Wert.Text = CByte(UC_LED83.LB_Wert.Text) - 128
            UC_LED83.PB8.BackColor = Color.DarkGray
        Else
            UC_LED83.LB_Wert.Text = CByte(UC_LED83.LB_Wert.Text) + 128
            UC_LED83.PB8.BackColor = Color.Yellow
        End If
        Ausgabe()
    End Sub

    ''' <summary>
    ''' Clears the first byte to 0 and greys its boxes. PB1 and PB2 are greyed only when Modus_k2 is
    ''' exactly 1; for any other value they keep their present colour.
    ''' </summary>
    Private Sub BT_K2_Reset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_K2_Reset.Click
        UC_LED81.LB_Wert.Text = "0"
        If Haupt.Modus_k2 = 1 Then
            UC_LED81.PB1.BackColor = Color.DarkGray
            UC_LED81.PB2.BackColor = Color.DarkGray
        End If
        UC_LED81.PB3.BackColor = Color.DarkGray
        UC_LED81.PB4.BackColor = Color.DarkGray
        UC_LED81.PB5.BackColor = Color.DarkGray
        UC_LED81.PB6.BackColor = Color.DarkGray
        UC_LED81.PB7.BackColor = Color.DarkGray
        UC_LED81.PB8.BackColor = Color.DarkGray
        Ausgabe()


    End Sub
    ''' <summary>
    ''' Sets every usable bit of the first byte: 252 when Modus_k2 = 0, where bits 1 and 2 are
    ''' disabled, otherwise 255 with PB1 and PB2 lit as well. Text and colours change together, so
    ''' the next toggle's And test agrees with what the boxes show.
    ''' </summary>
    Private Sub BT_K2_Set_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_K2_Set.Click
        If Haupt.Modus_k2 = 0 Then
            UC_LED81.LB_Wert.Text = "252"
        Else
            UC_LED81.LB_Wert.Text = "255"
            UC_LED81.PB1.BackColor = Color.Yellow
            UC_LED81.PB2.BackColor = Color.Yellow
        End If
        UC_LED81.PB3.BackColor = Color.Yellow
        UC_LED81.PB4.BackColor = Color.Yellow
        UC_LED81.PB5.BackColor = Color.Yellow
        UC_LED81.PB6.BackColor = Color.Yellow
        UC_LED81.PB7.BackColor = Color.Yellow
        UC_LED81.PB8.BackColor = Color.Yellow
        Ausgabe()
    End Sub
    ' ======================================================================================
    Private Sub BT_K3_Reset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_K3_Reset.Click

        UC_LED82.LB_Wert.Text = "0"
        ' The value drops to 0 in every mode, but PB8 is greyed only when Modus_k3 is exactly 1.
        If Haupt.Modus_k3 = 1 Then UC_LED82.PB8.BackColor = Color.DarkGray

        UC_LED82.PB1.BackColor = Color.DarkGray
        UC_LED82.PB2.BackColor = Color.DarkGray
        UC_LED82.PB3.BackColor = Color.DarkGray
        UC_LED82.PB4.BackColor = Color.DarkGray
        UC_LED82.PB5.BackColor = Color.DarkGray
        UC_LED82.PB6.BackColor = Color.DarkGray
        UC_LED82.PB7.BackColor = Color.DarkGray

        Ausgabe()


    End Sub
    ''' <summary>
    ''' 127 = 255 - 128 keeps the disabled top bit clear when Modus_k3 is 0; any other mode sets all
    ''' eight bits and lights PB8 too.
    ''' </summary>
    Private Sub BT_K3_Set_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_K3_Set.Click
        If Haupt.Modus_k3 = 0 Then
            UC_LED82.LB_Wert.Text = "127"
        Else
            UC_LED82.LB_Wert.Text = "255"
            UC_LED82.PB8.BackColor = Color.Yellow
        End If
        UC_LED82.PB1.BackColor = Color.Yellow
        UC_LED82.PB2.BackColor = Color.Yellow
        UC_LED82.PB3.BackColor = Color.Yellow
        UC_LED82.PB4.BackColor = Color.Yellow
        UC_LED82.PB5.BackColor = Color.Yellow
        UC_LED82.PB6.BackColor = Color.Yellow
        UC_LED82.PB7.BackColor = Color.Yellow
        Ausgabe()
    End Sub
    ' ======================================================================================
    Private Sub BT_K4_Reset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_K4_Reset.Click
        ' No mode restricts the third byte, so Reset and Set just write 0 or 255 and colour all
        ' eight boxes to match.
        UC_LED83.LB_Wert.Text = "0"
        UC_LED83.PB1.BackColor = Color.DarkGray
        UC_LED83.PB2.BackColor = Color.DarkGray
        UC_LED83.PB3.BackColor = Color.DarkGray
        UC_LED83.PB4.BackColor = Color.DarkGray
        UC_LED83.PB5.BackColor = Color.DarkGray
        UC_LED83.PB6.BackColor = Color.DarkGray
        UC_LED83.PB7.BackColor = Color.DarkGray
        UC_LED83.PB8.BackColor = Color.DarkGray
        Ausgabe()

    End Sub
    Private Sub BT_K4_Set_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_K4_Set.Click
        UC_LED83.LB_Wert.Text = "255"
        UC_LED83.PB1.BackColor = Color.Yellow
        UC_LED83.PB2.BackColor = Color.Yellow
        UC_LED83.PB3.BackColor = Color.Yellow
        UC_LED83.PB4.BackColor = Color.Yellow
        UC_LED83.PB5.BackColor = Color.Yellow
        UC_LED83.PB6.BackColor = Color.Yellow
        UC_LED83.PB7.BackColor = Color.Yellow
        UC_LED83.PB8.BackColor = Color.Yellow
        Ausgabe()
    End Sub
    '==========================================================================================================================================

    Sub Ausgabe()

        ' Sends all three bytes on every call, whichever one changed, in the order K2, K3, K4.
        ' PadLeft(3) turns 5 into "K2test:  5:   ", so every line has the same 14 characters as
        ' the Modus commands. Only the Debug.Print copy carries the trailing !.
        Debug.Print("K2test:" + UC_LED81.LB_Wert.Text.PadLeft(3) + ":   !")
        ergebnis = Haupt.seriell_schreiben("K2test:" + UC_LED81.LB_Wert.Text.PadLeft(3) + ":   ")
        ' A False result shows the critical message, and End then stops the whole application at
        ' once, so neither the rest of Ausgabe nor the calling handler runs.
        If ergebnis = False Then
            MsgBox("Die Verbindung zum Lichtcomputer wurde unterbrochen, Programm muss beendet werden", MsgBoxStyle.Critical, "Lichtcomputer ")
            End
        Else
            ' About 20 ms of DoEvents separates the writes. A click handled during this wait runs
            ' its own Ausgabe to the end before this one sends the next line.
            Dim t1a As DateTime = System.DateTime.Now
            Do While System.DateTime.Now.Subtract(t1a).TotalMilliseconds <= 20
                Application.DoEvents() ' Alle Fensterereignisse abarbeiten
            Loop


        End If

        Debug.Print("K3test:" + UC_LED82.LB_Wert.Text.PadLeft(3) + ":   !")
        ' The K3 line follows the same pattern with the second byte, after the K2 line has been
        ' written and its pause has passed.
        ergebnis = Haupt.seriell_schreiben("K3test:" + UC_LED82.LB_Wert.Text.PadLeft(3) + ":   ")
        If ergebnis = False Then
            MsgBox("Die Verbindung zum Lichtcomputer wurde unterbrochen, Programm muss beendet werden", MsgBoxStyle.Critical, "Lichtcomputer ")
            End
        Else
            Dim t1a As DateTime = System.DateTime.Now
            Do While System.DateTime.Now.Subtract(t1a).TotalMilliseconds <= 20
                Application.DoEvents() ' Alle Fensterereignisse abarbeiten
            Loop


        End If


        Debug.Print("K4test:" + UC_LED83.LB_Wert.Text.PadLeft(3) + ":   !")
        ' With three pauses of about 20 ms, every click keeps the form inside Ausgabe for at least
        ' about 60 ms before its handler returns.
        ergebnis = Haupt.seriell_schreiben("K4test:" + UC_LED83.LB_Wert.Text.PadLeft(3) + ":   ")
        If ergebnis = False Then
            MsgBox("Die Verbindung zum Lichtcomputer wurde unterbrochen, Programm muss beendet werden", MsgBoxStyle.Critical, "Lichtcomputer ")
            End
        Else
            Dim t1a As DateTime = System.DateTime.Now
            Do While System.DateTime.Now.Subtract(t1a).TotalMilliseconds <= 20
                Application.DoEvents() ' Alle Fensterereignisse abarbeiten
            Loop


        End If
    End Sub


    Private Sub FRM_Test_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        ' Leaving the form sends Modus:2 through the checked write, then waits about 200 ms before
        ' touching the port.
        ergebnis = Haupt.seriell_schreiben("Modus:2       ")
        If ergebnis = False Then
            MsgBox("Die Verbindung zum Lichtcomputer wurde unterbrochen, Programm muss beendet werden", MsgBoxStyle.Critical, "Lichtcomputer ")
            End
        Else
            Dim t1 As DateTime = System.DateTime.Now
            Do While System.DateTime.Now.Subtract(t1).TotalMilliseconds <= 200
                Application.DoEvents() ' Alle Fensterereignisse abarbeiten
            Loop

        End If

        Try
            ' The port is closed, left closed for about 200 ms, then opened again with DTR and RTS
            ' switched on, so SerialPort1 stays open after this form has gone.
            Haupt.SerialPort1.Close()
            Dim t2 As DateTime = System.DateTime.Now

            Do While System.DateTime.Now.Subtract(t2).TotalMilliseconds <= 200
                Application.DoEvents() ' Alle Fensterereignisse abarbeiten
            Loop

            Haupt.SerialPort1.Open()

            Haupt.SerialPort1.DtrEnable = True
            Haupt.SerialPort1.RtsEnable = True
        Catch ex As Exception
            ' Any exception from Close, Open or the DTR and RTS settings ends the application with
            ' the same message as a failed write.
            MsgBox("Die Verbindung zum Lichtcomputer wurde unterbrochen, Programm muss beendet werden", MsgBoxStyle.Critical, "Lichtcomputer ")
            End
        End Try


    End Sub

    Private Sub FRM_Test_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Releases the form and its controls as soon as it has closed, so this instance cannot be
        ' shown again.
        MyBase.Dispose()
    End Sub
End Class
