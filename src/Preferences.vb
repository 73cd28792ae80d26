''' <summary>
''' Serializable settings holding port, baud rate and data folder defaults.
''' </summary>
<Serializable()> _
Public Class Preferences

    Public portName As String = "COM1"
    Public baudRate As String = "19200"
    ''' <summary>
    ''' Defaults to a Data subfolder of the application's startup directory.
    ''' </summary>
    Public dataFolder As String = System.IO.Path.Combine(System.Windows.Forms.Application.StartupPath, "Data")

End Class
