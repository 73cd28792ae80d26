Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

''' <summary>
''' Holds the user's Preferences and keeps them in Preferences.CFG beside the program, as
''' DataFolder.CFG is kept.
''' </summary>
Public Class Pref

    Private prefs As Preferences
    Private ReadOnly fileName As String = Path.Combine(Application.StartupPath, "Preferences.CFG")

    ''' <summary>
    ''' The Preferences held, read from the file the first time; defaults when there is no file.
    ''' </summary>
    Public Function GetPrefs() As Preferences
        If prefs Is Nothing Then
            If File.Exists(fileName) Then
                Using stream As New FileStream(fileName, FileMode.Open, FileAccess.Read)
                    prefs = CType(New BinaryFormatter().Deserialize(stream), Preferences)
                End Using
            Else
                prefs = New Preferences
            End If
        End If
        Return prefs
    End Function

    Public Sub Save()
        Dim formatter As New BinaryFormatter
        Using stream As New FileStream(fileName, FileMode.Create, FileAccess.Write)
            formatter.Serialize(stream, GetPrefs())
        End Using
    End Sub

End Class
