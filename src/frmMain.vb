' Lets the user pick a data folder, open a flight file for display, or start a download, and
' routes control to the matching form. The data folder path lives in the shared folderString,
' which is loaded at startup from DataFolder.CFG beside the executable and rewritten whenever the
' user picks a new folder. A file path on the command line skips the menu: the main form hides and
' reappears when the display form closes.
Imports System.IO

Public Class frmMain

    Private Sub GetDataFolder()
        'NOTE: The variable, folderString, is declared in the module as Public folderString as String
        Dim filename As String
        Dim fNum As Integer

        ' The config file holds one line with the folder path; only that first line is read.
        filename = Path.Combine(Application.StartupPath, "DataFolder.CFG")
        If File.Exists(filename) Then
            fNum = FreeFile()
            FileOpen(fNum, filename, OpenMode.Input, OpenAccess.Read)
            folderString = LineInput(fNum)
            ' FileClose with no arguments closes every file opened through FreeFile, not just
            ' fNum.
            FileClose()
        Else
            ' With no config file, the default is a Data subfolder beside the executable, created
            ' if absent.
            folderString = Path.Combine(Application.StartupPath, "Data")
            If Not Directory.Exists(folderString) Then
                Directory.CreateDirectory(folderString)
            End If
        End If
    End Sub

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim fvi As FileVersionInfo
        Dim cmdLine() As String

        fvi = FileVersionInfo.GetVersionInfo(Application.ExecutablePath)
        lblVersion.Text = "Version " & fvi.FileMajorPart.ToString & "." & fvi.FileMinorPart.ToString & "." & _
            fvi.FileBuildPart.ToString

        ' This must run before any dialog, since they read folderString as their starting folder.
        GetDataFolder()

        cmdLine = Environment.GetCommandLineArgs()
        ' Index 0 of GetCommandLineArgs is the program itself, so index 1 is the first real
        ' argument, taken as the flight file to display.
        If cmdLine.Length > 1 Then
            frmDspFlt = New frmDisplayFlights
            frmDspFlt.fileName = cmdLine(1)
            Me.Hide()
            ' DisplayMain brings the hidden main form back once the display form closes.
            AddHandler frmDspFlt.Closed, AddressOf DisplayMain
            frmDspFlt.TopMost = True
            frmDspFlt.Show()
        End If
    End Sub

    Private Sub DisplayMain(ByVal sender As Object, ByVal e As System.EventArgs)
        'NOTE: The variable, frmDspFlt, is declared in the module as Public frmDspFlt as frmDisplayFlights
        Me.BringToFront()
        Me.Show()
    End Sub

    ''' <summary>
    ''' End stops the process at once, so form closing events do not run.
    ''' </summary>
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        End
    End Sub

    Private Sub btnChangeFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChangeFolder.Click
        Dim fileNo As Integer
        Dim filename As String
        Dim frmFB As New FolderBrowserDialog

        frmFB.Description = "Current Data Folder is: " & Chr(34) & folderString & Chr(34)
        frmFB.SelectedPath = folderString
        If frmFB.ShowDialog = Windows.Forms.DialogResult.OK Then
            folderString = frmFB.SelectedPath
            fileNo = FreeFile()
            filename = Path.Combine(Application.StartupPath, "DataFolder.CFG")
            ' OpenMode.Output truncates the file, so it keeps only the newest folder as its single
            ' line.
            FileOpen(fileNo, filename, OpenMode.Output)
            PrintLine(fileNo, folderString)
            FileClose(fileNo)
        End If
    End Sub

    Private Sub btnDecompress_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDecompress.Click
        Dim fileName As String
        Dim frmOF As New OpenFileDialog

        frmOF.InitialDirectory = folderString
        frmOF.Filter = "TELVERIA Files (*.TELVERIA)|*.TELVERIA|DAT Files (*.DAT)|*.DAT"
        If frmOF.ShowDialog = Windows.Forms.DialogResult.OK Then
            fileName = frmOF.FileName
            frmDspFlt = New frmDisplayFlights
            frmDspFlt.fileName = fileName
            frmDspFlt.Show()
            Me.Hide()
        End If
    End Sub

    Private Sub btnDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDownload.Click
        Me.Hide()
        frmPortSetting = New frmPort
        frmPortSetting.CheckPort()
    End Sub

    Private Sub callDownload()
        Dim pIPath As String
        Dim pICmdLn As String

        pIPath = Path.Combine(Application.StartupPath, "Download.exe")
        ' Download.exe receives one argument of the form /C= followed by the full path of
        ' EzSave.exe beside the executable.
        pICmdLn = "/C=" + Path.Combine(Application.StartupPath, "EzSave.exe")
        Try
            System.Diagnostics.Process.Start(pIPath, pICmdLn)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "EzSave")
        End Try
        End
    End Sub
End Class
