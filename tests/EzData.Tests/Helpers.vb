Imports System.Reflection
Imports EdmStandIn

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Archives made with the instrument stand-in, temporary folders, and a watcher that answers the
''' message boxes and dialogs a test's forms open.
''' </summary>
Friend Module Helpers

    ''' <summary>A single engine's flight with marks, repeated rows and changes down.</summary>
    Friend ReadOnly SingleFlight() As String = {
        "TIME,E1,E2,C1,OAT,FF,MARK",
        "06/15/2009 10:23:00,1350,1360,380,20,125,",
        "06/15/2009 10:23:06,1352,1358,381,20,124,X",
        "06/15/2009 10:23:12,1352,1358,381,20,124,X",
        "06/15/2009 10:23:18,1352,1358,381,20,124,X",
        "06/15/2009 10:23:24,1340,1362,379,-5,110,["}

    ''' <summary>A twin's flight.</summary>
    Friend ReadOnly TwinFlight() As String = {
        "TIME,LE1,RE1,BAT,MARK",
        "07/01/2010 08:00:00,1200,1210,140,<",
        "07/01/2010 08:00:02,1201,1209,141,>"}

    Friend Function NewFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "ezsave-test-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    ''' <summary>
    ''' Writes the dump of the given flights (numbered 1, 2, ...) made by the stand-in with the given
    ''' options, and returns its path.
    ''' </summary>
    Friend Function MakeArchive(ByVal options As String, ByVal ParamArray flights()() As String) As String
        Dim edm As New Instrument
        Dim fileName As String = Path.Combine(NewFolder(), "R090615.TELVERIA")
        edm.Configure(options.Split({" "c}, StringSplitOptions.RemoveEmptyEntries))
        For i As Integer = 0 To flights.Length - 1
            edm.FlightNumbers.Add(i + 1)
            edm.FlightLines.Add(flights(i))
        Next
        File.WriteAllBytes(fileName, edm.Dump(0))
        Return fileName
    End Function

    ''' <summary>Runs the message loop until done() or the time is up; returns done().</summary>
    Friend Function WaitFor(ByVal done As Func(Of Boolean), Optional ByVal seconds As Integer = 10) As Boolean
        Dim limit As DateTime = DateTime.Now.AddSeconds(seconds)
        Do Until done() OrElse DateTime.Now > limit
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Return done()
    End Function

    ''' <summary>Where the first flight's block starts: right after the $L record.</summary>
    Friend Function BlockStart(ByVal archive() As Byte) As Integer
        Dim text As String = System.Text.Encoding.ASCII.GetString(archive)
        Return text.IndexOf(vbLf, text.IndexOf("$L,")) + 1
    End Function

    Friend Function Run(ByVal command As String, ByVal args As String, Optional ByVal display As String = Nothing) As String
        Dim start As New ProcessStartInfo(command, args) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        If display IsNot Nothing Then start.EnvironmentVariables("DISPLAY") = display
        Using p As Process = Process.Start(start)
            Dim output As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return output.Trim()
        End Using
    End Function

    Friend Function OpenForm(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().LastOrDefault()
    End Function

End Module

''' <summary>
''' While it lives, closes each message box (keeping its text in Messages) and clicks OK on any
''' other dialog; disposing it closes every form left open.
''' </summary>
Friend Class Dialogs
    Implements IDisposable

    Public ReadOnly Messages As New List(Of String)
    Private WithEvents timer As New Windows.Forms.Timer With {.Interval = 50, .Enabled = True}

    Private Sub Answer(ByVal sender As Object, ByVal e As EventArgs) Handles timer.Tick
        For Each dialog As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If dialog.GetType().Name = "MessageBoxForm" Then
                Messages.Add(CStr(dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dialog)))
                dialog.Close()
            ElseIf dialog.Modal AndAlso dialog.AcceptButton IsNot Nothing Then
                dialog.AcceptButton.PerformClick()
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        timer.Dispose()
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            f.Dispose()
        Next
    End Sub

End Class
