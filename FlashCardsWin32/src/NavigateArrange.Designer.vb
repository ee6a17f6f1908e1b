<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NavigateArrange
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
        Me.Cards = New System.Windows.Forms.ListBox
        Me.GoTo_Card = New System.Windows.Forms.Button
        Me.MoveUp = New System.Windows.Forms.Button
        Me.MoveDown = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Cards
        '
        Me.Cards.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cards.FormattingEnabled = True
        Me.Cards.HorizontalScrollbar = True
        Me.Cards.Location = New System.Drawing.Point(0, 0)
        Me.Cards.Name = "Cards"
        Me.Cards.Size = New System.Drawing.Size(384, 225)
        Me.Cards.TabIndex = 0
        '
        'GoTo_Card
        '
        Me.GoTo_Card.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GoTo_Card.Location = New System.Drawing.Point(12, 234)
        Me.GoTo_Card.Name = "GoTo_Card"
        Me.GoTo_Card.Size = New System.Drawing.Size(110, 25)
        Me.GoTo_Card.TabIndex = 1
        Me.GoTo_Card.Text = "Go To"
        Me.GoTo_Card.UseVisualStyleBackColor = True
        '
        'MoveUp
        '
        Me.MoveUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.MoveUp.Location = New System.Drawing.Point(137, 234)
        Me.MoveUp.Name = "MoveUp"
        Me.MoveUp.Size = New System.Drawing.Size(110, 25)
        Me.MoveUp.TabIndex = 2
        Me.MoveUp.Text = "Move Up"
        Me.MoveUp.UseVisualStyleBackColor = True
        '
        'MoveDown
        '
        Me.MoveDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.MoveDown.Location = New System.Drawing.Point(262, 234)
        Me.MoveDown.Name = "MoveDown"
        Me.MoveDown.Size = New System.Drawing.Size(110, 25)
        Me.MoveDown.TabIndex = 3
        Me.MoveDown.Text = "Move Down"
        Me.MoveDown.UseVisualStyleBackColor = True
        '
        'NavigateArrange
        '
        Me.AcceptButton = Me.GoTo_Card
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(384, 268)
        Me.Controls.Add(Me.MoveDown)
        Me.Controls.Add(Me.MoveUp)
        Me.Controls.Add(Me.GoTo_Card)
        Me.Controls.Add(Me.Cards)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(400, 200)
        Me.Name = "NavigateArrange"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Navigate/Arrange Cards"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Cards As System.Windows.Forms.ListBox
    Friend WithEvents GoTo_Card As System.Windows.Forms.Button
    Friend WithEvents MoveUp As System.Windows.Forms.Button
    Friend WithEvents MoveDown As System.Windows.Forms.Button
End Class
