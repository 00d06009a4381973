''' <summary>
''' Fills the product name and version labels from the assembly information when the dialog loads.
''' </summary>
Public Class dlgAbout

    Private Sub dlgAbout_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblProductName.Text = My.Application.Info.ProductName
        lblVersion.Text = "バージョン " & My.Application.Info.Version.ToString
    End Sub

End Class
