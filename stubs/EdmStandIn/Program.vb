Imports System.IO

''' <summary>
''' Stand-in for the EDM engine monitor (see Instrument.vb).
'''   EdmStandIn --out FILE [options] FLIGHT.csv ...   writes the memory dump of the flights to FILE.
'''   EdmStandIn --port DEVICE [options] FLIGHT.csv ... plays the instrument on that serial line.
''' </summary>
Module Program

    Function Main(ByVal args() As String) As Integer
        Dim edm As New Instrument
        Dim rest As List(Of String) = edm.Configure(args)

        If rest.Count = 2 AndAlso rest(0) = "--out" Then
            File.WriteAllBytes(rest(1), edm.Dump(0))
            Return 0
        ElseIf rest.Count = 2 AndAlso rest(0) = "--port" Then
            Call New SerialLine(edm, rest(1)).Run()
            Return 0
        End If
        Console.Error.WriteLine("usage: EdmStandIn --out FILE | --port DEVICE [--id ID] [--model N] [--vm1000] [--fixed-speed] [--version N] [--build N]" & _
                                " [--twin] [--engine-c] [--oat-c] [--fuel UNIT] FLIGHT.csv ...")
        Return 2
    End Function

End Module
