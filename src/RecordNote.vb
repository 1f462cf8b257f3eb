Public Class RecordNote
    'Because we have this ok button, the data will not be changed unless this is pressed instead of the cancel button
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' The hidden txtTabnumber must hold a valid index into MainWindow.txt_record_notes, or
        ' CInt or the lookup throws before Close.
        Me.DialogResult = Windows.Forms.DialogResult.OK

        'Change the data!
        MainWindow.txt_record_notes(CInt(txtTabnumber.Text)).Text = txtRecordNote.Text
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        txtRecordNote.Text = " "
        Me.Close()
    End Sub

End Class
