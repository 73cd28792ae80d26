Imports System.IO
Imports System.Runtime.InteropServices
Imports Microsoft.Win32

Module modEzSave

    Public newDecomp As New Decomp
#Region "Constant"
    Public Const MARK_NONE = ""
    Public Const MARK_MARK = "X"
    Public Const MARK_RICH_START = "["
    Public Const MARK_RICH_END = "]"
    Public Const MARK_LEAN_START = "<"
    Public Const MARK_LEAN_END = ">"
    ''' <summary>
    ''' Equals the last S_IDX value (MARK = 50), so arrays sized by it hold all 51 single-engine
    ''' channels.
    ''' </summary>
    Public Const MAX_SINGLE = 50 '0-50 like S_IDX
    ''' <summary>
    ''' Equals the last T_IDX value (MARK = 89), giving 90 twin-engine channels.
    ''' </summary>
    Public Const MAX_TWIN = 89 '0-89 like T_IDX
#End Region


#Region "Enum"
    Public Enum FUELUNIT
        GALLON
        POUND
        LITER
        KILOGRAM
    End Enum

    Public Enum Instrument_Type
        EDM700
        EDM900
        VM1000
    End Enum




    ''' <summary>
    ''' Values 0 to 5 follow the MARK_* constants above in the same order, NONE through LEAN_END.
    ''' </summary>
    Public Enum MARK
        NONE
        MARK
        RICH_START
        RICH_END
        LEAN_START
        LEAN_END
    End Enum

    Public Enum S_IDX 'single engine, Total 51
        E1
        E2
        E3
        E4
        E5
        E6
        E7
        E8
        E9
        C1
        C2
        C3
        C4
        C5
        C6
        C7
        C8
        C9
        T1
        T2
        CLD
        OILT
        OILP
        CDT
        OAT
        IAT
        USD
        FF
        HP
        RPM
        MAP
        DIF
        FP
        AMP
        AMP2
        LFL
        RFL
        BAT
        BAT1
        BAT2
        NG
        NP
        TORQ
        ITT
        VFQ1
        VFQ2
        OFQ1
        OFQ2
        HFQ1
        HFQ2
        MARK
    End Enum

    ''' <summary>
    ''' Each right-engine entry sits 42 after its left one, e.g. LE1 = 0 and RE1 = 42. The shared
    ''' gauges BAT to MARK take 84 to 89.
    ''' </summary>
    Public Enum T_IDX 'twin engine, Total 90
        LE1
        LE2
        LE3
        LE4
        LE5
        LE6
        LE7
        LE8
        LE9
        LC1
        LC2
        LC3
        LC4
        LC5
        LC6
        LC7
        LC8
        LC9
        LT1
        LT2
        LCLD
        LOILT
        LCDT
        LFF
        LMAP
        LRPM
        LDIF
        LUSD
        LFF2
        LFL
        LFL2
        LFL3
        LOILP
        LIAT
        LFP
        LHP
        LNG
        LNP
        LTRQ
        LITT
        LHYD
        LHYD2
        RE1
        RE2
        RE3
        RE4
        RE5
        RE6
        RE7
        RE8
        RE9
        RC1
        RC2
        RC3
        RC4
        RC5
        RC6
        RC7
        RC8
        RC9
        RT1
        RT2
        RCLD
        ROILT
        RCDT
        RFF
        RMAP
        RRPM
        RDIF
        RUSD
        RFF2
        RFL
        RFL2
        RFL3
        ROILP
        RIAT
        RFP
        RHP
        RNG
        RNP
        RTRQ
        RITT
        RHYD
        RHYD2
        BAT
        OAT
        BAT2
        AMP
        AMP2
        MARK
    End Enum
