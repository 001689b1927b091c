Imports System.Text.RegularExpressions

''' <summary>
''' Each test starts vb_demo with its probe described in a temporary text file, and Dispose closes
''' any window still open and deletes both files.
''' </summary>
Public Class ProbeWindowTests
    Implements IDisposable

    ''' <summary>
    ''' One calibrated probe; tests vary only the "open" line (-8 brings the calibration warning)
    ''' and the "dc" reading.
    ''' </summary>
    Const OneProbe = "probes 1" & vbLf & "open 0" & vbLf & "model 3000" & vbLf & "serial 123456" & vbLf &
        "firmware 2.1.0 calibrated" & vbLf & "dc 1234.56" & vbLf

    ReadOnly ProbeFile As String = Path.GetTempFileName()
    ''' <summary>
    ''' Only a new path; unlike ProbeFile, no file is created for it.
    ''' </summary>
    ReadOnly LogFile As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".txt")
    Dim Window As vb_demo

    ''' <summary>Starts the main window with the probe that the stand-in driver reads from text.</summary>
    Private Sub Start(ByVal probe As String)
        File.WriteAllText(ProbeFile, probe)
        Environment.SetEnvironmentVariable("HVPROBE_STUB", ProbeFile)
        Window = New vb_demo()
        Window.Show()
    End Sub

    ''' <summary>Clicks the file label and chooses LogFile in the save dialog.</summary>
    Private Sub StartLog()
        ' Answer must be armed first, since the save dialog is modal and Click returns only after
        ' it closes. The fill types LogFile into the dialog's editable combo box before Save is
        ' clicked.
        Answer("Save", Sub(box) Desktop.Controls(box).OfType(Of ComboBox).
            First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = LogFile)
        Click(Window.lblLogFilename)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not Window.IsDisposed Then Window.Close()
        File.Delete(ProbeFile)
        File.Delete(LogFile)
    End Sub

    <Fact>
    Public Sub StartWithOneProbeShowsItsInfoAndEnablesLogging()
        Start(OneProbe)
        Assert.Equal("Model 3000" & vbCrLf & "Serial number 123456" & vbCrLf & "Firmware 2.1.0 calibrated", Window.lblProbeInfo.Text)
        Assert.True(Window.grpDataLogging.Enabled)
        Assert.Equal("Seconds", Window.cmbLogTimeUnits.Text)
    End Sub

    <Fact>
    Public Sub StartWithNoProbeLeavesLoggingDisabled()
        Start("")
        Assert.Equal("No probes detected", Window.lblProbeInfo.Text)
        Assert.False(Window.grpDataLogging.Enabled)
    End Sub

    <Fact>
    Public Sub UncalibratedProbeIsWarnedOfThenShownAndMetered()
        ' Armed before Start because the warning box appears while the window starts.
        Dim warning = Answer("OK")
        Start(OneProbe.Replace("open 0", "open -8"))
        Assert.Equal({"Warning", "HV probe is not calibrated"}, warning)
        Assert.StartsWith("Model 3000", Window.lblProbeInfo.Text)
        ' The reading arrives after startup, so the test waits; 1234.56 shows with one decimal as
        ' 1234.6.
        Assert.True(WaitFor(Function() Window.lblProbeData.Text = "1234.6"))
    End Sub

    <Fact>
    Public Sub LiveDisplayFollowsTheProbe()
        Start(OneProbe)
        Assert.True(WaitFor(Function() Window.lblProbeData.Text = "1234.6"))
        ' Rewriting the file changes the next reading, and 42 shows as 42.0.
        File.WriteAllText(ProbeFile, OneProbe.Replace("dc 1234.56", "dc 42"))
        Assert.True(WaitFor(Function() Window.lblProbeData.Text = "42.0"))
    End Sub

    <Fact>
    Public Sub DataLogSamplesUntilTheOperatorStopsIt()
        Start(OneProbe)
        StartLog()
        Assert.Equal(LogFile, Window.lblLogFilename.Text)
        Assert.False(Window.pnlLogConfig.Enabled)
        ' With the default one-second interval, 2.5 seconds gives samples near 1 and 2 seconds.
        ' That makes five lines: two header lines, two samples and the halt line.
        Dim twoSamples = DateTime.Now.AddSeconds(2.5)
        WaitFor(Function() DateTime.Now > twoSamples)
        Window.btnStopLog.PerformClick()
        Dim lines = File.ReadAllLines(LogFile)
        Assert.StartsWith("RENDAREN High Voltage Probe Log File ", lines(0))
        Assert.Equal("Format: ElapsedSeconds, Volts", lines(1))
        Assert.Equal(5, lines.Length)
        Assert.Matches("^1\.\d, 1234\.56$", lines(2))
        Assert.Matches("^2\.\d, 1234\.56$", lines(3))
        Assert.Equal("Logging halted by operator", lines.Last())
        Assert.True(Window.pnlLogConfig.Enabled)
        Assert.False(Window.btnStopLog.Enabled)
    End Sub

    <Fact>
    Public Sub ClosingWhileLoggingInMinutesEndsTheLog()
        Start(OneProbe)
        ' An interval of 2 in minutes, index 1, gives 2 × 60 × 1000 = 120000 ms, as asserted
        ' below.
        Window.updnLogInterval.Value = 2
        Window.cmbLogTimeUnits.SelectedIndex = 1
        StartLog()
        Assert.Equal(120000, Window.tmrLogSample.Interval)
        ' Closing while logging writes the shutdown line as the last line of the log.
        Window.Close()
        Assert.Equal("Logging halted due to application shutdown", File.ReadAllLines(LogFile).Last())
    End Sub
End Class
