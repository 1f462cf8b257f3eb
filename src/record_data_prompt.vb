''' <summary>
''' Two-button dialog that hides itself and reports the user's choice through DialogResult, with
''' Button1 giving OK and Button2 giving Cancel.
''' </summary>
Public Class record_data_prompt

    Private Sub on_shown() Handles Me.VisibleChanged
        If Me.Visible Then
        End If
    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        Me.Hide()
        ' If the form was opened with ShowDialog, setting DialogResult also ends that call, which
        ' returns this value to the caller.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Me.Hide()
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub record_data_prompt_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
