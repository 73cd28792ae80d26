Imports EzData

''' <summary>
''' Rules and error paths of reading archives: Decomp's, and Pref's.
''' </summary>
Public Class RuleTests

    ''' <summary>
    ''' Returns the decoder state after SelectFile alone. The tests read the outcome through
    ''' Get_FltState and Get_Err.
    ''' </summary>
    Private Shared Function Selected(ByVal archive As String) As Decomp
        Dim decoder As New Decomp
        decoder.SelectFile(archive)
        Return decoder
    End Function

    <Fact>
    Public Sub SelectFileRefusesAMissingFileAndAHeaderRecordWithAWrongChecksum()
        ' A missing path and an archive whose $U checksum no longer matches must both give state
        ' -1, with the path named in the error.
        Dim missing As String = Path.Combine(NewFolder(), "none.DAT")
        Dim archive As String = MakeArchive("", SingleFlight)
        Dim bytes() As Byte = File.ReadAllBytes(archive)
        ' The second checksum digit of the $U record.
        bytes(Array.IndexOf(bytes, CByte(AscW("*"))) + 2) = CByte(AscW("Z"))
        File.WriteAllBytes(archive, bytes)

        Dim decoder As Decomp = Selected(missing)
        Assert.Equal({"-1", "File not found: " & missing}, {CStr(decoder.Get_FltState), decoder.Get_Err})
        decoder = Selected(archive)
        Assert.Equal({"-1", archive & " is not a data file."}, {CStr(decoder.Get_FltState), decoder.Get_Err})
    End Sub

    <Fact>
    Public Sub ScanFileOfAFileWithNoFlightIsEmptyAndSaysWhy()
        ' An archive with no flights is not an error at selection, so its state is 0. ScanFile
        ' then returns an empty list and leaves the reason in Get_Err.
        Dim decoder As Decomp = Selected(MakeArchive(""))
        Assert.Equal(0, decoder.Get_FltState)
        Assert.Equal("", decoder.ScanFile())
        Assert.Equal("There is no flight in the file.", decoder.Get_Err)
    End Sub

    <Fact>
    Public Sub OpenFlightNamesTheFlightAndItsFault()
        ' Three faults on a one-flight archive: a flight number not in it, a header checksum
        ' broken by flipping bit 0 of byte 19 of the block, and a file cut 30 bytes into the
        ' block.
        Dim archive As String = MakeArchive("", SingleFlight)
        Dim bytes() As Byte = File.ReadAllBytes(archive)
        Dim decoder As Decomp = Selected(archive)
        decoder.OpenFlight(7)
        Assert.Equal({"-1", "Flight #7 is not in the file."}, {CStr(decoder.Get_FltState), decoder.Get_Err})

        ' The flight header's checksum: the flight is still listed, with what its header says.
        bytes(BlockStart(bytes) + 19) = CByte(bytes(BlockStart(bytes) + 19) Xor 1)
        File.WriteAllBytes(archive, bytes)
        decoder = Selected(archive)
        ' The broken header is listed with zero values: 0.00 hours, 0 sec, and DateTime's minimum,
        ' 01/01/0001 00:00:00.
        Assert.Equal("Flight #1 - 0.00 Hours 0 sec 01/01/0001 00:00:00" & vbCrLf, decoder.ScanFile())
        decoder.OpenFlight(1)
        Assert.Equal({"-1", "Flight #1: header checksum error."}, {CStr(decoder.Get_FltState), decoder.Get_Err})
        ' After the failed open, ReadRecord yields an empty string.
        Assert.Equal("", decoder.ReadRecord())

        File.WriteAllBytes(archive, bytes.Take(BlockStart(bytes) + 30).ToArray())
        decoder = Selected(archive)
        decoder.OpenFlight(1)
        Assert.Equal("Flight #1: the file ends inside the flight's data.", decoder.Get_Err)
    End Sub

    <Fact>
    Public Sub PrefKeepsThePortAcrossAReload()
        ' Preferences.CFG is written to the startup folder. Finally removes it even when the
        ' assertion fails.
        Dim saved As String = Path.Combine(Application.StartupPath, "Preferences.CFG")
        Try
            Dim prefer As New Pref
            prefer.GetPrefs.portName = "/dev/ttyUSB3"
            prefer.Save()
            Assert.Equal("/dev/ttyUSB3", New Pref().GetPrefs.portName)
        Finally
            File.Delete(saved)
        End Try
    End Sub

End Class
