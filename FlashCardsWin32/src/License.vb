' Dialog that shows a text file's full contents in LicenseText, caret at the start, and closes on
' OK.
Imports System.IO
Public Class License

    Public Sub LoadTextFile(ByVal Filename As String)


        Dim fs As New System.IO.StreamReader(Filename)
        LicenseText.Text = fs.ReadToEnd
        fs.Close()
        LicenseText.Select(0, 0)
    End Sub

    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        Me.Close()
    End Sub
End Class
