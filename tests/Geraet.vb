''' <summary>
''' The device stand-in of stubs/, started for one test behind a port of its own; what it logs
''' (every command it receives) is collected.
''' </summary>
Public Class Geraet
    Implements IDisposable

    Public Const Port As String = "/dev/ttyUSB7"
    Private ReadOnly Prozess As Process
    Private ReadOnly Zeilen As New List(Of String)

    Public Sub New()
        Beenden()   ' one left over from an earlier test would answer on the same port
        Dim info As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Geraet.exe") & """ " & Port) With {
            .UseShellExecute = False, .RedirectStandardError = True}
        Prozess = Process.Start(info)
        AddHandler Prozess.ErrorDataReceived, Sub(s, e)
                                                  SyncLock Zeilen
                                                      If e.Data IsNot Nothing Then Zeilen.Add(e.Data)
                                                  End SyncLock
                                              End Sub
        Prozess.BeginErrorReadLine()
        Bereit()
    End Sub

    ''' <summary>
    ''' Waits until no opening of the port is going on and socat serves the port anew, so that the
    ''' next opening is a power-on of its own.
    ''' </summary>
    Public Sub Bereit()
        Dim start = Date.Now
        Do
            Dim p = Protokoll()
            Dim aus = p.Where(Function(z) z = "Ausschalten").Count()
            If p.Where(Function(z) z = "Einschalten").Count() = aus AndAlso p.Where(Function(z) z = "Port bereit").Count() = aus + 1 AndAlso File.Exists(Port) Then Exit Do
            Assert.True(Date.Now.Subtract(start).TotalSeconds < 10, "Der Port des Stand-ins wird nicht bereit")
            Threading.Thread.Sleep(10)
            Application.DoEvents()
        Loop
    End Sub

    ''' <summary>The commands the stand-in received so far.</summary>
    Public Function Befehle() As List(Of String)
        SyncLock Zeilen
            Return Zeilen.Where(Function(z) z.StartsWith("< ")).Select(Function(z) z.Substring(2).TrimEnd()).ToList()
        End SyncLock
    End Function

    Public Function Protokoll() As List(Of String)
        SyncLock Zeilen
            Return Zeilen.ToList()
        End SyncLock
    End Function

    ''' <summary>Ends every stand-in on this port with its socat, and the port link.</summary>
    Private Shared Sub Beenden()
        Process.Start("pkill", "-KILL -f ""Geraet.exe " & Port & """").WaitForExit()
        Process.Start("pkill", "-KILL -f ""link=" & Port & ",""").WaitForExit()
        File.Delete(Port)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Beenden()
        Prozess.WaitForExit()
    End Sub
End Class
