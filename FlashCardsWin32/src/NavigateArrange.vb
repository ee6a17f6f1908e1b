''' <summary>
''' Callers set Deck (the deck itself, not a copy) and CurrentCard before showing this form, then
''' read m_GoToCard and CurrentCard after it closes. Moving cards changes Deck's order at once.
''' </summary>
Public Class NavigateArrange
    Public Deck As CardDeck
    Public CurrentCard As Integer = 0
    Public m_GoToCard As Boolean = False

    Private Sub NavigateArrange_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ListCards(CurrentCard)
    End Sub

    ''' <summary>
    ''' Lists the questions in display order and selects the card at Selected.
    ''' </summary>
    Private Sub ListCards(ByVal Selected As Integer)
        Cards.Items.Clear()
        For i As Integer = 0 To Deck.Count - 1
            Cards.Items.Add(Convert.ToString(Deck.GetQuestion(i)))
        Next
        Cards.SelectedIndex = Selected
    End Sub

    Private Sub Cards_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cards.SelectedIndexChanged
        Dim Selected As Integer = Cards.SelectedIndex
        GoTo_Card.Enabled = Selected >= 0
        MoveUp.Enabled = Selected >= 0 AndAlso Deck.PRE_Enabled(Selected)
        MoveDown.Enabled = Selected >= 0 AndAlso Deck.NEX_Enabled(Selected)
    End Sub

    Private Sub GoTo_Card_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GoTo_Card.Click
        CurrentCard = Cards.SelectedIndex
        m_GoToCard = True
        Me.Close()
    End Sub

    Private Sub MoveUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MoveUp.Click
        Dim Selected As Integer = Cards.SelectedIndex
        Deck.MoveCardUp(Selected)
        ListCards(Selected - 1)
    End Sub

    Private Sub MoveDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MoveDown.Click
        Dim Selected As Integer = Cards.SelectedIndex
        Deck.MoveCardDown(Selected)
        ListCards(Selected + 1)
    End Sub
End Class
