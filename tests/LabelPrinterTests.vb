Imports System.Text
Imports VB_Demo.Printer

''' <summary>
''' Each test gets a fresh instance with its own temporary file, which the constructor makes the
''' UsbPort path before any window opens, so whatever the printer sends to the port ends up in that
''' file.
''' </summary>
Public Class LabelPrinterTests
    Implements IDisposable

    ReadOnly UsbDevice As String = Path.GetTempFileName()

    Public Sub New()
        My.MySettings.Default("UsbPort") = UsbDevice
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        File.Delete(UsbDevice)
    End Sub

    ''' <summary>
    ''' Decodes with GB18030, the same encoding Print uses, so the Chinese and Japanese text
    ''' compares as text.
    ''' </summary>
    Private Function Printed() As String
        Return Encoding.GetEncoding("GB18030").GetString(File.ReadAllBytes(UsbDevice))
    End Function

    <Fact>
    Public Sub ButtonPrintsTheDemoLabelOnTheUsbPort()
        Using window As New VB_CPCL()
            window.Show()
            window.Button1.PerformClick()
        End Using
        ' The trailing empty element makes the join end with a CRLF after PRINT, because
        ' AddCommand ends every line with vbCrLf.
        Assert.Equal(String.Join(vbCrLf, {
            "! 0 200 200 1100 1",
            "TEXT 7 3 30 10 你好",
            "TEXT 7 2 90 10 hello",
            "TEXT 7 2 10 40 こんにちは",
            "BARCODE-TEXT 7 0 5",
            "BARCODE UPCA 1 1 50 10 80 123456789",
            "BARCODE UPCE5 1 1 50 10 180 66886868",
            "BARCODE EAN132 1 1 50 10 280 88886666",
            "BARCODE EAN82 1 1 50 10 380 012345678901",
            "BARCODE 39C 1 1 50 10 480 1234567",
            "BARCODE QR 10 580 M 2 U 6",
            "QA,1010011110",
            "ENDQR",
            "BARCODE PDF-417 10 750 XD 2 YD 6 C 8 S 1",
            "0010101101",
            "ENDPDF",
            "BOX 10 820 40 880 1",
            "LINE 10 900 80 970 3",
            "CONTRAST 3",
            "PRINT", ""}), Printed())
    End Sub

    <Fact>
    Public Sub MissingUsbDeviceIsReportedAndClosesTheWindow()
        ' This path lies under a regular file, so opening it raises an IOException and
        ' DemoPortOpen returns -1.
        My.MySettings.Default("UsbPort") = Path.Combine(UsbDevice, "lp0")
        Dim window As New VB_CPCL()
        window.Show()
        ' Answer is armed before the click because the box is modal, and PerformClick only returns
        ' once the timer has clicked OK.
        Dim box = Answer("OK")
        window.Button1.PerformClick()
        Assert.Equal({"", "Usb Device not found."}, box)
        Assert.True(window.IsDisposed)
    End Sub

    <Fact>
    Public Sub FailedPrintStillTearsDownWithoutAnError()
        ' Every write to /dev/full fails, as to a printer that stops taking data.
        My.MySettings.Default("UsbPort") = "/dev/full"
        ' The test has no assertion and passes when no exception escapes while the window prints
        ' and is disposed; Answer keeps a modal box from blocking it.
        Using window As New VB_CPCL()
            window.Show()
            Answer("OK")
            window.Button1.PerformClick()
        End Using
    End Sub

    <Fact>
    Public Sub RotationBarCodeTypeAndBarCodeTextOff()
        ' Rotation 1 to 3 picks "90", "180" and "270" from TextRotations, giving TEXT90 and so on.
        ' Type 20 indexes BarCodeTypes to "128", and rotate 1 picks VBARCODE. With no AddLabel
        ' call, the output starts at the first TEXT line.
        Dim printer As New DemoPrinter()
        printer.DemoPrinterCreator("HM-A300")
        Assert.Equal(0, printer.DemoPortOpen("USB"))
        printer.AddText(1, 4, 0, 1, 2, "a")
        printer.AddText(2, 4, 0, 1, 2, "b")
        printer.AddText(3, 4, 0, 1, 2, "c")
        printer.AddBarCodeText(0, 7, 0, 5)
        printer.AddBarCode(1, 20, 2, 1, 50, 1, 2, "x")
        printer.Print()
        printer.DemoPortClose()
        Assert.Equal("TEXT90 4 0 1 2 a" & vbCrLf & "TEXT180 4 0 1 2 b" & vbCrLf & "TEXT270 4 0 1 2 c" & vbCrLf &
            "BARCODE-TEXT OFF" & vbCrLf & "VBARCODE 128 2 1 50 1 2 x" & vbCrLf & "PRINT" & vbCrLf, Printed())
    End Sub
End Class
