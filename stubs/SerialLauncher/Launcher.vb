Imports System.IO

''' <summary>
''' Stand-in for the serial events of the .NET Framework on Windows, which Mono's SerialPort never
''' raises. It runs EzSave.exe, found beside it, in an application domain of its own (so that
''' Application.StartupPath, ExecutablePath and the version label stay those of EzSave.exe), with
''' SerialEvents raising DataReceived there. Its arguments go to EzSave as its own.
''' </summary>
Module Launcher

    Function Main(ByVal args() As String) As Integer
        Dim exe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "EzSave.exe")
        Dim domain As AppDomain = AppDomain.CreateDomain("EzSave")
        Dim events As SerialEvents = CType(domain.CreateInstanceFromAndUnwrap(GetType(SerialEvents).Assembly.Location, _
                                                                             GetType(SerialEvents).FullName), SerialEvents)
        events.Start()
        Return domain.ExecuteAssembly(exe, args)
    End Function

End Module
