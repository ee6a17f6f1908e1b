<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class License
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
        Me.LicenseText = New System.Windows.Forms.TextBox
        Me.OK = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'LicenseText
        '
        Me.LicenseText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LicenseText.Location = New System.Drawing.Point(0, 0)
        Me.LicenseText.Multiline = True
        Me.LicenseText.Name = "LicenseText"
        Me.LicenseText.ReadOnly = True
        Me.LicenseText.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.LicenseText.Size = New System.Drawing.Size(366, 304)
        Me.LicenseText.TabIndex = 0
        '
        'OK
        '
        Me.OK.Location = New System.Drawing.Point(137, 310)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(75, 23)
        Me.OK.TabIndex = 1
        Me.OK.Text = "&OK"
        Me.OK.UseVisualStyleBackColor = True
        '
        'License
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(365, 332)
        Me.Controls.Add(Me.OK)
        Me.Controls.Add(Me.LicenseText)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(381, 368)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(381, 368)
        Me.Name = "License"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Form1"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LicenseText As System.Windows.Forms.TextBox
    Friend WithEvents OK As System.Windows.Forms.Button
End Class
