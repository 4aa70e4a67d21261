Public Class acercade

    Private Sub acercade_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Shows the same title, version and copyright as the splash screen.
        Me.ApplicationTitle.Text = My.Application.Info.Title
        Me.Version.Text = System.String.Format(Me.Version.Text, My.Application.Info.Version.Major, My.Application.Info.Version.Minor)
        Me.Copyright.Text = My.Application.Info.Copyright
    End Sub

End Class
