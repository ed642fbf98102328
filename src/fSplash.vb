''' <summary>
''' Splash screen that My.MyApplication shows while fMain starts: the program's title and version.
''' </summary>
Public Class fSplash

    Private Sub fSplash_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lbVersion.Text = "Version " & My.Application.Info.Version.ToString
    End Sub

End Class
