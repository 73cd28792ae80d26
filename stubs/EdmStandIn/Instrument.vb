' Builds a memory dump that Decomp can read back, from flights given as CSV lines. Configure sets
' the options and loads each .csv file, whose name gives the flight number; Dump then writes the
' U, C, D and L header records, the flight blocks and an E record. EncodeFlight turns each flight
' into a block: a header of flight number, flags, interval and packed start date and time, then a
' bitmap of the recorded columns and a byte sum. AddRecord then writes each row as its changes
' from the row before, with sign bits, and folds up to 255 equal rows that follow into a repeat
' count. A block is padded to an even length because its D record gives the size in two-byte
' words.
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports EzData

''' <summary>
''' Stand-in for the EDM engine monitor, which can't be had here. It holds flights given as CSV
''' files of Decomp.ReadRecord lines (a titles line, then rows evenly spaced in time; 12.csv is
''' flight 12) and makes the file its memory dump would be: the header records, one block per
''' flight and the end record, as ../shared/edm-format.md describes.
''' </summary>
Public Class Instrument

    Public AircraftID As String = "N12345"
    Public Model As Integer = 930
    Public Version As Integer = 292
    Public Build As Integer = 1
    Public VM1000 As Boolean
    Public FixedSpeed As Boolean
    Public Twin As Boolean
    Public EngineCelsius As Boolean
    Public OatCelsius As Boolean
    Friend Fuel As FUELUNIT = FUELUNIT.GALLON
    Public ReadOnly FlightNumbers As New List(Of Integer)
    Public ReadOnly FlightLines As New List(Of String())

    ''' <summary>
    ''' Reads the options (--id ID, --model N, --vm1000, --fixed-speed, --version N in hundredths,
    ''' --build N, --twin, --engine-c, --oat-c, --fuel GALLON|POUND|LITER|KILOGRAM) and the flight
    ''' files; returns the arguments it does not know, in order.
    ''' </summary>
    Public Function Configure(ByVal args() As String) As List(Of String)
        Dim rest As New List(Of String)
        Dim i As Integer = 0
        Do While i < args.Length
            Select Case args(i)
                Case "--id" : i += 1 : AircraftID = args(i)
                Case "--model" : i += 1 : Model = CInt(args(i))
                Case "--version" : i += 1 : Version = CInt(args(i))
                Case "--build" : i += 1 : Build = CInt(args(i))
                Case "--vm1000" : VM1000 = True
                Case "--fixed-speed" : FixedSpeed = True
                Case "--twin" : Twin = True
                Case "--engine-c" : EngineCelsius = True
                Case "--oat-c" : OatCelsius = True
                Case "--fuel" : i += 1 : Fuel = CType([Enum].Parse(GetType(FUELUNIT), args(i), True), FUELUNIT)
                Case Else
                    If args(i).EndsWith(".csv", StringComparison.OrdinalIgnoreCase) Then
                        FlightNumbers.Add(CInt(Path.GetFileNameWithoutExtension(args(i))))
                        FlightLines.Add(File.ReadAllLines(args(i)).Where(Function(l) l.Trim() <> "").ToArray())
                    Else
                        rest.Add(args(i))
                    End If
            End Select
            i += 1
        Loop
        Return rest
    End Function

    ''' <summary>
    ''' The memory dump holding the flights from index first on.
    ''' </summary>
    Public Function Dump(ByVal first As Integer) As Byte()
        Dim blocks As New List(Of Byte())
        Dim result As New MemoryStream
        Dim i As Integer

        Record(result, "U," & AircraftID)
        Record(result, "C," & Model & ",0,0," & Version)
        For i = first To FlightLines.Count - 1
            blocks.Add(EncodeFlight(FlightNumbers(i), FlightLines(i)))
            Record(result, "D," & FlightNumbers(i) & "," & blocks(blocks.Count - 1).Length \ 2)
        Next
        Record(result, "L," & blocks.Count)
        For Each block As Byte() In blocks
            result.Write(block, 0, block.Length)
        Next
        Record(result, "E,4")
        Return result.ToArray()
    End Function

    ''' <summary>
    ''' Writes "$" body "*" and the XOR of the body's bytes as two hex digits, then CR LF.
    ''' </summary>
    Private Shared Sub Record(ByVal stream As MemoryStream, ByVal body As String)
        Dim sum As Integer = 0
        For Each c As Char In body
            sum = sum Xor AscW(c)
        Next
        Dim bytes() As Byte = Encoding.ASCII.GetBytes("$" & body & "*" & sum.ToString("X2") & vbCrLf)
        stream.Write(bytes, 0, bytes.Length)
    End Sub

    Private Function EncodeFlight(ByVal number As Integer, ByVal lines() As String) As Byte()
        Dim titles() As String = If(Twin, Twin_Title, Single_Title)
        Dim markIndex As Integer = If(Twin, T_IDX.MARK, S_IDX.MARK)
        Dim columns() As String = lines(0).Split(","c)
        Dim channels(columns.Length - 2) As Integer
        Dim times As New List(Of DateTime)
        Dim rows As New List(Of Integer())
        Dim block As New List(Of Byte)
        Dim c, i As Integer

        For c = 1 To columns.Length - 1
            channels(c - 1) = Array.IndexOf(titles, columns(c))
            If channels(c - 1) = -1 Then Throw New ArgumentException("Unknown column " & columns(c))
        Next
        For i = 1 To lines.Length - 1
            Dim fields() As String = lines(i).Split(","c)
            Dim values(titles.Length - 1) As Integer
            times.Add(DateTime.ParseExact(fields(0), "MM/dd/yyyy HH:mm:ss", CultureInfo.InvariantCulture))
            For c = 1 To columns.Length - 1
                If channels(c - 1) = markIndex Then
                    values(markIndex) = Array.IndexOf(Decomp.MarkText, fields(c))
                Else
                    values(channels(c - 1)) = CInt(fields(c))
                End If
            Next
            rows.Add(values)
        Next

        Dim start As DateTime = times(0)
        Dim flags As Integer = Fuel Or If(EngineCelsius, 4, 0) Or If(OatCelsius, 8, 0) Or If(Twin, 16, 0)
        AddWord(block, number)
        AddWord(block, flags)
        AddWord(block, 0)
        AddWord(block, If(times.Count > 1, CInt((times(1) - start).TotalSeconds), 0))
        AddWord(block, (start.Year - 2000) << 9 Or start.Month << 5 Or start.Day)
        AddWord(block, start.Hour << 11 Or start.Minute << 5 Or start.Second \ 2)
        Dim map(If(Twin, 11, 6)) As Byte
        For Each ch As Integer In channels
            map(ch \ 8) = map(ch \ 8) Or CByte(1 << (ch Mod 8))
        Next
        block.AddRange(map)
        block.Add(CheckSum(block, 0))

        Dim previous(titles.Length - 1) As Integer
        i = 0
        Do While i < rows.Count
            Dim repeat As Integer = 0
            Do While i + repeat + 1 < rows.Count AndAlso repeat < 255 AndAlso rows(i + repeat + 1).SequenceEqual(rows(i))
                repeat += 1
            Loop
            AddRecord(block, previous, rows(i), repeat)
            previous = rows(i)
            i += repeat + 1
        Loop
        If block.Count Mod 2 = 1 Then block.Add(0)
        Return block.ToArray()
    End Function

    ''' <summary>
    ''' Decode flags, repeat count, field flags, sign flags, the sizes of the changes, checksum.
    ''' </summary>
    Private Shared Sub AddRecord(ByVal block As List(Of Byte), ByVal previous() As Integer, _
                                 ByVal values() As Integer, ByVal repeat As Integer)
        Dim start As Integer = block.Count
        Dim groupCount As Integer = (values.Length + 7) \ 8
        Dim fieldFlags(groupCount - 1), signFlags(groupCount - 1) As Byte
        Dim sizes As New List(Of Byte)
        Dim decodeFlags As Integer = 0
        Dim g As Integer

        For ch As Integer = 0 To values.Length - 1
            Dim change As Integer = values(ch) - previous(ch)
            If change <> 0 Then
                fieldFlags(ch \ 8) = fieldFlags(ch \ 8) Or CByte(1 << (ch Mod 8))
                If change < 0 Then signFlags(ch \ 8) = signFlags(ch \ 8) Or CByte(1 << (ch Mod 8))
                AddWord(sizes, Math.Abs(change))
            End If
        Next
        For g = 0 To groupCount - 1
            If fieldFlags(g) <> 0 Then decodeFlags = decodeFlags Or 1 << g
        Next
        AddWord(block, decodeFlags)
        block.Add(CByte(repeat))
        block.AddRange(fieldFlags.Where(Function(f) f <> 0))
        For g = 0 To groupCount - 1
            If fieldFlags(g) <> 0 Then block.Add(signFlags(g))
        Next
        block.AddRange(sizes)
        block.Add(CheckSum(block, start))
    End Sub

    Private Shared Sub AddWord(ByVal bytes As List(Of Byte), ByVal value As Integer)
        bytes.Add(CByte(value >> 8))
        bytes.Add(CByte(value And 255))
    End Sub

    Private Shared Function CheckSum(ByVal bytes As List(Of Byte), ByVal start As Integer) As Byte
        Dim total As Integer = 0
        For i As Integer = start To bytes.Count - 1
            total += bytes(i)
        Next
        Return CByte(total And 255)
    End Function

End Class
