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
        Dim info As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Geraet.exe") & """ " & Port) With {
            .UseShellExecute = False, .RedirectStandardError = True}
        Prozess = Process.Start(info)
        AddHandler Prozess.ErrorDataReceived, Sub(s, e)
                                                  SyncLock Zeilen
                                                      If e.Data IsNot Nothing Then Zeilen.Add(e.Data)
                                                  End SyncLock
                                              End Sub
        Prozess.BeginErrorReadLine()
        Dim start = Date.Now
        Do Until File.Exists(Port) OrElse Date.Now.Subtract(start).TotalSeconds > 10
            Threading.Thread.Sleep(20)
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

    Public Sub Dispose() Implements IDisposable.Dispose
        ' socat, started by the stand-in, removes the port link when it is stopped.
        Process.Start("pkill", "-P " & Prozess.Id).WaitForExit()
        Prozess.Kill()
        Prozess.WaitForExit()
        Dim start = Date.Now
        Do While File.Exists(Port) AndAlso Date.Now.Subtract(start).TotalSeconds < 5
            Threading.Thread.Sleep(20)
        Loop
    End Sub
End Class
