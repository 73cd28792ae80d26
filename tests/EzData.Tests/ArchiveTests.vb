Imports EzData

''' <summary>
''' The main menu and the archive screens, run through the forms as a user works them.
''' </summary>
Public Class ArchiveTests
    Implements IDisposable

    ' frmMain keeps these beside the program, here the test host's folder: each test removes them.
    Private ReadOnly cfg As String = Path.Combine(Application.StartupPath, "DataFolder.CFG")
    Private ReadOnly beside As String = Path.Combine(Application.StartupPath, "Data")

    ''' <summary>
    ''' xUnit makes a new instance for each test and disposes it afterwards, so no test starts with
    ''' a cfg or Data folder left by another.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' File.Delete does nothing when the file is missing. The folder needs the Exists check
        ' because Directory.Delete throws on a missing folder, and, without recursion, also on a
        ' folder that still holds files.
        File.Delete(cfg)
        If Directory.Exists(beside) Then Directory.Delete(beside)
    End Sub

    <Fact>
    Public Sub DataFolderIsMadeBesideTheProgramOrReadFromTheFirstLineOfTheCfg()
        Dim other As String = NewFolder()
        Using New Dialogs
            Call New frmMain().Show()
            ' With no cfg, showing frmMain sets folderString to the Data folder beside the program
            ' and creates that folder.
            Assert.Equal(beside, folderString)
            Assert.True(Directory.Exists(beside))

            ' The second frmMain must take only the first line, so "not read" must never reach
            ' folderString.
            File.WriteAllLines(cfg, {other, "not read"})
            Call New frmMain().Show()
            Assert.Equal(other, folderString)
        End Using
    End Sub

    <Fact>
    Public Sub ChangeDataFolderKeepsThePickedFolderForTheNextStart()
        Dim picked As String = NewFolder()
        Using New Dialogs
            Dim main As New frmMain
            main.Show()
            ' The dialog opens on the current data folder, and the user clicks OK there.
            folderString = picked
            main.btnChangeFolder.PerformClick()
            Assert.Equal(picked, File.ReadAllLines(cfg)(0))

            ' Clearing folderString shows that the next frmMain reads the folder back from the
            ' cfg, rather than reusing the value still in memory.
            folderString = Nothing
            Call New frmMain().Show()
            Assert.Equal(picked, folderString)
        End Using
    End Sub

    <Fact>
    Public Sub DecompressListsTheFlightsOrShowsDecompsError()
        Dim notData As String = Path.Combine(NewFolder(), "notes.DAT")
        File.WriteAllText(notData, "Not from an EDM")
        Using dialogs As New Dialogs
            ' The second flight is the titles plus two rows of SingleFlight. ScanFile gives it (2
            ' - 1) * 6 / 3600 = 0.0017 hours, shown as 0.00.
            Dim list As New frmDisplayFlights With {.fileName = MakeArchive("", SingleFlight, SingleFlight.Take(3).ToArray())}
            list.Show()
            Assert.Equal({"Flight #1 - 0.01 Hours 6 sec 06/15/2009 10:23:00", "Flight #2 - 0.00 Hours 6 sec 06/15/2009 10:23:00"}, _
                         list.lstFlights.Items.Cast(Of String)())

            Call New frmDisplayFlights With {.fileName = notData}.Show()
            ' A text file fails SelectFile's header check, so Decomp's error text is the only
            ' message and no flights are listed.
            Assert.Equal({notData & " is not a data file."}, dialogs.Messages)
        End Using
    End Sub

    ''' <summary>
    ''' The two cases set different flag bits. The first sets only the OAT bit. The second sets
    ''' twin, engine Celsius and a different fuel unit. This way each unit label is checked both
    ''' ways.
    ''' </summary>
    <Theory>
    <InlineData("--oat-c", "F", "C", "GALLON")>
    <InlineData("--twin --engine-c --fuel LITER", "C", "F", "LITER")>
    Public Sub LoadShowsTheFlightsValuesAndReadings(ByVal options As String, ByVal eng As String, ByVal oat As String, ByVal fuel As String)
        ' The twin bit changes the title set and the size of the channel map, so each case needs a
        ' flight written with matching titles.
        Dim flight() As String = If(options = "--oat-c", SingleFlight, TwinFlight)
        Using New Dialogs
            Dim list As New frmDisplayFlights With {.fileName = MakeArchive(options, flight)}
            list.Show()
            list.lstFlights.SelectedIndex = 0
            list.btnLoad.PerformClick()

            Dim data As frmData = OpenForm(Of frmData)()
            Dim table As DataTable = CType(data.DataGridView1.DataSource, DataTable)
            Dim shown As New List(Of String) From {String.Join(",", table.Columns.Cast(Of DataColumn)().Select(Function(c) c.ColumnName))}
            shown.AddRange(table.Rows.Cast(Of DataRow)().Select(Function(r) String.Join(",", r.ItemArray)))
            ' The grid's column names and rows must give back the CSV lines exactly. That checks
            ' the channel map, the MARK text and the rows expanded from repeat counts.
            Assert.Equal(flight, shown)
            Assert.Equal({"Flight #1", "Aircraft ID: N12345", "Model: 930", "Software version: 2.92", _
                          "Date and time: " & flight(1).Split(","c)(0), _
                          "Duration: " & If(options = "--oat-c", "0.01", "0.00") & " hours", _
                          "Interval: " & If(options = "--oat-c", "6", "2") & " sec", _
                          "Engine temperatures: °" & eng, "Outside air temperature: °" & oat, "Fuel unit: " & fuel}, _
                         {data.lblFltID.Text, data.lblUserID.Text, data.lblModelNum.Text, data.lblSwVersion.Text, _
                          data.lblFltDateTime.Text, data.lblDuration.Text, data.lblInterval.Text, _
                          data.lblEngUnit.Text, data.lblOatUnit.Text, data.lblFFUnit.Text})
        End Using
    End Sub

    <Fact>
    Public Sub LoadOfAFlightWhoseChecksumFailsShowsTheError()
        Dim archive As String = MakeArchive("", SingleFlight)
        Dim bytes() As Byte = File.ReadAllBytes(archive)
        ' The single-engine header is 12 + 7 bytes plus its checksum byte. The first record
        ' therefore starts at block byte 20, and byte 22 is its repeat count. Flipping one bit
        ' there changes that record's sum, and the error names byte BlockStart + 20.
        bytes(BlockStart(bytes) + 22) = CByte(bytes(BlockStart(bytes) + 22) Xor 1)
        File.WriteAllBytes(archive, bytes)
        Using dialogs As New Dialogs
            Dim list As New frmDisplayFlights With {.fileName = archive}
            list.Show()
            list.lstFlights.SelectedIndex = 0
            list.btnLoad.PerformClick()
            Assert.Equal({"Flight #1: record checksum error at byte " & BlockStart(bytes) + 20 & "."}, dialogs.Messages)
            ' A flight whose first record fails is reported only by the message; no frmData opens.
            Assert.Null(OpenForm(Of frmData)())
        End Using
    End Sub

End Class
