' Stand-in for System.IO.Ports.SerialPort, compiled into the program only when it is not built on
' Windows (see src/Lichtcomputer.vbproj). Mono's own class cannot serve on Linux: it never raises
' DataReceived, and its Open fails on a pseudo-terminal. This one holds just the members the program
' calls, does the real I/O on the port's device file and raises DataReceived from a reader thread.
' The line settings (baud rate, raw mode) are left to the device file as it is set up.
Namespace Global.System.IO.Ports

    Public Class SerialPort
        Inherits ComponentModel.Component

        Private Const O_RDWR As Integer = 2
        Private Const O_NOCTTY As Integer = &H100
        Private Const O_NONBLOCK As Integer = &H800
        Private Const EAGAIN As Integer = 11

        <Runtime.InteropServices.DllImport("libc", EntryPoint:="open", SetLastError:=True)>
        Private Shared Function DateiOeffnen(ByVal pfad As String, ByVal flags As Integer) As Integer
        End Function
        <Runtime.InteropServices.DllImport("libc", EntryPoint:="read", SetLastError:=True)>
        Private Shared Function DateiLesen(ByVal fd As Integer, ByVal puffer As Byte(), ByVal anzahl As IntPtr) As IntPtr
        End Function
        <Runtime.InteropServices.DllImport("libc", EntryPoint:="write", SetLastError:=True)>
        Private Shared Function DateiSchreiben(ByVal fd As Integer, ByVal puffer As Byte(), ByVal anzahl As IntPtr) As IntPtr
        End Function
        <Runtime.InteropServices.DllImport("libc", EntryPoint:="close")>
        Private Shared Function DateiSchliessen(ByVal fd As Integer) As Integer
        End Function

        Private fd As Integer = -1
        Private Sitzung As Object
        Private ReadOnly Empfangen As New System.Text.StringBuilder

        Public Property BaudRate As Integer = 9600
        Public Property PortName As String = "/dev/ttyS0"
        Public Property DtrEnable As Boolean
        Public Property RtsEnable As Boolean

        Public Event DataReceived As SerialDataReceivedEventHandler

        Public Sub New(ByVal container As ComponentModel.IContainer)
            container.Add(Me)
        End Sub

        Public ReadOnly Property IsOpen As Boolean
            Get
                Return fd >= 0
            End Get
        End Property

        ''' <summary>The serial devices as Mono lists them.</summary>
        Public Shared Function GetPortNames() As String()
            Dim ports As New List(Of String)
            For Each muster In {"ttyS*", "ttyUSB*", "ttyACM*"}
                ports.AddRange(Directory.GetFiles("/dev", muster))
            Next
            Return ports.ToArray()
        End Function

        Public Sub Open()
            If IsOpen Then Throw New InvalidOperationException("Der Port ist bereits geöffnet.")
            Dim neu = DateiOeffnen(PortName, O_RDWR Or O_NOCTTY Or O_NONBLOCK)
            If neu < 0 Then Throw New IOException(PortName & " kann nicht geöffnet werden (errno " & Runtime.InteropServices.Marshal.GetLastWin32Error() & ")")
            fd = neu
            SyncLock Empfangen
                Empfangen.Clear()
            End SyncLock
            Sitzung = New Object
            Dim leser As New Threading.Thread(AddressOf Lesen) With {.IsBackground = True}
            leser.Start(Sitzung)
        End Sub

        Public Sub Close()
            Dim alt = fd
            fd = -1
            Sitzung = Nothing
            If alt >= 0 Then DateiSchliessen(alt)
        End Sub

        Public Sub Write(ByVal text As String)
            If Not IsOpen Then Throw New InvalidOperationException("Der Port ist geschlossen.")
            Dim daten = System.Text.Encoding.ASCII.GetBytes(text)
            Do While daten.Length > 0
                Dim n = DateiSchreiben(fd, daten, New IntPtr(daten.Length)).ToInt32()
                If n < 0 Then
                    If Runtime.InteropServices.Marshal.GetLastWin32Error() <> EAGAIN Then Throw New IOException("Schreiben auf " & PortName & " fehlgeschlagen")
                    Threading.Thread.Sleep(1)
                Else
                    Dim rest(daten.Length - n - 1) As Byte
                    Array.Copy(daten, n, rest, 0, rest.Length)
                    daten = rest
                End If
            Loop
        End Sub

        Public Function ReadExisting() As String
            SyncLock Empfangen
                ReadExisting = Empfangen.ToString()
                Empfangen.Clear()
            End SyncLock
        End Function

        ''' <summary>
        ''' Polls the device file until the port is closed or the other end hangs up, and raises
        ''' DataReceived for every chunk that arrives.
        ''' </summary>
        Private Sub Lesen(ByVal meineSitzung As Object)
            Dim puffer(1023) As Byte
            Do While Sitzung Is meineSitzung
                Dim n = DateiLesen(fd, puffer, New IntPtr(puffer.Length)).ToInt32()
                If n > 0 AndAlso Sitzung Is meineSitzung Then
                    SyncLock Empfangen
                        Empfangen.Append(System.Text.Encoding.ASCII.GetString(puffer, 0, n))
                    End SyncLock
                    RaiseEvent DataReceived(Me, Nothing)
                ElseIf n = 0 OrElse Runtime.InteropServices.Marshal.GetLastWin32Error() <> EAGAIN Then
                    Exit Do   'aufgelegt oder Port geschlossen
                Else
                    Threading.Thread.Sleep(10)
                End If
            Loop
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            Close()
            MyBase.Dispose(disposing)
        End Sub
    End Class
End Namespace
