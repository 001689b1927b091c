Imports System.IO
Imports System.Text

Namespace Printer

    ''' <summary>
    ''' Composes one CPCL label, line by line in the order the Add calls come, and writes it to the
    ''' printer's port on Print. Every member returns 0 for success.
    ''' </summary>
    Public Class DemoPrinter

        ' Barcode type names, indexed by the type number that AddBarCode is given.
        Shared ReadOnly BarCodeTypes() As String = {"UPCA", "UPCA2", "UPCA5", "UPCE", "UPCE2", "UPCE5",
            "EAN13", "EAN132", "EAN135", "EAN8", "EAN82", "EAN85", "39", "39C", "F39", "F39C", "93",
            "I2OF5", "I2OF5C", "D2OF5", "128", "UCCEAN128", "CODABAR", "CODABAR16", "MSI", "MSI10",
            "MSI1010", "MSI1110", "POSTNET", "FIM"}
        ' QR error correction levels, indexed by the level number that AddQRCode is given.
        Shared ReadOnly QRLevels() As String = {"H", "Q", "M", "L"}
        ' Text rotation 0 to 3: 0, 90, 180 and 270 degrees.
        Shared ReadOnly TextRotations() As String = {"", "90", "180", "270"}

        Dim Label As New StringBuilder
        Dim Port As FileStream

        Public Function DemoPrinterCreator(ByVal printerModel As String) As Integer
            Label.Clear()
            Return 0
        End Function

        Public Function DemoPrinterDestroy() As Integer
            Label.Clear()
            Return 0
        End Function

        'Only the USB port exists; its device path is the UsbPort setting.
        Public Function DemoPortOpen(ByVal portName As String) As Integer
            If portName <> "USB" Then Return -1
            Try
                Port = New FileStream(My.Settings.UsbPort, FileMode.Open, FileAccess.Write)
            Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException
                Return -1
            End Try
            Return 0
        End Function

        'Closing flushes what a failed Print left unsent; the port is released even when that fails.
        Public Function DemoPortClose() As Integer
            Try
                Port.Close()
            Catch ex As IOException
                Return -1
            End Try
            Return 0
        End Function

        Public Function AddLabel(ByVal offset As Integer, ByVal height As Integer, ByVal qty As Integer) As Integer
            Return AddCommand("! " & offset & " 200 200 " & height & " " & qty)
        End Function

        Public Function AddText(ByVal rotate As Integer, ByVal font As Integer, ByVal size As Integer, ByVal x As Integer, ByVal y As Integer, ByVal data As String) As Integer
            Return AddCommand("TEXT" & TextRotations(rotate) & " " & font & " " & size & " " & x & " " & y & " " & data)
        End Function

        'enable 0 turns the text under barcodes off.
        Public Function AddBarCodeText(ByVal enable As Integer, ByVal font As Integer, ByVal size As Integer, ByVal offset As Integer) As Integer
            If enable = 0 Then Return AddCommand("BARCODE-TEXT OFF")
            Return AddCommand("BARCODE-TEXT " & font & " " & size & " " & offset)
        End Function

        'rotate 1 prints the barcode vertically.
        Public Function AddBarCode(ByVal rotate As Integer, ByVal type As Integer, ByVal width As Integer, ByVal ratio As Integer, ByVal height As Integer, ByVal x As Integer, ByVal y As Integer, ByVal data As String) As Integer
            Return AddCommand(BarCodeCommand(rotate) & " " & BarCodeTypes(type) & " " & width & " " & ratio & " " & height & " " & x & " " & y & " " & data)
        End Function

        Public Function AddQRCode(ByVal rotate As Integer, ByVal x As Integer, ByVal y As Integer, ByVal model As Integer, ByVal unit As Integer, ByVal level As Integer, ByVal data As String) As Integer
            AddCommand(BarCodeCommand(rotate) & " QR " & x & " " & y & " M " & model & " U " & unit)
            AddCommand(QRLevels(level) & "A," & data)
            Return AddCommand("ENDQR")
        End Function

        'CPCL sizes the rows of a PDF417 symbol itself, so rows is not sent.
        Public Function AddPDF417(ByVal rotate As Integer, ByVal x As Integer, ByVal y As Integer, ByVal xd As Integer, ByVal yd As Integer, ByVal columns As Integer, ByVal rows As Integer, ByVal security As Integer, ByVal data As String) As Integer
            AddCommand(BarCodeCommand(rotate) & " PDF-417 " & x & " " & y & " XD " & xd & " YD " & yd & " C " & columns & " S " & security)
            AddCommand(data)
            Return AddCommand("ENDPDF")
        End Function

        Public Function AddBox(ByVal x0 As Integer, ByVal y0 As Integer, ByVal x1 As Integer, ByVal y1 As Integer, ByVal width As Integer) As Integer
            Return AddCommand("BOX " & x0 & " " & y0 & " " & x1 & " " & y1 & " " & width)
        End Function

        Public Function AddLine(ByVal x0 As Integer, ByVal y0 As Integer, ByVal x1 As Integer, ByVal y1 As Integer, ByVal width As Integer) As Integer
            Return AddCommand("LINE " & x0 & " " & y0 & " " & x1 & " " & y1 & " " & width)
        End Function

        'density 0 to 3.
        Public Function SetDensity(ByVal density As Integer) As Integer
            Return AddCommand("CONTRAST " & density)
        End Function

        'Ends the label and sends it to the open port.
        Public Function Print() As Integer
            AddCommand("PRINT")
            Dim bytes = Encoding.GetEncoding("GB18030").GetBytes(Label.ToString)
            Label.Clear()
            Try
                Port.Write(bytes, 0, bytes.Length)
                Port.Flush()
            Catch ex As IOException
                Return -1
            End Try
            Return 0
        End Function

        Private Function AddCommand(ByVal command As String) As Integer
            Label.Append(command & vbCrLf)
            Return 0
        End Function

        Private Function BarCodeCommand(ByVal rotate As Integer) As String
            Return IIf(rotate = 0, "BARCODE", "VBARCODE")
        End Function

    End Class
End Namespace
