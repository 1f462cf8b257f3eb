' Fills an About dialog from the assembly information in My.Application.Info when the form loads,
' and closes it when OK is clicked.
Partial Public NotInheritable Class AboutBox

    Private Sub AboutBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Set the title of the form.
        Dim applicationTitle As String
        ' An assembly with an empty title would give a bare "About " caption, so the caption uses
        ' the assembly name without its extension instead.
        If My.Application.Info.Title <> "" Then
            applicationTitle = My.Application.Info.Title
        Else
            applicationTitle = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If
        Me.Text = String.Format("About {0}", applicationTitle)
        ' Initialize all of the text displayed on the About Box.
        Me.LabelProductName.Text = My.Application.Info.ProductName
        If True Then
            Me.LabelProductName.Text = My.Application.Info.ProductName + "  (DEMO)"
        Else
            Me.LabelProductName.Text = My.Application.Info.ProductName
        End If
        Me.LabelVersion.Text = String.Format("Version {0}", My.Application.Info.Version.ToString)
        Me.LabelCopyright.Text = My.Application.Info.Copyright
        Me.LabelCompanyName.Text = My.Application.Info.CompanyName
        Me.TextBoxDescription.Text = My.Application.Info.Description
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        ' Closing ends the dialog whether it was opened modally or not.
        Me.Close()
    End Sub

    Private Sub TextBoxDescription_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TextBoxDescription.TextChanged

    End Sub
End Class