#End Region


    Public folderString As String
    Public frmPortSetting As frmPort
    Public frmDspFlt As frmDisplayFlights
    Public isEDM As Boolean
    Public isEDM960 As Boolean = False
    Public isEDM950 As Boolean = False
    Public isTurbine As Boolean = False

    Public CRBFound As Boolean = False

    ''' <summary>
    ''' Titles are found by position, so index this array with S_IDX and keep both in the same
    ''' order. The text can differ from the enum name, e.g. S_IDX.TORQ has the title "TRQ".
    ''' </summary>
    Public Single_Title() As String = {"E1", "E2", "E3", "E4", "E5", "E6", "E7", "E8", "E9", _
                "C1", "C2", "C3", "C4", "C5", "C6", "C7", "C8", "C9", "T1", "T2", _
                "CLD", "OILT", "OILP", "CDT", "OAT", "IAT", "USD", "FF", "HP", _
                "RPM", "MAP", "DIF", "FP", "AMP", "AMP2", "LFL", "RFL", "BAT", "BAT1", "BAT2", _
                "NG", "NP", "TRQ", "ITT", "VFQ1", "VFQ2", "OFQ1", "OFQ2", _
                "HFQ1", "HFQ2", "MARK"}

    ''' <summary>
    ''' Found by position like Single_Title, so its 90 entries must stay in T_IDX order.
    ''' </summary>
    Public Twin_Title() As String = {"LE1", "LE2", "LE3", "LE4", "LE5", "LE6", "LE7", "LE8", "LE9", _
                                    "LC1", "LC2", "LC3", "LC4", "LC5", "LC6", "LC7", "LC8", "LC9", _
                                    "LT1", "LT2", "LCLD", "LOILT", "LCDT", "LFF", "LMAP", "LRPM", _
                                    "LDIF", "LUSD", "LFF2", "LFL", "LFL2", "LFL3", "LOILP", "LIAT", _
                                     "LFP", "LHP", "LNG", "LNP", "LTRQ", "LITT", "LHYD", "LHYD2", _
                                     "RE1", "RE2", "RE3", "RE4", "RE5", "RE6", "RE7", "RE8", "RE9", _
                                     "RC1", "RC2", "RC3", "RC4", "RC5", "RC6", "RC7", "RC8", "RC9", _
                                     "RT1", "RT2", "RCLD", "ROILT", "RCDT", "RFF", "RMAP", "RRPM", _
                                     "RDIF", "RUSD", "RFF2", "RFL", "RFL2", "RFL3", "ROILP", "RIAT", _
                                      "RFP", "RHP", "RNG", "RNP", "RTRQ", "RITT", "RHYD", "RHYD2", _
                                     "BAT", "OAT", "BAT2", "AMP", "AMP2", "MARK"}

    ''' <summary>
    ''' Word overlays both bytes. On little-endian Windows, offset 0 is the low byte, so Byte1 is
    ''' the low byte and Byte0 the high byte: Word = &amp;H1234 reads Byte0 = &amp;H12 and Byte1 =
    ''' &amp;H34.
    ''' </summary>
    <StructLayout(LayoutKind.Explicit)> _
    Public Structure TwoByteBlock
        <FieldOffset(0)> _
        Public Word As UInt16

        <FieldOffset(1)> _
         Public Byte0 As Byte

        <FieldOffset(0)> _
        Public Byte1 As Byte
    End Structure

