Imports System.Reflection
Imports System.IO

Partial Public NotInheritable Class Splash

    Private Sub Splash_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' An empty Title falls back to the assembly name without its extension.
        If My.Application.Info.Title <> "" Then
            Me.ApplicationTitle.Text = My.Application.Info.Title
        Else
            Me.ApplicationTitle.Text = Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If

        ' The label's designer text serves as the format string, so "{0}.{1}" with version 2.5
        ' shows "2.5".
        Me.Version.Text = System.String.Format(Me.Version.Text, My.Application.Info.Version.Major, My.Application.Info.Version.Minor)

        Me.Copyright.Text = My.Application.Info.Copyright
    End Sub

End Class
