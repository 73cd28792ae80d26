Imports System.IO
Imports System.Text

''' <summary>
''' Dialog that downloads instrument records over SerialPort1 into data.telveria, saves them through
''' modEzSave, then opens frmDisplayFlights or returns to frmMain.
''' </summary>
Public Class frmDownload900

    'save the com port information
    Private portName As String
    Private baudRate As String
    Private instrumentVersion As String = Nothing
    Private instrumentBuild As String = Nothing
    Private instrumentType As String = Nothing
    '$E,4*5D is the indicator that we just receive everything.
    Private Const EndString As String = "$E,4*5D"
    'count how many bytes have been read by instrument
    Private byteCount As Long
    Private numThousand As Integer = 1
    Private dataString As String = Nothing
    Private dataFile As FileStream
    Private dataBinaryWriter As BinaryWriter
    Private telveriaFile As String = Path.Combine(Application.StartupPath, "data.telveria")
    Private filePath As String = Nothing
    Private doneTransfer As Boolean = False
    Private negotiated As Boolean = True

    ''' <summary>
    ''' The member letters, not the numbers, are sent to the instrument in the negotiation commands,
    ''' e.g. 57600 is sent as "G".
    ''' </summary>
    Enum BRate
        A = 1200
        B = 2400
        C = 4800
        D = 9600
        E = 19200
        F = 38400
        G = 57600
        H = 115200

    End Enum
    ''' <summary>
    ''' The Set* properties must be assigned before the form is shown, because Load copies portName
    ''' into SerialPort1.
    ''' </summary>
    Public WriteOnly Property SetPortName() As Object
        Set(ByVal value As Object)
            portName = value
        End Set
    End Property

    Public WriteOnly Property SetBaudRate() As Object
        Set(ByVal value As Object)
            baudRate = value
        End Set
    End Property

    Public WriteOnly Property settype() As Object
        Set(ByVal value As Object)
            instrumentType = value
        End Set
    End Property

    Public WriteOnly Property SetVersion() As Object
        Set(ByVal value As Object)
            instrumentVersion = value
        End Set
    End Property

    Public WriteOnly Property setbuild() As Object
        Set(ByVal value As Object)
            instrumentBuild = value
        End Set
    End Property

    Private Sub frmDownload900_FormClosing(ByVal sender As System.Object, _
        ByVal e As System.Windows.Forms.FormClosingEventArgs) _
        Handles Me.FormClosing


        If SerialPort1.IsOpen() = True Then SerialPort1.Close()
        If dataFile IsNot Nothing Then dataFile.Close()

    End Sub

    Private Sub frmDownload900_Load(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles MyBase.Load

        'initialize parameters
        Text = "Prot Name: " & portName & " - " & "Baud Rate: " & baudRate

        txtDataFolder.Text = modEzSave.folderString

        SerialPort1.PortName = portName    'use instrument info

        'Set baud rate
        SerialPort1.BaudRate = 19200

        SerialPort1.Parity = IO.Ports.Parity.None
        SerialPort1.StopBits = IO.Ports.StopBits.One
        SerialPort1.DataBits = 8
        SerialPort1.ReadTimeout = 100000

        'adding handlers for the ports
        AddHandler SerialPort1.DataReceived, _
                   AddressOf comport_DataReceived

    End Sub

    Private Sub btnBacktoMain_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles btnBacktoMain.Click

        Me.Close()
        frmMain.Show()

    End Sub
    Private Sub chbNegotiate_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles chbNegotiate.Click

        If chbNegotiate.Checked Then
            negotiated = True
        Else
            negotiated = False
        End If

    End Sub


    Private Sub btnNewAll_Click(ByVal sender As Object, _
                                ByVal e As EventArgs) _
                                Handles btnNew.Click, _
                                        btnALL.Click

        pnlDataFolder.Visible = False
        ' The status list takes over the exact location and size of the hidden data-folder panel.
        lstStatus.Location = New Point(12, 211)
        lstStatus.Size = New Size(526, 178)
        lstStatus.Visible = True
        btnCancel.Visible = True

        btnNew.Enabled = False
        btnALL.Enabled = False

        DisplayInstrumentInfo()

        If chbNegotiate.Checked Then
            lstStatus.Items.Add("Negotiate baud rate...")
            baudRate = changeBaudRate(lblBaud.Text)
            lstStatus.Items.Add("Baud rate " & baudRate & " accepted.")
        Else
            baudRate = "19200"
        End If

        ' baudRate is converted to Integer here. Every value reaching this call is a BRate rate of
        ' at least 4800.
        ResetRate(baudRate)

        If SerialPort1.IsOpen Then SerialPort1.Close()

        SerialPort1.BaudRate = CInt(baudRate)
        SerialPort1.PortName = portName

        ' The file is created before the port opens, because comport_DataReceived writes to
        ' dataFile as soon as bytes arrive. FileMode.Create truncates any earlier download.
        dataFile = New FileStream(telveriaFile, _
                              FileMode.Create, _
                              FileAccess.Write)
        dataBinaryWriter = New BinaryWriter(dataFile)

        Try
            SerialPort1.Open()
        Catch ex As Exception
            dataFile.Close()
            MessageBox.Show(ex.Message, "EzSave")
            Exit Sub
        End Try

        '-------------------------------------
        'Clear com port output/input buffers
        '-------------------------------------
        SerialPort1.DiscardOutBuffer()
        SerialPort1.DiscardInBuffer()

        'Dump new data command.
        If sender Is btnNew Then
            ' "$DN" dumps only new records; "$DA" dumps all of them.
            SerialPort1.Write("$DN" & vbCr)
        Else    'dump all data
            SerialPort1.Write("$DA" & vbCr)
        End If

        'allow for PIC wake up to process
        Threading.Thread.Sleep(100)

        'Enable to start receiving data
        Timer1.Enabled = True

        ' tell windows to get other messages processed
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Cancel still saves whatever was received so far and opens it if a path comes back.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) _
                                Handles btnCancel.Click

        CloseSaveDataFile()

        If filePath <> Nothing Then
            OpenDecompress()
        Else
            frmMain.Show()
        End If

        Me.Close()

    End Sub

    '========================================================================
    '   DATA RECEIVED EVENT
    '========================================================================
    Private Sub comport_DataReceived(ByVal sender As Object, _
                                   ByVal e As IO.Ports.SerialDataReceivedEventArgs)
        Try
            '--------------------------------------------------
            'the event is raised even if there's only 1 byte
            '--------------------------------------------------
            Dim count As Integer = SerialPort1.BytesToRead

            ' The event can fire with few bytes, or none. A count of 0 gives an empty array and
            ' writes nothing.
            Dim dataByte(count - 1) As Byte
            Dim index As Integer

            '--------------------------------------------------
            'read and process data at once to keep
            'the data consistency, since it can be interupted.
            '--------------------------------------------------
            SerialPort1.Read(dataByte, 0, count)

            '----------------------------------------
            'write received data to telveria data file
            '----------------------------------------
            For index = 0 To count - 1
                dataFile.WriteByte(dataByte(index))
            Next

            byteCount += count


            'display status of received bytes
            lstStatus.BeginInvoke(New MethodInvoker(AddressOf DisplayBytes))

            'read data from device
            dataString &= Encoding.UTF8.GetString(dataByte)

            ' The search runs over all text received so far, so an end marker split across two
            ' reads is still found.
            If dataString.IndexOf(EndString) <> -1 Then
                doneTransfer = True
            End If
        Catch ex As Exception
            ' Any error ends the transfer, so the timer still closes the file and leaves the form.
            MessageBox.Show(ex.Message, "EzSave")
            doneTransfer = True
        End Try
    End Sub

    ''' <summary>
    ''' Adds at most one thousand-mark line per call. If byteCount jumps from 0 to 3500, successive
    ''' calls report 1000, 2000 and then 3000.
    ''' </summary>
    Private Sub DisplayBytes()
        Dim num As Long

        num = numThousand * 1000

        If (byteCount >= num) Then
            lstStatus.SelectedIndex = lstStatus.Items.Add( _
                "Received " & num & " bytes.")
            numThousand += 1
        ElseIf (byteCount < 1000 And instrumentType = CStr(Instrument_Type.VM1000)) Then
            lstStatus.SelectedIndex = lstStatus.Items.Add( _
                "*")

        End If

        If doneTransfer Then

            lstStatus.SelectedIndex = lstStatus.Items.Add( _
                "Total received " & byteCount & " byte.")

        End If

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, _
                            ByVal e As System.EventArgs) _
                            Handles Timer1.Tick
        ' DataReceived runs off the UI thread and only sets doneTransfer. The file is closed and
        ' the forms are switched here on the UI thread, about once per second.
        If doneTransfer Then
            Timer1.Enabled = False
            'closes and save the data file
            CloseSaveDataFile()

            ' In VB a String compared with Nothing also matches "", so an empty path from
            ' SaveDataFile goes back to frmMain.
            If filePath <> Nothing Then
                OpenDecompress()
            Else
                frmMain.Show()
            End If

            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Data is written through dataFile directly, so closing it flushes the download before
    ''' SaveDataFile reads telveriaFile.
    ''' </summary>
    Private Sub CloseSaveDataFile()
        ' The port is closed first, so that no more bytes are written to the closed file.
        If SerialPort1.IsOpen Then SerialPort1.Close()
        dataFile.Close()
        dataBinaryWriter.Close()

        filePath = modEzSave.SaveDataFile(telveriaFile)
    End Sub

    Private Sub OpenDecompress()

        'open the decompress form
        frmDspFlt = New frmDisplayFlights()
        frmDspFlt.fileName = filePath
        frmDspFlt.Show()
    End Sub

    Private Sub DisplayInstrumentInfo()

        Dim str As String = Nothing

        Select Case (instrumentType)
            Case CStr(Instrument_Type.EDM900)
                str = "EDM "
            Case CStr(Instrument_Type.VM1000)
                str = "VM "
        End Select


        If instrumentVersion <> Nothing Then
            str &= "Version " & instrumentVersion
        End If

        If instrumentBuild <> Nothing Then
            str &= " Build " & instrumentBuild
        End If

        lstStatus.Items.Add(str)
        lstStatus.Items.Add("Please waiting ...")

        lstStatus.Refresh()

    End Sub

    ''' <summary>
    ''' val must lie within TrackBar1's range of 4800 to 115200, or setting Value throws.
    ''' </summary>
    Private Sub ResetRate(ByVal val As Integer)

        lblBaud.Text = val

        baudRate = val

        TrackBar1.Value = val
        Text = "Prot Name: " & portName & " - " & "Baud Rate: " & baudRate

    End Sub

    ''' <summary>
    ''' Asks the instrument over a separate port object opened at 19200 to switch rate with
    ''' "$DBP&lt;letter&gt;". It succeeds only if the reply contains "$DBA&lt;letter&gt;". This runs
    ''' before SerialPort1 is opened on the same port name.
    ''' </summary>
    Private Function NegotiateBaudRate(ByVal rate As String) As Boolean

        Dim baud As String
        Dim rateName As String

        rateName = FindBaudRateName(rate)

        If rateName = Nothing Then Return False

        Dim cmd1 As String = "$DBP" & rateName
        Dim cmd2 As String = "$DBN" & rateName
        Dim goodStr As String = "$DBA" & rateName   '"$DBACPON"

        baud = "19200" ' We always want to start at 19200
        Dim port As New IO.Ports.SerialPort

        port.Parity = IO.Ports.Parity.None
        port.StopBits = IO.Ports.StopBits.One
        port.DataBits = 8

        Try
            '-------------------------------------------------------
            'Send/receive command at our baud rate of 19200 (default)
            '-------------------------------------------------------
            port.BaudRate = CInt(baud)


            'string str like "COM4"
            port.PortName = portName


            If port.IsOpen = False Then
                port.Open()
            End If

            If (port.IsOpen) Then
                '-----------------------------------
                'were we able to open a connection
                '-----------------------------------

                'clearing to avoid garbage confuse the instrument.
                port.DiscardInBuffer()
                port.DiscardOutBuffer()


                'use carriage return to sync the speed.
                port.Write(vbCr)
                ' The leading carriage return syncs the link. Whatever it provokes is read and
                ' discarded so it cannot be mistaken for the reply.
                Threading.Thread.Sleep(100)
                '------------------------------------------------
                'reset the variable to clear the output buffer
                '------------------------------------------------
                Dim str As String = port.ReadExisting()

                '-----------------------------
                'send out request
                '-----------------------------
                port.Write(cmd1 & vbCr)

                '------------------------------------------------------
                'the instrument needs enough time to response to the
                'request
                '------------------------------------------------------
                Threading.Thread.Sleep(2000)
                str = port.ReadExisting()

                Dim indx As Integer = str.IndexOf(goodStr)
                '------------------------
                'close  the serial port
                '------------------------
                port.Close()

                If indx <> -1 Then
                    'the instrument acknowledged the command
                    Return True

                Else    ' Did not find our expected string
                    Return False

                End If 'the instrument acknowledged the command

            End If 'were we able to open a connection

        Catch ex As System.UnauthorizedAccessException
            MessageBox.Show(port.PortName & " is not available")

        Catch ex As Exception  'an exception also returns false
            MessageBox.Show("Unknown problem with serial port (" + _
                            port.PortName + ")")
        End Try


        port.Close()
        Return False

    End Function

    ''' <summary>
    ''' Maps a numeric rate string to its BRate letter, e.g. "38400" gives "F". Returns Nothing for
    ''' any rate not in BRate, such as "28800". GetNames and GetValues both list members in value
    ''' order, so pairing them by index matches.
    ''' </summary>
    Private Function FindBaudRateName(ByVal rate As String) As String
        Dim saRate As String() = System.Enum.GetNames(GetType(frmDownload900.BRate))
        Dim cnt As Integer = 0
        Dim result As String = Nothing

        For Each rateE As frmDownload900.BRate In System.Enum.GetValues(GetType(BRate))

            If Convert.ToString(CInt(rateE)) = rate Then
                'gets the name of the enumeration and return it.
                result = saRate(cnt)

                Exit For
            End If
            cnt += 1

        Next

        Return result

    End Function


    ''' <summary>
    ''' Tries the requested rate, then halves it while it stays at or above 4800. From 115200 the
    ''' candidates are 115200, 57600, 28800, 14400 and 7200, but only the first two exist in BRate,
    ''' so the rest fail without touching the port. From 38400 it tries 38400, 19200, 9600 and 4800.
    ''' </summary>
    Private Function changeBaudRate(Optional ByVal rate As String = "115200") As String

        Dim baud As Integer
        Dim success As Boolean = False
        baud = Convert.ToInt32(rate)

        While (baud >= 4800)
            'attempt to use target baud rate
            success = NegotiateBaudRate(rate)

            If success Then
                Exit While
            Else
                baud /= 2
                rate = Convert.ToString(baud)
            End If
        End While

        If success Then
            Return rate
        Else
            '-------------------------------------------
            'Using default Rate (19200) for this case
            '-------------------------------------------
            rate = "19200"
            ' The result of this last attempt is ignored and "19200" is returned either way.
            NegotiateBaudRate(rate)
        End If

        Return rate

    End Function

    Private Sub TrackBar1_Scroll(ByVal sender As System.Object, _
                                 ByVal e As System.EventArgs) _
                                 Handles TrackBar1.Scroll

        ' Snaps the slider to the nearest listed rate. For example, 30000 becomes 38400, and
        ' anything from 60000 up to 115199 becomes 115200.
        If (TrackBar1.Value >= 4800 And TrackBar1.Value < 7200) Then
            TrackBar1.Value = 4800

        ElseIf (TrackBar1.Value >= 7200 And TrackBar1.Value < 12000) Then
            TrackBar1.Value = 9600

        ElseIf TrackBar1.Value >= 12000 And TrackBar1.Value < 21600 Then
            TrackBar1.Value = 19200

        ElseIf TrackBar1.Value >= 21600 And TrackBar1.Value < 40800 Then
            TrackBar1.Value = 38400

        ElseIf TrackBar1.Value >= 40800 And TrackBar1.Value < 60000 Then
            TrackBar1.Value = 57600

        ElseIf (TrackBar1.Value >= 60000 And TrackBar1.Value < 115200) Then
            TrackBar1.Value = 115200

        End If

        ResetRate(TrackBar1.Value)

    End Sub

End Class
