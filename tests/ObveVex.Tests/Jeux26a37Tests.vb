Imports ObveVex.ModObveVex

''' <summary>
''' The rules and branches that games 26 to 37 rest on.
''' </summary>
Public Class Jeux26a37Tests

    ''' <summary>
    ''' Game 26 with every stock card dealt first, since the loop clicks the stock until tas 1 is
    ''' empty.
    ''' </summary>
    <Fact>
    Public Sub Araignee_a_huit_colonnes_une_suite_du_roi_a_l_as_va_sur_une_pile_et_revient_d_un_coup()
        Partie(26)
        Distribue()
        Do While NbCartesTas(1) > 0
            Clic(Sommet("T", 1))
        Loop
        ' Rows 1 to 13 become 13 down to 1 of "P", face up: row 1 holds the king (14 - 1 = 13) and
        ' row 13 the ace, and the counts below need column 1 to hold just these 13 cards.
        For Ligne As Integer = 1 To 13
            Pose(1, Ligne, 14 - Ligne, "P")
        Next
        Dim Roi = CartesColonnes(1, 1).Pic
        ' Clicking the king at row 1 takes the whole run at once; the king ends at row 13 of pile
        ' 1, over the other twelve.
        Clic(Roi)
        Assert.Equal({0, 13, 13}, {NbCartesColonnes(1), NbCartesPiles(1), NbEnPiles})
        Assert.Equal(Tuple.Create("P", 1, 13), Place(Roi))
        ' One undo brings back all 13 cards, with the king at row 1 again.
        Annule()
        Assert.Equal({13, 0}, {NbCartesColonnes(1), NbCartesPiles(1)})
        Assert.Equal(Tuple.Create("C", 1, 1), Place(Roi))
    End Sub

    <Fact>
    Public Sub Scorpion_un_groupe_visible_va_sur_la_meme_couleur_un_rang_au_dessus_et_pas_sur_une_autre()
        Partie(29)
        Distribue()
        ' The six sits at row 3 and column 2 holds 6 cards, so dragging it takes rows 3 to 6: four
        ' cards, which move column 2 from 6 to 2 and column 5 from 6 to 10 once a seven of "C" is
        ' on top.
        Pose(2, 3, 6, "C")
        PoseSommet(5, 7, "K")
        Dim Six = CartesColonnes(2, 3).Pic
        DepotSur(Six, "C", 5)
        Assert.Equal({6, 6}, {NbCartesColonnes(2), NbCartesColonnes(5)})
        PoseSommet(5, 7, "C")
        DepotSur(Six, "C", 5)
        Assert.Equal({2, 10}, {NbCartesColonnes(2), NbCartesColonnes(5)})
        ' The six lands at row 7, over the seven at row 6.
        Assert.Equal(Tuple.Create("C", 5, 7), Place(Six))
        VerifieLesPlaces()
    End Sub

    <Fact>
    Public Sub Pingouin_une_cellule_vide_ne_prend_que_la_derniere_carte_d_une_colonne()
        Partie(30)
        Distribue()
        ' Row 6 is not the last card of column 1, so cell 1 refuses it and it keeps its place.
        Dim Dessous = CartesColonnes(1, 6).Pic
        DepotSur(Dessous, "T", 1)
        Assert.Equal(Tuple.Create("C", 1, 6), Place(Dessous))
        Dim Derniere = Sommet("C", 1)
        DepotSur(Derniere, "T", 1)
        Assert.Equal(Tuple.Create("T", 1, 1), Place(Derniere))
        VerifieLesPlaces()
    End Sub

    <Fact>
    Public Sub Golf_circulaire_un_roi_va_sur_un_as_et_la_reserve_ne_garde_qu_une_carte()
        Partie(31)
        Distribue()
        ' Making pile 1's card an ace lets the king clicked from column 1 go on it: column 1 drops
        ' from 5 to 4 and pile 1 grows from 1 to 2.
        CartesPiles(1, 1).Valeur = 1
        PoseSommet(1, 13, "T")
        Clic(Sommet("C", 1))
        Assert.Equal({4, 2}, {NbCartesColonnes(1), NbCartesPiles(1)})
        ' Tas 2 takes the first card dropped, then refuses the second, so column 3 keeps its 5
        ' cards.
        DepotSur(Sommet("C", 2), "T", 2)
        DepotSur(Sommet("C", 3), "T", 2)
        Assert.Equal({1, 4, 5}, {NbCartesTas(2), NbCartesColonnes(2), NbCartesColonnes(3)})
        VerifieLesPlaces()
    End Sub

    <Fact>
    Public Sub Scorpion_le_talon_donne_ses_trois_dernieres_cartes_aux_premieres_colonnes()
        Partie(32)
        Distribue()
        ' One click empties the stock onto columns 1 to 3, one card each, from 7 to 8; column 4
        ' stays at 7.
        Clic(Sommet("T", 1))
        Assert.Equal({0, 8, 8, 8, 7}, {NbCartesTas(1), NbCartesColonnes(1), NbCartesColonnes(2), NbCartesColonnes(3), NbCartesColonnes(4)})
        VerifieLesPlaces()
    End Sub

    <Fact>
    Public Sub Tas_par_valeur_chaque_tas_garde_un_rang_et_sa_carte_monte_sur_l_as_de_sa_couleur()
        Partie(34)
        Distribue()
        ' Tas 1 is left out; every card of tas N must have value N.
        For Tas As Integer = 2 To 13
            For Ligne As Integer = 1 To NbCartesTas(Tas)
                Assert.Equal(Tas, CartesTas(Tas, Ligne).Valeur)
            Next
        Next
        Dim Deux = Sommet("T", 2)
        Clic(Deux)
        Assert.Equal("P", Place(Deux).Item1)
        ' Four cards were on piles before the click; the two makes five.
        Assert.Equal(5, NbEnPiles)
        VerifieLesPlaces()
    End Sub

    <Fact>
    Public Sub Hexagone_une_pile_veut_une_autre_couleur_et_passe_du_roi_a_l_as()
        Partie(35)
        Distribue()
        ' Pile 1 holds a king of "P": an ace of "P" is refused, an ace of "C" is taken.
        CartesPiles(1, 1).Valeur = 13
        CartesPiles(1, 1).Couleur = "P"
        PoseSommet(1, 1, "P")
        DepotSur(Sommet("C", 1), "P", 1)
        Assert.Equal(1, NbCartesPiles(1))
        PoseSommet(1, 1, "C")
        DepotSur(Sommet("C", 1), "P", 1)
        Assert.Equal(2, NbCartesPiles(1))
        VerifieLesPlaces()
    End Sub

    <Fact>
    Public Sub Reserve_de_douze_la_carte_du_talon_va_en_colonne_ou_sur_une_pile_et_la_suivante_se_retourne()
        Partie(36)
        Distribue()
        Dim Carte = Sommet("T", 1)
        ' The card lands at row 1, so column 1 is empty after the deal, and the stock card now on
        ' top must be face up.
        DepotSur(Carte, "C", 1)
        Assert.Equal(Tuple.Create("C", 1, 1), Place(Carte))
        Assert.Equal(1, CartesTas(1, NbCartesTas(1)).Marque)
        DepotSur(Carte, "C", 2)
        Assert.Equal(Tuple.Create("C", 1, 1), Place(Carte))
        ' A two from the stock goes to a pile at a click, and the stock card under it turns face
        ' up too.
        CartesTas(1, NbCartesTas(1)).Valeur = 2
        Clic(Sommet("T", 1))
        Assert.Equal({5, 1}, {NbEnPiles, CartesTas(1, NbCartesTas(1)).Marque})
        VerifieLesPlaces()
    End Sub

    <Fact>
    Public Sub Monte_Carlo_deux_cartes_egales_voisines_s_ecartent_le_talon_resserre_et_complete_et_s_annule_sans_la_paire()
        Partie(37)
        Distribue()
        PoseSommet(1, 5, "T")
        PoseSommet(13, 5, "C")
        ' Columns 1 and 13 both show a 5, yet the drop is refused: each keeps its card and pile 1
        ' stays empty.
        DepotSur(Sommet("C", 1), "C", 13)
        Assert.Equal({1, 1, 0}, {NbCartesColonnes(1), NbCartesColonnes(13), NbCartesPiles(1)})
        PoseSommet(7, 5, "K")
        ' After the pair leaves columns 1 and 7 and the stock is clicked, this card moves from
        ' column 20 back to 18, and the stock goes from 27 to 25.
        Dim Vingt = Sommet("C", 20)
        DepotSur(Sommet("C", 1), "C", 7)
        Assert.Equal({0, 0, 2}, {NbCartesColonnes(1), NbCartesColonnes(7), NbCartesPiles(1)})
        Clic(Sommet("T", 1))
        Assert.All(Enumerable.Range(1, 25), Sub(Colonne) Assert.Equal(1, NbCartesColonnes(Colonne)))
        Assert.Equal({25, 18}, {NbCartesTas(1), Place(Vingt).Item2})
        VerifieLesPlaces()
        ' The two cards dealt into the grid take two clicks to take back, the closing of the gaps a
        ' third; the pair comes back only with the next one.
        For Clics As Integer = 1 To 3
            Annule()
        Next
        ' Three undos leave the gaps at 1 and 7, the stock at 27 and the card at column 20.
        Assert.Equal({0, 0, 2, 27, 20}, {NbCartesColonnes(1), NbCartesColonnes(7), NbCartesPiles(1), NbCartesTas(1), Place(Vingt).Item2})
        Annule()
        Assert.Equal({1, 1, 0}, {NbCartesColonnes(1), NbCartesColonnes(7), NbCartesPiles(1)})
        VerifieLesPlaces()
    End Sub

End Class
