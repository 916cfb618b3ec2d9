''' <summary>
''' Keeps the whole state of a card game board in module-level arrays and globals, and moves cards
''' between three kinds of zones: heaps (Tas), piles (Piles) and columns (Colonnes). A move goes
''' through the shared places Depart and Arrivee. The caller fills Depart, for example with
''' InitDepart, InitCibleColonne or IdentifieCarte, and fills Arrivee with ChercheTas, CherchePile,
''' InitPileArrivee or directly. It then calls DeplaceCarte or DeplaceColonne, which push onto the
''' target array, pop the source, reposition the PictureBox indexed by Pic, and log an undo entry at
''' Annule(1) unless AnnulationEnCours or Distribution is set. RetourneCarte flips a zone's top card
''' and logs its own entry; the rule tests read the same globals, while other routines refresh the
''' statistics list, title bar, backgrounds and help text.
''' </summary>
Module ModObveVex

    ''' <summary>
    ''' Statistics per game number in columns 1 to NbReussites: MajListeReuss reads row 0 as games
    ''' played, row 1 as games won, row 2 as a total shown as a percent after division by games
    ''' played, and row 3 as total seconds averaged over games played.
    ''' </summary>
    Public ScoresReuss(7, NbReussites) As Integer
    ''' <summary>
    ''' Undo stack with the newest entry at index 1; DecalageAnnule shifts entries so that only
    ''' indices 1 to NbAnnulations are used, and slot 0 is never read here.
    ''' </summary>
    Public Annule(MaxAnnulations) As TypeAnnule
    ''' <summary>
    ''' Column cards by (column, row); rows run from 1 upward, NbCartesColonnes gives the top row,
    ''' and a freed slot is reset to Valeur 0, Couleur "V" and Pic 0.
    ''' </summary>
    Public CartesColonnes(0, 52) As TypeCarte
    Public CartesPiles(0, 52) As TypeCarte
    ''' <summary>
    ''' Heap slots are twice as deep as pile and column slots, so one heap can hold two 52-card
    ''' decks.
    ''' </summary>
    Public CartesTas(0, 104) As TypeCarte
    ''' <summary>
    ''' Screen positions of each zone, indexed like the card arrays; column 0 is read only when
    ''' ColonneZero is set.
    ''' </summary>
    Public CoordColonnes() As TypeCoord
    Public CoordPiles() As TypeCoord
    Public CoordTas() As TypeCoord
    ''' <summary>
    ''' Card counts per zone; each count is also the index of that zone's top card, and 0 means
    ''' empty.
    ''' </summary>
    Public NbCartesColonnes() As Integer
    Public NbCartesPiles() As Integer
    Public NbCartesTas() As Integer
    ''' <summary>
    ''' One PictureBox per card, indexed by TypeCarte.Pic; InitCarte0 places Cartes(0) over heap 1.
    ''' </summary>
    Public Cartes() As PictureBox
    ''' <summary>
    ''' Background images in zone order: heaps at indices 0 to NbTas-1, then piles, then columns, as
    ''' laid out by InitFondTas, InitPiles and InitColonnes.
    ''' </summary>
    Public Fonds() As PictureBox
    ''' <summary>
    ''' Counter labels, with heaps at 0 to NbTas-1 followed by piles; DeplaceCarte updates them
    ''' after each push and pop.
    ''' </summary>
    Public TxtNbr() As Label
    'en attendant un nombre variable de réussites:
    Public Const NbReussites As Integer = 37
    Public Parametres() As String
    Public Const MaxAnnulations As Integer = 255   '=Nbre maxi d'annulations possibles
    ''' <summary>
    ''' A card in a zone slot; Couleur "V" marks an empty slot, and TestInverse splits the suit
    ''' codes into the groups T/P and K/C.
    ''' </summary>
    Public Structure TypeCarte
        Dim Couleur As String
        Dim Valeur As Integer
        Dim Pic As Integer
        Dim Marque As Integer   '0=face cachée ; 1=face visible
    End Structure
    Public Structure TypeCoord
        Dim X As Integer
        Dim Y As Integer
    End Structure
    ''' <summary>
    ''' A place plus the card found there. IdentifieCarte returns Genre "V" when a click hits
    ''' nothing, and undo entries also use Genre "D" for a run move and "R" for a flip.
    ''' </summary>
    Public Structure TypePlace
        Dim Genre As String    'T=Tas ; P=Pile ou Colonne
        Dim NumCol As Integer
        Dim NumLig As Integer  '1 à 13 ou 1 à 52
        Dim Valeur As Integer
        Dim Couleur As String
        Dim Pic As Integer     'pour identification de la carte
        Dim Marque As Integer  '0=face cachée ; 1=face visible
    End Structure
    ''' <summary>
    ''' One undo step. Arr.Pic is written as 1 when a move starts a group and as 0 when it is
    ''' chained to the previous entry, and flips also write 0.
    ''' </summary>
    Public Structure TypeAnnule  'pour annulations
        Dim Dep As TypePlace
        Dim Arr As TypePlace
    End Structure
    ''' <summary>
    ''' Depart and Arrivee are the source and target of every move; while AnnulationEnCours or
    ''' Distribution is true, moves and flips record no undo entry.
    ''' </summary>
    Public AnnulationEnCours As Boolean, Arrivee As TypePlace, CleTri As Integer
    ''' <summary>
    ''' CalculDecalage steps a column down by DecalageCarte for each face-up card and by Intervalle
    ''' for each face-down one.
    ''' </summary>
    Public DecalageCarte As Integer, Depart As TypePlace, Distribution As Boolean
    Public HauteurCarte As Integer, Intervalle As Integer, LargeurCarte As Integer
    Public LeftDep As Integer, Nom As String, NbARanger As Integer, NbAnnulations As Integer
    Public NbColonnes As Integer, NbCouleurs As Integer, NbCartesParJeux As Integer
    Public NbDos As Integer, NbEnPiles As Integer, NbGagnees As Integer, NbJeux As Integer
    Public NbParties As Integer, NbPiles As Integer, NbTas As Integer
    Public NbTypeCartes As Integer, NbCartesLargeur As Integer
    Public NumDos As Integer, NumReuss As Integer, NumTypeCartes As String
    ''' <summary>
    ''' Redistribution counts how often DistribueTas1 may turn heap 2 back onto heap 1, and 99 is
    ''' never decremented; MajTitre shows TempEcoule as minutes and seconds.
    ''' </summary>
    Public RepCartes As String, RepDos As String, Redistribution As Integer, TempEcoule As Integer
    ''' <summary>
    ''' ValeurInitPile is the only value CherchePile accepts on an empty pile; a counter label shows
    ''' only when its flag and the form's checkbox are both set.
    ''' </summary>
    Public TopDep As Integer, ValeurInitPile As Integer, CompteursTas As Boolean, CompteursPiles As Boolean
    ''' <summary>
    ''' With Circulaire a pile may go from 13 to 1 and a 13 may go on an ace; DeplacementColonne
    ''' lets IdentifieCarte pick face-up cards below a column's top.
    ''' </summary>
    Public AsPlusFort As Boolean, Circulaire As Boolean, DeplacementColonne As Boolean
    ''' <summary>
    ''' ColonneZero adds column 0, whose cards are always spaced by DecalageCarte, to the hit test.
    ''' </summary>
    Public ColonneZero As Boolean, DistribAs As Boolean
    '____________________________________________________________

    Public Sub DistribueTas1(ByRef N As Integer)
        Dim I As Integer, NbMax As Integer
        If NbCartesTas(1) = 0 Then
            If Redistribution > 0 Then
                Call RetourneTas()
                ' The value 99 is left unchanged, so the redeal never runs out.
                If Redistribution <> 99 Then Redistribution -= 1
            End If
        Else
            NbMax = If(NbCartesTas(1) > N, N, NbCartesTas(1))
            For I = 1 To NbMax
                If I > 1 Then
                    Call InitDepart(1)
                    Call DeplaceCarte(True)
                Else
                    Call DeplaceCarte(False)
                End If
                Call RetourneCarte("T", 2, 1)
            Next I
        End If
    End Sub

    ''' <summary>
    ''' Moves every card of heap 2 back onto heap 1 and turns each one face down, so heap 2's bottom
    ''' card ends on top of heap 1. The first move starts an undo group and the loop chains the
    ''' remaining moves to it.
    ''' </summary>
    Private Sub RetourneTas()
        Arrivee.Genre = "T"
        Arrivee.NumCol = 1
        Call InitDepart(2)
        ' InitDepart does not fill NumLig, so the source row is set here from the current count.
        Depart.NumLig = NbCartesTas(2)
        Call DeplaceCarte(False)
        Call RetourneCarte("T", 1, 0)
        ' The count is read once after the first move, because it falls on every pass; with 5
        ' cards the loop then runs 4 times, moving all 5.
        Dim I As Integer, IMax As Integer
        IMax = NbCartesTas(2)
        For I = IMax To 1 Step -1
            Call InitDepart(2)
            Depart.NumLig = NbCartesTas(2)
            Call DeplaceCarte(True)
            Call RetourneCarte("T", 1, 0)
        Next I
    End Sub

    ''' <summary>
    ''' Deals N cards one by one from the top of heap 1 onto column or zone Col. Each card is
    ''' flipped face up while still on the heap, which also copies the new Marque into Depart, so
    ''' DeplaceCarte stores it face up; reversing the two calls would store it face down.
    ''' </summary>
    Public Sub DistribueInit(ByRef Zone As String, ByRef Col As Integer, ByRef N As Integer)
        Dim I As Integer
        For I = 1 To N
            Call InitDepart(1)
            Arrivee.Genre = Zone
            Arrivee.NumCol = Col
            Call RetourneCarte("T", 1, 1)
            Call DeplaceCarte(False)
        Next I
    End Sub

    ''' <summary>
    ''' Pushes the card held in Depart onto column N; the count rises first, so an empty column's
    ''' first card lands in row 1.
    ''' </summary>
    Private Sub MonteColonne(ByRef N As Integer)
        NbCartesColonnes(N) += 1
        CartesColonnes(N, NbCartesColonnes(N)).Valeur = Depart.Valeur
        CartesColonnes(N, NbCartesColonnes(N)).Couleur = Depart.Couleur
        CartesColonnes(N, NbCartesColonnes(N)).Pic = Depart.Pic
        CartesColonnes(N, NbCartesColonnes(N)).Marque = Depart.Marque
    End Sub

    ''' <summary>
    ''' Moves the top 13 cards of column Depart.NumCol to Arrivee one by one, reading the current
    ''' top each pass, so their order is reversed. A run of K down to an ace on top reaches the
    ''' target as ace, 2, up to K. The first move starts an undo group and the rest are chained to
    ''' it.
    ''' </summary>
    Public Sub ColonneEnPile()
        Dim I As Integer
        For I = 1 To 13
            Depart.NumLig = NbCartesColonnes(Depart.NumCol)
            With CartesColonnes(Depart.NumCol, NbCartesColonnes(Depart.NumCol))
                Depart.Valeur = .Valeur
                Depart.Couleur = .Couleur
                Depart.Pic = .Pic
                Depart.Marque = .Marque
            End With
            Call DeplaceCarte(If(I = 1, False, True))
        Next I
    End Sub

    ''' <summary>
    ''' Moves the cards from row Depart.NumLig to the top of a column onto column Arrivee in the
    ''' same order and logs them as one undo entry. A move that is not column-to-column, or that
    ''' starts at the top card, falls back to DeplaceCarte. Example: the source has 7 cards, NumLig
    ''' is 5 and the target has 3, so rows 5 to 7 become target rows 4 to 6 and the source keeps 4.
    ''' </summary>
    Public Sub DeplaceColonne()
        Dim I As Integer, N As Integer, Dep As Integer
        Dim Arr As Integer, Dec As Integer, LigDep As Integer
        If Depart.Genre = "C" And Arrivee.Genre = "C" And Depart.NumLig < NbCartesColonnes(Depart.NumCol) Then
            Dep = Depart.NumCol
            Arr = Arrivee.NumCol
            LigDep = Depart.NumLig
            N = NbCartesColonnes(Dep)
            ' The entry is recorded before the loop because the loop overwrites Depart.
            If Not (AnnulationEnCours Or Distribution) Then   '120507
                If NbAnnulations > 0 Then
                    Call DecalageAnnule(True)
                    Annule(1).Dep = Depart
                    Arrivee.Marque = Depart.Marque
                    Annule(1).Arr = Arrivee
                    ' Genre "D" marks a whole-run move, and NumLig plus 1 is the first target row
                    ' the run occupies when Arrivee.NumLig holds the target's top row, as
                    ' IdentifieCarte sets it.
                    Annule(1).Arr.Genre = "D"
                    Annule(1).Arr.NumLig += 1
                    Annule(1).Arr.Pic = 1
                End If
            End If
            ' Each pass moves the card at Depart.NumLig and then reloads Depart from the row
            ' above. Rows LigDep to N are cleared in turn, so the source ends with LigDep - 1 cards.
            ' The last reload reads the already empty row N + 1.
            For I = LigDep To N
                ' The offset is measured before MonteColonne raises the target count, so it covers
                ' exactly the cards already lying beneath.
                Dec = CoordColonnes(Arr).Y + CalculDecalage(Arr, NbCartesColonnes(Arr))
                Call MonteColonne(Arr)
                ' Depart.Pic still names the card just pushed, because MonteColonne leaves Depart
                ' unchanged.
                Cartes(Depart.Pic).Top = Dec
                Cartes(Depart.Pic).Left = CoordColonnes(Arr).X
                Cartes(Depart.Pic).BringToFront()
                With CartesColonnes(Dep, Depart.NumLig)
                    .Valeur = 0
                    .Couleur = "V"
                    .Pic = 0
                End With
                NbCartesColonnes(Dep) -= 1
                Depart.NumLig += 1
                ' Depart.Marque is not reloaded here, so each card of the run is pushed with the
                ' Marque of the card at LigDep.
                Depart.Pic = CartesColonnes(Dep, Depart.NumLig).Pic
                Depart.Couleur = CartesColonnes(Dep, Depart.NumLig).Couleur
                Depart.Valeur = CartesColonnes(Dep, Depart.NumLig).Valeur
            Next I
            ' A newly exposed face-down card is turned up, and RetourneCarte logs that flip as a
            ' separate undo entry.
            If NbCartesColonnes(Dep) > 0 Then
                If CartesColonnes(Dep, NbCartesColonnes(Dep)).Marque = 0 Then
                    Depart.Pic = CartesColonnes(Dep, NbCartesColonnes(Dep)).Pic
                    Call RetourneCarte("C", Dep, 1)
                End If
            End If
        Else
            Call DeplaceCarte(False)
        End If
    End Sub

    ''' <summary>
    ''' Redraws the PictureBox at Depart.Pic, so the caller must set Pic first. Mode 1 shows the
    ''' face, with value 14 drawn as 1; any other mode shows back number NumDos.
    ''' </summary>
    Private Sub RetAffCarte(Mode As Integer, Couleur As String, Valeur As Integer)
        If Mode = 1 Then
            If Valeur = 14 Then Valeur = 1
            Call AfficheCarte(Cartes(Depart.Pic), Couleur, Valeur)
        Else
            Call AfficheCarte(Cartes(Depart.Pic), "D", NumDos)    '05jul06
        End If
        Cartes(Depart.Pic).BringToFront()
    End Sub

    ''' <summary>
    ''' Sets the top card of heap, pile or column Rang to Mode, where 1 is face up and 0 is face
    ''' down. It redraws the card and copies its Pic and new Marque into Depart, which callers such
    ''' as DistribueInit rely on. Only a real change logs an undo entry of Genre "R" holding the
    ''' state to restore.
    ''' </summary>
    Public Sub RetourneCarte(ByRef Zone As String, ByRef Rang As Integer, ByRef Mode As Integer)
        Dim MarqueCarte As Integer
        Select Case Zone
            Case "T"
                With CartesTas(Rang, NbCartesTas(Rang))
                    MarqueCarte = .Marque
                    ' A card already in the requested state is neither redrawn nor logged, since
                    ' the check at the end tests the same inequality.
                    If Mode <> MarqueCarte Then          '122507
                        .Marque = Mode
                        Depart.Pic = .Pic
                        Call RetAffCarte(Mode, .Couleur, .Valeur)
                        Depart.Marque = .Marque          '130810
                    End If
                End With
            Case "P"
                With CartesPiles(Rang, NbCartesPiles(Rang))
                    MarqueCarte = .Marque
                    If Mode <> MarqueCarte Then          '122507
                        .Marque = Mode
                        Depart.Pic = .Pic
                        Call RetAffCarte(Mode, .Couleur, .Valeur)
                        Depart.Marque = .Marque          '130810
                    End If
                End With
            Case "C"
                With CartesColonnes(Rang, NbCartesColonnes(Rang))
                    MarqueCarte = .Marque
                    If Mode <> MarqueCarte Then          '122507
                        .Marque = Mode
                        Depart.Pic = .Pic
                        Call RetAffCarte(Mode, .Couleur, .Valeur)
                        Depart.Marque = .Marque          '130810
                    End If
                End With
        End Select
        If Not (AnnulationEnCours Or Distribution) Then   '120507
            ' For a zone code other than T, P or C, MarqueCarte stays 0, so the entry is logged
            ' whenever Mode is not 0.
            If NbAnnulations > 0 And (Mode <> MarqueCarte) Then   '122507
                Call DecalageAnnule(True)
                Annule(1).Arr.Genre = "R"
                Annule(1).Arr.Pic = 0
                Annule(1).Dep.Genre = Zone
                Annule(1).Dep.NumCol = Rang
                Annule(1).Dep.Pic = Depart.Pic
                ' 1 - Mode is the state before the flip: turning a card face up stores 0.
                Annule(1).Dep.Marque = 1 - Mode
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sizes background N to one card at X, Y and loads background image NumFond from RepDos;
    ''' NumFond 3 searches for "F03.*".
    ''' </summary>
    Public Sub AfficheFond(ByRef N As Integer, ByRef X As Integer, ByRef Y As Integer, ByRef NumFond As Integer)
        Fonds(N).Left = X
        Fonds(N).Top = Y
        Fonds(N).Height = HauteurCarte
        Fonds(N).Width = LargeurCarte
        Call AfficheCarte(Fonds(N), "F", NumFond)
    End Sub

    ''' <summary>
    ''' Rewrites every row of LstReuss from ScoresReuss, then re-sorts and selects the current game.
    ''' Row IReuss-1 is rewritten with game IReuss, its number column included, so each row stays
    ''' consistent even after an earlier sort. Columns 3, 5 and 7 repeat their neighbours
    ''' zero-padded so that text sorting orders them. Example: 8 played, 3 won and 1000 seconds give
    ''' CInt(37.5)=38, so "38 %" and "038", and 125 seconds, shown as "02:05".
    ''' </summary>
    Public Sub MajListeReuss()
        Dim IReuss As Integer, ListItem As ListViewItem, Moyenne As Integer
        For IReuss = 1 To NbReussites
            With FenPrincipal
                ListItem = .LstReuss.Items(IReuss - 1)
                ListItem.Text = TxtMsg("R" & IReuss)
                ListItem.SubItems(1).Text = IReuss.ToString
                ListItem.SubItems(2).Text = ScoresReuss(0, IReuss).ToString   'nbre joué
                ListItem.SubItems(3).Text = Format(ScoresReuss(0, IReuss), "00000")
                ' With no game played, fixed zeros are written instead of dividing by zero.
                If ScoresReuss(0, IReuss) = 0 Then
                    ListItem.SubItems(4).Text = "0 %"                           'Nbre gagné
                    ListItem.SubItems(5).Text = "0"
                    ListItem.SubItems(6).Text = "0 %"                           'Records réussite
                    ListItem.SubItems(7).Text = "0"
                    ListItem.SubItems(8).Text = "00:00"
                Else
                    ListItem.SubItems(4).Text = CStr(CInt((ScoresReuss(1, IReuss) * 100) / CDbl(ListItem.SubItems(2).Text))) & " %"                  'Nbre gagné
                    ListItem.SubItems(5).Text = Format(CInt((ScoresReuss(1, IReuss) * 100) / CDbl(ListItem.SubItems(2).Text)), "000")
                    ' Row 2 is divided by the games played without the factor 100 yet shown with a
                    ' percent sign, so that row is totalled in percent units.
                    ListItem.SubItems(6).Text = CStr(CInt((ScoresReuss(2, IReuss)) / CDbl(ListItem.SubItems(2).Text))) & " %"                         'Records réussite
                    ListItem.SubItems(7).Text = Format(CInt((ScoresReuss(2, IReuss)) / CDbl(ListItem.SubItems(2).Text)), "000")
                    Moyenne = CInt(ScoresReuss(3, IReuss) / CInt(ListItem.SubItems(2).Text))   'temps moyen réussite gagné
                    ListItem.SubItems(8).Text = Format(Int(Moyenne / 60), "00") & ":" & Format(Moyenne - (Int(Moyenne / 60) * 60), "00")
                End If
                ' Only the current game's row ends up checked.
                ListItem.Checked = (IReuss = NumReuss)
                ListItem = Nothing
            End With
        Next IReuss
        ' Setting ListViewItemSorter makes the ListView sort again, by the key CleTri and the
        ' current order.
        FenPrincipal.LstReuss.ListViewItemSorter = New ListViewItemComparer(CleTri, FenPrincipal.LstReuss.Sorting)
        Call ActiveNumReussite()
    End Sub

    ''' <summary>
    ''' Finds the row by the game number in column 1 rather than by position, because sorting may
    ''' have reordered the rows, then selects it and gives the list focus.
    ''' </summary>
    Public Sub ActiveNumReussite()
        Dim I As Integer
        With FenPrincipal
            For I = 0 To NbReussites - 1
                If CInt(.LstReuss.Items(I).SubItems(1).Text) = NumReuss Then
                    .LstReuss.Items(I).Selected = True
                    Exit For
                End If
            Next I
            .LstReuss.Focus()
        End With
    End Sub

    ''' <summary>
    ''' Compares Genre, column, row, value and colour but not Pic or Marque; it tells whether the
    ''' target is the same place as the source.
    ''' </summary>
    Public Function IdemArrDep() As Boolean
        Return Depart.Couleur = Arrivee.Couleur And Depart.Genre = Arrivee.Genre And Depart.NumCol = Arrivee.NumCol And Depart.NumLig = Arrivee.NumLig And Depart.Valeur = Arrivee.Valeur
    End Function

    ''' <summary>
    ''' Moves one card from the top of Depart's zone to the top of Arrivee's zone. It pushes the
    ''' card with its screen position, moves the picture, logs the undo entry, pops the source,
    ''' turns up an exposed column card and refreshes the title. The source pop always takes the
    ''' zone's top slot, whatever Depart.NumLig says. Piles also keep NbEnPiles up to date, and
    ''' AnnuleMultiple chains the entry to the previous one.
    ''' </summary>
    Public Sub DeplaceCarte(ByRef AnnuleMultiple As Boolean)
        Dim ColX As Integer, ColY As Integer, Arr As Integer

        ' Arr holds the target column first and is reused for the source column further down.
        Arr = Arrivee.NumCol

        Select Case Arrivee.Genre
            Case "P"
                ColX = CoordPiles(Arr).X
                ColY = CoordPiles(Arr).Y
                NbCartesPiles(Arr) += 1
                CartesPiles(Arr, NbCartesPiles(Arr)).Valeur = Depart.Valeur
                CartesPiles(Arr, NbCartesPiles(Arr)).Couleur = Depart.Couleur
                CartesPiles(Arr, NbCartesPiles(Arr)).Pic = Depart.Pic
                CartesPiles(Arr, NbCartesPiles(Arr)).Marque = Depart.Marque
                ' Pile labels follow the heap labels: with NbTas 2, pile 1 uses TxtNbr(2).
                TxtNbr(Arr + NbTas - 1).Text = NbCartesPiles(Arr)
                NbEnPiles += 1
            Case "T"
                ColX = CoordTas(Arr).X
                ColY = CoordTas(Arr).Y
                NbCartesTas(Arr) += 1
                CartesTas(Arr, NbCartesTas(Arr)).Valeur = Depart.Valeur
                CartesTas(Arr, NbCartesTas(Arr)).Couleur = Depart.Couleur
                CartesTas(Arr, NbCartesTas(Arr)).Pic = Depart.Pic
                CartesTas(Arr, NbCartesTas(Arr)).Marque = Depart.Marque
                TxtNbr(Arr - 1).Text = NbCartesTas(Arr)
            Case "C"
                ColX = CoordColonnes(Arr).X
                ' The vertical offset is measured before the push, so it is the space taken by the
                ' cards already in the column.
                ColY = CoordColonnes(Arr).Y + CalculDecalage(Arr, NbCartesColonnes(Arr))
                Call MonteColonne(Arr)
        End Select

        Arr = Depart.NumCol
        Cartes(Depart.Pic).Top = ColY
        Cartes(Depart.Pic).Left = ColX
        Cartes(Depart.Pic).BringToFront()
        If Not (AnnulationEnCours Or Distribution) Then    '120507
            If NbAnnulations > 0 Then
                Call DecalageAnnule(True)
                ' Depart is copied here before the column flip below can overwrite its Pic and
                ' Marque.
                Annule(1).Dep = Depart
                Arrivee.Marque = Depart.Marque
                Annule(1).Arr = Arrivee
                If AnnuleMultiple Then
                    ' Pic 0 chains this entry to the previous one so that they are undone as a
                    ' group.
                    Annule(1).Arr.Pic = 0
                Else
                    Annule(1).Arr.Pic = 1
                End If
            End If
        End If
        ' The pop uses Arr, now the source column, and empties the slot so that it reads Couleur
        ' "V" afterwards.
        Select Case Depart.Genre
            Case "P"
                With CartesPiles(Arr, NbCartesPiles(Arr))
                    .Valeur = 0
                    .Couleur = "V"
                    .Pic = 0
                End With
                NbCartesPiles(Arr) -= 1
                NbEnPiles -= 1
                TxtNbr(Arr + NbTas - 1).Text = NbCartesPiles(Arr)
            Case "T"
                With CartesTas(Arr, NbCartesTas(Arr))
                    .Valeur = 0
                    .Couleur = "V"
                    .Pic = 0
                End With
                NbCartesTas(Arr) -= 1
                TxtNbr(Arr - 1).Text = NbCartesTas(Arr)
            Case "C"
                With CartesColonnes(Arr, NbCartesColonnes(Arr))
                    .Valeur = 0
                    .Couleur = "V"
                    .Pic = 0
                End With
                NbCartesColonnes(Arr) -= 1
                If NbCartesColonnes(Arr) > 0 Then   'test ajouté 160607 !!!!! (index hors limites avec [Y]3 [C]3 [3])
                    ' The flip is logged after the move, so its entry lies above the move's entry
                    ' in the stack.
                    If CartesColonnes(Arr, NbCartesColonnes(Arr)).Marque = 0 Then
                        Depart.Pic = CartesColonnes(Arr, NbCartesColonnes(Arr)).Pic
                        Call RetourneCarte("C", Arr, 1)
                    End If
                End If
        End Select
        ' Refreshes the title so that it shows the new pile count.
        Call MajTitre()
    End Sub

    ''' <summary>
    ''' Sums the vertical step of rows 1 to Num of column Col, which gives the Y offset of row
    ''' Num+1. Example: with Intervalle 5, DecalageCarte 20 and rows 1 and 2 face down and row 3
    ''' face up, Num 3 gives 5+5+20=30. A Num of zero or less gives 0.
    ''' </summary>
    Public Function CalculDecalage(ByVal Col As Integer, ByVal Num As Integer) As Integer
        Dim I As Integer
        CalculDecalage = 0
        If Num > 0 Then
            For I = 1 To Num
                If CartesColonnes(Col, I).Marque = 0 Then
                    CalculDecalage += Intervalle
                Else
                    CalculDecalage += DecalageCarte
                End If
            Next I
        End If
    End Function

    ''' <summary>
    ''' Moves the top card of heap 1 onto column Col, keeping its Marque; Multi chains the undo
    ''' entry to the previous one.
    ''' </summary>
    Public Sub DistribueCarte(ByRef Col As Integer, ByRef Multi As Boolean)
        Call InitDepart(1)
        Depart.NumLig = NbCartesTas(1)
        Arrivee.Genre = "C"
        Arrivee.NumCol = Col
        Arrivee.NumLig = NbCartesColonnes(Col)
        Call DeplaceCarte(Multi)
    End Sub

    ''' <summary>
    ''' Deals one card from heap 1 to each column, stopping early if the heap runs out. Mode 1 turns
    ''' every dealt card face up and mode 2 leaves it as it was. Mode 3 deals only to columns still
    ''' holding fewer cards than their index, and turns up the card that brings column i to i cards.
    ''' For example, column 3 holding 2 cards gets its third card face up.
    ''' </summary>
    Public Sub DistributionColonnes(ByRef Mode As Integer)
        'Mode=1 : première carte face cachée
        'Mode=2 : toutes les cartes face visible
        'Mode=3 : Premières cartes face cachées comme Cartes.exe
        Dim IColonne As Integer, Multi As Boolean
        Arrivee.Genre = "C"
        For IColonne = 1 To Math.Min(NbColonnes, NbCartesTas(1))
            ' When mode 3 skips a full column, Multi keeps its value from the previous column.
            If (Mode = 3 And IColonne > NbCartesColonnes(IColonne)) Or Mode <> 3 Then
                Select Case Mode
                    Case 1
                        Multi = False
                    Case 2
                        Multi = True
                    Case 3
                        Multi = IColonne <> NbCartesColonnes(IColonne) + 1
                End Select
                ' Undo chaining depends on the column number, so every card after the first in a
                ' round is chained to the first.
                Call DistribueCarte(IColonne, IColonne <> 1)
            End If
            If Not Multi Then
                Call RetourneCarte("C", IColonne, 1)
            End If
        Next IColonne
    End Sub

    ''' <summary>
    ''' With Monte true, entries move down one slot, dropping the last and freeing slot 1 for a new
    ''' entry. Otherwise they move up one slot, dropping slot 1 and marking the last slot empty with
    ''' Genre "V". Example: with NbAnnulations 3, moving down sets Annule(3) to Annule(2), then
    ''' Annule(2) to Annule(1).
    ''' </summary>
    Public Sub DecalageAnnule(ByRef Monte As Boolean)
        'monte ou descend le contenu des annulations
        Dim I As Integer
        If Monte Then
            For I = NbAnnulations To 2 Step -1
                Annule(I) = Annule(I - 1)
            Next I
        Else
            For I = 1 To NbAnnulations - 1
                Annule(I) = Annule(I + 1)
            Next I
            Annule(NbAnnulations).Dep.Genre = "V"
        End If
    End Sub

    ''' <summary>
    ''' Draws background 3 under each heap and places its counter label just below the card.
    ''' </summary>
    Public Sub InitFondTas()
        Dim I As Integer
        For I = 1 To NbTas
            Call AfficheFond(I - 1, CoordTas(I).X, CoordTas(I).Y, 3)
            TxtNbr(I - 1).Top = CoordTas(I).Y + HauteurCarte
            TxtNbr(I - 1).Visible = CompteursTas And FenPrincipal.ChkCompteurs.Checked
            TxtNbr(I - 1).Text = NbCartesTas(I)
            TxtNbr(I - 1).Left = CoordTas(I).X
        Next I
    End Sub

    ''' <summary>
    ''' Draws background 2 under each pile and places its label below it, after the heap labels.
    ''' </summary>
    Public Sub InitPiles()
        Dim I As Integer
        For I = 1 To NbPiles
            Call AfficheFond(I + NbTas - 1, CoordPiles(I).X, CoordPiles(I).Y, 2)
            TxtNbr(I + NbTas - 1).Top = CoordPiles(I).Y + HauteurCarte
            TxtNbr(I + NbTas - 1).Visible = CompteursPiles And FenPrincipal.ChkCompteurs.Checked
            TxtNbr(I + NbTas - 1).Text = NbCartesPiles(I)
            TxtNbr(I + NbTas - 1).Left = CoordPiles(I).X
        Next I
    End Sub

    ''' <summary>
    ''' Draws background 1 under each column, using the Fonds indices that follow the heaps and
    ''' piles.
    ''' </summary>
    Public Sub InitColonnes()
        Dim I As Integer
        For I = 1 To NbColonnes
            Call AfficheFond(I + NbPiles + NbTas - 1, CoordColonnes(I).X, CoordColonnes(I).Y, 1)
        Next I
    End Sub

    ''' <summary>
    ''' Loads the top card of heap N into Depart without setting NumLig, which callers fill in when
    ''' they need it.
    ''' </summary>
    Public Sub InitDepart(ByRef N As Integer)
        Depart.Genre = "T"
        Depart.NumCol = N
        Depart.Valeur = CartesTas(N, NbCartesTas(N)).Valeur
        Depart.Couleur = CartesTas(N, NbCartesTas(N)).Couleur
        Depart.Marque = CartesTas(N, NbCartesTas(N)).Marque
        Depart.Pic = CartesTas(N, NbCartesTas(N)).Pic
    End Sub

    ''' <summary>
    ''' Fills Cible from row L of column C, which may be any row and not only the top one. An empty
    ''' column gives Couleur "V", value 0 and face down, and keeps the previous Pic.
    ''' </summary>
    Public Sub InitCibleColonne(ByRef Cible As TypePlace, ByVal C As Integer, ByVal L As Integer)
        'attention c'est la dernière carte de la colonne !!
        Cible.Genre = "C"
        Cible.NumCol = C
        Cible.NumLig = L
        If NbCartesColonnes(C) = 0 Then
            Cible.Couleur = "V"
            Cible.Valeur = 0
            Cible.Marque = 0
        Else
            Cible.Couleur = CartesColonnes(C, L).Couleur
            Cible.Valeur = CartesColonnes(C, L).Valeur
            Cible.Marque = CartesColonnes(C, L).Marque
            Cible.Pic = CartesColonnes(C, L).Pic
        End If
    End Sub

    ''' <summary>
    ''' Same as InitCibleColonne for pile C, but Pic is never filled.
    ''' </summary>
    Public Sub InitCiblePile(ByRef Cible As TypePlace, ByVal C As Integer, ByVal L As Integer)
        Cible.Genre = "P"
        Cible.NumCol = C
        Cible.NumLig = L
        If NbCartesPiles(C) = 0 Then
            Cible.Couleur = "V"
            Cible.Valeur = 0
            Cible.Marque = 0
        Else
            Cible.Couleur = CartesPiles(C, L).Couleur
            Cible.Valeur = CartesPiles(C, L).Valeur
            Cible.Marque = CartesPiles(C, L).Marque
        End If
    End Sub

    ''' <summary>
    ''' Places Cartes(0) over heap 1 at card size and brings it in front of the other cards.
    ''' </summary>
    Public Sub InitCarte0()
        Cartes(0).Left = CoordTas(1).X
        Cartes(0).Top = CoordTas(1).Y
        Cartes(0).Height = HauteurCarte
        Cartes(0).Width = LargeurCarte
        Cartes(0).Visible = True
        Cartes(0).BringToFront()
    End Sub

    ''' <summary>
    ''' Splits the codes into two groups, T with P and K with C, and is true only when C1 and C2
    ''' come from different groups. For example, T against C is true, T against P is false, and an
    ''' unknown code is false.
    ''' </summary>
    Public Function TestInverse(ByRef C1 As String, ByRef C2 As String) As Boolean
        TestInverse = False
        Select Case C1
            Case "T", "P"
                TestInverse = (C2 = "K") Or (C2 = "C")
            Case "K", "C"
                TestInverse = (C2 = "T") Or (C2 = "P")
        End Select
    End Function

    ''' <summary>
    ''' Points Arrivee at the first empty heap from 1 to NbTas. If Trouve is already true on entry,
    ''' nothing is searched and Arrivee is left as it is.
    ''' </summary>
    Public Function ChercheTas(ByRef Trouve As Boolean) As Boolean
        Dim I As Integer
        I = 0
        While Not Trouve And I < NbTas
            I += 1
            If Not Trouve Then
                If NbCartesTas(I) = 0 Then
                    Trouve = True
                    Arrivee.Genre = "T"
                    Arrivee.NumCol = I
                    Arrivee.NumLig = 0
                End If
            End If
        End While
        Return Trouve
    End Function

    ''' <summary>
    ''' Finds the first pile that accepts Depart and points Arrivee at it. An empty pile accepts
    ''' only ValeurInitPile, and a non-empty pile accepts the same colour one value higher. A column
    ''' card below the top is refused at once, even if Trouve was passed in true. Example: with
    ''' Circulaire, a pile topped by 13 counts as 0, so an ace of that colour fits.
    ''' </summary>
    Public Function CherchePile(ByRef Trouve As Boolean) As Boolean
        Dim I As Integer, AVal As Integer
        If Depart.Genre = "C" Then 'seule la dernière carte de la colonne peut être envoyée
            If Depart.NumLig < NbCartesColonnes(Depart.NumCol) Then
                Return False
            End If
        End If
        I = 0
        While Not Trouve And I < NbPiles
            I += 1
            If NbCartesPiles(I) = 0 Then
                If Depart.Valeur = ValeurInitPile Then Trouve = True
            Else
                If Circulaire Then
                    If CartesPiles(I, NbCartesPiles(I)).Valeur = 13 Then
                        AVal = 0
                    Else
                        AVal = CartesPiles(I, NbCartesPiles(I)).Valeur
                    End If
                Else
                    AVal = CartesPiles(I, NbCartesPiles(I)).Valeur
                End If
                If Depart.Couleur = CartesPiles(I, NbCartesPiles(I)).Couleur And
                     Depart.Valeur = AVal + 1 Then Trouve = True
            End If
            ' Setting Arrivee inside the loop at the matching index works because Trouve then ends
            ' the loop.
            If Trouve Then Call InitPileArrivee(I)
        End While
        Return Trouve
    End Function

    ''' <summary>
    ''' Arrivee.Valeur is set to one below Depart, the value expected under the card, so for an
    ''' empty pile it is ValeurInitPile - 1.
    ''' </summary>
    Public Sub InitPileArrivee(ByRef I As Integer)
        Arrivee.Genre = "P"
        Arrivee.Couleur = Depart.Couleur
        Arrivee.Valeur = Depart.Valeur - 1
        Arrivee.NumCol = I
        Arrivee.NumLig = 0
    End Sub

    ''' <summary>
    ''' Maps a click to a place, checking in turn heaps, piles, column tops, face-up buried column
    ''' cards and column 0, each only while nothing has been found. Bounds are strict, so a click on
    ''' a card's edge pixel misses. An empty heap or pile reports Couleur "V" with Depart.Valeur. A
    ''' Genre of "V" means nothing was hit.
    ''' </summary>
    Public Function IdentifieCarte(ByVal X As Integer, ByVal Y As Integer) As TypePlace
        'Appelé par la procédure MouseDown
        Dim I As Integer
        Dim J As Integer
        Dim Decal As Integer
        IdentifieCarte.Genre = "V"
        IdentifieCarte.Valeur = 0
        IdentifieCarte.Couleur = "V"
        IdentifieCarte.NumLig = 0
        'Analyse de clic sur les tas
        For I = 1 To NbTas
            With CoordTas(I)
                If X > .X And X < .X + LargeurCarte And Y > .Y And Y < .Y + HauteurCarte Then
                    IdentifieCarte.Genre = "T"
                    IdentifieCarte.NumCol = I
                    If NbCartesTas(I) > 0 Then
                        IdentifieCarte.Valeur = CartesTas(I, NbCartesTas(I)).Valeur
                        IdentifieCarte.Couleur = CartesTas(I, NbCartesTas(I)).Couleur
                        IdentifieCarte.Marque = CartesTas(I, NbCartesTas(I)).Marque
                    Else
                        IdentifieCarte.Valeur = Depart.Valeur
                        IdentifieCarte.Couleur = "V"
                        IdentifieCarte.Marque = 0
                    End If
                End If
            End With
        Next I
        'Analyse de clic sur les piles
        If IdentifieCarte.Genre = "V" Then
            For I = 1 To NbPiles
                With CoordPiles(I)
                    If X > .X And X < .X + LargeurCarte And Y > .Y And Y < .Y + HauteurCarte Then
                        IdentifieCarte.Genre = "P"
                        IdentifieCarte.NumCol = I
                        If NbCartesPiles(I) > 0 Then
                            IdentifieCarte.Valeur = CartesPiles(I, NbCartesPiles(I)).Valeur
                            IdentifieCarte.Couleur = CartesPiles(I, NbCartesPiles(I)).Couleur
                            IdentifieCarte.Marque = CartesPiles(I, NbCartesPiles(I)).Marque
                        Else
                            IdentifieCarte.Valeur = Depart.Valeur
                            IdentifieCarte.Couleur = "V"
                            IdentifieCarte.Marque = 0
                        End If
                    End If
                End With
            Next I
            'Analyse de clic sur les colonnes
            If IdentifieCarte.Genre = "V" Then   '240307 attention à la ligne suivante corrigée ici !!!
                For I = 1 To NbColonnes
                    With CoordColonnes(I)
                        ' The top card sits below all rows under it; an empty column gives Num -1
                        ' and offset 0, so its empty slot can still be clicked, and
                        ' InitCibleColonne reports it as Couleur "V".
                        Decal = CalculDecalage(I, NbCartesColonnes(I) - 1)
                        If X > .X And X < .X + LargeurCarte And Y > .Y + Decal And Y < .Y + Decal + HauteurCarte Then
                            Call InitCibleColonne(IdentifieCarte, I, NbCartesColonnes(I))
                        End If
                    End With
                Next I
                'Analyse de clic sur les cartes du dessus des colonnes
                If IdentifieCarte.Genre = "V" And DeplacementColonne Then
                    For I = 1 To NbColonnes
                        With CoordColonnes(I)
                            ' Rows are scanned from the top downward and the first face-up hit
                            ' wins, so where cards overlap, the one drawn last and lying on top is
                            ' chosen.
                            For J = NbCartesColonnes(I) - 1 To 1 Step -1
                                Decal = CalculDecalage(I, J - 1)
                                If CartesColonnes(I, J).Marque = 1 And IdentifieCarte.Genre = "V" Then
                                    If X > .X And X < .X + LargeurCarte And Y > .Y + Decal And Y < .Y + Decal + HauteurCarte Then
                                        Call InitCibleColonne(IdentifieCarte, I, J)
                                    End If
                                End If
                            Next J
                        End With
                    Next I
                End If
            End If
            ' Column 0 is spaced by DecalageCarte for each card whatever its face, so 4 cards with
            ' a step of 20 put the top card 60 below.
            If IdentifieCarte.Genre = "V" And ColonneZero Then
                With CoordColonnes(0)
                    Decal = 0
                    If NbCartesColonnes(0) > 1 Then
                        For I = 1 To NbCartesColonnes(0) - 1
                            Decal += DecalageCarte
                        Next I
                    End If
                    If X > .X And X < .X + LargeurCarte And Y > .Y + Decal And Y < .Y + Decal + HauteurCarte Then
                        IdentifieCarte.Genre = "C"
                        IdentifieCarte.NumCol = 0
                        IdentifieCarte.NumLig = NbCartesColonnes(0)
                        If NbCartesColonnes(0) = 0 Then
                            IdentifieCarte.Couleur = "V"
                            IdentifieCarte.Valeur = 0
                            IdentifieCarte.Marque = 0
                        Else
                            IdentifieCarte.Couleur = CartesColonnes(0, NbCartesColonnes(0)).Couleur
                            IdentifieCarte.Valeur = CartesColonnes(0, NbCartesColonnes(0)).Valeur
                            IdentifieCarte.Pic = CartesColonnes(0, NbCartesColonnes(0)).Pic
                            IdentifieCarte.Marque = 1
                        End If
                    End If
                    'Analyse de clic sur les cartes du dessus des colonnes pour la colonne 0 !
                    If IdentifieCarte.Genre = "V" And DeplacementColonne And ColonneZero Then
                        For J = NbCartesColonnes(0) - 1 To 1 Step -1
                            Decal = 0
                            If J > 1 Then
                                For I = 1 To J - 1
                                    Decal += DecalageCarte
                                Next I
                            End If
                            If IdentifieCarte.Genre = "V" Then
                                If X > .X And X < .X + LargeurCarte And Y > .Y + Decal And Y < .Y + Decal + HauteurCarte Then
                                    IdentifieCarte.Genre = "C"
                                    IdentifieCarte.NumCol = 0
                                    IdentifieCarte.NumLig = J
                                    If NbCartesColonnes(0) = 0 Then
                                        IdentifieCarte.Couleur = "V"
                                        IdentifieCarte.Valeur = 0
                                        IdentifieCarte.Marque = 0
                                    Else
                                        IdentifieCarte.Couleur = CartesColonnes(0, J).Couleur
                                        IdentifieCarte.Valeur = CartesColonnes(0, J).Valeur
                                        IdentifieCarte.Pic = CartesColonnes(0, J).Pic
                                        IdentifieCarte.Marque = 1
                                    End If
                                End If
                            End If
                        Next J
                    End If
                End With
            End If
        End If
    End Function

    ''' <summary>
    ''' Writes the title as name, cards on piles over cards to place, and elapsed time; TempEcoule
    ''' 125 shows "02:05".
    ''' </summary>
    Public Sub MajTitre()
        Dim Min As Integer, Sec As Integer
        Min = Int(TempEcoule / 60)
        Sec = TempEcoule - (Min * 60)
        FenTapis.Text = Trim(Nom) & " - " & NbEnPiles & " / " & NbARanger & " - " & Format(Min, "00") & ":" & Format(Sec, "00")
    End Sub

    ''' <summary>
    ''' Deals one card into the first empty column and turns it face up. A value of 11, 12 or 13 is
    ''' then sent to an empty pile among its four, the same sets TestFigures accepts, or to heap 1
    ''' if none is free. The loop keeps the last free pile listed, so a 12 with piles 3 and 11 empty
    ''' goes to 11. With no empty column nothing is dealt.
    ''' </summary>
    Public Sub DistributionFigures()
        Dim IColonne As Integer, Trouve As Boolean
        Dim IFigure As Integer, TabNumFig(13, 4) As Integer
        TabNumFig(11, 1) = 6
        TabNumFig(11, 2) = 7
        TabNumFig(11, 3) = 8
        TabNumFig(11, 4) = 9
        TabNumFig(12, 1) = 3
        TabNumFig(12, 2) = 4
        TabNumFig(12, 3) = 11
        TabNumFig(12, 4) = 12
        TabNumFig(13, 1) = 2
        TabNumFig(13, 2) = 5
        TabNumFig(13, 3) = 10
        TabNumFig(13, 4) = 13
        Trouve = False
        IColonne = 1
        While Not Trouve And IColonne <= NbColonnes
            If NbCartesColonnes(IColonne) = 0 Then
                Call DistribueCarte(IColonne, True)
                Call RetourneCarte("C", IColonne, 1)
                Select Case CartesColonnes(IColonne, 1).Valeur
                    Case 11, 12, 13
                        ' "V" stays set only if none of the four piles is empty.
                        Arrivee.Genre = "V"
                        For IFigure = 1 To 4
                            If NbCartesPiles(TabNumFig(CartesColonnes(IColonne, 1).Valeur, IFigure)) = 0 Then
                                Arrivee.Genre = "P"
                                Arrivee.NumCol = TabNumFig(CartesColonnes(IColonne, 1).Valeur, IFigure)
                                Arrivee.Valeur = 0
                            End If
                        Next IFigure
                        If Arrivee.Genre = "V" Then
                            Arrivee.Genre = "T"
                            Arrivee.NumCol = 1
                        End If
                        ' Row 1 is the top card because the column held only this card.
                        Call InitCibleColonne(Depart, IColonne, 1)
                        ' The move is chained to the deal so that both are undone together.
                        Call DeplaceCarte(True)
                End Select
                Trouve = True
            End If
            IColonne += 1
        End While
    End Sub

    ''' <summary>
    ''' Allows a value of 11, 12 or 13 only on its listed pile columns, and any other value is
    ''' refused.
    ''' </summary>
    Public Function TestFigures() As Boolean
        Dim Valid As Boolean
        Valid = False
        Select Case Depart.Valeur
            Case 11
                Select Case Arrivee.NumCol
                    Case 6 To 9
                        Valid = True
                End Select
            Case 12
                Select Case Arrivee.NumCol
                    Case 3, 4, 11, 12
                        Valid = True
                End Select
            Case 13
                Select Case Arrivee.NumCol
                    Case 2, 5, 10, 13
                        Valid = True
                End Select
        End Select
        Return Valid
    End Function

    Public Function TestColonne(ByVal Mode As String) As Integer
        Dim I As Integer, Trouve As Boolean
        TestColonne = 0
        If Depart.NumLig = NbCartesColonnes(Depart.NumCol) Then
            TestColonne = 1
        Else
            I = Depart.NumLig
            Trouve = True
            While Trouve And I < NbCartesColonnes(Depart.NumCol)
                Select Case Mode
                    Case "N"
                        Trouve = (CartesColonnes(Depart.NumCol, I).Valeur = CartesColonnes(Depart.NumCol, I + 1).Valeur + 1)
                    Case "C"
                        Trouve = (CartesColonnes(Depart.NumCol, I).Valeur = CartesColonnes(Depart.NumCol, I + 1).Valeur + 1 And CartesColonnes(Depart.NumCol, I).Couleur = CartesColonnes(Depart.NumCol, I + 1).Couleur)
                    Case "A"
                        Trouve = (CartesColonnes(Depart.NumCol, I).Valeur = CartesColonnes(Depart.NumCol, I + 1).Valeur + 1 And TestInverse(CartesColonnes(Depart.NumCol, I).Couleur, CartesColonnes(Depart.NumCol, I + 1).Couleur))
                End Select
                I += 1
            End While
            If Trouve Then TestColonne = I - Depart.NumLig + 1
        End If
    End Function

    ''' <summary>
    ''' False only when Depart is a column card below the column's top.
    ''' </summary>
    Public Function TestArrPile() As Boolean
        Return (Depart.Genre <> "C" Or (Depart.Genre = "C" And Depart.NumLig = NbCartesColonnes(Depart.NumCol)))
    End Function

    ''' <summary>
    ''' True when Depart is one below Arrivee and of the opposite group. With Circulaire an ace
    ''' target counts as 14, so a 13 may go on it.
    ''' </summary>
    Public Function SuiteInverseDepArr() As Boolean
        Dim ArrVal As Integer
        If Circulaire AndAlso Arrivee.Valeur = 1 Then
            ArrVal = 14
        Else
            ArrVal = Arrivee.Valeur
        End If
        Return Depart.Valeur = ArrVal - 1 And TestInverse(Depart.Couleur, Arrivee.Couleur)
    End Function

    ''' <summary>
    ''' True when Depart equals Arrivee plus Ecart in the same colour, so Ecart 1 checks an
    ''' ascending step and -1 a descending one.
    ''' </summary>
    Public Function SuiteDepArr(ByRef Ecart As Integer) As Boolean
        Return Depart.Valeur = Arrivee.Valeur + Ecart And Depart.Couleur = Arrivee.Couleur
    End Function

    ''' <summary>
    ''' Searches folder RepDos for back images or RepCartes for faces for a file named TypeImg, the
    ''' value in two digits and any extension, and loads the first result. Example: "C" with 7
    ''' searches for "C07.*". Any failure, including no match, leaves the PictureBox without an
    ''' image.
    ''' </summary>
    Public Sub AfficheCarte(ByRef Carte As PictureBox, ByVal TypeImg As String, ByVal Valeur As Integer)

        Dim Rep As String
        'cartes.exe ajoute _ et mention. ex : c01_3.bmp
        'on va chercher sous forme de type *.* et en ignorant la casse
        Rep = ""

        Select Case TypeImg
            Case "F"
                Rep = RepDos   'fond de carte
            Case "D"
                Rep = RepDos
            Case "T", "K", "C", "P"
                Rep = RepCartes
        End Select
        ' The old image is kept until the new one is assigned, so the control never holds a
        ' disposed image.
        Dim Ancienne As Image = Carte.Image
        Try
            Carte.Image = Image.FromFile(My.Computer.FileSystem.GetFiles(Rep, FileIO.SearchOption.SearchTopLevelOnly, TypeImg & Format(Valeur, "00") & ".*")(0))
        Catch
            Carte.Image = Nothing
        End Try
        ' The image replaced is released, and its file with it.
        If Ancienne IsNot Nothing Then Ancienne.Dispose()
    End Sub

    ''' <summary>
    ''' Columns form a 5 by 5 grid numbered 1 to 25 by rows, and row ColDep-1 of the table lists
    ''' every cell touching ColDep across, down or diagonally. The result is true when ColArr is
    ''' among them. Example: ColDep 7 lists 1, 2, 3, 6, 8, 11, 12 and 13.
    ''' </summary>
    Public Function TestVoisinage(ColDep As Integer, ColArr As Integer) As Boolean
        '________________________________
        '| 1| 2| 3| 4| 5
        '|_6_|_7_|_8_|_9_|10_
        '|11_|12_|13_|14_|15_
        '|16_|17_|18_|19_|20_
        '|21_|22_|23_|24_|25_
        '|
        Dim I As Integer, Colonnes(24, 7) As Integer, Trouve As Boolean
        'Tableau[colonne de dep] = Tableau des arrivées possibles
        '1
        Colonnes(0, 0) = 2
        Colonnes(0, 1) = 6
        Colonnes(0, 2) = 7
        '2
        Colonnes(1, 0) = 1
        Colonnes(1, 1) = 3
        Colonnes(1, 2) = 6
        Colonnes(1, 3) = 7
        Colonnes(1, 4) = 8
        '3
        Colonnes(2, 0) = 2
        Colonnes(2, 1) = 4
        Colonnes(2, 2) = 7
        Colonnes(2, 3) = 8
        Colonnes(2, 4) = 9
        '4
        Colonnes(3, 0) = 3
        Colonnes(3, 1) = 5
        Colonnes(3, 2) = 8
        Colonnes(3, 3) = 9
        Colonnes(3, 4) = 10
        '5
        Colonnes(4, 0) = 4
        Colonnes(4, 1) = 9
        Colonnes(4, 2) = 10
        '6
        Colonnes(5, 0) = 1
        Colonnes(5, 1) = 2
        Colonnes(5, 2) = 7
        Colonnes(5, 3) = 11
        Colonnes(5, 4) = 12
        '7
        Colonnes(6, 0) = 1
        Colonnes(6, 1) = 2
        Colonnes(6, 2) = 3
        Colonnes(6, 3) = 6
        Colonnes(6, 4) = 8
        Colonnes(6, 5) = 11
        Colonnes(6, 6) = 12
        Colonnes(6, 7) = 13
        '8
        Colonnes(7, 0) = 2
        Colonnes(7, 1) = 3
        Colonnes(7, 2) = 4
        Colonnes(7, 3) = 7
        Colonnes(7, 4) = 9
        Colonnes(7, 5) = 12
        Colonnes(7, 6) = 13
        Colonnes(7, 7) = 14
        '9
        Colonnes(8, 0) = 3
        Colonnes(8, 1) = 4
        Colonnes(8, 2) = 5
        Colonnes(8, 3) = 8
        Colonnes(8, 4) = 10
        Colonnes(8, 5) = 13
        Colonnes(8, 6) = 14
        Colonnes(8, 7) = 15
        '10
        Colonnes(9, 0) = 4
        Colonnes(9, 1) = 5
        Colonnes(9, 2) = 9
        Colonnes(9, 3) = 14
        Colonnes(9, 4) = 15
        '11
        Colonnes(10, 0) = 6
        Colonnes(10, 1) = 7
        Colonnes(10, 2) = 12
        Colonnes(10, 3) = 16
        Colonnes(10, 4) = 17
        '12
        Colonnes(11, 0) = 6
        Colonnes(11, 1) = 7
        Colonnes(11, 2) = 8
        Colonnes(11, 3) = 11
        Colonnes(11, 4) = 13
        Colonnes(11, 5) = 16
        Colonnes(11, 6) = 17
        Colonnes(11, 7) = 18
        '13
        Colonnes(12, 0) = 7
        Colonnes(12, 1) = 8
        Colonnes(12, 2) = 9
        Colonnes(12, 3) = 12
        Colonnes(12, 4) = 14
        Colonnes(12, 5) = 17
        Colonnes(12, 6) = 18
        Colonnes(12, 7) = 19
        '14
        Colonnes(13, 0) = 8
        Colonnes(13, 1) = 9
        Colonnes(13, 2) = 10
        Colonnes(13, 3) = 13
        Colonnes(13, 4) = 15
        Colonnes(13, 5) = 18
        Colonnes(13, 6) = 19
        Colonnes(13, 7) = 20
        '15
        Colonnes(14, 0) = 9
        Colonnes(14, 1) = 10
        Colonnes(14, 2) = 14
        Colonnes(14, 3) = 19
        Colonnes(14, 4) = 20
        '16
        Colonnes(15, 0) = 11
        Colonnes(15, 1) = 12
        Colonnes(15, 2) = 17
        Colonnes(15, 3) = 21
        Colonnes(15, 4) = 22
        '17
        Colonnes(16, 0) = 11
        Colonnes(16, 1) = 12
        Colonnes(16, 2) = 13
        Colonnes(16, 3) = 16
        Colonnes(16, 4) = 18
        Colonnes(16, 5) = 21
        Colonnes(16, 6) = 22
        Colonnes(16, 7) = 23
        '18
        Colonnes(17, 0) = 12
        Colonnes(17, 1) = 13
        Colonnes(17, 2) = 14
        Colonnes(17, 3) = 17
        Colonnes(17, 4) = 19
        Colonnes(17, 5) = 22
        Colonnes(17, 6) = 23
        Colonnes(17, 7) = 24
        '19
        Colonnes(18, 0) = 13
        Colonnes(18, 1) = 14
        Colonnes(18, 2) = 15
        Colonnes(18, 3) = 18
        Colonnes(18, 4) = 20
        Colonnes(18, 5) = 23
        Colonnes(18, 6) = 24
        Colonnes(18, 7) = 25
        '20
        Colonnes(19, 0) = 14
        Colonnes(19, 1) = 15
        Colonnes(19, 2) = 19
        Colonnes(19, 3) = 24
        Colonnes(19, 4) = 25
        '21
        Colonnes(20, 0) = 16
        Colonnes(20, 1) = 17
        Colonnes(20, 2) = 22
        '22
        Colonnes(21, 0) = 16
        Colonnes(21, 1) = 17
        Colonnes(21, 2) = 18
        Colonnes(21, 3) = 21
        Colonnes(21, 4) = 23
        '23
        Colonnes(22, 0) = 17
        Colonnes(22, 1) = 18
        Colonnes(22, 2) = 19
        Colonnes(22, 3) = 22
        Colonnes(22, 4) = 24
        '24
        Colonnes(23, 0) = 18
        Colonnes(23, 1) = 19
        Colonnes(23, 2) = 20
        Colonnes(23, 3) = 23
        Colonnes(23, 4) = 25
        '25
        Colonnes(24, 0) = 19
        Colonnes(24, 1) = 20
        Colonnes(24, 2) = 24

        ' All 8 slots are scanned; unused slots keep 0, which matches no column number from 1 to
        ' 25.
        I = 0
        Trouve = False
        While I <= 7
            If Colonnes(ColDep - 1, I) = ColArr Then Trouve = True
            I += 1
        End While
        Return Trouve
    End Function

    ''' <summary>
    ''' Opens the help file named after the assembly with "_hlp.txt" and skips lines until the
    ''' marker "R", the game number, "-" and NumLangage. It then returns the lines that follow, each
    ''' ending in CRLF, up to a line holding only "²". The first line after the marker is always
    ''' kept, even if it is that closing line.
    ''' </summary>
    Public Function ReglesReuss(NumReuss As Integer) As String
        'Lit le fichier d'aide correspondant au numéro de réussite et à la langue
        Dim Texte As String, FichierHlp As System.IO.StreamReader
        FichierHlp = My.Computer.FileSystem.OpenTextFileReader(My.Application.Info.AssemblyName & "_hlp.txt")
        Do
            Texte = FichierHlp.ReadLine()
        Loop Until Texte = "R" & NumReuss & "-" & NumLangage
        ReglesReuss = FichierHlp.ReadLine() & vbCrLf   '1ère ligne du texte d'aide
        While Texte <> "²"
            Texte = FichierHlp.ReadLine()     'suivantes
            If Texte <> "²" Then
                ReglesReuss &= (Texte & vbCrLf)
            End If
        End While
        FichierHlp.Close()
    End Function

End Module
