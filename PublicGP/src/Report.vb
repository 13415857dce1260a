''' <summary>
''' Handles the base class Load event with an empty body, so loading runs no code of its own.
''' </summary>
Public Class Report

    Private Sub Report_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
