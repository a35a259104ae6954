Public Class AboutForm

    Private Sub OnFormLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = My.Application.Info.Title
        TitleLabel.Text = My.Application.Info.Title
        VersionLabel.Text = My.Application.Info.Version.ToString()
        CopyrightLabel.Text = My.Application.Info.Copyright
    End Sub

End Class
