''' <summary>
''' Shows one flight: the values frmDisplayFlights gives it on labels, and its readings in
''' DataGridView1, a row per reading and a column per recorded channel.
''' </summary>
Public Class frmData

    ''' <summary>
    ''' Each Set property only writes its label: a fixed prefix, then value joined with &amp;, so a
    ''' number or date appears as its default string and Nothing leaves just the prefix.
    ''' LoadShowsTheFlightsValuesAndReadings compares these texts exactly, so changing a prefix
    ''' breaks that test.
    ''' </summary>
    Public WriteOnly Property SetFltID() As Object
        Set(ByVal value As Object)
            lblFltID.Text = "Flight #" & value
        End Set
    End Property

    Public WriteOnly Property SetUserID() As Object
        Set(ByVal value As Object)
            lblUserID.Text = "Aircraft ID: " & value
        End Set
    End Property

    Public WriteOnly Property SetModelNum() As Object
        Set(ByVal value As Object)
            lblModelNum.Text = "Model: " & value
        End Set
    End Property

    Public WriteOnly Property SetSwVersion() As Object
        Set(ByVal value As Object)
            lblSwVersion.Text = "Software version: " & value
        End Set
    End Property

    Public WriteOnly Property SetFltDateTime() As Object
        Set(ByVal value As Object)
            lblFltDateTime.Text = "Date and time: " & value
        End Set
    End Property

    ''' <summary>
    ''' value is put in unrounded; the tests pass text such as "0.01", giving "Duration: 0.01
    ''' hours".
    ''' </summary>
    Public WriteOnly Property SetDuration() As Object
        Set(ByVal value As Object)
            lblDuration.Text = "Duration: " & value & " hours"
        End Set
    End Property

    Public WriteOnly Property SetInterval() As Object
        Set(ByVal value As Object)
            lblInterval.Text = "Interval: " & value & " sec"
        End Set
    End Property

    ''' <summary>
    ''' The tests expect value to be "C" or "F", so the label reads, for example, "Engine
    ''' temperatures: °C".
    ''' </summary>
    Public WriteOnly Property SetEngUnit() As Object
        Set(ByVal value As Object)
            lblEngUnit.Text = "Engine temperatures: °" & value
        End Set
    End Property

    Public WriteOnly Property SetOatUnit() As Object
        Set(ByVal value As Object)
            lblOatUnit.Text = "Outside air temperature: °" & value
        End Set
    End Property

    ''' <summary>
    ''' The tests expect a unit name such as GALLON or LITER here.
    ''' </summary>
    Public WriteOnly Property setFFUnit() As Object
        Set(ByVal value As Object)
            lblFFUnit.Text = "Fuel unit: " & value
        End Set
    End Property

End Class
