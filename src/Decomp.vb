Imports System.Globalization
Imports System.IO

''' <summary>
''' Decodes the instrument's data file (its memory dump, kept as *.TELVERIA or *.DAT): header
''' records, one binary block per flight, then the end record. SelectFile reads the header,
''' ScanFile lists the flights, OpenFlight decodes one and ReadRecord hands out its titles and rows.
''' </summary>
Public Class Decomp

    Private data() As Byte
    Private fltState As Integer = -1
    Private errText As String = ""
    Private aircraftID As String
    Private modelNum As String
    Private swVersion As String
    ' One entry per $D record, in file order: flight number, block offset and block length in bytes.
    Private fltNumbers As New List(Of Integer)
    Private fltOffsets As New List(Of Integer)
    Private fltSizes As New List(Of Integer)

    ' The flight decoded last.
    Private fltFlags As Integer
    Private fltInterval As Integer
    Private fltStart As DateTime
    Private fltTitles As String
    Private fltRows As New List(Of String)
    ' -1 until OpenFlight succeeds; then 0 for the titles, n for row n - 1.
    Private nextRecord As Integer = -1

    ''' <summary>The text of each MARK value, in MARK order.</summary>
    Friend Shared ReadOnly MarkText() As String = {MARK_NONE, MARK_MARK, MARK_RICH_START, MARK_RICH_END, _
                                                    MARK_LEAN_START, MARK_LEAN_END}

    Public Sub SelectFile(ByVal fileName As String)
        Dim pos As Integer = 0
        Dim fields() As String = Nothing

        fltState = -1
        errText = ""
        aircraftID = Nothing
        modelNum = Nothing
        swVersion = Nothing
        fltNumbers.Clear()
        fltOffsets.Clear()
        fltSizes.Clear()
        nextRecord = -1
        If Not File.Exists(fileName) Then
            errText = "File not found: " & fileName
            Exit Sub
        End If
        data = File.ReadAllBytes(fileName)

        Try
            Do
                fields = ReadHeaderRecord(pos)
                If fields Is Nothing Then Exit Do
                Select Case fields(0)
                    Case "U"
                        aircraftID = Trim(fields(1))
                    Case "C"
                        modelNum = Trim(fields(1))
                        swVersion = Trim(fields(4))
                    Case "D"
                        fltNumbers.Add(CInt(fields(1)))
                        fltSizes.Add(CInt(fields(2)) * 2)
                End Select
            Loop Until fields(0) = "L"
        Catch ex As Exception
            fields = Nothing
        End Try
        If fields Is Nothing OrElse aircraftID Is Nothing OrElse modelNum Is Nothing Then
            errText = fileName & " is not a data file."
            Exit Sub
        End If

        ' The first block starts right after the $L record.
        For Each size As Integer In fltSizes
            fltOffsets.Add(pos)
            pos += size
        Next
        fltState = 0
    End Sub

    ''' <summary>
    ''' Reads the "$X,field,...*hh" CR LF line at pos and moves pos past it. Returns its letter and
    ''' fields, or Nothing when the line is malformed or its XOR checksum is wrong.
    ''' </summary>
    Private Function ReadHeaderRecord(ByRef pos As Integer) As String()
        Dim lineEnd As Integer = Array.IndexOf(data, CByte(10), pos)
        Dim sum As Integer = 0
        Dim i As Integer

        If lineEnd < pos + 6 OrElse data(pos) <> AscW("$") OrElse data(lineEnd - 1) <> 13 OrElse _
           data(lineEnd - 4) <> AscW("*") Then
            Return Nothing
        End If
        For i = pos + 1 To lineEnd - 5
            sum = sum Xor data(i)
        Next
        If Text.Encoding.ASCII.GetString(data, lineEnd - 3, 2) <> sum.ToString("X2") Then
            Return Nothing
        End If
        Dim line As String = Text.Encoding.ASCII.GetString(data, pos + 1, lineEnd - 5 - pos)
        pos = lineEnd + 1
        Return line.Split(","c)
    End Function

    ''' <summary>
    ''' One line per flight: "Flight #n - h.hh Hours i sec MM/dd/yyyy HH:mm:ss" and vbCrLf.
    ''' </summary>
    Public Function ScanFile() As String
        Dim result As String = ""
        Dim hours As Double
        Dim i As Integer

        For i = 0 To fltNumbers.Count - 1
            ' A flight with a fault is still listed, with what could be read of it.
            DecodeFlight(i)
            hours = Math.Max(fltRows.Count - 1, 0) * fltInterval / 3600
            result &= String.Format(CultureInfo.InvariantCulture, "Flight #{0} - {1:0.00} Hours {2} sec {3:MM/dd/yyyy HH:mm:ss}", _
                                    fltNumbers(i), hours, fltInterval, fltStart) & vbCrLf
        Next
        nextRecord = -1
        If result = "" Then
            errText = "There is no flight in the file."
        End If
        Return result
    End Function

    Public Sub OpenFlight(ByVal flightNumber As Integer)
        Dim index As Integer = fltNumbers.IndexOf(flightNumber)

        fltState = -1
        nextRecord = -1
        If index = -1 Then
            errText = "Flight #" & flightNumber & " is not in the file."
            Exit Sub
        End If
        errText = DecodeFlight(index)
        If errText = "" Then
            fltState = 0
            nextRecord = 0
        End If
    End Sub

    ''' <summary>
    ''' After OpenFlight: the column titles first, then one row per call, then "".
    ''' </summary>
    Public Function ReadRecord() As String
        If nextRecord < 0 OrElse nextRecord > fltRows.Count Then
            Return ""
        End If
        nextRecord += 1
        If nextRecord = 1 Then
            Return fltTitles
        End If
        Return fltRows(nextRecord - 2)
    End Function

    ''' <summary>
    ''' Decodes flight number index (its place in the $D order) into the flt* fields. Returns ""
    ''' or the fault, naming the flight; the rows before a fault are kept.
    ''' </summary>
    Private Function DecodeFlight(ByVal index As Integer) As String
        Dim pos As Integer = fltOffsets(index)
        Dim blockEnd As Integer = pos + fltSizes(index)
        Dim name As String = "Flight #" & fltNumbers(index)

        fltFlags = 0
        fltInterval = 0
        fltStart = DateTime.MinValue
        fltTitles = ""
        fltRows.Clear()
        If blockEnd > data.Length Then
            Return name & ": the file ends inside the flight's data."
        End If

        Dim twin As Boolean = (Word(pos + 2) And 16) <> 0
        Dim headerEnd As Integer = pos + 12 + If(twin, 12, 7)
        If headerEnd >= blockEnd OrElse Sum(pos, headerEnd) <> data(headerEnd) Then
            Return name & ": header checksum error."
        End If
        fltFlags = Word(pos + 2)
        fltInterval = Word(pos + 6)
        Dim dateWord As Integer = Word(pos + 8)
        Dim timeWord As Integer = Word(pos + 10)
        Try
            fltStart = New DateTime(2000 + (dateWord >> 9), (dateWord >> 5) And 15, dateWord And 31, _
                                    timeWord >> 11, (timeWord >> 5) And 63, (timeWord And 31) * 2)
        Catch ex As ArgumentOutOfRangeException
            Return name & ": the date or time is not valid."
        End Try

        Dim maxIndex As Integer = If(twin, MAX_TWIN, MAX_SINGLE)
        Dim titles() As String = If(twin, Twin_Title, Single_Title)
        Dim markIndex As Integer = If(twin, T_IDX.MARK, S_IDX.MARK)
        Dim values(maxIndex) As Integer
        Dim recorded(maxIndex) As Boolean
        Dim ch, g, j, k As Integer
        fltTitles = "TIME"
        For ch = 0 To maxIndex
            recorded(ch) = ((data(pos + 12 + ch \ 8) >> (ch Mod 8)) And 1) = 1
            If recorded(ch) Then fltTitles &= "," & titles(ch)
        Next

        pos = headerEnd + 1
        Try
            Do While blockEnd - pos >= 4
                Dim start As Integer = pos
                Dim decodeFlags As Integer = Word(pos)
                Dim groups As New List(Of Integer)
                For g = 0 To 15
                    If ((decodeFlags >> g) And 1) = 1 Then groups.Add(g)
                Next
                Dim repeat As Integer = data(pos + 2)
                Dim fieldPos As Integer = pos + 3
                Dim signPos As Integer = fieldPos + groups.Count
                pos = signPos + groups.Count
                For k = 0 To groups.Count - 1
                    For j = 0 To 7
                        If ((data(fieldPos + k) >> j) And 1) = 1 Then
                            ch = 8 * groups(k) + j
                            If ch <= maxIndex Then
                                values(ch) += If(((data(signPos + k) >> j) And 1) = 1, -Word(pos), Word(pos))
                            End If
                            pos += 2
                        End If
                    Next
                Next
                If pos >= blockEnd OrElse Sum(start, pos) <> data(pos) Then
                    Return name & ": record checksum error at byte " & start & "."
                End If
                pos += 1

                Dim row As String = ""
                For ch = 0 To maxIndex
                    If recorded(ch) Then
                        If ch = markIndex AndAlso values(ch) >= 0 AndAlso values(ch) <= MarkText.Length - 1 Then
                            row &= "," & MarkText(values(ch))
                        Else
                            row &= "," & values(ch).ToString(CultureInfo.InvariantCulture)
                        End If
                    End If
                Next
                For k = 0 To repeat
                    fltRows.Add(fltStart.AddSeconds(fltRows.Count * fltInterval).ToString("MM/dd/yyyy HH:mm:ss", CultureInfo.InvariantCulture) & row)
                Next
            Loop
        Catch ex As IndexOutOfRangeException
            Return name & ": the file ends inside a record."
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' The big-endian number in data(pos) and data(pos + 1).
    ''' </summary>
    Private Function Word(ByVal pos As Integer) As Integer
        Dim block As TwoByteBlock
        block.Byte0 = data(pos)
        block.Byte1 = data(pos + 1)
        Return block.Word
    End Function

    ''' <summary>
    ''' The sum of data(first) to data(last - 1), mod 256.
    ''' </summary>
    Private Function Sum(ByVal first As Integer, ByVal last As Integer) As Integer
        Dim total As Integer = 0
        For i As Integer = first To last - 1
            total += data(i)
        Next
        Return total And 255
    End Function

    Public Function Get_FltState() As Integer
        Return fltState
    End Function

    Public Function Get_Err() As String
        Return errText
    End Function

    Public Function Get_AircraftID() As String
        Return aircraftID
    End Function

    Public Function Get_Model() As String
        Return modelNum
    End Function

    Public Function Get_SW_Version() As String
        Return swVersion
    End Function

    Public Function Get_EngDeg() As String
        Return If((fltFlags And 4) <> 0, "C", "F")
    End Function

    Public Function Get_OATDeg() As String
        Return If((fltFlags And 8) <> 0, "C", "F")
    End Function

    Public Function GetFUnit() As String
        Dim unit As FUELUNIT = CType(fltFlags And 3, FUELUNIT)
        Return unit.ToString()
    End Function

End Class
