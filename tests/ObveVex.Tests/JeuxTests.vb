Imports ObveVex.ModObveVex

Public Class JeuxTests

    Public Shared ReadOnly Property Jeux As IEnumerable(Of Object())
        Get
            ' One row per game number, so the theory runs once for each of games 1 to 37.
            Return Enumerable.Range(1, 37).Select(Function(N) New Object() {N})
        End Get
    End Property

    <Theory>
    <MemberData(NameOf(Jeux))>
    Public Sub Chaque_jeu_se_distribue_et_accepte_un_coup(Jeu As Integer)
        Dim T = Partie(Jeu)
        Assert.Equal(ScoresReuss(6, Jeu), T.Height)
        ' Before the deal every card is drawn on the stock's place.
        Assert.All(Enumerable.Range(1, NbJeux * NbCartesParJeux), Sub(N) Assert.Equal(Position(Tuple.Create("T", 1, 1)), Cartes(N).Location))
        Distribue()
        Assert.False(Distribution)
        VerifieLesPlaces()
        Assert.All(Fonds.Concat(Cartes.Skip(1)), Sub(C) Assert.InRange(C.Bottom, 0, T.ClientSize.Height))
        ' JoueUnCoup returns 0 only when no candidate card moved, by click or drag.
        Dim Pic = JoueUnCoup()
        Assert.NotEqual(0, Pic)
        VerifieLesPlaces()
        ' The title shows the cards on piles, the cards to place and a timer still at zero.
        Assert.Equal($"{Nom} - {NbEnPiles} / {NbARanger} - 00:00", T.Text)
    End Sub

End Class
