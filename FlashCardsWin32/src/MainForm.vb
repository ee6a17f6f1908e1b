' Runs a desktop flash-card window that keeps one CardDeck in Deck, with CurrentCard as the index
' on screen, and reads and writes decks as XML files whose Card elements hold Question and Answer
' elements with a Text attribute. It can also move decks to and from a connected mobile device
' through a late-bound RAPI object. Loading runs file → LoadXMLFile → LoadDeck → ShowCard, and
' saving runs SaveDeck, which asks for a name when FileNameSave is empty, then an XmlTextWriter.
' ShowCard turns IsUserAction off while it fills the two text boxes, so only typing reaches the
' TextChanged handlers that write edits back through SaveCurrentCard and set IsDirty. A view mode
' and an edit mode share the same controls: GoToEditMode and ExitEditMode swap the navigation
' buttons, the menus and the read-only state, and SetButtonEnablement and SetMenuItemEnablement
' recompute what is usable from deck size, CurrentCard, IsDirty, focus and device presence.
Imports System.Xml
Imports OpenNETCF.Desktop.Communication

Public Class MainForm

    ''' <summary>
    ''' The deck on screen. LoadDeck, NoCards and the startup code replace it with a new CardDeck
    ''' rather than clearing it, and Navigate_Click hands it to the NavigateArrange dialog.
    ''' </summary>
    Public Deck As New CardDeck
    ''' <summary>
    ''' Index of the card shown. NoCards sets it to -1 for an empty deck, and NewCard_Click and
    ''' CloseDeck bring it back to 0.
    ''' </summary>
    Dim CurrentCard As Integer = 0
    ''' <summary>
    ''' While False, changes to the Question and Answer boxes come from the program (ShowCard,
    ''' NoCards) and the TextChanged handlers do not write them back into the deck.
    ''' </summary>
    Dim IsUserAction As Boolean
    ''' <summary>
    ''' True when the deck differs from its file; it drives the save prompts on closing and on New
    ''' Card Deck, and the Save menu item. It starts True, but MainForm_Load clears it on both its
    ''' paths, directly after a good load or through NoCards.
    ''' </summary>
    Dim IsDirty As Boolean = True
    ''' <summary>
    ''' Path a plain Save writes to; empty means SaveDeck asks for a name first. LoadXMLFile and the
    ''' save dialogs set it, and CloseDeck and a device load empty it.
    ''' </summary>
    Dim FileNameSave As String
    ''' <summary>
    ''' Set once at startup from whether rapi.dll can be loaded. SetMenuItemEnablement checks it
    ''' before touching m_rapi and keeps the device menu items off when it is False.
    ''' </summary>
    Dim IsActiveSyncInstalled As Boolean
    ''' <summary>
    ''' Late-bound RAPI connection object, created only when rapi.dll loads and Nothing otherwise;
    ''' typed As Object, so its members are resolved at run time.
    ''' </summary>
    Dim m_rapi As Object
    ''' <summary>
    ''' True between GoToEditMode and ExitEditMode. Navigation, the answer toggle and ShowCard's
    ''' hiding of the answer all check it.
    ''' </summary>
    Dim EditingMode As Boolean = False
    ''' <summary>
    ''' Records which box the user edited last; the TextChanged handlers set it.
    ''' </summary>
    Dim LastEdit As LastEdited = LastEdited.CannotUndo
    ''' <summary>
    ''' Declared only to probe for rapi.dll at startup; FreeLibrary releases the handle right after
    ''' the check.
    ''' </summary>
    Private Declare Function LoadLibrary Lib "Kernel32.dll" _
            Alias "LoadLibrary" (ByVal lpFileName As String) As IntPtr
    Private Declare Function FreeLibrary Lib "Kernel32.dll" _
            Alias "FreeLibrary" (ByVal hModule As IntPtr) As Boolean

    ' ***************************************************************************
    '              _____________LastEdited_______________
    ' ***************************************************************************
    Public Enum LastEdited
        ''' <summary>
        ''' Question and Answer name the box the last user edit went to. CannotUndo is the starting
        ''' value, and each TextChanged handler sets it again before deciding whether the change
        ''' came from the user.
        ''' </summary>
        Question
        Answer
        CannotUndo
    End Enum
    ' ***************************************************************************
    '              _____________MainForm_FormClosing_______________
    ' ***************************************************************************
    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Asks to save only when IsDirty. Yes saves to FileNameSave, which opens the save dialog
        ' when that name is empty, and the close is cancelled if that dialog is dismissed. Cancel
        ' keeps the form open, and No lets it close and drops the changes.
        Dim DialogueResult As MsgBoxResult
        If IsDirty Then
            DialogueResult = MsgBox("Do you want to save your changes?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, "Save Your Changes?")
            If DialogueResult = MsgBoxResult.Yes Then
                If SaveDeck(FileNameSave) = False Then
                    e.Cancel = True
                End If
            ElseIf DialogueResult = MsgBoxResult.Cancel Then
                e.Cancel = True
            End If
        End If
    End Sub
    ' ***************************************************************************
    '              _____________MainForm_Load_______________
    ' ***************************************************************************
    'This is called when the program is first started. It creates a default folder and default card deck.  

    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Seeds the Visual Basic random generator from the millisecond part of the clock, a value
        ' from 0 to 999.
        Randomize(Date.Now.Millisecond)
        ' Any exception in the startup work below, such as a missing Shell Folders key or an
        ' unwritable folder, ends in NoCards, so the form still opens, with an empty deck.
        Try
            Dim RegFolder As Microsoft.Win32.RegistryKey
            Dim hInst As IntPtr
            ' LoadLibrary returns IntPtr.Zero when rapi.dll cannot be found, and that is taken as
            ' ActiveSync being absent. The RAPI object is created only once the library has
            ' loaded, and any exception here also counts as absent.
            Try 'check if active sync is installed
                hInst = LoadLibrary("rapi.dll")
                If hInst <> IntPtr.Zero Then
                    FreeLibrary(hInst)
                    Me.IsActiveSyncInstalled = True
                    m_rapi = New OpenNETCF.Desktop.Communication.RAPI
                Else
                    Me.IsActiveSyncInstalled = False
                End If
            Catch
                Me.IsActiveSyncInstalled = False
            End Try
            ' The Personal value under Shell Folders holds the user's documents folder path, and
            ' the help deck goes into a Flash-Cards folder inside it. CreateDirectory does nothing
            ' if the folder already exists.
            RegFolder = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders\")
            Dim FolderName As String = Convert.ToString(RegFolder.GetValue("Personal")) + "\Flash-Cards\"
            System.IO.Directory.CreateDirectory(FolderName)
            ' Builds the built-in help deck in memory. Each card is appended at index Help.Count,
            ' so the cards keep the order written here. Inside this method the local Help hides
            ' the form's Help menu.
            Dim Help As New CardDeck
            Dim Card1 As New Card
            Card1.Question = "How do I go to the next card?  (Click ""Show Answer"" below to find out.)"
            Card1.Answer = "To go to the next card click "">"". To go to the last card click "">>"""
            Help.AddCard(Help.Count, Card1)
            Card1 = New Card
            Card1.Question = "How do I go to the Previous card? Click below."
            Card1.Answer = "To go to the previous card click ""<"". To go to the first card click ""<<"""
            Help.AddCard(Help.Count, Card1)
            Card1 = New Card
            Card1.Question = "How do I add a card?"
            Card1.Answer = "Click Edit>Add New Card."
            Help.AddCard(Help.Count, Card1)
            Card1 = New Card
            Card1.Question = "How do I remove the current card?"
            Card1.Answer = "Click Edit>Remove This Card."
            Help.AddCard(Help.Count, Card1)
            Card1 = New Card
            Card1.Question = "How do I edit the current card?"
            Card1.Answer = "Click Edit>Edit This Card."
            Help.AddCard(Help.Count, Card1)
            Card1 = New Card
            Card1.Question = "How do I move to a specific card?"
            Card1.Answer = "Click File>Navigate/Arrange Cards."
            Help.AddCard(Help.Count, Card1)
            Card1 = New Card
            Card1.Question = "How do I load a card deck?"
            Card1.Answer = "Click File>Load Card Deck to load a new card deck, or File>Add Card Deck to add additional cards to the current deck."
            Help.AddCard(Help.Count, Card1)
            Card1 = New Card
            Card1.Question = "How do I load a card deck from my mobile device?"
            Card1.Answer = "Make sure your mobile device is connected, then click File>Load Card Deck From Device to load a new card deck, or File>Add Card Deck From Device to add additional cards to the current deck. ActiveSync must be installed to use this feature."
            Help.AddCard(Help.Count, Card1)
            Card1 = New Card
            Card1.Question = "How do I save the card deck?"
            Card1.Answer = "Click File>Save Deck to save changes to the current card deck, or File>Save Deck As to save a copy of the current card deck somewhere else."
            Help.AddCard(Help.Count, Card1)
            Card1 = New Card
            Card1.Question = "How do I send the card deck to my mobile device?"
            Card1.Answer = "Make sure your mobile device is connected, then click File>Save Deck To Device to save a copy of the current card deck to your mobile device. ActiveSync must be installed to use this feature."
            Help.AddCard(Help.Count, Card1)
            Card1 = New Card
            Card1.Question = "How do I start over with an empty card deck?"
            Card1.Answer = "Click File>New Card Deck."
            Help.AddCard(Help.Count, Card1)
            Card1 = New Card
            Card1.Question = "How do I shuffle the card deck?"
            Card1.Answer = "Click File>Shuffle Cards."
            Help.AddCard(Help.Count, Card1)

            ' Writes the help deck to Help.flcd in the same element layout SaveDeck uses,
            ' replacing any earlier copy on every start. ASCII encoding is enough because every
            ' help text here is plain ASCII.
            Dim Writer As New XmlTextWriter(FolderName + "Help.flcd", System.Text.Encoding.ASCII)
            Writer.WriteProcessingInstruction("xml", "version=""1.0""")
            Writer.WriteStartElement("FlashCards")
            Writer.WriteAttributeString("Version", "2.0.0.0 Beta 2")
            Writer.WriteStartElement("CardDeck")
            For j As Integer = 0 To Help.Count - 1
                Writer.WriteStartElement("Card")
                Writer.WriteStartElement("Question")  'Start Question
                Writer.WriteAttributeString("Text", Help.GetQuestion(j))
                Writer.WriteEndElement()             'End Question
                Writer.WriteStartElement("Answer")   'Start Answer
                Writer.WriteAttributeString("Text", Help.GetAnswer(j))
                Writer.WriteEndElement()                      'End Answer
                Writer.WriteEndElement()                      'End Card
            Next
            Writer.WriteEndElement()   'End CardDeck
            Writer.WriteEndElement()   'End FlashCards
            Writer.Close()
            ' Reading the file back gives the starting deck and, through LoadXMLFile, makes
            ' Help.flcd the current save target.
            Deck = LoadXMLFile(FolderName + "Help.flcd")
            If Deck.Count > 0 Then
                ShowCard(0)
            Else
                NoCards()
            End If
            ' A freshly loaded help deck matches its file, so no save prompt is due.
            Me.IsDirty = False
        Catch ex As Exception
            NoCards()
        End Try
        ' Runs after either path, so the buttons, menus and layout match whichever deck ended up
        ' loaded; the Select calls leave no text highlighted.
        SetButtonEnablement()
        SetMenuItemEnablement()
        SizeControls()
        Question.Select(0, 0)
        Answer.Select(0, 0)
    End Sub

    ' ***************************************************************************
    '              _____________PreviousCard_______________
    ' ***************************************************************************

    Private Sub PreviousCard()
        ' Moves back one card only outside edit mode, and only when Deck.PRE_Enabled allows it for
        ' the current index; the same check enables the PRE and Home buttons.
        If EditingMode = False Then
            If Deck.PRE_Enabled(CurrentCard) = True Then
                CurrentCard -= 1
                ShowCard(CurrentCard)
                SetButtonEnablement()
            End If
        End If
    End Sub
    ' ***************************************************************************
    '              _____________PRE_Click_______________
    ' ***************************************************************************

    Private Sub PRE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PRE.Click
        ' The button and the Up and Left keys share PreviousCard, so the edit-mode and bounds
        ' checks apply to all of them.
        PreviousCard()
    End Sub
    ' ***************************************************************************
    '              _____________AddCardDeck_Click_______________
    ' ***************************************************************************

    Private Sub AddCardDeck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddCardDeck.Click
        Dim DialogResult As DialogResult

        ' Merges the chosen file into the current deck: with StartOver False, LoadDeck keeps the
        ' existing cards and the deck's own save name.
        DialogResult = FileDialog.ShowDialog
        If DialogResult = Windows.Forms.DialogResult.OK Then
            LoadDeck(FileDialog.FileName, False)
        End If

    End Sub

    ' ***************************************************************************
    '              _____________ReadText_______________
    ' ***************************************************************************

    Function ReadText(ByVal Reader As XmlReader)
        ' Returns the Text attribute of the element the reader sits on, or Nothing when the
        ' element has none; the declared result is untyped Object.
        Return Reader.GetAttribute("Text")
    End Function

    ' ***************************************************************************
    '              _____________LoadDeck_______________
    ' ***************************************************************************

    Private Sub LoadDeck(ByVal FileName As String, ByVal StartOver As Boolean)
        ' The file is read into NewDeck before Deck is touched, so a read or parse error, caught
        ' at the end and reported, leaves the shown deck as it was.
        Try
            Dim NewDeck As CardDeck
            ' LoadXMLFile sets FileNameSave to the file read; a merge puts the deck's own back.
            Dim DeckFileName As String = FileNameSave
            NewDeck = LoadXMLFile(FileName)
            ' StartOver replaces the deck and treats it as saved. A merge keeps the cards and
            ' marks the deck dirty, since the merged cards are not yet in the deck's own file.
            ' Example: merging a 3-card file into a 5-card deck gives 8 cards, with the new ones
            ' at indexes 5 to 7.
            If StartOver = True Then
                Deck = New CardDeck
                Me.IsDirty = False
            Else
                FileNameSave = DeckFileName
                Me.IsDirty = True
            End If
            ' Cards are appended in file order. An exception while appending is swallowed, and any
            ' cards already added stay in place.
            Try
                For Each AddedCard As Card In NewDeck.Deck
                    Deck.AddCard(Deck.Count, AddedCard)
                Next
            Catch
            End Try
            ' Both kinds of load start again at the first card. An empty result goes to NoCards,
            ' which also replaces Deck and sets CurrentCard to -1.
            If Deck.Count > 0 Then
                CurrentCard = 0
                ShowCard(0)
            Else
                NoCards()
            End If
            SetButtonEnablement()
            SetMenuItemEnablement()
        Catch
            MsgBox("There was an error reading the file.")
        End Try
    End Sub

    ' ***************************************************************************
    '              _____________LoadXMLFile_______________
    ' ***************************************************************************

    Private Function LoadXMLFile(ByVal FileName As String)
        'Loads a Card Deck from file
        Dim Deck As New CardDeck
        ' Streams through the file element by element instead of loading a whole document. Only
        ' the element names Card, Question and Answer matter, matched case-sensitively; the root
        ' name and the nesting are not checked.
        Dim Reader As XmlReader
        ' Created up front, so a Question or Answer met before any Card element still has an
        ' object to fill.
        Dim Card As New Card
        ' DtdProcessing.Ignore makes the reader skip any DOCTYPE declaration instead of processing
        ' it.
        Reader = New XmlTextReader(FileName) With {.DtdProcessing = DtdProcessing.Ignore}
        Try
            Do While Reader.Read
                Select Case Reader.NodeType
                    Case XmlNodeType.Element
                        ' A Card element starts a fresh card. A card joins the deck only when its
                        ' Answer element is read, so a Card with no Answer is never added.
                        If Reader.Name = "Card" Then
                            Card = New Card
                        ElseIf Reader.Name = "Question" Then
                            Card.Question = ReadText(Reader)
                        ElseIf Reader.Name = "Answer" Then
                            Card.Answer = ReadText(Reader)
                            ' Each card is added at the end, so file order becomes deck order.
                            Deck.AddCard(Deck.Count, Card)
                        End If
                End Select
            Loop
        Finally
            ' The reader is closed even when a parse error throws, and that exception still
            ' reaches the caller, LoadDeck or MainForm_Load.
            Reader.Close()
        End Try
        ' Set on every successful load, including the startup help file. LoadDeck puts the deck's
        ' own name back after Add Card Deck, and CopyToDesktop clears it after loading a temp copy
        ' from the device, so a later plain Save writes to the file the deck was loaded from.
        FileNameSave = FileName 'This allows ME to SAVE to the same file name as the file it loaded.
        ' Returned as Object because the function declares no type; the callers assign it to
        ' CardDeck variables.
        Return Deck
    End Function

    ' ***************************************************************************
    '              _____________Navigate_Click_______________
    ' ***************************************************************************
    'Launches the NavigateArrange Form and passes to it the Deck and the CurrentCard Variable

    Private Sub Navigate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Navigate.Click
        ' The dialog gets the deck and the current index. CurrentCard changes only when the dialog
        ' sets m_GoToCard, but the card at CurrentCard is redisplayed either way, so its text and
        ' the buttons are refreshed after the dialog closes.
        Dim Jump As New NavigateArrange
        Jump.Deck = Deck
        Jump.CurrentCard = CurrentCard
        Jump.ShowDialog()
        If Jump.m_GoToCard Then CurrentCard = Jump.CurrentCard
        ShowCard(CurrentCard)
    End Sub

    ' ***************************************************************************
    '              _____________NextCard_______________
    ' ***************************************************************************

    Private Sub NextCard()
        ' Forward counterpart of PreviousCard, gated by Deck.NEX_Enabled for the current index;
        ' the same check enables NEX and Last.
        If EditingMode = False Then
            If Deck.NEX_Enabled(CurrentCard) = True Then
                CurrentCard += 1
                ShowCard(CurrentCard)
                SetButtonEnablement()
            End If
        End If
    End Sub

    ' ***************************************************************************
    '              _____________NEX_Click_______________
    ' ***************************************************************************

    Private Sub NEX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NEX.Click
        NextCard()
    End Sub

    ' ***************************************************************************
    '              _____________ShowAnswer_______________
    ' ***************************************************************************

    Private Sub ShowAnswer()
        ' Toggles the answer by reading the button's own label. Only the exact label "Show Answer"
        ' reveals the answer, and any other label, including the padded hide label, hides it.
        ' ShowCard and ShuffleCards reset the label, so each new card starts hidden.
        If EditingMode = False Then
            If SAnswer.Enabled Then
                If SAnswer.Text = "Show Answer" Then
                    Answer.Visible = True
                    SAnswer.Text = " Hide Answer "
                Else
                    Answer.Visible = False
                    SAnswer.Text = "Show Answer"
                End If
            End If
        End If
    End Sub

    ' ***************************************************************************
    '              _____________SAnswer_Click_______________
    ' ***************************************************************************

    Private Sub SAnswer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SAnswer.Click
        ShowAnswer()
    End Sub

    ' ***************************************************************************
    '              _____________MainForm_KeyDown_______________
    ' ***************************************************************************

    Private Sub MainForm_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Up and Left both go back, Down and Right both go forward, and Enter toggles the answer.
        ' Each method called here ignores the key while EditingMode is True, so these keys leave
        ' the deck alone while editing.
        If e.KeyCode = Keys.Up Then  ' if the UP button is pressed, the PREV Card button is clicked
            PreviousCard()
        End If
        If e.KeyCode = Keys.Down Then  ' if the Down Button is pressed, the next card button is clicked
            NextCard()
        End If

        If e.KeyCode = Keys.Left Then  ' if the LEFT button is pressed, the PREV Card button is clicked
            PreviousCard()
        End If
        If e.KeyCode = Keys.Right Then  ' if the RIGHT Button is pressed, the next card button is clicked
            NextCard()
        End If
        If e.KeyCode = Keys.Enter Then
            ShowAnswer()
        End If   ' show answer
    End Sub

    ' ***************************************************************************
    '              _____________LoadCardDeck_Click_______________
    ' ***************************************************************************

    Private Sub LoadCardDeck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadCardDeck.Click
        'Displays Dialog, used for selecting card deck file, and loads index
        Dim DialogResult As DialogResult

        DialogResult = FileDialog.ShowDialog
        If DialogResult = Windows.Forms.DialogResult.OK Then
            ' LoadDeck goes to card 0 once the file has been read.
            CurrentCard = 0
            ' StartOver True replaces the current deck outright, and no save prompt is shown on
            ' this path.
            LoadDeck(FileDialog.FileName, True)
        End If
    End Sub

    ' ***************************************************************************
    '              _____________ShuffleCards_______________
    ' ***************************************************************************

    Private Sub ShuffleCards()
        ' ShowCard runs its SetButtonEnablement while CurrentCard still holds the old index, so
        ' the index is reset to 0 afterwards and the buttons are recomputed. Shuffle is enabled
        ' only when there are cards, so ShowCard(0) has a card to show.
        Deck.ShuffleCards()
        ShowCard(0)
        Answer.Visible = False
        SAnswer.Text = "Show Answer"
        CurrentCard = 0
        SetButtonEnablement()
        ' The shuffled order differs from the file, so the deck counts as changed.
        Me.IsDirty = True
    End Sub

    ' ***************************************************************************
    '              _____________Shuffle_Cards_Click_______________
    ' ***************************************************************************

    Private Sub Shuffle_Cards_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Shuffle_Cards.Click
        ShuffleCards()
    End Sub

    ' ***************************************************************************
    '              _____________SizeControls_______________
    ' ***************************************************************************

    Private Sub SizeControls()
        ' Lays the form out in a column: the question box on top, the answer box below it, and one
        ' row of buttons under the answer. Each box gets half the height left after one button
        ' row, minus half of OK's height. Example with a 600 x 400 client area and heights of 30:
        ' each box is (400 - 30) / 2 - 15 = 170 high, so the button row starts at 340.
        Question.Width = Me.ClientSize.Width
        Answer.Width = Me.ClientSize.Width

        Question.Height = ((Me.ClientSize.Height - NEX.Height) / 2) - OK.Height / 2
        Answer.Height = ((Me.ClientSize.Height - NEX.Height) / 2) - OK.Height / 2
        ' The row spans the width less OK.Height on each side and is split 1/6, 1/6, 1/3, 1/6,
        ' 1/6. With a width of 600 that gives 540, so four buttons 90 wide and SAnswer 180 wide;
        ' the / results are Doubles, rounded to whole pixels when assigned.
        OK.Width = Me.ClientSize.Width - OK.Height * 2
        Home.Width = (Me.ClientSize.Width - OK.Height * 2) / 6
        PRE.Width = (Me.ClientSize.Width - OK.Height * 2) / 6
        SAnswer.Width = (Me.ClientSize.Width - OK.Height * 2) / 3
        NEX.Width = (Me.ClientSize.Width - OK.Height * 2) / 6
        Last.Width = (Me.ClientSize.Width - OK.Height * 2) / 6

        ' Each Left is chained from the previous button's Right, so it depends on the widths set
        ' just above; the row starts OK.Height from the left edge.
        Home.Left = OK.Height
        PRE.Left = Home.Right
        SAnswer.Left = PRE.Right
        NEX.Left = SAnswer.Right
        Last.Left = NEX.Right

        Home.Top = Answer.Bottom
        PRE.Top = Answer.Bottom
        SAnswer.Top = Answer.Bottom
        NEX.Top = Answer.Bottom
        Last.Top = Answer.Bottom

        Question.Left = 0
        Answer.Left = 0
        Question.Top = 0
        Answer.Top = Question.Bottom
        ' OK takes the same row position and width span as the navigation buttons; GoToEditMode
        ' and ExitEditMode each show one of them and hide the other.
        OK.Left = OK.Height
        OK.Top = Answer.Bottom
    End Sub

    ' ***************************************************************************
    '              _____________MainForm_Resize_______________
    ' ***************************************************************************

    Private Sub MainForm_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        'controls the resizing of the form controls. Be sure to resize EVERY control on the screen.
        SizeControls()
    End Sub

    ' ***************************************************************************
    '              _____________ShowCard_______________
    ' ***************************************************************************

    Private Sub ShowCard(ByVal CardNum As Integer)
        'Moves to a new card.

        IsUserAction = False
        ' IsUserAction stays off for the whole method, so setting the box texts does not write
        ' them back into the deck. Outside edit mode the answer is hidden for each card shown; in
        ' edit mode it stays visible so both boxes can be edited. DeleteCard wraps its calls here
        ' in Try/Catch for an index past the end.
        If EditingMode = False Then
            Answer.Visible = False 'flash card questions should NOT show the answers
        End If
        Question.Text = CType(Deck.GetQuestion(CardNum), String)
        Answer.Text = CType(Deck.GetAnswer(CardNum), String)
        ' The answer button is re-enabled and relabelled here; SetButtonEnablement then sets it
        ' again by deck size.
        SAnswer.Enabled = True
        SAnswer.Text = "Show Answer"
        SetButtonEnablement()
        IsUserAction = True
    End Sub

    ' ***************************************************************************
    '              _____________Home_Click_______________
    ' ***************************************************************************

    Private Sub Home_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Home.Click

        ' Jumps to index 0 outside edit mode; ShowCard has already refreshed the buttons by the
        ' time SetButtonEnablement runs again.
        If EditingMode = False Then
            CurrentCard = 0
            ShowCard(CurrentCard)
            SetButtonEnablement()
        End If
    End Sub

    ' ***************************************************************************
    '              _____________SaveDeck_______________
    ' ***************************************************************************

    Private Function SaveDeck(ByVal FileName As String)
        'Sends the current card index to a file.
        If FileName = "" Then
            ' With no file name, the save dialog picks one, which also becomes FileNameSave, and
            ' the method calls itself with that name to write the file. Cancelling returns False,
            ' which FormClosing and NewDeck_Click use to keep the current deck; all other paths
            ' return True, as an untyped Object.
            Dim DialogResult As DialogResult
            DialogResult = SaveFileDialog.ShowDialog
            If DialogResult = Windows.Forms.DialogResult.OK Then
                FileNameSave = SaveFileDialog.FileName
                FileName = SaveFileDialog.FileName
                SaveDeck(FileName)
            Else
                Return False
            End If
        Else 'this part is for SAVING the CardDeck
            Dim j As Integer
            ' Writes UTF-8 without a byte order mark, replacing the file. The Text attributes hold
            ' the card strings, and the writer escapes characters such as quotes and ampersands in
            ' them. A write error is not caught here and goes to the caller.
            Dim Writer As New XmlTextWriter(FileName, New System.Text.UTF8Encoding(False))
            Writer.WriteProcessingInstruction("xml", "version=""1.0""")
            Writer.WriteStartElement("FlashCards")
            Writer.WriteAttributeString("Version", "2.0.0.0 Beta 2")
            Writer.WriteStartElement("CardDeck")
            ' With zero cards this writes an empty CardDeck element, which LoadXMLFile reads back
            ' as an empty deck.
            For j = 0 To Deck.Count - 1
                Writer.WriteStartElement("Card")
                Writer.WriteStartElement("Question")  'Start Question
                Writer.WriteAttributeString("Text", Deck.GetQuestion(j))
                Writer.WriteEndElement()             'End Question
                Writer.WriteStartElement("Answer")   'Start Answer
                Writer.WriteAttributeString("Text", Deck.GetAnswer(j))
                Writer.WriteEndElement()                      'End Answer
                Writer.WriteEndElement()                      'End Card
            Next
            Writer.WriteEndElement()   'End CardDeck
            Writer.WriteEndElement()   'End FlashCards
            Writer.Close()
            ' Cleared only after the writer has closed, so a failed write leaves the deck marked
            ' as changed.
            Me.IsDirty = False
        End If
        Return True
    End Function

    ' ***************************************************************************
    '              _____________QTimer_Tick_______________
    ' ***************************************************************************
    Private Sub QTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Puts the placeholder Q into an empty question box. With IsUserAction True, this counts
        ' as a user edit and reaches the deck through Question_TextChanged.
        If Question.Text = "" Then Question.Text = "Q"
    End Sub

    ' ***************************************************************************
    '              _____________ATimer_Tick_______________
    ' ***************************************************************************

    Private Sub ATimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Same as QTimer_Tick for the answer box, with the placeholder A.
        If Answer.Text = "" Then Answer.Text = "A"
    End Sub

    ' ***************************************************************************
    '              _____________Last_Click_______________
    ' ***************************************************************************

    Private Sub Last_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Last.Click
        'moves to the last card
        If EditingMode = False Then
            ' Count - 1 is the last index, for example 4 in a 5-card deck. ShowCard refreshes the
            ' buttons, and the menus are recomputed afterwards.
            CurrentCard = Deck.Count - 1
            ShowCard(CurrentCard)
            SetMenuItemEnablement()
        End If
    End Sub

    ' ***************************************************************************
    '              _____________SaveDeckAs_Click_______________
    ' ***************************************************************************

    Private Sub SaveDeckAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveDeckAs.Click
        'This gives the user the chance to save AS a different name, it backup up the current deck in ANOTHER file and stays on the original file
        Dim DialogResult As DialogResult
        ' The dialog opens on the current file name. On OK, FileNameSave becomes the chosen path,
        ' so later plain saves also go to the new file.
        SaveFileDialog.FileName = FileNameSave
        DialogResult = SaveFileDialog.ShowDialog
        If DialogResult = Windows.Forms.DialogResult.OK Then
            FileNameSave = SaveFileDialog.FileName
            SaveDeck(FileNameSave)
        End If
    End Sub

    ' ***************************************************************************
    '              _____________SaveCurrentCard_______________
    ' ***************************************************************************

    Private Sub SaveCurrentCard(ByVal SaveQuestion As Boolean, ByVal SaveAnswer As Boolean)
        'Sub that updates the current card in the dictionary to the current card
        If SaveQuestion Then
            ' Called on every user keystroke through the TextChanged handlers. It copies only the
            ' flagged box into the card at CurrentCard, then redisplays that card through ShowCard
            ' with IsUserAction off, so the redisplay does not loop back here.
            Deck.SetQuestion(CurrentCard, Question.Text)
        End If
        If SaveAnswer Then
            Deck.SetAnswer(CurrentCard, Answer.Text)
        End If
        ShowCard(CurrentCard)
        ' Each stored edit marks the deck unsaved.
        Me.IsDirty = True
    End Sub

    ' ***************************************************************************
    '              _____________Answer_TextChanged_______________
    ' ***************************************************************************

    Private Sub Answer_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Answer.TextChanged
        'If the Answer text or visibility changes and it is a UserAction (done by the users), TRUE is passed to the SaveCurrentCard procedure.
        LastEdit = LastEdited.CannotUndo
        ' LastEdit is reset first, so a change made by the program leaves it at CannotUndo, and a
        ' user change ends at Answer only after the text has been stored.
        If IsUserAction Then
            SaveCurrentCard(False, True)
            LastEdit = LastEdited.Answer
        End If
    End Sub

    ' ***************************************************************************
    '              _____________Question_TextChanged_______________
    ' ***************************************************************************

    Private Sub Question_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Question.TextChanged
        'If the Question text changes and it is a UserAction (done by the users), TRUE is passed to the SaveCurrentCard procedure.
        LastEdit = LastEdited.CannotUndo
        ' Same pattern as Answer_TextChanged: only a user change stores the question and leaves
        ' LastEdit at Question.
        If IsUserAction Then
            SaveCurrentCard(True, False)
            LastEdit = LastEdited.Question
        End If
    End Sub

    ' ***************************************************************************
    '              _____________SaveDeckMnu_Click_______________
    ' ***************************************************************************

    Private Sub SaveDeckMnu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveDeckMnu.Click
        ' With an empty FileNameSave, as for a new deck or one loaded from the device, SaveDeck
        ' asks for a name first.
        SaveDeck(FileNameSave)
    End Sub

    ' ***************************************************************************
    '              _____________DeleteCard_Click_______________
    ' ***************************************************************************

    Private Sub DeleteCard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteCard.Click
        ' Asks for confirmation, quoting the card's question text; nothing changes unless the
        ' answer is Yes.
        Dim DialogResult As DialogResult
        'Deletes the current card
        DialogResult = MsgBox("Are you sure you want to delete """ + Deck.GetQuestion(CurrentCard) + """?", MsgBoxStyle.YesNo, "Delete Card")
        If DialogResult = Windows.Forms.DialogResult.Yes Then
            ' After the delete, the same index holds the following card. If showing it throws
            ' because the last card was removed, the new last card is shown; if that throws too,
            ' the deck is empty and NoCards resets the form.
            Deck.DeleteCard(CurrentCard)
            Try
                ShowCard(CurrentCard)
            Catch
                Try
                    ShowCard(Deck.Count - 1)
                Catch
                    NoCards()
                End Try
            End Try
            ' Moves the index back onto the new last card when the last one was deleted: deleting
            ' index 2 of 3 cards leaves Count 2, so CurrentCard becomes 1. After NoCards the index
            ' is -1, the test fails and it stays -1.
            If CurrentCard = Deck.Count AndAlso CurrentCard > 0 Then CurrentCard = Deck.Count - 1
            IsDirty = True
        End If
        SetButtonEnablement()
    End Sub

    ' ***************************************************************************
    '              _____________NewCard_Click_______________
    ' ***************************************************************************

    Private Sub NewCard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewCard.Click
        ' The placeholder number is the count before insertion plus one: with 4 cards the new card
        ' reads Q5 and A5, whatever position it takes.
        Dim NewCardName As String = CStr(Deck.Count + 1)
        Dim NewCardOBJ As New Card
        NewCardOBJ.Question = "Q" + NewCardName
        NewCardOBJ.Answer = "A" + NewCardName
        ' The new card is inserted right after the current one. With no cards it becomes card 0,
        ' also when NoCards has left the index at -1.
        If Deck.Count > 0 Then
            CurrentCard += 1
        Else
            CurrentCard = 0
        End If

        ' The card is placed at CurrentCard, one past the card shown before. Edit mode then opens
        ' with the placeholder question selected, so typing replaces it.
        Deck.AddCard(CurrentCard, NewCardOBJ)
        ShowCard(CurrentCard)
        SetButtonEnablement()
        SetMenuItemEnablement()
        Me.IsDirty = True
        GoToEditMode()
    End Sub

    ' ***************************************************************************
    '              _____________Editing_Click_______________
    ' ***************************************************************************

    Private Sub Editing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Editing.Click
        GoToEditMode()
    End Sub

    ' ***************************************************************************
    '              _____________OK_Click_______________
    ' ***************************************************************************

    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        ExitEditMode()
    End Sub

    ' ***************************************************************************
    '              _____________ExitEditMode_______________
    ' ***************************************************************************

    Private Sub ExitEditMode()
        ' Undoes GoToEditMode step for step: the boxes become read-only and borderless, the menus
        ' and navigation buttons come back, the answer is hidden with its label reset, and
        ' EditingMode is cleared so navigation works again. Edits were already stored keystroke by
        ' keystroke, so nothing is saved here.
        Question.TextReadOnly = True
        Answer.TextReadOnly = True
        Question.Select(0, 0)
        Answer.Select(0, 0)
        Question.BorderStyle = BorderStyle.None
        Answer.BorderStyle = BorderStyle.None
        AddMenuItems()
        SAnswer.Text = "Show Answer"
        Home.Visible = True
        PRE.Visible = True
        SAnswer.Visible = True
        NEX.Visible = True
        Last.Visible = True
        Answer.Visible = False
        OK.Visible = False
        EditingMode = False
    End Sub

    ' ***************************************************************************
    '              _____________AddMenuItems_______________
    ' ***************************************************************************

    Private Sub AddMenuItems()
        ' Clears the menu bar before adding, so the three menus come back once each, always in
        ' File, Edit, Help order, whatever GoToEditMode removed.
        MainMenu.MenuItems.Clear()
        MainMenu.MenuItems.Add(File)
        MainMenu.MenuItems.Add(Edit)
        MainMenu.MenuItems.Add(Help)
    End Sub

    ' ***************************************************************************
    '              _____________GoToEditMode_______________
    ' ***************************************************************************

    Private Sub GoToEditMode()
        ' EditingMode is set first; while it is True, navigation, the answer toggle and ShowCard's
        ' hiding of the answer are off. The File, Edit and Help menus are taken off the bar, so
        ' deck operations cannot run until OK calls ExitEditMode.
        EditingMode = True
        Question.TextReadOnly = False
        Answer.TextReadOnly = False
        Question.BorderStyle = BorderStyle.Fixed3D
        Answer.BorderStyle = BorderStyle.Fixed3D
        MainMenu.MenuItems.Remove(File)
        MainMenu.MenuItems.Remove(Edit)
        MainMenu.MenuItems.Remove(Help)
        Home.Visible = False
        PRE.Visible = False
        SAnswer.Visible = False
        NEX.Visible = False
        Last.Visible = False
        Answer.Visible = True
        OK.Visible = True
        ' Selects the whole question so typing replaces it at once.
        Question.SelectAll()
        Question.Focus()
    End Sub

    ' ***************************************************************************
    '              _____________NoCards_______________
    ' ***************************************************************************

    Private Sub NoCards()
        Me.IsUserAction = False 'The following texts will not be saved, so make it an event the program is doing and NOT one the user is doing
        ' The empty deck replaces the old one, and the placeholder texts below are only shown,
        ' never stored. CurrentCard becomes -1, which NewCard_Click treats as an empty deck.
        Deck = New CardDeck
        Me.IsDirty = False
        SAnswer.Text = "Show Answer"
        Question.Text = "Question"
        Answer.Text = "Answer"
        CurrentCard = -1
        SetMenuItemEnablement()
        SetButtonEnablement()
        Me.IsUserAction = True
    End Sub

    ' ***************************************************************************
    '              _____________About_Click_______________
    ' ***************************************************************************

    Private Sub About_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles About.Click
        'The About Box
        Dim MyAbout As New AboutBox
        MyAbout.CodeCredits = "Uses OpenNETCF.Desktop.Communication.dll." + vbCrLf + "Copyright ©2007 OpenNETCF Consulting, LLC. All rights reserved.  See OpenNetCF License.rtf for details"
        MyAbout.ShowDialog()
    End Sub

    ' ***************************************************************************
    '              _____________SaveToDevice_______________
    ' ***************************************************************************
    'This Sub is used to save a Deck to the "\My Documents\Flash-Cards\" folder on the mobile device.
    Private Sub SaveToDevice(ByVal FileName As String)
        ' Writes the deck to a file of the same name in the user's temp folder, copies it into the
        ' device's Flash-Cards folder under My Documents, then deletes the temp copy. Any
        ' exception along the way, including one from an invalid file name, shows the message
        ' below.
        Try
            ' The deck is written to a temp file first. This SaveDeck call clears IsDirty, which is
            ' put back, since the deck's own file is still unsaved.
            Dim WasDirty As Boolean = Me.IsDirty
            SaveDeck(My.Computer.FileSystem.SpecialDirectories.Temp & "\" & FileName)
            Me.IsDirty = WasDirty
            m_rapi.CopyFileToDevice(My.Computer.FileSystem.SpecialDirectories.Temp + "\" & FileName, "\My Documents\Flash-Cards\" & FileName, True)
            System.IO.File.Delete(My.Computer.FileSystem.SpecialDirectories.Temp + "\" & FileName)
        Catch
            MsgBox("There was an error saving the deck to the device. The characters \/:*?""<>| are not allowed in filenames.")
        End Try
    End Sub

    ' ***************************************************************************
    '              _____________SaveDeckDeviceMnu_Click_______________
    ' ***************************************************************************

    Private Sub SaveDeckDeviceMnu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveDeckDeviceMnu.Click
        ' DeviceConnect reports its own errors, so a RAPI object that is still unconnected simply
        ' ends the command here. The Load_Save_Device dialog, set to save with Open = False,
        ' supplies the file name; nothing is written unless it reports Succeeded with a non-empty
        ' name.
        DeviceConnect()
        If Me.m_rapi.Connected = False Then Return
        Dim Save As Load_Save_Device
        Save = New Load_Save_Device
        Save.Open = False
        Save.m_rapi = m_rapi
        Save.ShowDialog()
        If Save.Succeeded = True Then
            If Save.File = "" Then
                Return
            Else
                SaveToDevice(Save.File)
            End If
        End If
    End Sub

    ' ***************************************************************************
    '              _____________NewDeck_Click_______________
    ' ***************************************************************************

    Private Sub NewDeck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewDeck.Click
        ' Same three-way prompt as closing the form. Yes closes the deck only when SaveDeck
        ' returns True, so dismissing its name dialog keeps the deck; No discards the changes;
        ' Cancel keeps everything.
        Dim DialogueResult As MsgBoxResult
        If IsDirty Then
            DialogueResult = MsgBox("Do you want to save your changes?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, "Save Your Changes?")
            If DialogueResult = MsgBoxResult.Yes Then
                If SaveDeck(FileNameSave) = True Then
                    CloseDeck()
                End If
            ElseIf DialogueResult = MsgBoxResult.No Then
                CloseDeck()
            End If
        Else
            CloseDeck()
        End If
    End Sub

    ' ***************************************************************************
    '              _____________CloseDeck_______________
    ' ***************************************************************************

    Private Sub CloseDeck()
        ' NoCards empties the deck and sets the index to -1. This method then sets the index to 0
        ' and clears FileNameSave, so the next Save asks for a new name instead of overwriting the
        ' previous file.
        NoCards()
        Me.IsDirty = False
        CurrentCard = 0
        FileNameSave = ""
    End Sub

    ' ***************************************************************************
    '              _____________SetButtonEnablement_______________
    ' ***************************************************************************

    Private Sub SetButtonEnablement()
        ' Home uses the same check as PRE, and Last the same as NEX, so each jump button is
        ' enabled exactly when a single step in its direction is. The answer button needs at least
        ' one card.
        PRE.Enabled = Deck.PRE_Enabled(CurrentCard)
        Home.Enabled = Deck.PRE_Enabled(CurrentCard)
        SAnswer.Enabled = Deck.Count > 0
        NEX.Enabled = Deck.NEX_Enabled(CurrentCard)
        Last.Enabled = Deck.NEX_Enabled(CurrentCard)
    End Sub

    ' ***************************************************************************
    '              _____________SetMenuItemEnablement_______________
    ' ***************************************************************************

    Private Sub SetMenuItemEnablement()
        'Most menu items should be enabled only when a deck is loaded.  This procedure switches their enablement on and off.
        Dim HasCards As Boolean = (Deck.Count > 0)
        ' Recomputed from the deck size, IsDirty, focus, selection and clipboard each time it is
        ' called, with no state of its own. Navigate needs two or more cards; adding another deck,
        ' Save As, shuffling, editing and deleting need at least one.
        Dim HasMultipleCards As Boolean = (Deck.Count > 1)
        Dim TextSelected As Boolean = (Answer.SelectionLength > 0 Or Question.SelectionLength > 0)
        Dim TextCopied As Boolean = Clipboard.ContainsText
        If EditingMode = False Then
            AddCardDeck.Enabled = HasCards
            ' m_rapi is read only when ActiveSync was found, since it stays Nothing otherwise.
            ' Loading from the device needs a device present; adding from the device also needs
            ' cards in the current deck.
            If IsActiveSyncInstalled = True Then
                LoadCardDeckDevice.Enabled = m_rapi.DevicePresent
                If m_rapi.DevicePresent = True Then
                    AddCardDeckDevice.Enabled = HasCards
                Else
                    AddCardDeckDevice.Enabled = False
                End If
                SaveDeckDeviceMnu.Enabled = m_rapi.DevicePresent
            Else
                SaveDeckDeviceMnu.Enabled = False
                LoadCardDeckDevice.Enabled = False
                AddCardDeckDevice.Enabled = False
            End If
            LoadCardDeck.Enabled = True
            NewDeck.Enabled = True
            NewCard.Enabled = True
            Navigate.Enabled = HasMultipleCards
            SaveDeckAs.Enabled = HasCards
            ' Save is offered only when there are unsaved changes.
            SaveDeckMnu.Enabled = IsDirty
            Shuffle_Cards.Enabled = HasCards
            Editing.Enabled = HasCards
            DeleteCard.Enabled = HasCards
            ' Cut and Paste are off outside edit mode because the boxes are read-only then; Copy
            ' is decided after the If, for both modes.
            ctxtCut.Enabled = False
            ctxtPaste.Enabled = False
        Else
            ' In edit mode every deck and device command is off, and the clipboard items follow
            ' focus: Cut and Copy need selected text, and Paste needs text on the clipboard.
            LoadCardDeckDevice.Enabled = False
            AddCardDeckDevice.Enabled = False
            SaveDeckDeviceMnu.Enabled = False
            Navigate.Enabled = False
            SaveDeckAs.Enabled = False
            SaveDeckMnu.Enabled = False
            Shuffle_Cards.Enabled = False
            Editing.Enabled = False
            DeleteCard.Enabled = False
            LoadCardDeck.Enabled = False
            NewDeck.Enabled = False
            NewCard.Enabled = False
            If Answer.Focused Or Question.Focused Then
                ctxtCopy.Enabled = TextSelected
                ctxtCut.Enabled = TextSelected
                ctxtPaste.Enabled = TextCopied
            Else
                ctxtCopy.Enabled = False
                ctxtCut.Enabled = False
                ctxtPaste.Enabled = False
            End If
        End If
        ' Copy is allowed in both modes when one of the boxes has focus and some of its text is
        ' selected, so text can be copied while reading a card.
        If Answer.Focused Or Question.Focused Then
            ctxtCopy.Enabled = TextSelected
        Else
            ctxtCopy.Enabled = False
        End If
    End Sub

    ' ***************************************************************************
    '              _____________File_Select_______________
    ' ***************************************************************************

    Private Sub File_Select(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles File.Select, File.Click
        ' Recomputed each time the menu is selected or clicked, so device presence and IsDirty are
        ' current when its items show.
        SetMenuItemEnablement()
    End Sub

    ' ***************************************************************************
    '              _____________Edit_Select_______________
    ' ***************************************************************************

    Private Sub Edit_Select(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Edit.Select, Edit.Click
        ' Same refresh for the Edit menu, so Edit, Delete and New Card reflect the current deck.
        SetMenuItemEnablement()
    End Sub

    ' ***************************************************************************
    '              _____________LoadCardDeckDevice_Click_______________
    ' ***************************************************************************

    Private Sub LoadCardDeckDevice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadCardDeckDevice.Click
        ' StartOver True: the device deck replaces the current one.
        CopyToDesktop(True)
    End Sub

    ' ***************************************************************************
    '              _____________CopyToDesktop_______________
    ' ***************************************************************************

    Private Sub CopyToDesktop(ByVal StartOver As Boolean)
        ' Copies the chosen device file from the device's Flash-Cards folder into the temp folder
        ' under the same name, loads it through LoadDeck, then deletes the temp copy. A failed
        ' read is reported by LoadDeck and leaves FileNameSave unchanged.
        DeviceConnect()
        If Me.m_rapi.Connected = False Then Return
        Dim OpenDialog As Load_Save_Device
        OpenDialog = New Load_Save_Device
        ' Open = True puts the Load_Save_Device dialog into open mode; SaveDeckDeviceMnu_Click
        ' uses it with False.
        OpenDialog.Open = True
        OpenDialog.m_rapi = m_rapi
        OpenDialog.ShowDialog()
        If OpenDialog.Succeeded = True Then
            If OpenDialog.File = "" Then
                Return
            Else
                m_rapi.CopyFileFromDevice(My.Computer.FileSystem.SpecialDirectories.Temp + "\" & OpenDialog.File, "\My Documents\Flash-Cards\" & OpenDialog.File, True)
                LoadDeck(My.Computer.FileSystem.SpecialDirectories.Temp + "\" & OpenDialog.File, StartOver)
                System.IO.File.Delete(My.Computer.FileSystem.SpecialDirectories.Temp + "\" & OpenDialog.File)
                ' A deck loaded from there has no file of its own, so Save asks for a name.
                If FileNameSave = My.Computer.FileSystem.SpecialDirectories.Temp + "\" & OpenDialog.File Then FileNameSave = ""
            End If
        End If
    End Sub

    ' ***************************************************************************
    '              _____________AddCardDeckDevice_Click_______________
    ' ***************************************************************************

    Private Sub AddCardDeckDevice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddCardDeckDevice.Click
        ' StartOver False: the device deck's cards are appended, and the current deck keeps its
        ' own save name.
        CopyToDesktop(False)
    End Sub

    ' ***************************************************************************
    '              _____________DeviceConnect_______________
    ' ***************************************************************************
    'This is used to open the DeviceConnection Dialog (absolutely necessary for use on any Pocket PC devices using ActiveSync) 

    Private Sub DeviceConnect()
        ' Does nothing when already connected. Otherwise it connects only if a device is present
        ' and shows an error if not. It returns no result, so each caller checks m_rapi.Connected
        ' itself afterwards.
        If m_rapi.Connected = False Then
            If m_rapi.DevicePresent = True Then
                Try
                    m_rapi.Connect(True)
                    If Me.m_rapi.Connected = False Then
                        MsgBox("There was an error connecting to the device", MsgBoxStyle.Critical, "ERROR")
                        Return
                    End If
                Catch
                    MsgBox("There was an error connecting to the device", MsgBoxStyle.Critical, "ERROR")
                End Try
            Else
                MsgBox("There is not a device present.", , "ERROR")
                Return
            End If
        End If
    End Sub
    '"Cut_Click" is an event that is fired when "Cut" is clicked in the context menu used for text boxes. Also note that the keyboard commands (Ctrl+X, Ctrl-C, and Ctrl+V) are NOT enabled in the case of the multiline textboxes. 
    ' ***************************************************************************
    '              _____________Cut_Click_______________
    ' ***************************************************************************

    Private Sub Cut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctxtCut.Click
        ' Acts on whichever of the two boxes has focus, checking the question box first; with
        ' neither focused, nothing happens.
        If Question.Focused Then
            Question.Cut()
        ElseIf Answer.Focused Then
            Answer.Cut()
        End If
    End Sub

    ' ***************************************************************************
    '              _____________Copy_Click_______________
    ' ***************************************************************************
    '"Copy_Click" is an event that is fired when "Copy" is clicked in the context menu used for text boxes. Also note that the keyboard commands (Ctrl+X, Ctrl-C, and Ctrl+V) are NOT enabled in the case of the multiline textboxes. 

    Private Sub Copy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctxtCopy.Click
        ' Same focus rule as Cut_Click: the question box first, then the answer box, otherwise
        ' nothing.
        If Question.Focused Then
            Question.Copy()
        ElseIf Answer.Focused Then
            Answer.Copy()
        End If
    End Sub

    ' ***************************************************************************
    '              _____________Paste_Click_______________
    ' ***************************************************************************
    '"Paste_Click" is an event that is fired when "Paste" is clicked in the context menu used for text boxes. Also note that the keyboard commands (Ctrl+X, Ctrl-C, and Ctrl+V) are NOT enabled in the case of the multiline textboxes. 

    Private Sub Paste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctxtPaste.Click
        ' Same focus rule as Cut_Click; the paste lands in the focused box and reaches the deck
        ' through its TextChanged handler.
        If Question.Focused Then
            Question.Paste()
        ElseIf Answer.Focused Then
            Answer.Paste()
        End If
    End Sub

    ' ***************************************************************************
    '              _____________CopyPasteMenu_Opening_______________
    ' ***************************************************************************
    '"CopyPasteMenu_Opening" is an event that is fired when the context menu used for text boxes is opened.  Used for enabling and disabling context menu options

    Private Sub CopyPasteMenu_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CopyPasteMenu.Opening
        ' Refreshes the Cut, Copy and Paste items for the current focus, selection and clipboard
        ' just before the menu shows.
        SetMenuItemEnablement()
    End Sub
End Class
