''' <summary>
''' Plays back a stored light sequence as a row of simulated lamps, one step per timer tick. On
''' load, the form hides the editing controls of UC_LED1, picks one-channel or three-channel layout
''' from Haupt.CB_Synchron, and resets the step counter. On the first tick, the timer sets its real
''' speed from Haupt's prescaler and counter settings. Every tick, it advances the step, reads that
''' step's byte from Haupt.K2_wert, K3_wert or K4_wert, and colours one picture box per bit. All
''' state is shared through the fields Schritt, init, Wert, Wertk3 and Wertk4, and through Haupt's
''' controls and arrays.
''' </summary>
Public Class Frm_Simulation
    ''' <summary>
    ''' Schritt is the 1-based step index into Haupt's value arrays, and it is 0 before the first
    ''' tick. init is set once the timer interval has been computed, so that computation runs only
    ''' on the first tick.
    ''' </summary>
    Dim Schritt As Integer, init As Boolean
    ''' <summary>
    ''' Wert drives PB1–PB8, Wertk3 drives PB9–PB16, and Wertk4 drives PB17–PB24, with one bit per
    ''' box.
    ''' </summary>
    Dim Wert, Wertk3, Wertk4 As Integer
    Private Sub Frm_Simulation_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Me.Icon = My.Resources.LIGHTON

        UC_LED1.LB_Wert1.Visible = False
        UC_LED1.BT_set.Visible = False
        UC_LED1.BT_reset.Visible = False
        ' A 1 ms interval makes the first tick come almost at once, and that tick then replaces
        ' this value with the real step time.
        Timer1.Interval = 1
        ' In single-channel mode only PB1–PB8 are used, so the other sixteen boxes are hidden and
        ' the form is narrowed to fit.
        If Not Haupt.CB_Synchron.Checked Then
            UC_LED1.PB9.Visible = False
            UC_LED1.PB10.Visible = False
            UC_LED1.PB11.Visible = False
            UC_LED1.PB12.Visible = False
            UC_LED1.PB13.Visible = False
            UC_LED1.PB14.Visible = False
            UC_LED1.PB15.Visible = False
            UC_LED1.PB16.Visible = False
            UC_LED1.PB17.Visible = False
            UC_LED1.PB18.Visible = False
            UC_LED1.PB19.Visible = False
            UC_LED1.PB20.Visible = False
            UC_LED1.PB21.Visible = False
            UC_LED1.PB22.Visible = False
            UC_LED1.PB23.Visible = False
            UC_LED1.PB24.Visible = False
            Me.Width = 234
            If Haupt.RB_K2.Checked Then Me.Text = "Simulation Lichtcomputer - K2"
            If Haupt.RB_K3.Checked Then Me.Text = "Simulation Lichtcomputer - K3"
            If Haupt.RB_K4.Checked Then Me.Text = "Simulation Lichtcomputer - K4"
        Else
            Me.Text = "Simulation Lichtcomputer - K2 + K3 + K4"
        End If
        ' Starting at 0 means the first tick shows step 1.
        Schritt = 0
    End Sub


    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        If Not init Then
            init = True
            ' The step time grows with the counter selection, at 131 ms per unit when Vorteiler is
            ' 1024 and 33 ms per unit otherwise, and it is capped at 1000 ms. For example, with
            ' Vorteiler 1024 and SelectedIndex 4, the interval is 5 × 131 = 655 ms and Label1 is
            ' hidden. With SelectedIndex 7, 8 × 131 = 1048 ms, so the interval becomes 1000 ms and
            ' Label1 stays visible.
            If Haupt.Vorteiler = 1024 Then
                If (Haupt.CB_Zaehler_max.SelectedIndex + 1) * 131 < 1000 Then
                    Timer1.Interval = (Haupt.CB_Zaehler_max.SelectedIndex + 1) * 131
                    Label1.Visible = False
                Else
                    Timer1.Interval = 1000
                End If
            Else
                ' With factor 33, SelectedIndex 29 gives 990 ms, while SelectedIndex 30 gives 1023
                ' ms and is capped to 1000 ms.
                If (Haupt.CB_Zaehler_max.SelectedIndex + 1) * 33 < 1000 Then
                    Timer1.Interval = (Haupt.CB_Zaehler_max.SelectedIndex + 1) * 33
                    Label1.Visible = False
                Else
                    Timer1.Interval = 1000
                End If
            End If

        End If
        Schritt = Schritt + 1
        ' The sequence length is SelectedIndex + 16. With SelectedIndex 0, the steps run 1 to 16
        ' and then wrap back to 1.
        If Schritt > Haupt.CB_Max_Schritte.SelectedIndex + 16 Then Schritt = 1
        UC_LED1.LB_Nr.Text = Schritt

        ' The mode is read again on every tick. Wertk3 and Wertk4 are only assigned in synchronous
        ' mode, so otherwise they keep their last value, 0 at start, and feed only the hidden
        ' boxes.
        If Not Haupt.CB_Synchron.Checked Then
            If Haupt.RB_K2.Checked Then Wert = Haupt.K2_wert(Schritt)
            If Haupt.RB_K3.Checked Then Wert = Haupt.K3_wert(Schritt)
            If Haupt.RB_K4.Checked Then Wert = Haupt.K4_wert(Schritt)
        Else
            Wert = Haupt.K2_wert(Schritt)
            Wertk3 = Haupt.K3_wert(Schritt)
            Wertk4 = Haupt.K4_wert(Schritt)
        End If

        ' The integer mask result converts to Boolean, so any nonzero result lights the box. For
        ' example, Wert = 5 (binary 101) lights PB1 and PB3 and greys PB2.
        If Wert And 1 Then
            UC_LED1.PB1.BackColor = Color.Yellow
        Else
            UC_LED1.PB1.BackColor = Color.DarkGray
        End If

        If Wert And 2 Then
            UC_LED1.PB2.BackColor = Color.Yellow
        Else
            UC_LED1.PB2.BackColor = Color.DarkGray
        End If

        If Wert And 4 Then
            UC_LED1.PB3.BackColor = Color.Yellow
        Else
            UC_LED1.PB3.BackColor = Color.DarkGray
        End If

        If Wert And 8 Then
            UC_LED1.PB4.BackColor = Color.Yellow
        Else
            UC_LED1.PB4.BackColor = Color.DarkGray
        End If

        If Wert And 16 Then
            UC_LED1.PB5.BackColor = Color.Yellow
        Else
            UC_LED1.PB5.BackColor = Color.DarkGray
        End If

        If Wert And 32 Then
            UC_LED1.PB6.BackColor = Color.Yellow
        Else
            UC_LED1.PB6.BackColor = Color.DarkGray
        End If

        If Wert And 64 Then
            UC_LED1.PB7.BackColor = Color.Yellow
        Else
            UC_LED1.PB7.BackColor = Color.DarkGray
        End If

        If Wert And 128 Then
            UC_LED1.PB8.BackColor = Color.Yellow
        Else
            UC_LED1.PB8.BackColor = Color.DarkGray
        End If

        ' This repeats the same bit test on the K3 byte, mapping bit 1 through bit 128 onto PB9
        ' through PB16.
        If Wertk3 And 1 Then
            UC_LED1.PB9.BackColor = Color.Yellow
        Else
            UC_LED1.PB9.BackColor = Color.DarkGray
        End If

        If Wertk3 And 2 Then
            UC_LED1.PB10.BackColor = Color.Yellow
        Else
            UC_LED1.PB10.BackColor = Color.DarkGray
        End If

        If Wertk3 And 4 Then
            UC_LED1.PB11.BackColor = Color.Yellow
        Else
            UC_LED1.PB11.BackColor = Color.DarkGray
        End If

        If Wertk3 And 8 Then
            UC_LED1.PB12.BackColor = Color.Yellow
        Else
            UC_LED1.PB12.BackColor = Color.DarkGray
        End If

        If Wertk3 And 16 Then
            UC_LED1.PB13.BackColor = Color.Yellow
        Else
            UC_LED1.PB13.BackColor = Color.DarkGray
        End If

        If Wertk3 And 32 Then
            UC_LED1.PB14.BackColor = Color.Yellow
        Else
            UC_LED1.PB14.BackColor = Color.DarkGray
        End If

        If Wertk3 And 64 Then
            UC_LED1.PB15.BackColor = Color.Yellow
        Else
            UC_LED1.PB15.BackColor = Color.DarkGray
        End If

        If Wertk3 And 128 Then
            UC_LED1.PB16.BackColor = Color.Yellow
        Else
            UC_LED1.PB16.BackColor = Color.DarkGray
        End If

        ' This repeats the bit test on the K4 byte, mapping onto PB17 through PB24.
        If Wertk4 And 1 Then
            UC_LED1.PB17.BackColor = Color.Yellow
        Else
            UC_LED1.PB17.BackColor = Color.DarkGray
        End If

        If Wertk4 And 2 Then
            UC_LED1.PB18.BackColor = Color.Yellow
        Else
            UC_LED1.PB18.BackColor = Color.DarkGray
        End If

        If Wertk4 And 4 Then
            UC_LED1.PB19.BackColor = Color.Yellow
        Else
            UC_LED1.PB19.BackColor = Color.DarkGray
        End If

        If Wertk4 And 8 Then
            UC_LED1.PB20.BackColor = Color.Yellow
        Else
            UC_LED1.PB20.BackColor = Color.DarkGray
        End If

        If Wertk4 And 16 Then
            UC_LED1.PB21.BackColor = Color.Yellow
        Else
            UC_LED1.PB21.BackColor = Color.DarkGray
        End If

        If Wertk4 And 32 Then
            UC_LED1.PB22.BackColor = Color.Yellow
        Else
            UC_LED1.PB22.BackColor = Color.DarkGray
        End If

        If Wertk4 And 64 Then
            UC_LED1.PB23.BackColor = Color.Yellow
        Else
            UC_LED1.PB23.BackColor = Color.DarkGray
        End If


        If Wertk4 And 128 Then
            UC_LED1.PB24.BackColor = Color.Yellow
        Else
            UC_LED1.PB24.BackColor = Color.DarkGray
        End If


    End Sub

    Private Sub Frm_Simulation_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        ' Disposes the form when it closes, so a later simulation builds a fresh instance.
        MyBase.Dispose()
    End Sub
End Class
