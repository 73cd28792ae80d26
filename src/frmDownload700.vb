Imports System.IO
Imports System.IO.Ports

Public Class frmDownload700
    Dim portName As String
    Public WriteOnly Property SetPortName()
        Set(ByVal Value)
            portName = Value
        End Set
    End Property

    Dim baudRate As String
    Public WriteOnly Property SetBaudRate()
        Set(ByVal Value)
            baudRate = Value
        End Set
    End Property

    Const EndString As String = "$E,4*5D"
    Dim byteCount As Long
    Dim numThousand As Integer = 1
    Dim dataString As String = Nothing
    Dim dataFile As FileStream
    Dim dataBinaryWriter As BinaryWriter
    Dim jpiFile As String = IO.Path.Combine(Application.StartupPath, "data.jpi")
    Dim filePath As String = Nothing
    Dim doneTransfer As Boolean = False

    Private Sub frmDownload700_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If SerialPort1.IsOpen Then
            SerialPort1.Close()
        End If
        If dataFile IsNot Nothing Then dataFile.Close()
    End Sub

    Private Sub frmDownload700_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' display the comport name and baud rate on form title bar
        Me.Text = "Prot Name: " & portName & " - Baud Rate: " & baudRate

        txtDataFolder.Text = folderString

        With SerialPort1
            .PortName = portName
            .BaudRate = baudRate
            .Parity = Parity.None
            .StopBits = StopBits.One
            .DataBits = 8
            .ReadTimeout = 10000

            AddHandler SerialPort1.DataReceived, AddressOf comport_DataReceived

        End With


    End Sub

    Private Sub btnback_Click(sender As Object, e As EventArgs)
        Me.Close()
        frmPortSetting.Show()
    End Sub

    Private Sub btnBacktoMain_Click(sender As Object, e As EventArgs) Handles btnBacktoMain.Click
        Me.Close()
        frmPortSetting.Close()
        frmMain.Show()
    End Sub

    ''' <summary>
    ''' FileMode.Create recreates data.jpi on every start, replacing any earlier unsaved download.
    ''' </summary>
    Private Sub btnStart_Click(sender As Object, e As EventArgs) Handles btnStart.Click
        pnlDataFolder.Visible = False

        lstStatus.Location = New Point(12, 211)
        lstStatus.Size = New System.Drawing.Size(526, 178)
        lstStatus.Visible = True
        btnCancel.Visible = True
        btnStart.Enabled = False

        ' open the FileStream and BinaryWriter to save received data
        dataFile = New FileStream(jpiFile, FileMode.Create, FileAccess.Write)
        dataBinaryWriter = New BinaryWriter(dataFile)

        ' Open the serial port
        Try
            SerialPort1.Open()
        Catch ex As Exception
            dataFile.Close()
            MessageBox.Show(ex.Message, "EzSave")
            Exit Sub
        End Try
        ' Bytes left in the port buffers from before Start would otherwise end up at the head of
        ' the file.
        SerialPort1.DiscardOutBuffer()
        SerialPort1.DiscardInBuffer()
        Timer1.Enabled = True

        Application.DoEvents()

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        CloseSaveDataFile()

        ' go to data processing form
        If filePath <> Nothing Then
            OpenDecompress()

        Else
            ' go back to the mainform 
            frmMain.Show()
        End If

        Me.Close()
        frmPortSetting.Close()
    End Sub

    ''' <summary>
    ''' Runs on the serial port's worker thread, so the list box is updated through BeginInvoke and
    ''' completion is only signalled through doneTransfer, which Timer1 polls on the UI thread.
    ''' </summary>
    Private Sub comport_DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs)

        Try
            'This method will be called when there is data waiting in the port's buffer
            'to get data from the comport, just read from the port.
            Dim byteReceivedLength As Integer = SerialPort1.BytesToRead

            'read a whole buffer
            Dim byteReceivedBuffer(byteReceivedLength - 1) As Byte

            SerialPort1.Read(byteReceivedBuffer, 0, byteReceivedLength)

            For i As Integer = 0 To byteReceivedLength - 1

                ' save/write data received into the file and FileStream
                dataFile.WriteByte(byteReceivedBuffer(i))
            Next

            ' tally the number of bytes downloaded/received
            byteCount += byteReceivedLength

            ' To modify the UI, invokes a delegate to update
            lstStatus.BeginInvoke(New MethodInvoker(AddressOf DisplayBytes))

            ' The decoded text is used only to look for EndString; the file receives the raw
            ' bytes.
            Dim byteCharString As String = System.Text.Encoding.UTF8.GetString(byteReceivedBuffer)

            ' accumulate the received text until the end string appears
            ' That can be a criteria to stop receiving data and get out
            dataString += byteCharString
            ' The whole download is kept in dataString, so an end marker split across two reads is
            ' still found.
            If dataString.IndexOf(EndString) <> -1 Then
                doneTransfer = True
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "EzSave")
            ' A read or write error also ends the transfer, so the tick handler closes and files
            ' whatever was received so far.
            doneTransfer = True
        End Try

    End Sub

    Private Sub DisplayBytes()
        Dim thousand As Long
        thousand = numThousand * 1000
        ' At most one line is added per call, so the list can lag behind; with byteCount at 2500
        ' and numThousand at 1, this call shows 1000 and the next shows 2000.
        If byteCount >= thousand Then
            lstStatus.Items.Add(CStr(thousand) & " bytes received.")
            numThousand += 1
        End If

    End Sub

    ''' <summary>
    ''' Closing the file and the form happens here, on the UI thread.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        If doneTransfer Then
            Timer1.Enabled = False

            CloseSaveDataFile()

            ' go to data processing form
            If filePath <> Nothing Then
                OpenDecompress()

            Else
                ' go back to the mainform 
                frmMain.Show()
            End If

            Me.Close()

        End If
    End Sub

    Private Sub CloseSaveDataFile()

        ' close the port first, so that no more bytes are written to the closed FileStream
        If SerialPort1.IsOpen Then SerialPort1.Close()
        ' close FileStream
        dataFile.Close()
        dataBinaryWriter.Close()


        ' save the "data.jpi" file into the data folder "foldername"
        filePath = SaveDataFile(jpiFile)

    End Sub

    Private Sub OpenDecompress()
        ' Open the saved data file in the flight display form
        frmDspFlt = New frmDisplayFlights()
        frmDspFlt.fileName = filePath
        frmDspFlt.Show()

    End Sub

End Class
