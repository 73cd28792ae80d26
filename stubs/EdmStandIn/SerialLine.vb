Imports System.Globalization
Imports System.IO.Ports

''' <summary>
''' The instrument stand-in's serial side: on a serial line it talks like the model it plays. An
''' EDM700-type (a model below 900) says nothing when probed and sends its dump when its user taps
''' STEP, a line on standard input. An EDM900-type, and a VM1000 (--vm1000), answer commands ended
''' by CR: "$V" with its type, version and build; "$DBP" and a letter of frmDownload900.BRate with
''' "$DBA" and that letter, and then takes that rate; "$DN" with a dump of the flights it has not
''' sent yet; "$DA" with a dump of all its flights; a bare CR, or a command it does not know, with
''' "?". With --fixed-speed it does not know "$DBP" and keeps 19200. It sends no faster than
''' its line's rate.
''' </summary>
Public Class SerialLine

    Private ReadOnly edm As Instrument
    Private ReadOnly port As SerialPort
    Private sent As Integer = 0

    Public Sub New(ByVal instrument As Instrument, ByVal portName As String)
        edm = instrument
        port = New SerialPort(portName, 19200, Parity.None, 8, StopBits.One)
    End Sub

    Public Sub Run()
        port.Open()
        Console.WriteLine("Listening on " & port.PortName)
        If edm.Model < 900 AndAlso Not edm.VM1000 Then
            Do While Console.ReadLine() IsNot Nothing
                Send(edm.Dump(0))
            Loop
            Exit Sub
        End If

        Dim command As String = ""
        Do
            Dim c As Integer = port.ReadByte()
            If c <> 13 Then
                command &= ChrW(c)
                Continue Do
            End If
            Answer(command.Trim())
            command = ""
        Loop
    End Sub

    Private Sub Answer(ByVal command As String)
        Dim version As String = (edm.Version / 100).ToString("0.00", CultureInfo.InvariantCulture)
        Select Case True
            Case command = "$V" AndAlso edm.VM1000
                Send("VM1000C " & version & " " & edm.Build)
            Case command = "$V"
                Send("EDM" & edm.Model & " " & version & " BUILD " & edm.Build)
            Case command.StartsWith("$DBP") AndAlso Not edm.FixedSpeed AndAlso command.Length = 5 AndAlso [Enum].IsDefined(GetType(EzData.frmDownload900.BRate), command.Substring(4))
                Send("$DBA" & command.Substring(4))
                port.BaseStream.Flush()
                Threading.Thread.Sleep(100)
                port.BaudRate = CInt([Enum].Parse(GetType(EzData.frmDownload900.BRate), command.Substring(4)))
            Case command = "$DN"
                Send(edm.Dump(sent))
                sent = edm.FlightLines.Count
            Case command = "$DA"
                Send(edm.Dump(0))
                sent = edm.FlightLines.Count
            Case Else
                Send("?")
        End Select
    End Sub

    Private Sub Send(ByVal reply As String)
        Send(Text.Encoding.ASCII.GetBytes(reply))
    End Sub

    ''' <summary>Sends at the line's rate, ten bits a byte, as a real line does.</summary>
    Private Sub Send(ByVal bytes() As Byte)
        For start As Integer = 0 To bytes.Length - 1 Step 64
            Dim count As Integer = Math.Min(64, bytes.Length - start)
            port.Write(bytes, start, count)
            Threading.Thread.Sleep(count * 10000 \ port.BaudRate)
        Next
    End Sub

End Class
