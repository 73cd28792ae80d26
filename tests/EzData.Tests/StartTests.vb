''' <summary>
''' The start, run as a user runs it: a test host's own command line can't carry an archive.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub StartOpensTheTealMainMenuWithItsVersion()
        Using app As New EzSaveProcess()
            ' xdotool matches the pattern as a regular expression, so ^EzSave$ takes only a window
            ' named exactly EzSave. Pixel (5, 5) of its capture must turn teal within 10 seconds.
            Dim main As String = app.Window("^EzSave$")
            Assert.NotNull(main)
            Assert.True(WaitFor(Function() app.Pixel(main, 5, 5).ToArgb() = Color.Teal.ToArgb()))
            Dim version As FileVersionInfo = FileVersionInfo.GetVersionInfo(Path.Combine(app.Folder, "EzSave.exe"))
            Assert.Equal("1.0.0", version.FileMajorPart & "." & version.FileMinorPart & "." & version.FileBuildPart)
        End Using
    End Sub

    <Fact>
    Public Sub AnArchiveOnTheCommandLineOpensItsFlightListAndClosingItShowsTheMenu()
        Dim archive As String = MakeArchive("", SingleFlight)
        Using app As New EzSaveProcess(archive)
            Dim list As String = app.Window("View file")
            Assert.Equal("View file - """ & archive & """", app.Name(list))

            ' (277, 412) is a designer point on a 560 × 440 client, which Click scales to the
            ' window's real size. Afterwards the menu must appear, and the list must be gone
            ' within 1 second.
            app.Click(list, 277, 412, 560, 440)
            Assert.NotNull(app.Window("^EzSave$"))
            Assert.Null(app.Window("View file", 1))
        End Using
    End Sub

End Class