#Region "Save Decompressed Data"
    ''' <summary>
    ''' Moves the downloaded file into a per-user folder under folderString with a fresh name.
    ''' Returns the new path, or Nothing when no user ID is found, the folder would fall outside
    ''' folderString, or the move fails.
    ''' </summary>
    Public Function SaveDataFile(ByVal fileName As String) As String
        ' Determine user ID from the file contents.
        Dim filePath As String = Nothing
        Dim userID As String = FindUserID(fileName)
        Dim userPath As String
        ' In VB, String = Nothing is also true for "", so an empty ID is refused as well.
        If (userID = Nothing) Then
            Return filePath
        End If

        'Create User Folder
        userPath = CreateFileFolder(userID)
        If (userPath Is Nothing) Then
            Return Nothing
        End If

        ' Create the new file name
        filePath = CreateDataFileName(userPath)

        ' Save the file to disk
        Try
            ' CreateDataFileName leaves an empty file at the new name to reserve it, and File.Move
            ' fails if the target exists, so the placeholder is removed first.
            If System.IO.File.Exists(filePath) Then
                System.IO.File.Delete(filePath)
            End If
            ' The source is moved, not copied, so fileName no longer exists afterwards.
            System.IO.File.Move(fileName, filePath)
            Windows.Forms.MessageBox.Show("Data was saved in the file: " & filePath, "EzSave")
            Return filePath
        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    Private Function CreateFileFolder(ByVal userID As String)
        ' A rooted or ".." user ID can make Combine point outside folderString; the check below
        ' refuses any such path.
        Dim Path As String = System.IO.Path.Combine(folderString, userID)
        If Not IsInsideBaseFolder(Path) Then
            Return Nothing
        End If
        If System.IO.Directory.Exists(Path) = True Then
            Return Path
        End If
        System.IO.Directory.CreateDirectory(Path)
        Return Path
    End Function

    Private Function IsInsideBaseFolder(ByVal target As String) As Boolean
        ' An empty folderString means the current directory. Trailing separators are trimmed so
        ' "C:\Data\" and "C:\Data" compare equal.
        Dim baseFull As String = System.IO.Path.GetFullPath(If(String.IsNullOrEmpty(folderString), ".", folderString)) _
            .TrimEnd(System.IO.Path.DirectorySeparatorChar, System.IO.Path.AltDirectorySeparatorChar)
        Dim targetFull As String = System.IO.Path.GetFullPath(If(String.IsNullOrEmpty(target), ".", target)) _
            .TrimEnd(System.IO.Path.DirectorySeparatorChar, System.IO.Path.AltDirectorySeparatorChar)
        If String.Equals(targetFull, baseFull, StringComparison.OrdinalIgnoreCase) Then
            Return True
        End If
        ' The appended separator keeps a sibling such as "C:\Data2" from matching the base
        ' "C:\Data". Case is ignored, as on Windows file systems.
        Return targetFull.StartsWith(baseFull & System.IO.Path.DirectorySeparatorChar, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Returns the trimmed text between the first comma and the first "*" on the first line
    ''' containing "$U,", e.g. "$U, ABC*" gives "ABC". Returns Nothing if no such line exists,
    ''' that line has no "*", or the file cannot be read to it.
    ''' </summary>
    Private Function FindUserID(ByVal fileName As String)
        Dim handle As Integer = FreeFile()
        Dim line As String = Nothing
        Dim userID As String = Nothing
        FileOpen(handle, fileName, OpenMode.Input, OpenAccess.Read)
        Try
            Do While Not EOF(handle)
                line = LineInput(handle)
                If line.IndexOf("$U,") <> -1 Then
                    Dim start As Integer = line.IndexOf(",")
                    Dim theEnd As Integer = line.IndexOf("*")
                    userID = Trim(line.Substring(start + 1, theEnd - start - 1))
                    Exit Do
                End If
            Loop
        Catch ex As Exception
            ' A "$U," line with no "*", or a read that fails, gives no user ID.
        Finally
            FileClose(handle)
        End Try
        Return userID
    End Function

    ''' <summary>
    ''' Reserves and returns an unused path in sPath named R + yyMMdd + suffix + ".TELVERIA".
    ''' Returns "" once all 53 names for the day are taken.
    ''' </summary>
    Public Function CreateDataFileName(ByVal sPath As String) As String

        Dim objFS As FileStream

        Dim fileName As String = ""
        ' Construct the file name (root), we will append the file index
        ' next.
        Dim fileNameRoot As String = "R"
        Dim fileNameExt As String = ".TELVERIA"
        Dim bTryAgain As Boolean = True
        Dim i As Integer = 0
        Dim name As String
        Dim ext As String
        Dim dateText As String

        dateText = DateString()
        ' DateString is MM-dd-yyyy, so characters 8-9, 0-1 and 3-4 give the two-digit year, month
        ' and day.
        fileNameRoot = fileNameRoot & dateText.Substring(8, 2) & dateText.Substring(0, 2) & dateText.Substring(3, 2)

        ' Try until we find a filename that isn't already used
        Do While bTryAgain

            ' Create the next file name.
            Select Case i
                Case 0
                    name = ""
                ' i = 1 gives "A" (Chr(65)), up to i = 26 giving "Z".
                Case 1 To 26
                    name = Chr(64 + i)
                ' i = 27 gives "AA", up to i = 52 giving "AZ"; e.g. i = 28 gives "AB".
                Case 27 To 52
                    name = "A" & Chr(64 + i - 26)
                ' Names past "AZ" are not tried, and the caller receives "".
                Case Else
                    MessageBox.Show("Remove multiple flight files named: " & fileNameRoot & "*" & fileNameExt)
                    bTryAgain = False
                    Return ("")
            End Select
            fileName = Path.Combine(sPath, fileNameRoot & name & fileNameExt)

            ' CreateNew fails if the file exists, so creating and checking are one step and two
            ' saves never get the same name. Any failure, not only an existing file, moves on to
            ' the next suffix.
            Try

                ' Try to create the file.
                objFS = New FileStream(fileName, FileMode.CreateNew, FileAccess.ReadWrite)
                ' Cleanup FileStream object.
                objFS.Close()

                ' The file was created successfully, don't try again.
                bTryAgain = False

            Catch ex As Exception

                ' An exception was thrown on creation of the FileStream.
                ' Therefore, the file name must be already used (or maybe
                ' something else is amiss).  Lets assume a used file name and
                ' increase the file name index
                i = i + 1

                ' Don't return just yet.  We didn't create the file because it
                ' already existed.
                bTryAgain = True

            End Try
        Loop


        Return fileName

    End Function

#End Region
End Module
