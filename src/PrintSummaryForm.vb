Imports Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6

Public Class PrintSummaryForm

    Dim lblData As Label()
    Dim txtData As TextBox()

    Public Sub PrintSummaryForm_Click(sender As Object, e As EventArgs) Handles btnPrint.Click


        Dim result As DialogResult = frmCustomer.PrintDialog1.ShowDialog()
        If (result = Windows.Forms.DialogResult.OK) Or (result = Windows.Forms.DialogResult.Yes) Then
            Dim myResult As Boolean = False
            Dim myPrinter, tmpString As String
            For myPrinterCounter = 0 To Printers.Count - 1
                If Printers(myPrinterCounter).DeviceName = frmCustomer.PrintDialog1.PrinterSettings.PrinterName Then

                    myResult = True

                    tmpString = Printers(myPrinterCounter).DeviceName
                    ' Setting the counter to Printers.Count ends the loop after the first matching
                    ' printer.
                    myPrinterCounter = Printers.Count


                    myPrinter = tmpString
                    PrintForm1.PrinterSettings.PrinterName = myPrinter
                End If
            Next myPrinterCounter


        Else
            Exit Sub
        End If

        ' Cancelling the dialog prints nothing; if no printer matched, PrintForm1 keeps its
        ' current printer.
        btnClose.Visible = False
        btnPrint.Visible = False


        ' Repaint after hiding the buttons so PrintForm1 captures the form without them.
        Me.Refresh()
        PrintForm1.Form() = Me
        PrintForm1.Print()

        btnClose.Visible = True
        btnPrint.Visible = True
        Me.Refresh()

    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles btnClose.Click

        Me.Close()

    End Sub

    Private Sub lblData4_Click(sender As Object, e As EventArgs) Handles lblData4.Click

    End Sub

    Private Sub lblData2_Click(sender As Object, e As EventArgs) Handles lblData2.Click

    End Sub
End Class
