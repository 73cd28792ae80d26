Imports System.Globalization
Imports EzData

''' <summary>
''' Download from EDM with the instrument stand-in on a serial line, through the program's own
''' screens: port detection, the EDM700 and the EDM900/VM1000 downloads, and the saving rules.
''' </summary>
Public Class DownloadTests
    Implements IDisposable

    ''' <summary>
    ''' Starts its 50 ms timer when constructed. From here until Dispose, each message box the forms
    ''' raise is closed and its text is added to Messages, which the tests compare against. Each
    ''' test gets a fresh instance because xUnit constructs the class once per test.
    ''' </summary>
    Private ReadOnly dialogs As New Dialogs
    ''' <summary>
    ''' This is the My.Forms default instance. Dialogs.Dispose disposes every open form at the end
    ''' of a test, and the default-instance property then hands a new frmMain to the next test's
    ''' field.
    ''' </summary>
    Private ReadOnly main As frmMain = Global.EzData.My.MyProject.Forms.frmMain
    ''' <summary>
    ''' Daily stem of saved file names. On 15 June 2009 it is R090615, and one aircraft's saves that
    ''' day go to R090615.TELVERIA, then R090615A.TELVERIA, then R090615B.TELVERIA.
    ''' </summary>
    Private ReadOnly today As String = "R" & DateTime.Today.ToString("yyMMdd")

    ''' <summary>
    ''' Runs once, before the first test of the class, so SerialLauncher.SerialEvents is started a
    ''' single time for all of them.
    ''' </summary>
    Shared Sub New()
        Call New SerialLauncher.SerialEvents().Start()
    End Sub

    ''' <summary>The main menu has started (which takes the test host's arguments for an archive).</summary>
    Public Sub New()
        ' Every test starts with the menu on screen and no captured messages. folderString points
        ' to a fresh, empty temporary folder, so files saved by earlier tests can't satisfy this
        ' test's path checks. frmDspFlt is cleared so that OpenedList waits to see it set again.
        main.Show()
        dialogs.Messages.Clear()
        folderString = NewFolder()
        frmDspFlt = Nothing
    End Sub

    ''' <summary>
    ''' Disposes the watcher first, which also disposes every form still open, then removes what the
    ''' program leaves in the startup folder. File.Delete passes over missing files, but
    ''' Directory.Delete without recursion throws if Data is missing or not empty.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        dialogs.Dispose()
        For Each leftOver As String In {"Preferences.CFG", "data.jpi", "data.telveria"}
            File.Delete(Path.Combine(Application.StartupPath, leftOver))
        Next
        Directory.Delete(Path.Combine(Application.StartupPath, "Data"))
    End Sub

    ''' <summary>300 readings, some 2,400 bytes of data.</summary>
    Private Shared Function LongFlight() As String()
        ' Builds 301 lines: the header and 300 rows 6 seconds apart from 10:00:00, the last at
        ' 10:29:54 (299 × 6 = 1794 s). E1 counts from 1000 to 1299 and MARK stays empty. The
        ' invariant culture keeps the slashes and colons whatever the machine's culture.
        Dim start As New DateTime(2009, 6, 15, 10, 0, 0)
        Return {"TIME,E1,MARK"}.Concat(Enumerable.Range(0, 300).Select( _
            Function(i) start.AddSeconds(6 * i).ToString("MM/dd/yyyy HH:mm:ss", CultureInfo.InvariantCulture) & "," & (1000 + i) & ",")).ToArray()
    End Function

    ''' <summary>Waits for the saved file's flight list and returns its flights.</summary>
    Private Function OpenedList(ByVal aircraft As String, ByVal suffix As String) As String()
        ' For aircraft N700, suffix "" and today R090615, this is
        ' folderString/N700/R090615.TELVERIA. The wait pumps messages for up to 20 seconds until
        ' frmDspFlt is open on exactly that file. The save message must already be among the
        ' captured ones.
        Dim saved As String = Path.Combine(folderString, aircraft, today & suffix & ".TELVERIA")
        Assert.True(WaitFor(Function() frmDspFlt IsNot Nothing AndAlso frmDspFlt.fileName = saved, 20))
        Assert.Contains("Data was saved in the file: " & saved, dialogs.Messages)
        Return frmDspFlt.lstFlights.Items.Cast(Of String)().ToArray()
    End Function

    ''' <summary>
    ''' Runs once per model option. The Boolean pair is {True, False} for the 930 and {False, True}
    ''' for the VM1000, so exactly one picture must show. The title, slider and label must all read
    ''' 115200, and the menu stays hidden until the back button is clicked.
    ''' </summary>
    <Theory>
    <InlineData("--model 930")>
    <InlineData("--vm1000")>
    Public Sub DetectionOpensFrmDownload900ForAnInstrumentThatAnswers(ByVal options As String)
        Using New InstrumentOnLine(options, SingleFlight)
            main.btnDownload.PerformClick()
            Dim download As frmDownload900 = OpenForm(Of frmDownload900)()
            Assert.Equal({options = "--model 930", options = "--vm1000"}, {download.picEDM900.Visible, download.picVM.Visible})
            Assert.Equal({"Prot Name: /dev/ttyS0 - Baud Rate: 115200", "115200", "115200"}, _
                         {download.Text, CStr(download.TrackBar1.Value), download.lblBaud.Text})
            Assert.False(main.Visible)

            download.btnBacktoMain.PerformClick()
            Assert.True(main.Visible)
        End Using
    End Sub

    ''' <summary>
    ''' With a model 700 on the line, no download form opens here. The port settings screen comes up
    ''' listing only the bound port and preselecting 19200 out of eight rates.
    ''' </summary>
    <Fact>
    Public Sub DetectionWithNothingAnsweringOrAPortDeniedOffersThePortAndRateAndCancelGoesBack()
        Using edm As New InstrumentOnLine("--model 700")
            main.btnDownload.PerformClick()
            Assert.True(frmPortSetting.Visible AndAlso frmPortSetting.gbSet.Visible)
            Assert.Equal({InstrumentOnLine.Port}, frmPortSetting.cbPort.Items.Cast(Of String)())
            Assert.Equal({InstrumentOnLine.Port, "19200"}, {frmPortSetting.cbPort.Text, frmPortSetting.cbBaudRate.Text})
            Assert.Equal({"1200", "2400", "4800", "9600", "19200", "38400", "57600", "115200"}, frmPortSetting.cbBaudRate.Items.Cast(Of String)())

            frmPortSetting.btnCancel.PerformClick()
            Assert.True(main.Visible)

            ' After Deny the port exists but can't be opened. The same screen must come up again,
            ' with the cursor back to the default.
            edm.Deny()
            main.btnDownload.PerformClick()
            Assert.True(frmPortSetting.Visible AndAlso frmPortSetting.gbSet.Visible)
            Assert.Equal(Cursors.Default, frmPortSetting.Cursor)
        End Using
    End Sub

    <Fact>
    Public Sub Edm700DownloadSavesTheDumpAndOpensItsFlightList()
        ' With --id N700, the saved file is expected under folderString/N700.
        Using edm As New InstrumentOnLine("--model 700 --id N700", LongFlight())
            main.btnDownload.PerformClick()
            ' Picking 9600 must carry through to the download screen's title. Continue must store
            ' the chosen port where a new Pref reads it back.
            frmPortSetting.cbBaudRate.SelectedItem = "9600"
            frmPortSetting.btnContinue.PerformClick()
            Assert.Equal(InstrumentOnLine.Port, New Pref().GetPrefs.portName)
            Dim download As frmDownload700 = OpenForm(Of frmDownload700)()
            Assert.Equal("Prot Name: /dev/ttyS0 - Baud Rate: 9600", download.Text)

            download.btnStart.PerformClick()
            download.btnStart.PerformClick()
            ' The dump follows the STEP tap. Its one flight is 300 readings × 6 s = 1800 s = 0.50
            ' hours, starting at LongFlight's first row. At some 2,400 bytes it passes the
            ' 1000-byte line the status must show.
            edm.TapStep()
            Assert.Equal({"Flight #1 - 0.50 Hours 6 sec 06/15/2009 10:00:00"}, OpenedList("N700", ""))
            Assert.Contains("1000 bytes received.", download.lstStatus.Items.Cast(Of String)())
        End Using
    End Sub

    ''' <summary>The download file can be made anew, as the next download makes it.</summary>
    Private Shared Sub Recreate(ByVal name As String)
        ' FileMode.Create empties the file or makes it, and the handle is closed at once. Any
        ' exception from opening it fails the test.
        File.Open(Path.Combine(Application.StartupPath, name), FileMode.Create, FileAccess.Write).Dispose()
    End Sub

    <Fact>
    Public Sub Edm700CancelBackToMainClosingOrAPortDeniedLeaveWithoutErrorAndReleaseTheFile()
        Using edm As New InstrumentOnLine("--model 700", LongFlight())
            ' Goes from the menu through the port settings screen with its defaults to the newest
            ' frmDownload700. Each way of leaving below starts from a fresh screen.
            Dim startScreen As Func(Of frmDownload700) = Function()
                                                             main.Show()
                                                             main.btnDownload.PerformClick()
                                                             frmPortSetting.btnContinue.PerformClick()
                                                             Return OpenForm(Of frmDownload700)()
                                                         End Function
            startScreen().btnBacktoMain.PerformClick()
            Assert.True(main.Visible)

            Dim download As frmDownload700 = startScreen()
            ' Start then Cancel with no STEP tapped: the menu must return and nothing may be saved
            ' in folderString.
            download.btnStart.PerformClick()
            download.btnCancel.PerformClick()
            Assert.True(main.Visible)
            Assert.Empty(Directory.GetFileSystemEntries(folderString))

            ' Cancel, and the title bar's close, while the instrument still sends.
            For Each leave As Action(Of frmDownload700) In {Sub(d As frmDownload700) d.btnCancel.PerformClick(), Sub(d As frmDownload700) d.Close()}
                download = startScreen()
                download.btnStart.PerformClick()
                edm.TapStep()
                ' Waits until the first 1000 of roughly 2,400 bytes have arrived, so the leaving
                ' happens mid-dump.
                Assert.True(WaitFor(Function() download.lstStatus.Items.Contains("1000 bytes received.")))
                leave(download)
                ' Pumps messages for 2 seconds, since the False makes WaitFor run to its limit.
                ' Whatever follows the leaving therefore happens before the next round.
                WaitFor(Function() False, 2)
            Next
            ' Across the three leavings, exactly one save message was captured. With no --id, the
            ' file is expected under N12345 with today's plain name.
            Assert.Equal({"Data was saved in the file: " & Path.Combine(folderString, "N12345", today & ".TELVERIA")}, dialogs.Messages)

            download = startScreen()
            ' The screen is already open, so Deny only hits the port opened by Start, whose error
            ' must be the last message.
            edm.Deny()
            download.btnStart.PerformClick()
            Assert.Equal("Permission denied", dialogs.Messages.Last())
            Recreate("data.jpi")
        End Using
    End Sub

    <Fact>
    Public Sub Edm900CancelOrClosingWhileItSendsOrAPortDeniedLeaveWithoutErrorAndReleaseTheFile()
        Using edm As New InstrumentOnLine("--model 930", LongFlight())
            ' The same leaving rules hold for the 900 screen. Negotiation is switched off before
            ' All starts the dump, and each leaving waits for the 1000-byte status line.
            For Each leave As Action(Of frmDownload900) In {Sub(d As frmDownload900) d.btnCancel.PerformClick(), Sub(d As frmDownload900) d.Close()}
                main.Show()
                main.btnDownload.PerformClick()
                Dim download As frmDownload900 = OpenForm(Of frmDownload900)()
                download.chbNegotiate.Checked = False
                download.btnALL.PerformClick()
                Assert.True(WaitFor(Function() download.lstStatus.Items.Contains("Received 1000 bytes.")))
                leave(download)
                WaitFor(Function() False, 2)
            Next
            ' Again, two leavings produce exactly one saved file, under N12345.
            Assert.Equal({"Data was saved in the file: " & Path.Combine(folderString, "N12345", today & ".TELVERIA")}, dialogs.Messages)

            main.Show()
            main.btnDownload.PerformClick()
            ' Detection ran before Deny, so the screen still opens. The denied open is then met by
            ' All.
            edm.Deny()
            Dim denied As frmDownload900 = OpenForm(Of frmDownload900)()
            denied.chbNegotiate.Checked = False
            denied.btnALL.PerformClick()
            Assert.Equal("Permission denied", dialogs.Messages.Last())
            Recreate("data.telveria")
        End Using
    End Sub

    <Fact>
    Public Sub Edm900DumpNewSendsTheFlightsNotSentBeforeAndDumpAllSendsAll()
        Using New InstrumentOnLine("--model 930 --build 7", LongFlight(), SingleFlight)
            main.btnDownload.PerformClick()
            Dim download As frmDownload900 = OpenForm(Of frmDownload900)()
            download.btnNew.PerformClick()
            Assert.Equal(2, OpenedList("N12345", "").Length)
            ' The status must open with the version line, then the wait and the negotiation ending
            ' at 115200.
            Assert.Equal({"EDM Version 2.92 Build 7", "Please waiting ...", "Negotiate baud rate...", "Baud rate 115200 accepted."}, _
                         download.lstStatus.Items.Cast(Of String)().Take(4))

            ' Round NEW must find no unsent flight after the first download and save an empty file
            ' with suffix A. Round ALL takes both flights again into the B file. frmDspFlt is
            ' closed and cleared each round so OpenedList waits for the new one.
            For Each dump As String In {"NEW", "ALL"}
                frmDspFlt.btnClose.PerformClick()
                frmDspFlt = Nothing
                main.btnDownload.PerformClick()
                download = OpenForm(Of frmDownload900)()
                download.chbNegotiate.Checked = False
                If dump = "NEW" Then download.btnNew.PerformClick() Else download.btnALL.PerformClick()
                Assert.Equal(If(dump = "NEW", 0, 2), OpenedList("N12345", If(dump = "NEW", "A", "B")).Length)
            Next
            ' Expected from opening the empty NEW download.
            Assert.Contains("There is no flight in the file.", dialogs.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub NegotiationFallsBackTo19200WhenTheInstrumentDoesNotTakeTheSpeed()
        Using New InstrumentOnLine("--model 930 --fixed-speed")
            Dim download As New frmDownload900 With {.SetPortName = InstrumentOnLine.Port, .SetBaudRate = "115200", .settype = CStr(Instrument_Type.EDM900)}
            download.TrackBar1.Value = 115200
            download.lblBaud.Text = "115200"
            download.Show()
            download.btnALL.PerformClick()
            Assert.Contains("Baud rate 19200 accepted.", download.lstStatus.Items.Cast(Of String)())
            Assert.Equal({"19200", "Prot Name: /dev/ttyS0 - Baud Rate: 19200"}, {CStr(download.SerialPort1.BaudRate), download.Text})
        End Using
    End Sub

    <Fact>
    Public Sub TheSliderSnapsToAListedRate()
        Dim download As New frmDownload900
        ' OnScroll is protected, so it is called through reflection to raise Scroll as a drag
        ' would. Setting Value alone raises ValueChanged, not Scroll.
        Dim scroll As Reflection.MethodInfo = GetType(TrackBar).GetMethod("OnScroll", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        ' 5000 lies 200 from 4800. 30000 lies 8400 below 38400 but 10800 above 19200. 100000 lies
        ' 15200 below 115200.
        For Each pair As Integer() In {({5000, 4800}), ({30000, 38400}), ({100000, 115200})}
            download.TrackBar1.Value = pair(0)
            scroll.Invoke(download.TrackBar1, {EventArgs.Empty})
            Assert.Equal({pair(1), pair(1)}, {download.TrackBar1.Value, CInt(download.lblBaud.Text)})
        Next
    End Sub

    <Fact>
    Public Sub SaveDataFileFilesPerAircraftUnderADailyNameAndRefusesTheRest()
        ' Each new folder holds one data.telveria. One has only a $C record and the other only a
        ' $U record, and neither may be saved.
        Dim noUser As String = Path.Combine(NewFolder(), "data.telveria")
        Dim noEnd As String = Path.Combine(NewFolder(), "data.telveria")
        File.WriteAllText(noUser, "$C,930,0,0,292*40" & vbCrLf)
        File.WriteAllText(noEnd, "$U,N1" & vbCrLf)
        ' Three saves of N1 on one day get suffixes "", A and B. Each save must leave no file at
        ' the dump's source.
        For Each suffix As String In {"", "A", "B"}
            Dim dump As String = MakeArchive("--id N1", SingleFlight)
            Assert.Equal(Path.Combine(folderString, "N1", today & suffix & ".TELVERIA"), SaveDataFile(dump))
            Assert.False(File.Exists(dump))
        Next
        Assert.Null(SaveDataFile(noUser))
        Assert.Null(SaveDataFile(noEnd))
        File.WriteAllText(noEnd, "")
        ' An id that climbs out of the data folder is refused: Nothing comes back, folderString
        ' holds only N1, and no N2 appears beside it.
        Assert.Null(SaveDataFile(MakeArchive("--id ../N2", SingleFlight)))
        Assert.Equal({Path.Combine(folderString, "N1")}, Directory.GetFileSystemEntries(folderString))
        Assert.False(Directory.Exists(Path.Combine(folderString, "..", "N2")))
    End Sub

End Class
