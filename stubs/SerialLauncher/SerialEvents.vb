Imports System.ComponentModel
Imports System.IO.Ports
Imports System.Reflection
Imports System.Threading

''' <summary>
''' Stand-in for the serial event thread of the .NET Framework: while bytes wait in an open
''' SerialPort of an open form, it raises that port's DataReceived on a worker thread. Each handler
''' is called while bytes still wait, as on Windows, where a handler that finds none reads nothing.
''' </summary>
Public Class SerialEvents
    Inherits MarshalByRefObject

    Private Shared ReadOnly EventKey As FieldInfo = GetType(SerialPort).GetField("data_received", BindingFlags.NonPublic Or BindingFlags.Instance)
    Private Shared ReadOnly EventsProperty As PropertyInfo = GetType(Component).GetProperty("Events", BindingFlags.NonPublic Or BindingFlags.Instance)
    Private Shared ReadOnly Chars As SerialDataReceivedEventArgs = CType(Activator.CreateInstance(GetType(SerialDataReceivedEventArgs), _
        BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Object() {SerialData.Chars}, Nothing), SerialDataReceivedEventArgs)

    ''' <summary>Starts the worker thread in this application domain.</summary>
    Public Sub Start()
        Dim worker As New Thread(AddressOf Watch) With {.IsBackground = True, .Name = "Serial events"}
        worker.Start()
    End Sub

    Private Sub Watch()
        Do
            Try
                For Each port As SerialPort In OpenPorts()
                    Dim handlers As SerialDataReceivedEventHandler = CType(CType(EventsProperty.GetValue(port), EventHandlerList)(EventKey.GetValue(port)), SerialDataReceivedEventHandler)
                    If handlers Is Nothing Then Continue For
                    For Each handler As SerialDataReceivedEventHandler In handlers.GetInvocationList()
                        If port.IsOpen AndAlso port.BytesToRead > 0 Then handler(port, Chars)
                    Next
                Next
            Catch ex As Exception
                ' A form or port closed while it was looked at: look again.
            End Try
            Thread.Sleep(20)
        Loop
    End Sub

    Private Shared Function OpenPorts() As List(Of SerialPort)
        Dim ports As New List(Of SerialPort)
        For Each form As Form In Application.OpenForms.Cast(Of Form)().ToList()
            For Each field As FieldInfo In form.GetType().GetFields(BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
                Dim port As SerialPort = TryCast(field.GetValue(form), SerialPort)
                If port IsNot Nothing AndAlso port.IsOpen Then ports.Add(port)
            Next
        Next
        Return ports
    End Function

End Class
