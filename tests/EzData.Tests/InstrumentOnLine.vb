''' <summary>
''' The instrument stand-in on one end of a socat pair of pseudo-terminals, the other end bound
''' over /dev/ttyS0, so that port detection finds it and no dead port. test.sh runs the tests in a
''' private mount namespace, with stubs/PtyModemLines preloaded so that SerialPort opens a
''' pseudo-terminal.
''' </summary>
Friend Class InstrumentOnLine
    Implements IDisposable

    Public Const Port As String = "/dev/ttyS0"
    Private ReadOnly folder As String = NewFolder()
    Private ReadOnly socat As Process
    Private ReadOnly edm As Process

    Public Sub New(ByVal options As String, ByVal ParamArray flights()() As String)
        Dim files As String = ""
        For i As Integer = 0 To flights.Length - 1
            files &= " " & Path.Combine(folder, (i + 1) & ".csv")
            File.WriteAllLines(Path.Combine(folder, (i + 1) & ".csv"), flights(i))
        Next
        socat = Process.Start("socat", String.Format("pty,raw,echo=0,link={0}/edm pty,raw,echo=0,link={0}/pc", folder))
        WaitFor(Function() File.Exists(folder & "/edm") AndAlso File.Exists(folder & "/pc"))
        Run("mount", "--bind " & folder & "/pc " & Port)
        edm = Process.Start(New ProcessStartInfo("mono", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "EdmStandIn.exe") & " --port " & folder & "/edm " & options & files) _
                            With {.UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True})
        edm.StandardOutput.ReadLine()
    End Sub

    ''' <summary>The user taps STEP on an EDM700-type.</summary>
    Public Sub TapStep()
        edm.StandardInput.WriteLine("STEP")
    End Sub

    ''' <summary>From now on the port is there but refuses to open (access denied).</summary>
    Public Sub Deny()
        Run("mount", "-o remount,bind,nodev " & Port)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not edm.HasExited Then edm.Kill()
        socat.Kill()
        Run("umount", "-l " & Port)
    End Sub

End Class
