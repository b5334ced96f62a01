' Drives a receipt print through the xPrinter handle: initialize, shift the horizontal position,
' print blank lines, a symbol and a text line, then feed and cut.
Imports System.Text

Namespace POS
Public Class Class_PrintSlip

    Dim xPrinter As Long = 0

    Private Sub PrintReceiptTH()
        Dim details As New StringBuilder

        PrinterInitialize(xPrinter)
        SetRelativeHorizontal(xPrinter, 180)

        ' Two empty lines add spacing above the symbol.
        details.AppendLine("")
        details.AppendLine("")
        PrintTextS(xPrinter, details.ToString())

        PrintSymbol(xPrinter, 49, "https://www.shop.example", 48, 5, 5, 1) ' set qr code

        PrintText(xPrinter, "XXXXXXXXXX", 0, 1)

        PrintAndFeedLine(xPrinter)

        CutPaperWithDistance(xPrinter, 10)

    End Sub


End Class
End Namespace
