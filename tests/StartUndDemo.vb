''' <summary>The start of the program and its demo mode.</summary>
Public Class StartUndDemo
    Inherits Bedienung

    <Fact>
    Public Sub Start_listet_Demo_und_Ports_und_waehlt_den_gespeicherten_Port()
        Using geraet As New Geraet
            ' Passing the device's own port as the saved one makes that port available, so startup
            ' should select it rather than fall back to Demo.
            Dim f = Starten(gespeicherterPort:=Geraet.Port)
            Assert.Equal("Demo", f.CBComPort.Items(0))
            Assert.Contains(Geraet.Port, f.CBComPort.Items.Cast(Of String)())
            ' The saved port must be selected instead of the Demo entry at index 0, and Meldungen
            ' must stay empty because nothing was missing.
            Assert.Equal(Geraet.Port, f.CBComPort.SelectedItem)
            Assert.Empty(Meldungen)
        End Using
    End Sub

    <Fact>
    Public Sub Start_meldet_einen_fehlenden_gespeicherten_Port_und_waehlt_Demo()
        Using geraet As New Geraet
            ' This saved port is expected to be absent from the offered ports, so startup must
            ' report it and select Demo.
            Dim f = Starten(gespeicherterPort:="/dev/ttyUSB9")
            Assert.Equal("Demo", f.CBComPort.SelectedItem)
            ' Exactly one message with this exact wording is expected.
            Assert.Equal({"Der angegebene Com-Port /dev/ttyUSB9 ist nicht verfügbar! Bitte anderen wählen!"}, Meldungen)
        End Using
    End Sub

    <Fact>
    Public Sub Demo_zeigt_die_Werkstabelle_von_K2()
        Dim f = Demo()
        Assert.Equal("Simulation eines angeschlossenen Lichtcomputers", f.Label1.Text)
        Assert.True(f.RB_K2.Checked)
        ' Only visible rows count, and sorting by Top makes zeilen(0) the topmost row on screen
        ' whatever the order of the controls.
        Dim zeilen = f.Controls.OfType(Of UC_LED8)().Where(Function(z) z.Visible).OrderBy(Function(z) z.Top).ToList()
        Assert.Equal(16, zeilen.Count)
        ' Step 1 of K2 is &H81 in the factory table: lamps 1 and 8 on.
        Assert.Equal("1", zeilen(0).LB_Nr.Text)
        Assert.Equal("10000001", Lampen(zeilen(0)))
    End Sub
End Class
