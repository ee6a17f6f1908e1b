''' <summary>
''' Callers set CodeCredits before showing this form. The License button shows the licence file
''' that the credits name, which lies beside the program.
''' </summary>
Public Class AboutBox
    Public CodeCredits As String = ""

    Private Sub AboutBox_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "About " & My.Application.Info.ProductName
        ProductNameLabel.Text = My.Application.Info.ProductName
        VersionLabel.Text = "Version " & My.Application.Info.Version.ToString
        Credits.Text = CodeCredits
    End Sub

    Private Sub LicenseButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LicenseButton.Click
        Dim LicenseForm As New License
        LicenseForm.LoadTextFile(System.IO.Path.Combine(My.Application.Info.DirectoryPath, "OpenNetCF License.rtf"))
        LicenseForm.ShowDialog()
    End Sub

    Private Sub OK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OK.Click
        Me.Close()
    End Sub
End Class
