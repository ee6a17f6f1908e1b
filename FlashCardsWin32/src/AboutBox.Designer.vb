<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AboutBox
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
        Me.ProductNameLabel = New System.Windows.Forms.Label
        Me.VersionLabel = New System.Windows.Forms.Label
        Me.Credits = New System.Windows.Forms.TextBox
        Me.LicenseButton = New System.Windows.Forms.Button
        Me.OK = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'ProductNameLabel
        '
        Me.ProductNameLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ProductNameLabel.Location = New System.Drawing.Point(12, 9)
        Me.ProductNameLabel.Name = "ProductNameLabel"
        Me.ProductNameLabel.Size = New System.Drawing.Size(341, 20)
        Me.ProductNameLabel.TabIndex = 0
        '
        'VersionLabel
        '
        Me.VersionLabel.Location = New System.Drawing.Point(12, 33)
        Me.VersionLabel.Name = "VersionLabel"
        Me.VersionLabel.Size = New System.Drawing.Size(341, 20)
        Me.VersionLabel.TabIndex = 1
        '
        'Credits
        '
        Me.Credits.Location = New System.Drawing.Point(12, 60)
        Me.Credits.Multiline = True
        Me.Credits.Name = "Credits"
        Me.Credits.ReadOnly = True
        Me.Credits.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Credits.Size = New System.Drawing.Size(341, 100)
        Me.Credits.TabIndex = 2
        '
        'LicenseButton
        '
        Me.LicenseButton.Location = New System.Drawing.Point(12, 170)
        Me.LicenseButton.Name = "LicenseButton"
        Me.LicenseButton.Size = New System.Drawing.Size(75, 23)
        Me.LicenseButton.TabIndex = 3
        Me.LicenseButton.Text = "&License"
        Me.LicenseButton.UseVisualStyleBackColor = True
        '
        'OK
        '
        Me.OK.Location = New System.Drawing.Point(278, 170)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(75, 23)
        Me.OK.TabIndex = 4
        Me.OK.Text = "&OK"
        Me.OK.UseVisualStyleBackColor = True
        '
        'AboutBox
        '
        Me.AcceptButton = Me.OK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.OK
        Me.ClientSize = New System.Drawing.Size(365, 205)
        Me.Controls.Add(Me.OK)
        Me.Controls.Add(Me.LicenseButton)
        Me.Controls.Add(Me.Credits)
        Me.Controls.Add(Me.VersionLabel)
        Me.Controls.Add(Me.ProductNameLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AboutBox"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "About"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ProductNameLabel As System.Windows.Forms.Label
    Friend WithEvents VersionLabel As System.Windows.Forms.Label
    Friend WithEvents Credits As System.Windows.Forms.TextBox
    Friend WithEvents LicenseButton As System.Windows.Forms.Button
    Friend WithEvents OK As System.Windows.Forms.Button
End Class
