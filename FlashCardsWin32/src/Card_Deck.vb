''' <summary>
''' Holds flash cards in an append-only list and reaches them through a separate list of CardIndex
''' entries, each storing a card's position in that list, so the order callers see is the order of
''' the index entries. Getters and setters take a position in the index, read its Number, then touch
''' that card. Adding appends the card and inserts a new index entry at the requested position.
''' Shuffling and moving swap index entries only, so cards never change place in m_Deck. Count
''' counts index entries, not cards.
''' </summary>
Public Class Card

    Public Question As String = "Default Question"
    Public Answer As String = "Default Answer"

End Class

Public Class CardDeck

    ''' <summary>
    ''' Cards are only ever appended here, never removed or reordered, so each stored
    ''' CardIndex.Number keeps pointing at the same card.
    ''' </summary>
    Dim m_Deck As New ArrayList
    Dim Index As New ArrayList
    Public Version As Integer

    ReadOnly Property Count() As Integer
        Get
            Try
                Return Index.Count
            Catch
                Return 0
            End Try
        End Get
    End Property

    ReadOnly Property Deck() As ArrayList
        Get
            Return m_Deck
        End Get
    End Property

    Function GetQuestion(ByVal CardNum As Integer)
        ' Two-step lookup: CardNum picks the index entry and its Number picks the card, so after a
        ' shuffle position 0 may return card 3.
        Dim CID As CardIndex = CType(Index(CardNum), CardIndex)
        Return CType(m_Deck(CID.Number), Card).Question
    End Function

    Function GetAnswer(ByVal CardNum As Integer)
        Dim CID As CardIndex = Index(CardNum)
        Return CType(m_Deck(CID.Number), Card).Answer
    End Function


    Public Sub SetQuestion(ByVal CardNum As Integer, ByVal Text As String)
        Dim CID As CardIndex = Index(CardNum)
        CType(m_Deck(CID.Number), Card).Question = Text
    End Sub

    Public Sub SetAnswer(ByVal CardNum As Integer, ByVal Text As String)
        Dim CID As CardIndex = CType(Index(CardNum), CardIndex)
        CType(m_Deck(CID.Number), Card).Answer = Text
    End Sub

    Public Sub AddCard(ByVal CardNum As Integer, ByVal Card As Card)
        'Add Child
        m_Deck.Add(Card)
        'Add Parent Ref
        Dim CID As New CardIndex
        ' The new card is last, so with two cards already stored Number becomes 2; inserting at
        ' CardNum pushes later entries one place down.
        CID.Number = m_Deck.Count - 1
        Index.Insert(CardNum, CID)
    End Sub

    Public Sub DeleteCard(ByVal CardNum As Integer)
        ' Only the index entry is dropped; the card stays in m_Deck and is still returned by Deck.
        Index.Remove(Index(CardNum))
    End Sub

    Private Sub RebuildIndex()
        For Each Child As Card In m_Deck
            Dim CID As New CardIndex
            CID.Number = Index.Count
            Index.Add(CID)
        Next
    End Sub


    Public Sub ShuffleCards()
        If Me.Count > 0 Then
            Dim NI As Integer
            Dim I1, I2 As CardIndex
            Dim i As Integer = 0
            For i = 0 To Index.Count - 1
                ' Rnd is in [0, 1), so NI ranges from 0 to Count - 1, and each position is swapped
                ' once with a random one.
                NI = CInt(Int(Rnd() * Index.Count))
                I1 = Index(NI)
                I2 = Index(i)
                Index(NI) = I2
                Index(i) = I1
            Next
        End If
    End Sub

    Public Function NEX_Enabled(ByVal CardNum As Integer)
        ' With Count 3, positions 0 and 1 give True, while 2 (the last) and 5 (past the end) give
        ' False.
        If CardNum = Me.Count - 1 Then
            Return False
        ElseIf Me.Count > CardNum Then
            Return True
        Else
            Return False
        End If
    End Function


    Public Function PRE_Enabled(ByVal CardNum As Integer)
        If CardNum = 0 Then
            Return False
        ElseIf CardNum > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Sub MoveCardUp(ByVal CardNum As Integer)
        Dim c As CardIndex
        c = Index(CardNum)

        ' Callers must pass CardNum of at least 1, which PRE_Enabled reports.
        Index(CardNum) = Index(CardNum - 1)
        Index(CardNum - 1) = c
    End Sub

    Public Sub MoveCardDown(ByVal CardNum As Integer)
        Dim c As CardIndex
        c = Index(CardNum)
        Index(CardNum) = Index(CardNum + 1)
        Index(CardNum + 1) = c

    End Sub

End Class
Public Class CardIndex
    Public Number As Integer
End Class
