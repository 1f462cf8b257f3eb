' Prints an image of this form to a printer chosen through frmCustomer's print dialog. The chosen
' printer name is looked up in the Printers collection and handed to PrintForm1. The buttons are
' hidden and the form repainted before printing, then shown again.
Imports Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6

Public Class PrintSummaryForm

    Dim lblData As Label()
    Dim txtData As TextBox()

    Public Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click


        ' The dialog belongs to frmCustomer, so both forms share its last printer selection.
        Dim result As DialogResult = frmCustomer.PrintDialog1.ShowDialog()
        If (result = Windows.Forms.DialogResult.OK) Or (result = Windows.Forms.DialogResult.Yes) Then
            Dim chosenPrinter As String
            For myPrinterCounter = 0 To Printers.Count - 1
                If Printers(myPrinterCounter).DeviceName = frmCustomer.PrintDialog1.PrinterSettings.PrinterName Then

                    chosenPrinter = Printers(myPrinterCounter).DeviceName
                    ' Pushing the counter to Printers.Count ends the loop after the first matching
                    ' name.
                    myPrinterCounter = Printers.Count

                    PrintForm1.PrinterSettings.PrinterName = chosenPrinter
                End If
            Next myPrinterCounter


        Else
            Exit Sub
        End If

        ' Cancelling the dialog prints nothing; if no printer matched, PrintForm1 keeps its
        ' current printer.
        btnClose.Visible = False
        ' Hidden so the buttons do not appear on the printed image.
        btnPrint.Visible = False


        ' Repaints now so the captured image no longer shows the hidden buttons.
        Me.Refresh()
        PrintForm1.Form() = Me
        PrintForm1.Print()

        btnClose.Visible = True
        btnPrint.Visible = True
        Me.Refresh()

    End Sub
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click

        Me.Close()

    End Sub

    Private Sub lblData4_Click(sender As Object, e As EventArgs) Handles lblData4.Click

    End Sub

    Private Sub lblData2_Click(sender As Object, e As EventArgs) Handles lblData2.Click

    End Sub
End Class
