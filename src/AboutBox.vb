Public NotInheritable Class AboutBox

    Private Sub AboutBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With My.Application.Info
            Me.Text = String.Format("О программе {0}", .Title)
            Me.LabelProductName.Text = .ProductName
            Me.LabelVersion.Text = String.Format("Версия {0}", .Version.ToString)
            Me.LabelCopyright.Text = .Copyright
            Me.TextBoxDescription.Text = .Description
        End With
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub

End Class
