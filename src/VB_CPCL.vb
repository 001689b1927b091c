' Clicking Button1 prints one demo label on a USB printer, or shows a message and closes the form
' if setup fails. Calls run in order: create printer, open port, add elements, print, close port,
' destroy printer.
Imports VB_Demo.Printer
Public Class VB_CPCL
    Dim printer As New DemoPrinter()
    ''' <summary>
    ''' Status of the latest printer call, where zero means success.
    ''' </summary>
    Dim Result As Integer = 0

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Result = printer.DemoPrinterCreator("HM-A300")
        If 0 = Result Then
            Result = printer.DemoPortOpen("USB")
            If 0 = Result Then
                ' Each added element overwrites Result unchecked, so only the Print status can
                ' trigger the failure message.
                Result = printer.AddLabel(0, 1100, 1)
                Result = printer.AddText(0, 7, 3, 30, 10, "你好")
                Result = printer.AddText(0, 7, 2, 90, 10, "hello")
                Result = printer.AddText(0, 7, 2, 10, 40, "こんにちは")

                Result = printer.AddBarCodeText(1, 7, 0, 5)
                Result = printer.AddBarCode(0, 0, 1, 1, 50, 10, 80, "123456789")
                Result = printer.AddBarCode(0, 5, 1, 1, 50, 10, 180, "66886868")
                Result = printer.AddBarCode(0, 7, 1, 1, 50, 10, 280, "88886666")
                Result = printer.AddBarCode(0, 10, 1, 1, 50, 10, 380, "012345678901")
                Result = printer.AddBarCode(0, 13, 1, 1, 50, 10, 480, "1234567")
                Result = printer.AddQRCode(0, 10, 580, 2, 6, 1, "1010011110")
                Result = printer.AddPDF417(0, 10, 750, 2, 6, 8, 8, 1, "0010101101")
                Result = printer.AddBox(10, 820, 40, 880, 1)
                Result = printer.AddLine(10, 900, 80, 970, 3)
                Result = printer.SetDensity(3)
                Result = printer.Print()
                If 0 <> Result Then MessageBox.Show("Print failed.")

                ' Port closing and printer destruction run whether or not printing succeeded.
                Result = printer.DemoPortClose()
                Result = printer.DemoPrinterDestroy()
            Else
                ' Creation already succeeded here, so the printer is destroyed before the form
                ' closes.
                Result = printer.DemoPrinterDestroy()
                MessageBox.Show("Usb Device not found.")
                Close()
            End If
        Else
            MessageBox.Show("Printer Device not found")
            Close()
        End If
    End Sub
End Class
