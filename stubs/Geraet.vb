' Plain stand-in for the Lichtcomputer device, which is not to be had here. It keeps the device's
' parameters and step tables in memory and speaks the program's line protocol behind a
' pseudo-terminal: socat links the terminal to the port name (default /dev/ttyUSB0) and forwards it
' to this program on a loopback TCP port, one power-on per opening of the port. Every command it
' receives is written to standard error.
'
' Start: mono Geraet.exe [Portname]

Module Geraet

    Private ReadOnly Sperre As New Object
    Private Modus As Integer = 0
    Private ReadOnly Modus_k As New Dictionary(Of Integer, Integer) From {{2, 1}, {3, 1}, {4, 3}}
    Private ReadOnly Zaehler_max As New Dictionary(Of Integer, Integer) From {{2, 38}, {3, 38}, {4, 38}}
    Private ReadOnly Max_schritte As New Dictionary(Of Integer, Integer) From {{2, 129}, {3, 129}, {4, 129}}
    Private Synchron As Integer = 0
    Private Invertiert As Integer = 0
    Private Vorteiler As Integer = 1024
    Private Const Schritte As Integer = 128
    Private ReadOnly Tabelle As New Dictionary(Of Integer, Integer()) From {{2, New Integer(254) {}}, {3, New Integer(254) {}}, {4, New Integer(254) {}}}

    Sub Main(ByVal args As String())
        Dim portname = If(args.Length > 0, args(0), "/dev/ttyUSB0")
        Dim zuhoerer As New TcpListener(IPAddress.Loopback, 0)
        zuhoerer.Start()
        Dim tcpPort = CType(zuhoerer.LocalEndpoint, IPEndPoint).Port

        ' socat ends with each closing of the port, so it is started anew for the next power-on. It
        ' looks for the opening every 20 ms: the program waits only a second for the greeting.
        Dim verbinder As New Threading.Thread(
            Sub()
                Do
                    ' A link left by the last socat or an earlier run goes first; a real device file stays.
                    If IO.File.Exists(portname) AndAlso (IO.File.GetAttributes(portname) And IO.FileAttributes.ReparsePoint) <> 0 Then IO.File.Delete(portname)
                    Using socat = Process.Start(New ProcessStartInfo("socat", "PTY,link=" & portname & ",rawer,echo=0,wait-slave,pty-interval=0.02 TCP:127.0.0.1:" & tcpPort) With {.UseShellExecute = False})
                        Console.Error.WriteLine("Port bereit")
                        socat.WaitForExit()
                    End Using
                Loop
            End Sub)
        verbinder.IsBackground = True
        verbinder.Start()
        Console.Error.WriteLine("Lichtcomputer-Stand-in an " & portname)

        Do
            Dim client = zuhoerer.AcceptTcpClient()
            Dim sitzung As New Threading.Thread(Sub() Betrieb(client))
            sitzung.IsBackground = True
            sitzung.Start()
        Loop
    End Sub

    ''' <summary>One power-on: greet, then take commands, each ended by a carriage return.</summary>
    Private Sub Betrieb(ByVal client As TcpClient)
        Using client
            Dim strom = client.GetStream()
            Console.Error.WriteLine("Einschalten")
            Senden(strom, Begruessung())
            Dim zeile As New Text.StringBuilder
            Dim zeichen As Integer = strom.ReadByte()
            Do While zeichen >= 0
                If zeichen = 13 Then
                    Dim antwort = Befehl(zeile.ToString())
                    If antwort.Count > 0 Then Senden(strom, antwort)
                    zeile.Clear()
                ElseIf zeichen <> 10 Then
                    zeile.Append(ChrW(zeichen))
                End If
                zeichen = strom.ReadByte()
            Loop
            Console.Error.WriteLine("Ausschalten")
        End Using
    End Sub

    Private Sub Senden(ByVal strom As NetworkStream, ByVal zeilen As List(Of String))
        Dim daten = Text.Encoding.ASCII.GetBytes(String.Join(vbCrLf, zeilen) & vbCrLf)
        strom.Write(daten, 0, daten.Length)
    End Sub

    Private Function Begruessung() As List(Of String)
        Return New List(Of String) From {"Lichtcomputer", "Version 1.0"}
    End Function

    ''' <summary>Carries out one command and gives the lines that answer it.</summary>
    Private Function Befehl(ByVal text As String) As List(Of String)
        Console.Error.WriteLine("< " & text)
        Dim antwort As New List(Of String)
        Dim teile = text.Split(":"c)
        Dim wert = If(teile.Length > 1, CInt(Val(teile(1))), 0)
        SyncLock Sperre
            Select Case teile(0).Trim()
                Case "Ausgabe"
                    antwort.Add("Schritte:" & Schritte)
                    antwort.Add("Modus:" & Modus)
                    For k = 2 To 4
                        antwort.Add("Modus_k" & k & ":" & Modus_k(k))
                        antwort.Add("Zaehlerk" & k & "_max:" & Zaehler_max(k))
                        antwort.Add("Max_schritte_k" & k & ":" & Max_schritte(k))
                    Next
                    antwort.Add("Invertiert:" & Invertiert)
                    antwort.Add("Synchron:" & Synchron)
                    antwort.Add("Timer0:" & Vorteiler)
                    For k = 2 To 4
                        For s = 1 To Schritte
                            antwort.Add("K:" & k & ":" & s & ":" & Tabelle(k)(s))
                        Next
                    Next
                    antwort.Add("Ende")
                    antwort.Add("Fertig")
                Case "Modus"
                    Modus = wert
                    ' Jumper (0) and PC (2) take effect with the restart that follows the program's
                    ' reset through RTS/DTR, which a pseudo-terminal does not carry.
                    If Modus <> 1 Then
                        Threading.Thread.Sleep(300)
                        antwort.AddRange(Begruessung())
                        antwort.Add("Modus:" & Modus)
                        antwort.Add("Ende")
                    End If
                Case "Modus_k2", "Modus_k3", "Modus_k4"
                    Modus_k(CInt(Right(teile(0), 1))) = wert
                Case "K2_max", "K3_max", "K4_max"
                    Zaehler_max(CInt(Mid(teile(0), 2, 1))) = wert
                Case "K2_sch", "K3_sch", "K4_sch"
                    Max_schritte(CInt(Mid(teile(0), 2, 1))) = wert
                Case "K2wert", "K3wert", "K4wert"
                    Tabelle(CInt(Mid(teile(0), 2, 1)))(wert) = CInt(Val(teile(2)))
                Case "K2test", "K3test", "K4test"
                    Console.Error.WriteLine("Ausgang " & Left(teile(0), 2) & " = " & wert)
                Case "Synchr"
                    Synchron = wert
                Case "Invert"
                    Invertiert = wert
                Case "Timer0"
                    Vorteiler = wert
                Case Else
                    Console.Error.WriteLine("unbekannter Befehl")
            End Select
        End SyncLock
        Return antwort
    End Function
End Module
