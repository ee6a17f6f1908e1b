<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.FileDialog = New System.Windows.Forms.OpenFileDialog
        Me.CopyPasteMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.About = New System.Windows.Forms.MenuItem
        Me.OK = New System.Windows.Forms.Button
        Me.Home = New System.Windows.Forms.Button
        Me.Last = New System.Windows.Forms.Button
        Me.PRE = New System.Windows.Forms.Button
        Me.SAnswer = New System.Windows.Forms.Button
        Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog
        Me.NEX = New System.Windows.Forms.Button
        Me.Help = New System.Windows.Forms.MenuItem
        Me.NewCard = New System.Windows.Forms.MenuItem
        Me.AddCardDeck = New System.Windows.Forms.MenuItem
        Me.LoadCardDeck = New System.Windows.Forms.MenuItem
        Me.File = New System.Windows.Forms.MenuItem
        Me.LoadCardDeckDevice = New System.Windows.Forms.MenuItem
        Me.AddCardDeckDevice = New System.Windows.Forms.MenuItem
        Me.Navigate = New System.Windows.Forms.MenuItem
        Me.SaveDeckMnu = New System.Windows.Forms.MenuItem
        Me.SaveDeckAs = New System.Windows.Forms.MenuItem
        Me.SaveDeckDeviceMnu = New System.Windows.Forms.MenuItem
        Me.Shuffle_Cards = New System.Windows.Forms.MenuItem
        Me.NewDeck = New System.Windows.Forms.MenuItem
        Me.MainMenu = New System.Windows.Forms.MainMenu(Me.components)
        Me.Edit = New System.Windows.Forms.MenuItem
        Me.Editing = New System.Windows.Forms.MenuItem
        Me.DeleteCard = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.logo = New System.Windows.Forms.PictureBox
        Me.ctxtCut = New System.Windows.Forms.ToolStripMenuItem
        Me.ctxtCopy = New System.Windows.Forms.ToolStripMenuItem
        Me.ctxtPaste = New System.Windows.Forms.ToolStripMenuItem
        Me.Question = New Flash_Cards_Textbox(Me.components)
        Me.Answer = New Flash_Cards_Textbox(Me.components)
        CType(Me.logo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FileDialog
        '
        Me.FileDialog.Filter = "FlashCard File (*.flcd)|*.flcd|All Files (*.*)|*.*"
        '
        'CopyPasteMenu
        '
        Me.CopyPasteMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ctxtCut, Me.ctxtCopy, Me.ctxtPaste})
        Me.CopyPasteMenu.Name = "CopyPasteMenu"
        Me.CopyPasteMenu.Size = New System.Drawing.Size(61, 4)
        '
        'About
        '
        Me.About.Index = 0
        Me.About.Text = "About"
        '
        'OK
        '
        Me.OK.BackColor = System.Drawing.Color.White
        Me.OK.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.OK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.OK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OK.Location = New System.Drawing.Point(110, 220)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(53, 20)
        Me.OK.TabIndex = 15
        Me.OK.Text = "OK"
        Me.OK.UseVisualStyleBackColor = False
        Me.OK.Visible = False
        '
        'Home
        '
        Me.Home.Enabled = False
        Me.Home.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Home.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Home.Location = New System.Drawing.Point(21, 246)
        Me.Home.Name = "Home"
        Me.Home.Size = New System.Drawing.Size(45, 20)
        Me.Home.TabIndex = 14
        Me.Home.Text = "<<"
        '
        'Last
        '
        Me.Last.Enabled = False
        Me.Last.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Last.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Last.Location = New System.Drawing.Point(219, 246)
        Me.Last.Name = "Last"
        Me.Last.Size = New System.Drawing.Size(45, 20)
        Me.Last.TabIndex = 16
        Me.Last.Text = ">>"
        '
        'PRE
        '
        Me.PRE.Enabled = False
        Me.PRE.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.PRE.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PRE.Location = New System.Drawing.Point(60, 246)
        Me.PRE.Name = "PRE"
        Me.PRE.Size = New System.Drawing.Size(45, 20)
        Me.PRE.TabIndex = 17
        Me.PRE.Text = "<"
        '
        'SAnswer
        '
        Me.SAnswer.Enabled = False
        Me.SAnswer.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.SAnswer.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SAnswer.Location = New System.Drawing.Point(99, 246)
        Me.SAnswer.Name = "SAnswer"
        Me.SAnswer.Size = New System.Drawing.Size(80, 20)
        Me.SAnswer.TabIndex = 18
        Me.SAnswer.Text = "Show Answer"
        '
        'SaveFileDialog
        '
        Me.SaveFileDialog.Filter = "FlashCard File (*.flcd)|*.flcd"
        '
        'NEX
        '
        Me.NEX.Enabled = False
        Me.NEX.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.NEX.ForeColor = System.Drawing.SystemColors.ControlText
        Me.NEX.Location = New System.Drawing.Point(175, 246)
        Me.NEX.Name = "NEX"
        Me.NEX.Size = New System.Drawing.Size(45, 20)
        Me.NEX.TabIndex = 19
        Me.NEX.Text = ">"
        '
        'Help
        '
        Me.Help.Index = 2
        Me.Help.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.About})
        Me.Help.Text = "Help"
        '
        'NewCard
        '
        Me.NewCard.Index = 2
        Me.NewCard.Text = "&Add New Card"
        '
        'AddCardDeck
        '
        Me.AddCardDeck.Index = 1
        Me.AddCardDeck.Text = "&Add Card Deck"
        '
        'LoadCardDeck
        '
        Me.LoadCardDeck.Index = 0
        Me.LoadCardDeck.Text = "&Load Card Deck"
        '
        'File
        '
        Me.File.Index = 0
        Me.File.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.LoadCardDeck, Me.AddCardDeck, Me.LoadCardDeckDevice, Me.AddCardDeckDevice, Me.Navigate, Me.SaveDeckMnu, Me.SaveDeckAs, Me.SaveDeckDeviceMnu, Me.Shuffle_Cards, Me.NewDeck})
        Me.File.Text = "File"
        '
        'LoadCardDeckDevice
        '
        Me.LoadCardDeckDevice.Index = 2
        Me.LoadCardDeckDevice.Text = "Load Card Deck From Device"
        '
        'AddCardDeckDevice
        '
        Me.AddCardDeckDevice.Index = 3
        Me.AddCardDeckDevice.Text = "Add Card Deck From Device"
        '
        'Navigate
        '
        Me.Navigate.Index = 4
        Me.Navigate.Text = "Navigate/Arrange Cards"
        '
        'SaveDeckMnu
        '
        Me.SaveDeckMnu.Index = 5
        Me.SaveDeckMnu.Text = "Save &Deck"
        '
        'SaveDeckAs
        '
        Me.SaveDeckAs.Index = 6
        Me.SaveDeckAs.Text = "&Save Deck As"
        '
        'SaveDeckDeviceMnu
        '
        Me.SaveDeckDeviceMnu.Index = 7
        Me.SaveDeckDeviceMnu.Text = "Save Deck To Device"
        '
        'Shuffle_Cards
        '
        Me.Shuffle_Cards.Index = 8
        Me.Shuffle_Cards.Text = "Shuffle Cards"
        '
        'NewDeck
        '
        Me.NewDeck.Index = 9
        Me.NewDeck.Text = "New Deck"
        '
        'MainMenu
        '
        Me.MainMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.File, Me.Edit, Me.Help, Me.MenuItem1})
        '
        'Edit
        '
        Me.Edit.Index = 1
        Me.Edit.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Editing, Me.DeleteCard, Me.NewCard})
        Me.Edit.Text = "Edit"
        '
        'Editing
        '
        Me.Editing.Enabled = False
        Me.Editing.Index = 0
        Me.Editing.Text = "&Edit This Card"
        '
        'DeleteCard
        '
        Me.DeleteCard.Enabled = False
        Me.DeleteCard.Index = 1
        Me.DeleteCard.Text = "&Remove This Card"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 3
        Me.MenuItem1.Text = ""
        '
        'logo
        '
        Me.logo.Location = New System.Drawing.Point(226, 246)
        Me.logo.Name = "logo"
        Me.logo.Size = New System.Drawing.Size(1, 1)
        Me.logo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.logo.TabIndex = 20
        Me.logo.TabStop = False
        Me.logo.Visible = False
        '
        'ctxtCut
        '
        Me.ctxtCut.Text = "Cut"
        '
        'ctxtCopy
        '
        Me.ctxtCopy.Text = "Copy"
        '
        'ctxtPaste
        '
        Me.ctxtPaste.Text = "Paste"
        '
        'Question
        '
        Me.Question.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Question.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Question.ContextMenu = Nothing
        Me.Question.ContextMenuStrip = Me.CopyPasteMenu
        Me.Question.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Question.Location = New System.Drawing.Point(12, 38)
        Me.Question.MaxLength = 0
        Me.Question.Multiline = True
        Me.Question.Name = "Question"
        Me.Question.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Question.Size = New System.Drawing.Size(240, 52)
        Me.Question.TabIndex = 12
        Me.Question.Text = "Question"
        Me.Question.TextReadOnly = True
        '
        'Answer
        '
        Me.Answer.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Answer.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Answer.ContextMenu = Nothing
        Me.Answer.ContextMenuStrip = Me.CopyPasteMenu
        Me.Answer.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Answer.Location = New System.Drawing.Point(-2, 96)
        Me.Answer.MaxLength = 0
        Me.Answer.Multiline = True
        Me.Answer.Name = "Answer"
        Me.Answer.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Answer.Size = New System.Drawing.Size(240, 51)
        Me.Answer.TabIndex = 13
        Me.Answer.Text = "Answer"
        Me.Answer.TextReadOnly = True
        Me.Answer.Visible = False
        '
        'MainForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(576, 371)
        Me.Controls.Add(Me.OK)
        Me.Controls.Add(Me.Answer)
        Me.Controls.Add(Me.Question)
        Me.Controls.Add(Me.Home)
        Me.Controls.Add(Me.Last)
        Me.Controls.Add(Me.PRE)
        Me.Controls.Add(Me.SAnswer)
        Me.Controls.Add(Me.NEX)
        Me.Controls.Add(Me.logo)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Menu = Me.MainMenu
        Me.Name = "MainForm"
        Me.Text = "Flash-Cards"
        CType(Me.logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Question As Flash_Cards_Textbox
    Friend WithEvents About As System.Windows.Forms.MenuItem
    Friend WithEvents OK As System.Windows.Forms.Button
    Friend WithEvents Answer As Flash_Cards_Textbox
    Friend WithEvents Home As System.Windows.Forms.Button
    Friend WithEvents Last As System.Windows.Forms.Button
    Friend WithEvents PRE As System.Windows.Forms.Button
    Friend WithEvents SAnswer As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents NEX As System.Windows.Forms.Button
    Friend WithEvents Help As System.Windows.Forms.MenuItem
    Friend WithEvents NewCard As System.Windows.Forms.MenuItem
    Friend WithEvents AddCardDeck As System.Windows.Forms.MenuItem
    Friend WithEvents LoadCardDeck As System.Windows.Forms.MenuItem
    Friend WithEvents File As System.Windows.Forms.MenuItem
    Friend WithEvents Navigate As System.Windows.Forms.MenuItem
    Friend WithEvents SaveDeckAs As System.Windows.Forms.MenuItem
    Friend WithEvents SaveDeckMnu As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenu As System.Windows.Forms.MainMenu
    Friend WithEvents Edit As System.Windows.Forms.MenuItem
    Friend WithEvents Editing As System.Windows.Forms.MenuItem
    Friend WithEvents DeleteCard As System.Windows.Forms.MenuItem
    Friend WithEvents logo As System.Windows.Forms.PictureBox
    Friend WithEvents LoadCardDeckDevice As System.Windows.Forms.MenuItem
    Friend WithEvents AddCardDeckDevice As System.Windows.Forms.MenuItem
    Friend WithEvents SaveDeckDeviceMnu As System.Windows.Forms.MenuItem
    Friend WithEvents Shuffle_Cards As System.Windows.Forms.MenuItem
    Friend WithEvents NewDeck As System.Windows.Forms.MenuItem
    Friend WithEvents CopyPasteMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ctxtCut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxtCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxtPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem

End Class
