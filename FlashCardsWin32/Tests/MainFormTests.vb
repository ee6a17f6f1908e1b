''' <summary>
''' Drives MainForm through its own controls with PerformClick, and reaches protected or private
''' members (OnKeyDown, LoadDeck, IsDirty, CurrentCard) by reflection through CallPrivate and
''' PrivateField. Each test starts from StartMainForm, which writes and shows the 12-card help deck,
''' so counts such as 12, 13 and Q13 rest on that deck. Any message box or dialog is given a
''' DialogAnswer before the action that opens it, because that action blocks inside the dialog's
''' modal loop. Check runs after the action to rethrow a failure or assert that the dialog opened.
''' Deck files come from WriteDeck in the test's own folder.
''' </summary>
Public Class MainFormTests
    Inherits FormTest

    <Fact>
    Sub StartWritesAndShowsTheHelpDeck()
        StartMainForm()
        Assert.True(File.Exists(Path.Combine(Folder, "Flash-Cards", "Help.flcd")))
        Assert.Equal(12, Form.Deck.Count)
        Assert.StartsWith("How do I go to the next card?", Form.Question.Text)
        Assert.False(CBool(PrivateField("IsDirty")))
    End Sub

    <Fact>
    Sub StartWithAnUnusableDocumentsFolderShowsTheEmptyDeck()
        Dim NotAFolder As String = Path.Combine(Folder, "file")
        ' A plain file at the Documents path, so no Flash-Cards folder can be made under it; the
        ' form must still start, just with nothing loaded.
        File.WriteAllText(NotAFolder, "")
        StartMainForm(NotAFolder)
        Assert.Equal(0, Form.Deck.Count)
        Assert.Equal("Question", Form.Question.Text)
        Assert.False(Form.SAnswer.Enabled)

        ' A card added to the empty deck is its first.
        Form.NewCard.PerformClick()
        Assert.Equal(1, Form.Deck.Count)
        ' A new card is named from the new count: 1 here, 13 after the help deck, 12 after one
        ' removal.
        Assert.Equal("Q1", Form.Question.Text)
    End Sub

    <Fact>
    Sub BrowsingMovesBetweenCardsAndShowsTheAnswer()
        StartMainForm()
        Assert.False(Form.PRE.Enabled)
        Form.NEX.PerformClick()
        Assert.Equal(Form.Deck.GetQuestion(1), Form.Question.Text)
        Assert.True(Form.PRE.Enabled)
        Form.Last.PerformClick()
        Assert.Equal(Form.Deck.GetQuestion(11), Form.Question.Text)
        Assert.False(Form.NEX.Enabled)
        ' OnKeyDown is protected, so it is called by reflection; Left steps back from card 11 to
        ' card 10.
        CallPrivate("OnKeyDown", New KeyEventArgs(Keys.Left))
        Assert.Equal(Form.Deck.GetQuestion(10), Form.Question.Text)
        Form.Home.PerformClick()
        Assert.Equal(Form.Deck.GetQuestion(0), Form.Question.Text)

        Assert.False(Form.Answer.Visible)
        Form.SAnswer.PerformClick()
        Assert.True(Form.Answer.Visible)
        Assert.Equal(Form.Deck.GetAnswer(0), Form.Answer.Text)
        CallPrivate("OnKeyDown", New KeyEventArgs(Keys.Enter))
        Assert.False(Form.Answer.Visible)
    End Sub

    <Fact>
    Sub LoadAddAndSaveADeck()
        StartMainForm()
        Dim First As String = WriteDeck("first.flcd", "Q1", "A1", "Q2", "A2", "Q3", "A3")
        CallPrivate("LoadDeck", First, True)
        Assert.Equal({"Q1", "Q2", "Q3"}, Questions())
        Assert.Equal("Q1", Form.Question.Text)

        Form.NEX.PerformClick()
        Dim Second As String = WriteDeck("second.flcd", "Q4", "A4", "Q5", "A5")
        CallPrivate("LoadDeck", Second, False)
        Assert.Equal({"Q1", "Q2", "Q3", "Q4", "Q5"}, Questions())
        Assert.Equal("Q1", Form.Question.Text)
        Form.NEX.PerformClick()
        Assert.Equal("Q2", Form.Question.Text)

        ' Save Deck writes to the deck's own file, not to the one added, and keeps every character.
        Dim Accented As String = "Caf" & ChrW(&HE9) & " " & ChrW(&H3A9)
        ' "Café Ω" checks that saving and loading keep characters outside ASCII.
        Form.Deck.SetQuestion(0, Accented)
        Form.SaveDeckMnu.PerformClick()
        Assert.False(CBool(PrivateField("IsDirty")))
        ' Reloading Second alone shows it still holds 2 cards; First then holds all 5, so Save
        ' wrote the combined deck to First only.
        CallPrivate("LoadDeck", Second, True)
        Assert.Equal({"Q4", "Q5"}, Questions())
        CallPrivate("LoadDeck", First, True)
        Assert.Equal({Accented, "Q2", "Q3", "Q4", "Q5"}, Questions())
        Assert.Equal("A5", Form.Deck.GetAnswer(4))

        Dim Box As DialogAnswer = AnswerMessageBox(DialogResult.OK)
        File.WriteAllText(Path.Combine(Folder, "bad.flcd"), "<FlashCards><CardDeck><Card>")
        CallPrivate("LoadDeck", Path.Combine(Folder, "bad.flcd"), True)
        Box.Check()
        Assert.Equal("There was an error reading the file.", Box.Message)
        ' The unreadable file leaves the 5 cards loaded before it.
        Assert.Equal(5, Form.Deck.Count)
    End Sub

    <Fact>
    Sub NewDeckAsksToSaveThenEmptiesTheDeck()
        StartMainForm()
        Dim First As String = WriteDeck("first.flcd", "Q1", "A1", "Q2", "A2")
        CallPrivate("LoadDeck", First, True)
        ' Editing, changing the text and pressing OK marks the deck dirty, so New Deck asks first.
        Form.Editing.PerformClick()
        Form.Question.Text = "Changed"
        Form.OK.PerformClick()

        ' Cancel leaves both deck cards in place.
        Dim Box As DialogAnswer = AnswerMessageBox(DialogResult.Cancel)
        Form.NewDeck.PerformClick()
        Box.Check()
        Assert.Equal(2, Form.Deck.Count)

        Box = AnswerMessageBox(DialogResult.Yes)
        Form.NewDeck.PerformClick()
        Box.Check()
        Assert.Equal("Do you want to save your changes?", Box.Message)
        Assert.Equal(0, Form.Deck.Count)
        Assert.Equal("Question", Form.Question.Text)
        ' Yes saves to First before the deck is emptied.
        Assert.Contains("Changed", File.ReadAllText(First))
    End Sub

    <Fact>
    Sub ShuffleKeepsEveryCard()
        StartMainForm()
        Dim Before As List(Of String) = Questions()
        Form.Shuffle_Cards.PerformClick()
        Dim After As List(Of String) = Questions()
        ' Sorting both lists compares them as multisets, so only order may differ.
        Before.Sort()
        After.Sort()
        Assert.Equal(Before, After)
        Assert.Equal(Form.Deck.GetQuestion(0), Form.Question.Text)

        ' Either card of two may come first.
        Dim Two As String = WriteDeck("two.flcd", "Q1", "A1", "Q2", "A2")
        Dim FirstQuestions As New HashSet(Of String)
        ' If both orders were equally likely, all 30 shuffles would show the same first card with
        ' a chance of 2^-29.
        For i As Integer = 1 To 30
            CallPrivate("LoadDeck", Two, True)
            Form.Shuffle_Cards.PerformClick()
            FirstQuestions.Add(Form.Question.Text)
        Next
        Assert.Equal(2, FirstQuestions.Count)
    End Sub

    <Fact>
    Sub NavigateArrangeMovesACardAndGoesToIt()
        StartMainForm()
        Form.NEX.PerformClick()
        Dim Moved As String = CStr(Form.Deck.GetQuestion(3))
        Dim SelectedAtStart As Integer = -1, SelectedAfterMove As Integer = -1
        Dim Dialog As DialogAnswer = Answer(Of NavigateArrange)(
            Sub(Jump)
                SelectedAtStart = Jump.Cards.SelectedIndex
                Jump.Cards.SelectedIndex = 3
                ' MoveUp swaps cards 3 and 2 in the deck itself and reselects index 2; GoTo_Card
                ' then sends 2 back as CurrentCard.
                Jump.MoveUp.PerformClick()
                SelectedAfterMove = Jump.Cards.SelectedIndex
                Jump.GoTo_Card.PerformClick()
            End Sub)
        Form.Navigate.PerformClick()
        Dialog.Check()
        Assert.Equal(1, SelectedAtStart)
        Assert.Equal(2, SelectedAfterMove)
        Assert.Equal(Moved, Form.Deck.GetQuestion(2))
        Assert.Equal(Moved, Form.Question.Text)
        Assert.Equal(2, CInt(PrivateField("CurrentCard")))
    End Sub

    <Fact>
    Sub AddEditAndRemoveACard()
        StartMainForm()
        Form.NewCard.PerformClick()
        Assert.Equal(13, Form.Deck.Count)
        Assert.Equal("Q13", Form.Question.Text)
        Assert.True(Form.OK.Visible)
        Form.Question.Text = "Typed question"
        ' The typed text reaches the deck at once, before OK.
        Assert.Equal("Typed question", Form.Deck.GetQuestion(1))
        Form.OK.PerformClick()
        Assert.False(Form.OK.Visible)

        Form.Editing.PerformClick()
        Form.Answer.Text = "Typed answer"
        Assert.Equal("Typed answer", Form.Deck.GetAnswer(1))
        Form.OK.PerformClick()

        Dim Box As DialogAnswer = AnswerMessageBox(DialogResult.Yes)
        Form.DeleteCard.PerformClick()
        Box.Check()
        ' The prompt quotes the card being deleted, so the card shown after OK is the typed one.
        Assert.Equal("Are you sure you want to delete ""Typed question""?", Box.Message)
        Assert.Equal(12, Form.Deck.Count)
        Assert.DoesNotContain("Typed question", Questions())
    End Sub

    <Fact>
    Sub ClosingWithUnsavedChangesAsksToSave()
        StartMainForm()
        Dim First As String = WriteDeck("first.flcd", "Q1", "A1")
        CallPrivate("LoadDeck", First, True)
        Form.Editing.PerformClick()
        Form.Question.Text = "Changed"
        Form.OK.PerformClick()

        Dim Box As DialogAnswer = AnswerMessageBox(DialogResult.Cancel)
        ' Cancel keeps the form open and the deck unsaved.
        Form.Close()
        Box.Check()
        Assert.True(Form.Visible)

        Box = AnswerMessageBox(DialogResult.Yes)
        Form.Close()
        Box.Check()
        Assert.False(Form.Visible)
        Assert.Contains("Changed", File.ReadAllText(First))
    End Sub

    <Fact>
    Sub AboutBoxShowsCreditsAndOpensTheLicense()
        StartMainForm()
        Dim Credits As String = "", LicenseText As String = ""
        Dim LicenseDialog As DialogAnswer = Nothing
        Dim Dialog As DialogAnswer = Answer(Of AboutBox)(
            Sub(About)
                Credits = About.Credits.Text
                ' The License answer is made inside the About handler because the licence form
                ' opens only from the about box, in a modal loop nested in the about box's own.
                LicenseDialog = Answer(Of License)(
                    Sub(Licence)
                        LicenseText = Licence.LicenseText.Text
                        Licence.OK.PerformClick()
                    End Sub)
                About.LicenseButton.PerformClick()
                About.OK.PerformClick()
            End Sub)
        Form.About.PerformClick()
        Dialog.Check()
        ' Checked after the about box has closed, once both nested loops have ended.
        LicenseDialog.Check()
        Assert.Contains("See OpenNetCF License.rtf for details", Credits)
        Assert.Contains("OpenNETCF.Desktop.Communication", LicenseText)
    End Sub

    <Fact>
    Sub CardAddedAfterARemovalIsTheOneShown()
        StartMainForm()
        Dim Box As DialogAnswer = AnswerMessageBox(DialogResult.Yes)
        Form.DeleteCard.PerformClick()
        Box.Check()
        Form.NewCard.PerformClick()
        ' After one removal the count is 11, so the new card is Q12 and not Q13.
        Assert.Equal("Q12", Form.Question.Text)
        Assert.Equal("A12", Form.Answer.Text)
        Form.OK.PerformClick()

        CallPrivate("LoadDeck", WriteDeck("more.flcd", "M1", "N1"), False)
        ' An added deck goes after the new card, at the end.
        Assert.Equal("M1", Form.Deck.GetQuestion(Form.Deck.Count - 1))
    End Sub

    ''' <summary>
    ''' Sends the box the message that a right click gives. Mono shows a text box's own menu (which
    ''' ContextMenu does not return) before its ContextMenuStrip and waits for a choice there, so the
    ''' box must have none.
    ''' </summary>
    Private Sub RightClick(ByVal Box As Control)
        ' Reads Mono's private context_menu field, so a stray own menu fails here at once instead
        ' of leaving the test waiting on a choice.
        Assert.True(GetType(Control).GetField("context_menu", NonPublic).GetValue(Box) Is Nothing, "The box has a menu of its own.")
        Const WM_CONTEXTMENU As Integer = &H7B
        ' An lParam of -1 marks WM_CONTEXTMENU as raised from the keyboard rather than by a mouse
        ' click.
        Dim Args() As Object = {Message.Create(Box.Handle, WM_CONTEXTMENU, Box.Handle, New IntPtr(-1))}
        ' WndProc is protected, so it is reached by reflection.
        GetType(Control).GetMethod("WndProc", NonPublic).Invoke(Box, Args)
    End Sub

    <Fact>
    Sub ContextMenuCutsAndPastesBetweenTheBoxes()
        StartMainForm()
        ' Exactly these three items, in this order.
        Assert.Equal({Form.ctxtCut, Form.ctxtCopy, Form.ctxtPaste}, Form.CopyPasteMenu.Items.Cast(Of ToolStripItem)())
        Dim Question As String = Form.Question.Text, Answer As String = Form.Answer.Text
        ' Editing makes the boxes editable, so Cut and Paste are enabled.
        Form.Editing.PerformClick()

        RightClick(Form.Question)
        Assert.True(Form.CopyPasteMenu.Visible)
        Assert.True(Form.ctxtCut.Enabled)
        Form.ctxtCut.PerformClick()
        Assert.Equal("", Form.Question.Text)

        Form.Answer.Focus()
        ' The caret at the end of the answer makes the paste append, giving Answer & Question.
        Form.Answer.Select(Answer.Length, 0)
        RightClick(Form.Answer)
        Assert.True(Form.ctxtPaste.Enabled)
        Form.ctxtPaste.PerformClick()
        Assert.Equal(Answer & Question, Form.Answer.Text)
        ' The pasted text reaches the deck's answer as well, not just the box.
        Assert.Equal(Answer & Question, Form.Deck.GetAnswer(0))
    End Sub
End Class
