Imports System.IO

''' <summary>Runs stubs/instrument, the stand-in instrument, on a pseudo-terminal linked as Port.</summary>
Friend Class StandIn
    Implements IDisposable
    Friend Const Port As String = "/dev/ttyUSB9"
    Private ReadOnly process As Process

    Friend Sub New(ByVal instrument As String)
        File.Delete(Port)
        process = Process.Start(New ProcessStartInfo("mono", "Instrument.exe " & instrument & " " & Port) With {
            .UseShellExecute = False, .WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory})
        Dim waited = Stopwatch.StartNew()
        ' Waits up to ten seconds for the child process to create the link. On timeout the
        ' constructor returns without error, so a missing port only shows up later in the test.
        While Not File.Exists(Port) AndAlso waited.ElapsedMilliseconds < 10000
            Threading.Thread.Sleep(50)
        End While
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        process.Kill()
        process.WaitForExit()
        ' Kill ends Instrument without its Ctrl+C handler, so the link is removed here as well.
        File.Delete(Port)
    End Sub
End Class
