' Lists the flights held in a data file and opens a selected flight's records in a grid on a
' separate frmData window. Loading the form calls CheckDataFile, which creates newDecomp, scans
' the file and fills lstFlights with one line per flight. Choosing a flight parses its list text
' for the ID, interval and date-time, then FillDatatoDataGridView reopens that flight through the
' same newDecomp, copies its header values into the private fields and builds the table. fileName
' must be set before the form loads, and CheckDataFile must run before btnLoad_Click because both
' rely on newDecomp.
Option Strict Off

Public Class frmDisplayFlights

  Public fileName As String
  Private user_id As String
  Private model_num As String
  Private sw_ver As String
  Private eng_unit As String
  Private oat_unit As String
  Private ff_unit As String

  Private Sub frmDisplayFlights_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
    Me.Text = "View file - """ & fileName & """"

    ' The file is scanned on every load, so each reopening of the form builds a fresh newDecomp.
    CheckDataFile(fileName)
  End Sub

  Public Sub CheckDataFile(ByVal fileName As String)
    Dim err_str As String
    Dim fltstring As String

    newDecomp = New Decomp
    newDecomp.SelectFile(fileName)
    ' An error is shown only when the state is -1 and an error text exists; otherwise scanning
    ' goes ahead.
    If newDecomp.Get_FltState = -1 Then
      err_str = newDecomp.Get_Err
      If err_str <> "" Then
        MessageBox.Show(err_str, "EzSave", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Exit Sub
      End If
    End If
    fltstring = newDecomp.ScanFile
    ' An empty scan with no error text still reaches DisplayFlights, which then adds nothing.
    If fltstring = "" Then
      err_str = newDecomp.Get_Err
      If err_str <> "" Then
        MessageBox.Show(err_str, "EzSave", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Exit Sub
      End If
    End If
    DisplayFlights(fltstring)
  End Sub

  'Display flights information in the first listbox
  Private Sub DisplayFlights(ByVal fltstring As String)
    Dim fltarr() As String
    Dim i As Integer

    fltarr = Split(fltstring, vbCrLf)
    For i = 0 To UBound(fltarr)
      ' VB treats Nothing as an empty string here, so blank lines, such as the one after a
      ' trailing CrLf, are skipped.
      If fltarr(i) <> Nothing Then
        Me.lstFlights.Items.Add(fltarr(i))
      End If
    Next
  End Sub

  Private Sub lstFlights_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstFlights.DoubleClick
    ' Double-clicking reuses the Load button path, which exits early when no item is selected.
    Me.btnLoad.PerformClick()
  End Sub

  Private Sub btnLoad_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLoad.Click
    Dim duration_str As String
    Dim flightDuration As String
    Dim flightInterval As String
    Dim flightID As Integer
    Dim flightStr As String
    Dim fltDateTime As String
    Dim newDataTable As DataTable

    If Me.lstFlights.SelectedItem Is Nothing Then
      Exit Sub
    End If

    flightStr = CType(Me.lstFlights.SelectedItem, String)
    flightID = FindFlightID(flightStr)
    flightInterval = FindFlightInterval(flightStr)
    fltDateTime = FindFlightDateTime(flightStr)

    newDataTable = New DataTable()

    ' An empty result comes only from a failed OpenFlight, so the data window opens only when the
    ' flight was read.
    duration_str = FillDatatoDataGridView(newDataTable, flightID)
    If duration_str <> "" Then
      With New frmData()
        .SetFltID = CStr(flightID)
        .SetUserID = user_id
        .SetModelNum = model_num
        .SetSwVersion = sw_ver
        .SetOatUnit = oat_unit
        .SetEngUnit = eng_unit
        .setFFUnit = ff_unit
        .SetDuration = duration_str
        .SetInterval = flightInterval
        .SetFltDateTime = fltDateTime

        .DataGridView1.DataSource = newDataTable
        .Show()
      End With
    End If
  End Sub

  'Computes the duration in hours between the first and last data records
  Private Function AccurateDuration( _
                                ByVal first_data_str As String, _
                                ByVal last_data_str As String) As String
    Try
      Dim time_str As String
      Dim first_date_time As DateTime
      Dim last_date_time As DateTime
      Dim time_span As TimeSpan
      Dim time_num As Double

      first_date_time = GetTime(first_data_str)
      last_date_time = GetTime(last_data_str)
      time_span = last_date_time.Subtract(first_date_time)
      ' A span of 1 day, 2 hours, 30 minutes and 0 seconds gives 24 + 2 + 0.5 + 0 = 26.50.
      time_num = time_span.Days * 24 + time_span.Hours + time_span.Minutes / 60 + _
                 time_span.Seconds / 3600

      time_str = Format(time_num, "#0.00")
      AccurateDuration = time_str
    Catch ex As Exception
      ' When a flight has only one data record, last_data_str is still empty, the conversion
      ' throws, and "-1" is returned.
      AccurateDuration = "-1"
    End Try
  End Function

  Private Function FillDatatoDataGridView( _
    ByRef dt As DataTable, _
    ByVal fltID As Integer _
  ) As String
    Dim data_str As String = ""
    Dim err_str As String
    Dim first_data_str As String = ""
    Dim last_data_str As String = ""
    Dim varname_arr() As String
    Dim varval_arr() As String
    Dim newcol As DataColumn
    Dim newrow As DataRow
    Dim duration As String
    Dim i, n As Integer
    Dim first_row As Boolean

    first_row = True

    ' This must run before the header getters below, which read values from the flight just
    ' opened.
    newDecomp.OpenFlight(fltID)
    err_str = newDecomp.Get_Err
    If newDecomp.Get_FltState = -1 Then
      MessageBox.Show(err_str, "EzSave", MessageBoxButtons.OK, MessageBoxIcon.Error)
      Return ""
    End If
    user_id = newDecomp.Get_AircraftID
    model_num = newDecomp.Get_Model
    sw_ver = VersionFormat(newDecomp.Get_SW_Version)
    eng_unit = newDecomp.Get_EngDeg
    oat_unit = newDecomp.Get_OATDeg
    ff_unit = newDecomp.GetFUnit

    ' Add column names from first data string since those follow the specs
    data_str = newDecomp.ReadRecord

    varname_arr = Split(data_str, ",")
    varval_arr = varname_arr
    n = UBound(varname_arr)
    For i = 0 To n
      newcol = New DataColumn()
      newcol.ColumnName = Trim(varname_arr(i))
      dt.Columns.Add(newcol)
    Next

    Try
      data_str = newDecomp.ReadRecord

      While data_str <> ""

        If first_row Then
          first_data_str = data_str
          first_row = False
        Else
          ' last_data_str is overwritten on each record after the first, so it ends as the final
          ' record.
          last_data_str = data_str
        End If
        ' Parse data string into comma-delimited values
        varval_arr = Split(data_str, ",")
        n = UBound(varval_arr)

        newrow = dt.NewRow()
        For i = 0 To n
          newrow(varname_arr(i)) = varval_arr(i)
        Next
        dt.Rows.Add(newrow)

        data_str = newDecomp.ReadRecord
      End While
    Catch ex As Exception
      MessageBox.Show(ex.Message, "EzTrends")
    End Try

    duration = AccurateDuration(first_data_str, last_data_str)
    Return duration
  End Function

  Private Function FindFlightDateTime(ByVal cur_str As String) As String
    Dim start_pos As Integer
    Dim first_str As String
    Dim datetime_str As String

    start_pos = cur_str.IndexOf("sec")
    ' Everything after the word "sec" is taken as the date-time, so "… sec 01/02 10:00" gives
    ' "01/02 10:00".
    first_str = cur_str.Substring(start_pos + 3)
    datetime_str = Trim(first_str)

    FindFlightDateTime = datetime_str
  End Function

  Private Function FindFlightInterval(ByVal cur_str As String) As String
    Dim start_pos As Integer
    Dim end_pos As Integer
    Dim interval_str As String
    Dim first_str As String
    Dim str_len As Integer

    start_pos = cur_str.IndexOf("Hours")
    end_pos = cur_str.IndexOf("sec")
    ' The 5 skips the word "Hours", so the interval is the trimmed text between "Hours" and "sec".
    str_len = end_pos - (start_pos + 5)
    first_str = cur_str.Substring(start_pos + 5, str_len)
    interval_str = Trim(first_str)

    FindFlightInterval = interval_str
  End Function

  Private Function FindFlightID(ByVal cur_str As String) As Integer
    Dim a As Integer
    Dim b As Integer
    Dim flight_str As String

    a = InStr(cur_str, "#")
    b = InStr(cur_str, "-")
    ' With no "#" or no "-", no value is assigned and the function returns the Integer default of
    ' 0.
    If Not a = 0 And Not b = 0 Then
      ' Takes the text between "#" and "-", so "#12-…" gives "12", which Val converts to 12.
      flight_str = Mid(cur_str, a + 1, b - a - 1)
      FindFlightID = CInt(Val(flight_str))
    End If
  End Function

  Private Function GetTime(ByVal data_str As String) As DateTime
    Dim sep_str() As String
    sep_str = data_str.Split(","c)
    ' The first comma-separated field of a record is taken as its timestamp.
    GetTime = CType(sep_str(0), DateTime)
  End Function

  'This function formats the version number to 0.00
  Private Function VersionFormat(ByVal version_str As String) As String
    Dim value As Double
    ' "250" becomes 2.50, and non-numeric text gives Val's 0, or "0.00".
    value = Val(version_str) * 0.01
    VersionFormat = Format(value, "#0.00")
  End Function

  Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
    Me.Close()
    ' Closing this window brings the main form back into view.
    frmMain.Show()
  End Sub

  Private Sub lstFlights_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstFlights.MouseMove
    ' Clearing TopMost lets other windows, such as an opened frmData, come in front of this one.
    Me.TopMost = False
  End Sub
End Class
