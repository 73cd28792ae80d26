' Finds which serial port has an instrument attached, then sends the user either to a fast
' download form or to a manual port and baud panel. CheckPort lists the ports into cbPort and
' calls CheckInstrument on each one until a port answers. CheckInstrument fills the
' instrumentType, instrumentVersion and instrumentBuild fields and the module-level isEDM flag,
' and CheckPort passes these on to the download form. When no port answers, the saved port and
' 19200 baud are preselected and this form is shown. btnContinue_Click then starts the slower
' download with those settings and saves the chosen port.
Imports System
Imports System.IO.Ports
Imports System.Threading
Public Class frmPort
    Inherits System.Windows.Forms.Form

    Dim portName() As String
    Dim workPort As String = Nothing
    Dim instrumentVersion As String = Nothing
    Dim instrumentBuild As String = Nothing
    Dim instrumentType As String
    Dim prefer As New Pref

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
        My.Forms.frmMain.Show()
    End Sub

    Public Sub CheckPort()
        Dim i As Integer
        Dim isFound As Boolean = False
        Me.Cursor = Cursors.WaitCursor

        portName = SerialPort.GetPortNames
        If (portName.Length > 0) Then
            For i = 0 To portName.Length - 1
                ' Ports are added as they are probed, so after a successful detection the list
                ' stops at the port that answered.
                cbPort.Items.Add(portName(i))
                'CheckEDM before select
                isFound = CheckInstrument(portName(i))
                If (isFound = True) Then
                    workPort = portName(i)
                    Exit For
                End If
            Next
        End If

        If isFound = False Then ' No Instrument is found
            workPort = prefer.GetPrefs.portName
            ' The first port is the default, and the saved port replaces it only if it is still
            ' present. Example: with ports COM1 and COM3, a saved COM3 selects COM3, but a saved
            ' COM5 leaves COM1.
            If (portName.Length > 0) Then
                cbPort.Text = portName(0)
            End If
            For i = 0 To portName.Length - 1
                If (portName(i) = workPort) Then
                    cbPort.Text = workPort
                End If
            Next

            cbBaudRate.Text = "19200"
            DisplayResult()
            instrumentType = Instrument_Type.EDM700
            gbSet.Visible = True
            Me.Show()
        Else 'The instrument is found. Must read Operation System and Version
            Dim frmDownload900 As New frmDownload900

            ' The type here comes from the version reply that CheckInstrument parsed.
            Select Case instrumentType
                Case Instrument_Type.EDM900
                    frmDownload900.picEDM900.Visible = True
                    frmDownload900.picVM.Visible = False

                Case Instrument_Type.VM1000
                    frmDownload900.picEDM900.Visible = False
                    frmDownload900.picVM.Visible = True

            End Select
            frmDownload900.SetPortName = workPort
            frmDownload900.SetBaudRate = "115200"
            frmDownload900.settype = instrumentType
            frmDownload900.SetVersion = instrumentVersion
            frmDownload900.setbuild = instrumentBuild
            frmDownload900.TrackBar1.Value = "115200"
            frmDownload900.lblBaud.Text = "115200"
            frmDownload900.Show()
            Me.Close()

        End If
        Me.Cursor = Cursors.Default
    End Sub
    Private Function CheckInstrument(ByVal port As String) As Boolean
        Dim temp() As String
        Dim result As String
        Dim detectedEDM As Boolean = False

        ' isEDM is reset to True before every probe, and only a reply that identifies a VM clears
        ' it.
        isEDM = True
        If (SerialPort1.IsOpen = True) Then
            SerialPort1.Close()
        End If

        Try
            'Find the right port
            SerialPort1.PortName = port
            SerialPort1.BaudRate = "19200"
            SerialPort1.Open()
            SerialPort1.DiscardInBuffer()
            SerialPort1.DiscardOutBuffer()
            ' A bare carriage return is sent, and any reply containing "?" counts as an instrument
            ' being present.
            SerialPort1.Write(vbCr)
            Thread.Sleep(100)

            result = SerialPort1.ReadExisting()
            If (result.IndexOf("?") <> -1) Then
                detectedEDM = True
                SerialPort1.Write("$V" & vbCr)
                ' The two-second wait gives the full version reply time to arrive before
                ' ReadExisting takes whatever is buffered.
                Thread.Sleep(2000)
                result = SerialPort1.ReadExisting()
                ' The reply is split on spaces. If the first token contains "VM", tokens 1 and 2
                ' give the version and build. Otherwise tokens 1 and 3 do.
                temp = result.Split(" ")
                If (temp(0).IndexOf("VM") <> -1) Then 'VM1000C detected
                    instrumentType = Instrument_Type.VM1000
                    instrumentVersion = Trim(temp(1))
                    instrumentBuild = Trim(temp(2))
                    isEDM = False
                Else
                    instrumentType = Instrument_Type.EDM900
                    instrumentVersion = Trim(temp(1))
                    instrumentBuild = Trim(temp(3))
                End If
            Else
                detectedEDM = False
                instrumentType = Instrument_Type.EDM700 'it could be a VM1000 when bought from OverHaul facility
            End If


        Catch ex As Exception

        End Try
        ' The port is closed after every probe, including when the empty Catch swallows an error,
        ' so the next probe or the download form can open it.
        SerialPort1.Close()
        Return detectedEDM

    End Function
    Private Sub cbPort_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbPort.SelectedIndexChanged

        DisplayResult()

    End Sub
    Private Sub cbBaudRate_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbBaudRate.SelectedIndexChanged

        DisplayResult()

    End Sub

    Private Sub DisplayResult()
        txtResult.Text = "Data will download on " & cbPort.Text & " with baud rate " & cbBaudRate.Text
    End Sub

    Private Sub btnContinue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnContinue.Click
        Dim frmDownload As New frmDownload700
        frmDownload.SetPortName = Me.cbPort.Text
        frmDownload.SetBaudRate = Me.cbBaudRate.Text
        frmDownload.Show()
        Me.Hide()

        ' The chosen port is saved only here, and CheckPort preselects it next time if no
        ' instrument answers.
        prefer.GetPrefs.portName = Me.cbPort.Text
        prefer.Save()

    End Sub

    Private Sub btnBacktoMain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
        My.Forms.frmMain.Show()
    End Sub

End Class
