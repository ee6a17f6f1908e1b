<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Load_Save_Device
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Load_Save_Device))
        Me.Files = New System.Windows.Forms.ListBox
        Me.Cancel = New System.Windows.Forms.Button
        Me.Open_Save = New System.Windows.Forms.Button
        Me.FileName = New System.Windows.Forms.TextBox
        Me.Extension = New System.Windows.Forms.Label
        Me.DevicePath = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'Files
        '
        Me.Files.FormattingEnabled = True
        Me.Files.Location = New System.Drawing.Point(-4, -5)
        Me.Files.Name = "Files"
        Me.Files.Size = New System.Drawing.Size(289, 108)
        Me.Files.TabIndex = 0
        '
        'Cancel
        '
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Cancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cancel.Location = New System.Drawing.Point(77, 241)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(75, 25)
        Me.Cancel.TabIndex = 1
        Me.Cancel.Text = "Cancel"
        Me.Cancel.UseVisualStyleBackColor = True
        '
        'Open_Save
        '
        Me.Open_Save.Enabled = False
        Me.Open_Save.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Open_Save.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Open_Save.Location = New System.Drawing.Point(174, 241)
        Me.Open_Save.Name = "Open_Save"
        Me.Open_Save.Size = New System.Drawing.Size(75, 25)
        Me.Open_Save.TabIndex = 2
        Me.Open_Save.Text = "Save"
        Me.Open_Save.UseVisualStyleBackColor = True
        '
        'FileName
        '
        Me.FileName.Location = New System.Drawing.Point(19, 197)
        Me.FileName.Name = "FileName"
        Me.FileName.Size = New System.Drawing.Size(100, 20)
        Me.FileName.TabIndex = 3
        '
        'Extension
        '
        Me.Extension.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Extension.Location = New System.Drawing.Point(125, 197)
        Me.Extension.Name = "Extension"
        Me.Extension.Size = New System.Drawing.Size(35, 20)
        Me.Extension.TabIndex = 4
        Me.Extension.Text = ".flcd"
        Me.Extension.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DevicePath
        '
        Me.DevicePath.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DevicePath.Location = New System.Drawing.Point(12, 162)
        Me.DevicePath.Name = "DevicePath"
        Me.DevicePath.Size = New System.Drawing.Size(248, 20)
        Me.DevicePath.TabIndex = 5
        Me.DevicePath.Text = "Device\MyDocuments\Flash-Cards\"
        Me.DevicePath.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Load_Save_Device
        '
        Me.AcceptButton = Me.Open_Save
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(534, 514)
        Me.Controls.Add(Me.DevicePath)
        Me.Controls.Add(Me.Extension)
        Me.Controls.Add(Me.FileName)
        Me.Controls.Add(Me.Open_Save)
        Me.Controls.Add(Me.Cancel)
        Me.Controls.Add(Me.Files)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(260, 36)
        Me.Name = "Load_Save_Device"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Load_Save_Device"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Files As System.Windows.Forms.ListBox
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents Open_Save As System.Windows.Forms.Button
    Friend WithEvents FileName As System.Windows.Forms.TextBox
    Friend WithEvents Extension As System.Windows.Forms.Label
    Friend WithEvents DevicePath As System.Windows.Forms.Label
End Class
