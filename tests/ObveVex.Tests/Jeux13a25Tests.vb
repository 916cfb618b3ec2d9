Imports ObveVex.ModObveVex

''' <summary>
''' The rules and branches that games 13 to 25 rest on.
''' </summary>
Public Class Jeux13a25Tests

    <Fact>
    Public Sub Treize_par_pile_un_as_suit_un_roi_et_les_colonnes_ne_recoivent_rien()
        ' A king is put on pile 1 and an ace on top of column 1, so the click lays the ace on the
        ' king. Before that, column 3 refuses column 2's top card and keeps its 6 cards.
        Partie(13)
        Distribue()
        CartesPiles(1, 1).Valeur = 13
        PoseSommet(1, 1, "C")
        PoseSommet(2, 4, "T")
        DepotSur(Sommet("C", 2), "C", 3)
        Assert.Equal(6, NbCartesColonnes(3))
        Clic(Sommet("C", 1))
        Assert.Equal({2, 1}, {NbCartesPiles(1), CartesPiles(1, 2).Valeur})
        VerifieLesPlaces()
    End Sub

    <Fact>
    Public Sub Huit_cellules_une_cellule_occupee_refuse_et_une_vide_prend_une_carte_de_colonne()
        Partie(14)
        Distribue()
        PoseSommet(1, 9, "T")
        For Colonne As Integer = 2 To 8
            PoseSommet(Colonne, 2, "P")
        Next
        ' Every column gets a top card. The top of column 1 is dropped on cell 5, which is
        ' occupied, so it stays at place 6 of column 1. A click then sends it to cell 1, and a
        ' drop on cell 2 leaves it there.
        Dim Neuf = Sommet("C", 1)
        DepotSur(Neuf, "T", 5)
        Assert.Equal(Tuple.Create("C", 1, 6), Place(Neuf))
        Clic(Neuf)
        Assert.Equal(Tuple.Create("T", 1, 1), Place(Neuf))
        DepotSur(Neuf, "T", 2)
        Assert.Equal(Tuple.Create("T", 1, 1), Place(Neuf))
        VerifieLesPlaces()
    End Sub

    <Fact>
    Public Sub Six_colonnes_le_talon_donne_une_carte_a_la_premiere_colonne()
        Partie(15)
        Distribue()
        ' One talon click moves 1 card: the talon falls to 3, column 1 grows to 9, and the new
        ' card is marked 1.
        Clic(Sommet("T", 1))
        Assert.Equal({3, 9, 1}, {NbCartesTas(1), NbCartesColonnes(1), CartesColonnes(1, 9).Marque})
        VerifieLesPlaces()
    End Sub

    <Fact>
    Public Sub Yukon_une_carte_visible_part_avec_celles_qui_la_couvrent_et_revient_d_un_coup()
        Partie(17)
        Distribue()
        ' Column 3's card 4 moves together with the 3 cards above it. Column 3 goes from 7 to 3
        ' and column 5 from 9 to 13, the moved card landing at place 10. One undo restores all
        ' four and leaves card 3 of column 3 marked 1.
        Pose(3, 4, 6, "C")
        PoseSommet(5, 7, "P")
        Dim Six = CartesColonnes(3, 4).Pic
        DepotSur(Six, "C", 5)
        Assert.Equal({3, 13}, {NbCartesColonnes(3), NbCartesColonnes(5)})
        Assert.Equal(Tuple.Create("C", 5, 10), Place(Six))
        VerifieLesPlaces()
        Annule()
        Assert.Equal({7, 9}, {NbCartesColonnes(3), NbCartesColonnes(5)})
        Assert.Equal(Tuple.Create("C", 3, 4), Place(Six))
        Assert.Equal(1, CartesColonnes(3, 3).Marque)
    End Sub

    <Fact>
    Public Sub Paires_deux_cartes_egales_vont_a_la_pile_et_la_derniere_paire_gagne()
        Dim T = Partie(18)
        Distribue()
        PoseSommet(1, 9, "T")
        PoseSommet(7, 9, "C")
        ' Setting the count two cards short of the total makes the pair taken by this click the
        ' last one. The OK answer closes the win message.
        NbEnPiles = NbARanger - 2
        Repond(DialogResult.OK)
        Clic(Sommet("C", 1))
        Assert.True(T.IsDisposed)
        Assert.Equal({1, 1}, {ScoresReuss(0, 18), ScoresReuss(1, 18)})
    End Sub

    <Fact>
    Public Sub Colonne_libre_refuse_une_carte_tant_que_le_talon_n_est_pas_vide()
        Partie(20)
        Distribue()
        Dim Carte = Sommet("C", 1)
        ' An empty column refuses a card while the talon holds cards. The loop empties the talon,
        ' and the same drop then places the card first in column 0.
        DepotSur(Carte, "C", 0)
        Assert.Equal(0, NbCartesColonnes(0))
        Do While NbCartesTas(1) > 0
            Clic(Sommet("T", 1))
        Loop
        Carte = Sommet("C", 1)
        DepotSur(Carte, "C", 0)
        Assert.Equal(Tuple.Create("C", 0, 1), Place(Carte))
    End Sub

    <Fact>
    Public Sub Klondike_as_sortis_les_as_commencent_sur_les_piles_et_un_deux_les_suit()
        Partie(21)
        Distribue()
        ' After the deal every pile's top card is an ace, 4 in all. A two of pile 3's suit then
        ' goes there, making 2 cards on that pile and 5 placed.
        Assert.Equal({1, 1, 1, 1}, Enumerable.Range(1, 4).Select(Function(P) CartesPiles(P, NbCartesPiles(P)).Valeur))
        PoseSommet(1, 2, CartesPiles(3, 1).Couleur)
        Clic(Sommet("C", 1))
        Assert.Equal({2, 5}, {NbCartesPiles(3), NbEnPiles})
        VerifieLesPlaces()
    End Sub

    <Fact>
    Public Sub Jeu_du_boulanger_refuse_une_autre_couleur_et_le_chateau_accepte_toute_couleur()
        Partie(23)
        Distribue()
        ' In game 23 a card of another suit is refused and column 1 keeps 7 cards. In game 25 the
        ' same move is accepted, leaving 5 cards in column 1 and 7 in column 2.
        PoseSommet(1, 6, "K")
        PoseSommet(2, 7, "C")
        DepotSur(Sommet("C", 1), "C", 2)
        Assert.Equal(7, NbCartesColonnes(1))
        Partie(25)
        Distribue()
        PoseSommet(1, 6, "K")
        PoseSommet(2, 7, "P")
        DepotSur(Sommet("C", 1), "C", 2)
        Assert.Equal({5, 7}, {NbCartesColonnes(1), NbCartesColonnes(2)})
        VerifieLesPlaces()
    End Sub

End Class
