''' <summary>
''' Shows an about page whose web links open in the system's default handler instead of inside the
''' form.
''' </summary>
Public Class Form_About
    Sub New()
        InitializeComponent()
    End Sub

    Private Sub Browser_Info_Navigating(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserNavigatingEventArgs) Handles Browser_Info.Navigating
        If e.Url.Scheme = "http" OrElse e.Url.Scheme = "https" Then
            ' Links with any other scheme still load inside the embedded browser.
            e.Cancel = True
            System.Diagnostics.Process.Start(e.Url.ToString())
        End If
    End Sub
End Class
