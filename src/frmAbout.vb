''' <summary>
''' Titles the About box with the product name and labels it with name and version.
''' </summary>
Public Class frmAbout
  Private Sub frmAbout_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    Text = $"About {My.Application.Info.ProductName}"
    lblTitle.Text = $"{My.Application.Info.ProductName} {My.Application.Info.Version}"
  End Sub
End Class
