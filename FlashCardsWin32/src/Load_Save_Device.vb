' Dialog for picking a .flcd deck file in the device's Flash-Cards folder over a RAPI connection.
' The caller sets m_rapi and Open before showing it, then reads File and Succeeded after it
' closes. Loading lists matching device files. Picking one copies its name without the extension
' into FileName. The Open_Save button adds the extension and checks the file on the device,
' requiring it to exist in open mode and confirming any overwrite in save mode.
Imports OpenNETCF.Desktop.Communication
Public Class Load_Save_Device
    ''' <summary>
    ''' Must hold a connected RAPI object before the form loads, since EnumFiles and
    ''' DeviceFileExists are called on it.
    ''' </summary>
    Public m_rapi As OpenNETCF.Desktop.Communication.RAPI
    Public Open As Boolean = False
    Public File As String = ""
    ''' <summary>
    ''' Set True only when the user confirms a choice; File is meaningful to the caller only then.
    ''' </summary>
    Public Succeeded As Boolean = False

    Private Sub Load_Save_Device_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim dfl As OpenNETCF.Desktop.Communication.FileList = m_rapi.EnumFiles("\My Documents\Flash-Cards\*.flcd")
            For Each di As FileInformation In dfl
                Files.Items.Add(di.FileName)
            Next
            Files.Sorted = True
        Catch
            MsgBox("There was an error accessing The ""\My Documents\Flash-Cards\"" folder on the device. Please make sure you have run or installed Flash-Cards on the device.", MsgBoxStyle.Critical, "ERROR")
            Succeeded = False
            Me.Close()
        End Try
        SizeControls()
        If Open = True Then
            Me.Text = "Open"
            Open_Save.Text = "Open"
        Else
            Me.Text = "Save"
            Open_Save.Text = "Save"
        End If
    End Sub

    Private Sub SizeControls()
        Files.Width = Me.ClientSize.Width
        ' Leaves 35 pixels to the right for the Extension control placed at FileName.Right.
        FileName.Width = Me.ClientSize.Width - 35
        ' Cancel and Open_Save each take half the width, Cancel on the left.
        Open_Save.Width = CInt(Me.ClientSize.Width / 2)
        Cancel.Width = CInt(Me.ClientSize.Width / 2)

        Files.Height = Me.ClientSize.Height - 80
        DevicePath.Width = Me.ClientSize.Width
        Files.Left = 0
        Files.Top = 0
        DevicePath.Top = Files.Bottom
        DevicePath.Left = 0
        FileName.Top = DevicePath.Bottom
        FileName.Left = 0
        Extension.Top = DevicePath.Bottom
        Extension.Left = FileName.Right
        Open_Save.Top = FileName.Bottom
        Cancel.Left = 0
        Cancel.Top = FileName.Bottom
        Open_Save.Left = Cancel.Right
    End Sub

    Private Sub Load_Save_Device_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        SizeControls()
    End Sub

    Private Sub Files_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Files.SelectedIndexChanged
        Try
            FileName.Text = CType(Files.SelectedItem, String)
            ' "deck.flcd" becomes "deck"; names under five characters make Substring throw, and
            ' the empty Catch ignores that.
            If FileName.Text.Substring(FileName.Text.Length - 5) = ".flcd" Then
                FileName.Text = FileName.Text.Substring(0, FileName.Text.Length - 5)
            End If
        Catch
        End Try
    End Sub

    Private Sub FileName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FileName.TextChanged
        ' Blocks confirming a blank name or a bare extension.
        If FileName.Text.Trim = "" Or FileName.Text.Trim = ".flcd" Then
            Open_Save.Enabled = False
        Else
            Open_Save.Enabled = True
        End If
    End Sub

    Private Sub Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Succeeded = False
        Me.Close()
    End Sub

    Private Sub Save_Open_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Open_Save.Click
        ' The length check keeps Substring in range: "abc" becomes "abc.flcd", while "deck.flcd"
        ' is kept as typed.
        If FileName.Text.Length > 4 Then
            If FileName.Text.Substring(FileName.Text.Length - 5) = ".flcd" Then
                File = FileName.Text
            Else
                File = FileName.Text & ".flcd"
            End If
        Else
            File = FileName.Text & ".flcd"
        End If
        If Open Then
            ' In open mode a missing file shows a message and leaves the dialog open for another
            ' choice.
            If m_rapi.DeviceFileExists("\My Documents\Flash-Cards\" & File) = False Then
                MsgBox("The file ""Device\My Documents\Flash-Cards\" & File & """ was not found.", MsgBoxStyle.Critical, "File Not Found")
            Else
                Succeeded = True
                Me.Close()
            End If
        Else
            If m_rapi.DeviceFileExists("\My Documents\Flash-Cards\" & File) = True Then
                ' Answering No leaves the dialog open with Succeeded unchanged.
                Dim response As MsgBoxResult = MsgBox("The file ""Device\My Documents\Flash-Cards\" & File & """ already exists. Overwrite the file?", MsgBoxStyle.YesNo, "File Exists")
                If response = MsgBoxResult.Yes Then
                    Succeeded = True
                    Me.Close()
                End If
            Else
                Succeeded = True
                Me.Close()
            End If
        End If

    End Sub
End Class
