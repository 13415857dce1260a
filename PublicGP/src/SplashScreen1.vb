''' <summary>
''' Shown by the main window while it loads; the main window moves pbMain as each part loads.
''' </summary>
Public Class SplashScreen1

    Private Sub SplashScreen1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        lblApplicationTitle.Text = My.Application.Info.ProductName
        lblVersion.Text = "Version " & My.Application.Info.Version.ToString
    End Sub

    ''' <summary>
    ''' The main window loads on the UI thread without pumping messages, so the splash paints
    ''' itself as soon as it shows.
    ''' </summary>
    Private Sub SplashScreen1_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Visible Then Refresh()
    End Sub

End Class
