Imports VB_Demo.HVProbe
Imports System.IO
Imports System.Text

Public Class vb_demo

    ''' <summary>
    ''' Valid only while tmrLogSample.Enabled is True. It is closed but not cleared afterwards.
    ''' </summary>
    Dim LogStream As StreamWriter      'Log file output stream
    Dim LogStartTime As Date           'Datalog start time.

    'Called at form load. Initializes the HVProbe interface 
    Private Sub DemoFormLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim rc As Integer = 0       'Error or return code for HVProbe calls
        Dim probe_info = New PROBE_INFO   'Initialize PROBE_INFO structure

        '----- gather info from probe and decode it

        rc = HVP_OpenSystem()       'Init HVProbe, detect number of probes

        If rc < 0 Then FatalError(rc)  'Odd problem, take error exit

        'If probe count = 0 then no probes detected, inform user
        If rc = 0 Then
            lblProbeInfo.Text = "No probes detected"
            Exit Sub
        End If

        'At least one probe detected. Open it and gather information about it for display
        rc = HVP_OpenProbe(0)  'Open probe at index 0

        If rc < 0 Then
            ' HVP_ERR_CHECKSUM means invalid calibration and serial number. It only triggers a
            ' warning, and the probe is still queried and metered. Every other negative code exits
            ' through FatalError, so the MsgBox is reached only for HVP_ERR_CHECKSUM.
            If rc <> HVP_ERR_CHECKSUM Then FatalError(rc)
            MsgBox("HV probe is not calibrated", MsgBoxStyle.OkOnly, "Warning")
        End If

        rc = HVP_GetAttributes(0, probe_info)      'Query probe for product information

        If rc < 0 Then FatalError(rc)  'Unexpected, take error exit

        lblProbeInfo.Text = "Model " & probe_info.model.ToString &
            vbCrLf & "Serial number " & probe_info.serialnum.ToString &
            vbCrLf & "Firmware " & probe_info.firmware_info

        'User interface adjustments
        grpDataLogging.Enabled = True
        tmrUpdateDisplay.Enabled = True
        ' Index 0 is "Seconds". OpenLog treats any index other than 0 as minutes, so a selection
        ' must exist before logging.
        cmbLogTimeUnits.SelectedIndex = 0

    End Sub

    'Called as form closes; shuts down timer and probe channel.
    Private Sub DemoFormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        'If a datalog is open, close it so logged data can be read
        If tmrLogSample.Enabled Then
            ' The log is closed before HVP_CloseSystem so its final lines are written while the
            ' form is still alive.
            CloseLog("Logging halted due to application shutdown")
        End If

        'Disable display and metering timers
        tmrUpdateDisplay.Enabled = False

        'Close the system now that user interface activity has ceased
        HVP_CloseSystem()

    End Sub

    'Timer tick event - handler for display update. In this example, we just update the DC probe voltage.
    Private Sub UpdateDisplay_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrUpdateDisplay.Tick
        Dim rc As Integer = 0           'Error or return code for HVProbe calls
        Dim meter_data = New METER_DATA      'Initialize METER_DATA structure

        rc = HVP_GetMeters(0, meter_data)   'Get DC and AC volts from probe at index 0

        If rc < 0 Then FatalError(rc)

        ' One decimal place, e.g. 1234.56 shows as "1234.6".
        lblProbeData.Text = Format(meter_data.meter_dc, "####0.0")   'DC voltage display only

    End Sub

    'Fatal error
    Private Sub FatalError(ByVal errcode As Integer)
        Dim errorstring As String

        'Convert error code to text.
        Select Case errcode
            Case HVP_ERR_DEVICE_MALLOC
                errorstring = "Insufficient memory"
            Case HVP_ERR_DEVICE_OPEN
                errorstring = "Can't read device info"
            Case HVP_ERR_READ_OPEN
                errorstring = "Can't open device for reading"
            Case HVP_ERR_WRITE_OPEN
                errorstring = "Can't open device for writing"
            Case HVP_ERR_READ
                errorstring = "Can't read device"
            Case HVP_ERR_WRITE
                errorstring = "Can't write device"
            Case HVP_ERR_PROBE_ID
                errorstring = "Invalid probe number"
            Case HVP_ERR_CHECKSUM
                errorstring = "Invalid calibration and serial number"
            Case HVP_ERR_PROBE_CLOSED
                errorstring = "Probe is not open"
            Case HVP_ERR_DEVICE_PARAM
                errorstring = "Unexpected device parameter"
            Case Else
                errorstring = errcode.ToString
        End Select

        ' WinForms timers keep ticking while the modal MsgBox below is open. Stopping the display
        ' timer first prevents repeated ticks from re-entering FatalError.
        tmrUpdateDisplay.Enabled = False

        ' The log stream is open only while tmrLogSample is enabled, so this flag is the test for
        ' an open log.
        If tmrLogSample.Enabled Then CloseLog("Logging halted due to error (" & errorstring & ")")

        MsgBox("Error: " & errorstring, MsgBoxStyle.OkOnly, "HV Probe Error")
        lblProbeInfo.Text = "Error: " & errcode.ToString

        'For this demo, error exit is to close immediately
        Environment.Exit(0)

    End Sub

    'Close a datalog
    Private Sub CloseLog(ByVal Reason As String)

        'Write the logging termination reason to the file, close it for reading
        If tmrLogSample.Enabled Then
            ' The guard stops a second CloseLog call from writing to a closed or never-opened
            ' stream. The UI reset below runs either way.
            LogStream.Write(Reason & vbCrLf)
            LogStream.Flush()
            LogStream.Close()
            ' Disabled after closing so no queued LogSample tick writes to the closed stream.
            tmrLogSample.Enabled = False
        End If

        'Logging interaction for the user
        btnStopLog.Enabled = False
        lblLogFilename.Text = "Click to select log file and start logging"
        pnlLogConfig.Enabled = True

    End Sub

    'Open a log file for writing
    Private Sub OpenLog(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblLogFilename.Click
        Dim sfd As New SaveFileDialog  'Dialog box to query user for log file name

        'Initialize the file save dialog, run to query user 
        sfd.Title = "Select Data Logger Output File"
        sfd.Filter = "txt files (*.txt)|*.txt|All files (*.*)|*.*"  'txt files or all files can be selected
        sfd.FilterIndex = 2
        sfd.OverwritePrompt = True 'Warn if file exists
        sfd.RestoreDirectory = True 'Return to last directory used
        If sfd.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' False truncates an existing file. The overwrite prompt above has already warned the
            ' user.
            LogStream = New StreamWriter(sfd.FileName, False, System.Text.Encoding.ASCII) 'Open the log file for writing

            'Log opening message
            LogStream.Write("RENDAREN High Voltage Probe Log File " & DateTime.Now & vbCrLf)
            LogStream.Write("Format: ElapsedSeconds, Volts" & vbCrLf)
            ' Elapsed seconds in each sample are measured from here, after the header is written.
            LogStartTime = DateTime.Now

            pnlLogConfig.Enabled = False
            btnStopLog.Enabled = True
            lblLogFilename.Text = sfd.FileName

            'Set sampling clock time, enable clock
            tmrLogSample.Interval = (updnLogInterval.Value * IIf(cmbLogTimeUnits.SelectedIndex = 0, 1000, 60000))
            ' Example: 5 with "Minutes" gives 5 * 60000 = 300000 ms. The largest setting, 59
            ' minutes, is 3540000 ms. The first sample comes one interval after start.
            tmrLogSample.Enabled = True
        End If

    End Sub

    'This function is called when the user presses the "stop data logging" button
    Private Sub StopLogging(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStopLog.Click
        CloseLog("Logging halted by operator")
    End Sub

    ''' <summary>
    ''' Example line: 90.04 s and 1234.567 V are written as "90.0, 1234.57".
    ''' </summary>
    Private Sub LogSample(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrLogSample.Tick
        Dim rc As Integer = 0           'Error or return code for HVProbe calls
        Dim meter_data = New METER_DATA      'Initialize METER_DATA structure

        rc = HVP_GetMeters(0, meter_data)   'Get DC and AC volts from probe at index 0

        If rc < 0 Then FatalError(rc)

        'Log the voltage
        LogStream.Write(Format((DateTime.Now - LogStartTime).TotalSeconds, "##########0.0") & ", " & Format(meter_data.meter_dc, "####0.00") & vbCrLf)

    End Sub

End Class
