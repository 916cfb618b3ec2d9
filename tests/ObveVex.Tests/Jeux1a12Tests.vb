Imports ObveVex.ModObveVex

''' <summary>
''' The rules and branches that games 1 to 12 rest on.
''' </summary>
Public Class Jeux1a12Tests

    <Fact>
    Public Sub Klondike_le_talon_retourne_trois_cartes_l_annulation_les_reprend_et_le_talon_vide_se_redonne()
        ' Game 3 turns three cards per talon click. One undo puts all three back, unmarked, with
        ' the same card on top.
        Partie(3)
        Distribue()
        Dim Talon = NbCartesTas(1)
        Dim Premiere = Sommet("T", 1)
        Clic(Premiere)
        Assert.Equal({Talon - 3, 3}, {NbCartesTas(1), NbCartesTas(2)})
        Assert.Equal(1, CartesTas(2, 3).Marque)
        Annule()
        Assert.Equal({Talon, 0}, {NbCartesTas(1), NbCartesTas(2)})
        Assert.Equal({Premiere, 0}, {Sommet("T", 1), CartesTas(1, Talon).Marque})
        Do While NbCartesTas(1) > 0
            Clic(Sommet("T", 1))
        Loop
        ' Once the talon is empty, Clic(0) gives back every card in the original order, so the
        ' first card is on top again.
        Clic(0)
        Assert.Equal({Talon, 0}, {NbCartesTas(1), NbCartesTas(2)})
        Assert.Equal(Premiere, Sommet("T", 1))
        VerifieLesPlaces()
    End Sub

    <Fact>
    Public Sub Klondike_refuse_une_carte_de_meme_couleur_et_la_remet_en_place()
        Partie(3)
        Distribue()
        PoseSommet(1, 8, "K")
        PoseSommet(2, 9, "C")
        Dim Huit = Sommet("C", 1)
        ' A refused drop must put the card back at its former screen position as well as at its
        ' former place.
        Dim Avant = Cartes(Huit).Location
        DepotSur(Huit, "C", 2)
        Assert.Equal(Avant, Cartes(Huit).Location)
        Assert.Equal(Tuple.Create("C", 1, 1), Place(Huit))
        ' The same top card, given another suit, is then accepted and lands third in column 2.
        PoseSommet(1, 8, "P")
        DepotSur(Huit, "C", 2)
        Assert.Equal(Tuple.Create("C", 2, 3), Place(Huit))
        VerifieLesPlaces()
    End Sub

    <Fact>
    Public Sub Quarante_voleurs_une_pile_commence_par_un_as_de_la_couleur_puis_monte()
        Partie(1)
        Distribue()
        ' A five dropped on an empty pile is refused. An ace and then a two of the same suit are
        ' accepted, leaving 2 cards on pile 1 and 2 placed.
        PoseSommet(1, 5, "T")
        DepotSur(Sommet("C", 1), "P", 1)
        Assert.Equal(0, NbCartesPiles(1))
        PoseSommet(1, 1, "T")
        PoseSommet(2, 2, "T")
        Clic(Sommet("C", 1))
        Clic(Sommet("C", 2))
        Assert.Equal({2, 2, 2}, {NbCartesPiles(1), NbEnPiles, CartesPiles(1, 2).Valeur})
        VerifieLesPlaces()
    End Sub

    <Fact>
    Public Sub Araignee_le_talon_donne_une_rangee_que_l_annulation_reprend_d_un_coup()
        Partie(8)
        Distribue()
        ' One talon click deals one card to each of the 10 columns, so the talon goes from 50 to
        ' 40. One undo takes the whole row back.
        Clic(Sommet("T", 1))
        Assert.Equal({40, 7, 1}, {NbCartesTas(1), NbCartesColonnes(1), CartesColonnes(10, 6).Marque})
        Annule()
        Assert.Equal({50, 6, 0}, {NbCartesTas(1), NbCartesColonnes(1), CartesTas(1, 50).Marque})
        VerifieLesPlaces()
    End Sub

    <Fact>
    Public Sub As_en_haut_ecarte_une_carte_quand_une_plus_forte_de_sa_couleur_se_montre()
        Partie(5)
        Distribue()
        ' Column 3's four stays, since no higher card of its suit shows. Column 1's five goes to
        ' the pile because the card of value 14 of the same suit shows in column 2.
        PoseSommet(1, 5, "C")
        PoseSommet(2, 14, "C")
        PoseSommet(3, 4, "T")
        PoseSommet(4, 2, "P")
        Clic(Sommet("C", 3))
        Assert.Equal(1, NbCartesColonnes(3))
        Clic(Sommet("C", 1))
        Assert.Equal({0, 1}, {NbCartesColonnes(1), NbCartesPiles(1)})
        VerifieLesPlaces()
    End Sub

    <Fact>
    Public Sub Golf_une_carte_monte_ou_descend_d_un_rang_sans_passer_du_roi_a_l_as()
        Partie(6)
        Distribue()
        ' With a king on the pile, an ace and a ten are both refused, so each column keeps 5 cards
        ' and the pile 1. From a jack a queen is accepted, and a talon click then adds a third
        ' card, marked 1.
        CartesPiles(1, 1).Valeur = 13
        PoseSommet(1, 1, "T")
        Clic(Sommet("C", 1))
        PoseSommet(2, 10, "T")
        Clic(Sommet("C", 2))
        Assert.Equal({5, 5, 1}, {NbCartesColonnes(1), NbCartesColonnes(2), NbCartesPiles(1)})
        CartesPiles(1, 1).Valeur = 11
        PoseSommet(2, 12, "T")
        Clic(Sommet("C", 2))
        Assert.Equal({4, 2}, {NbCartesColonnes(2), NbCartesPiles(1)})
        Clic(Sommet("T", 1))
        Assert.Equal({3, 1}, {NbCartesPiles(1), CartesPiles(1, 3).Marque})
        VerifieLesPlaces()
    End Sub

    <Fact>
    Public Sub Cadre_les_figures_vont_au_cadre_et_deux_cartes_egales_s_ecartent()
        Partie(10)
        Distribue()
        ' Talon cards are dealt until the four columns hold 4 cards in all. Any figure drawn goes
        ' to piles 2 to 13, so those piles hold only values above 10.
        Do While NbCartesColonnes(1) + NbCartesColonnes(2) + NbCartesColonnes(3) + NbCartesColonnes(4) < 4
            Clic(Sommet("T", 1))
        Loop
        For Pile As Integer = 2 To 13
            If NbCartesPiles(Pile) > 0 Then Assert.True(CartesPiles(Pile, 1).Valeur > 10)
        Next
        PoseSommet(1, 7, "T")
        PoseSommet(2, 7, "C")
        ' Two sevens cancel out: both columns empty and pile 1 receives 2 cards.
        DepotSur(Sommet("C", 1), "C", 2)
        Assert.Equal({0, 0, 2}, {NbCartesColonnes(1), NbCartesColonnes(2), NbCartesPiles(1)})
        VerifieLesPlaces()
    End Sub

    <Fact>
    Public Sub Une_partie_gagnee_disperse_les_cartes_affiche_gagne_et_compte_la_victoire()
        Dim T = Partie(6)
        Distribue()
        ' Value Mod 13 plus 1 gives the rank one above the pile's top card, so 5 gives 6 and 13
        ' wraps to 1. With only one card left to place, this click wins.
        PoseSommet(1, CartesPiles(1, 1).Valeur Mod 13 + 1, "P")
        NbEnPiles = NbARanger - 1
        Dim Message As String = Nothing
        RepondDialogue(Sub(D)
                           Message = D.Text
                           D.DialogResult = DialogResult.OK
                       End Sub)
        Clic(Sommet("C", 1))
        Assert.True(T.IsDisposed)
        Assert.Equal("Réussite", Message)
        ' The totals become one game, one win and 100 in the third total, which the list shows as
        ' 100 %.
        Assert.Equal({1, 1, 100}, {ScoresReuss(0, 6), ScoresReuss(1, 6), ScoresReuss(2, 6)})
        Assert.True(Principale().Visible)
        Dim Ligne = Principale().LstReuss.Items.Cast(Of ListViewItem).First(Function(I) I.SubItems(1).Text = "6")
        Assert.Equal("100 %", Ligne.SubItems(4).Text)
    End Sub

    <Fact>
    Public Sub F12_ferme_et_ajoute_la_partie_sa_part_de_cartes_et_son_temps_aux_totaux()
        ' The starting totals are 2 games, 0 wins, 50 and 300 seconds. Placing 2 cards and 42
        ' seconds of play give 3, 0, 54 and 342, and the list then shows 54 / 3 = 18 % and 342 / 3
        ' = 114 seconds, 01:54.
        Dim T = Partie(11, Scores:={2, 0, 50, 300})
        Distribue()
        Assert.EndsWith(" - 00:00", T.Text)
        PoseSommet(1, 1, "T")
        PoseSommet(2, 1, "K")
        Clic(Sommet("C", 1))
        Clic(Sommet("C", 2))
        TempEcoule = 42
        Evenement(T, "KeyDown", New KeyEventArgs(Keys.F12))
        Assert.True(T.IsDisposed)
        Assert.Equal({3, 0, 54, 342}, {ScoresReuss(0, 11), ScoresReuss(1, 11), ScoresReuss(2, 11), ScoresReuss(3, 11)})
        Dim Ligne = Principale().LstReuss.Items.Cast(Of ListViewItem).First(Function(I) I.SubItems(1).Text = "11")
        Assert.Equal({"3", "18 %", "01:54"}, {Ligne.SubItems(2).Text, Ligne.SubItems(6).Text, Ligne.SubItems(8).Text})
    End Sub

    <Fact>
    Public Sub Redimensionner_la_fenetre_replace_les_cartes_a_la_nouvelle_taille()
        Dim T = Partie(1)
        Distribue()
        Dim Largeur = LargeurCarte
        ' Widening the window to 1000 pixels must enlarge the card width and resize the cards to
        ' match.
        T.Width = 1000
        Assert.True(LargeurCarte > Largeur)
        Assert.Equal(LargeurCarte, Cartes(1).Width)
        VerifieLesPlaces()
    End Sub

    <Fact>
    Public Sub Sans_annulation_autorisee_le_bouton_droit_ne_reprend_rien()
        Partie(3, Annulation:=False)
        Distribue()
        ' With undo off, the right click leaves the 3 turned cards in the second heap.
        Clic(Sommet("T", 1))
        Annule()
        Assert.Equal(3, NbCartesTas(2))
    End Sub

End Class
