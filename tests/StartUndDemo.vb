''' <summary>Jobs 1 and 2: the start of the program and its demo mode.</summary>
Public Class StartUndDemo
    Inherits Bedienung

    <Fact>
    Public Sub Start_listet_Demo_und_Ports_und_waehlt_den_gespeicherten_Port()
        Using geraet As New Geraet
            Dim f = Starten(gespeicherterPort:=Geraet.Port)
            Assert.Equal("Demo", f.CBComPort.Items(0))
            Assert.Contains(Geraet.Port, f.CBComPort.Items.Cast(Of String)())
            Assert.Equal(Geraet.Port, f.CBComPort.SelectedItem)
            Assert.Empty(Meldungen)
        End Using
    End Sub

    <Fact>
    Public Sub Start_meldet_einen_fehlenden_gespeicherten_Port_und_waehlt_Demo()
        Using geraet As New Geraet
            Dim f = Starten(gespeicherterPort:="/dev/ttyUSB9")
            Assert.Equal("Demo", f.CBComPort.SelectedItem)
            Assert.Equal({"Der angegebene Com-Port /dev/ttyUSB9 ist nicht verfügbar! Bitte anderen wählen!"}, Meldungen)
        End Using
    End Sub

    <Fact>
    Public Sub Demo_zeigt_die_Werkstabelle_von_K2()
        Dim f = Starten()
        f.CBComPort.SelectedItem = "Demo"
        f.BT_Port.PerformClick()
        Assert.Equal("Simulation eines angeschlossenen Lichtcomputers", f.Label1.Text)
        Assert.True(f.RB_K2.Checked)
        Dim zeilen = f.Controls.OfType(Of UC_LED8)().Where(Function(z) z.Visible).OrderBy(Function(z) z.Top).ToList()
        Assert.Equal(16, zeilen.Count)
        ' Step 1 of K2 is &H81 in the factory table: lamps 1 and 8 on.
        Assert.Equal("1", zeilen(0).LB_Nr.Text)
        Assert.Equal({Color.Yellow, Color.DarkGray, Color.DarkGray, Color.DarkGray, Color.DarkGray, Color.DarkGray, Color.DarkGray, Color.Yellow},
                     {zeilen(0).PB1, zeilen(0).PB2, zeilen(0).PB3, zeilen(0).PB4, zeilen(0).PB5, zeilen(0).PB6, zeilen(0).PB7, zeilen(0).PB8}.Select(Function(p) p.BackColor))
    End Sub
End Class
