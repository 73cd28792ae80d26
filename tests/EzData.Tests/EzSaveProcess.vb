''' <summary>
''' A copy of EzSave.exe run by mono in a folder of its own, on a display of its own, as a user
''' starts it; its windows are found and clicked with xdotool.
''' </summary>
Friend Class EzSaveProcess
    Implements IDisposable

    Public ReadOnly Folder As String = NewFolder()
    Private ReadOnly program As Process
    Private ReadOnly xvfb As Process = Process.Start(New ProcessStartInfo("Xvfb", "-displayfd 1 -screen 0 1024x768x24") _
                                                     With {.UseShellExecute = False, .RedirectStandardOutput = True})
    Private ReadOnly display As String = ":" & xvfb.StandardOutput.ReadLine()

    Public Sub New(ByVal ParamArray args() As String)
        Dim bin As String = AppDomain.CurrentDomain.BaseDirectory
        For Each f As String In Directory.GetFiles(bin, "EzSave.exe*").Concat(Directory.GetFiles(bin, "System.*.dll"))
            File.Copy(f, Path.Combine(Folder, Path.GetFileName(f)))
        Next
        Dim start As New ProcessStartInfo("mono", "EzSave.exe " & String.Join(" ", args.Select(Function(a) """" & a & """"))) _
            With {.WorkingDirectory = Folder, .UseShellExecute = False}
        start.EnvironmentVariables("DISPLAY") = display
        program = Process.Start(start)
    End Sub

    Public Function Name(ByVal id As String) As String
        Return Run("xdotool", "getwindowname " & id, display)
    End Function

    ''' <summary>The id of the first visible window whose name fits the pattern, or Nothing.</summary>
    Public Function Window(ByVal pattern As String, Optional ByVal seconds As Integer = 20) As String
        Dim id As String = ""
        WaitFor(Function()
                    id = Run("xdotool", "search --onlyvisible --name """ & pattern & """", display).Split(CChar(vbLf))(0)
                    Return id <> ""
                End Function, seconds)
        Return If(id = "", Nothing, id)
    End Function

    ''' <summary>Clicks at the place a designer puts at (x, y) of a form of the given client size.</summary>
    Public Sub Click(ByVal id As String, ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer)
        Dim geometry() As String = Run("xdotool", "getwindowgeometry --shell " & id, display).Split(CChar(vbLf))
        Dim size As Func(Of String, Integer) = Function(key) CInt(geometry.First(Function(l) l.StartsWith(key & "=")).Substring(key.Length + 1))
        Run("xdotool", String.Format("mousemove --window {0} {1} {2} click 1", id, x * size("WIDTH") \ width, y * size("HEIGHT") \ height), display)
    End Sub

    Public Function Pixel(ByVal id As String, ByVal x As Integer, ByVal y As Integer) As Color
        Dim shot As String = Path.Combine(Folder, "shot.png")
        Run("import", "-window " & id & " " & shot, display)
        Using picture As New Bitmap(shot)
            Return picture.GetPixel(x, y)
        End Using
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not program.HasExited Then program.Kill()
        program.WaitForExit()
        xvfb.Kill()
    End Sub

End Class
