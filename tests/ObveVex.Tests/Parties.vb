Imports ObveVex.ModObveVex

''' <summary>
''' Drives a game window as a player does: mouse events on the cards' pictures, through the
''' handlers that FenTapis joins to them.
''' </summary>
Friend Module Parties

    ''' <summary>
    ''' Starts the main window, selects the game, sets its first four scores, seeds the shuffle
    ''' and opens the game window with Jouer.
    ''' </summary>
    Public Function Partie(Jeu As Integer, Optional Graine As Integer = 1, Optional Annulation As Boolean = True, Optional Scores() As Integer = Nothing) As ObveVex.FenTapis
        Dim F = Demarre("Reussite=" & Jeu, "Annulation=1")
        F.ChkAnnulation.Checked = Annulation
        For Rang As Integer = 0 To If(Scores Is Nothing, -1, 3)
            ScoresReuss(Rang, Jeu) = Scores(Rang)
        Next
        Rnd(-1)
        Randomize(Graine)
        Evenement(F.BtnJouer, "Click")
        Return Tapis()
    End Function

    ''' <summary>
    ''' The left click on the stock that deals the opening layout.
    ''' </summary>
    Public Sub Distribue()
        Souris(Cartes(1), "Up", MouseButtons.Left, 5, 5)
    End Sub

    ''' <summary>
    ''' A click without a drag on a card, which lets the game choose its target.
    ''' </summary>
    Public Sub Clic(Pic As Integer, Optional Bouton As MouseButtons = MouseButtons.Left)
        Souris(Cartes(Pic), "Down", Bouton, 5, 3)
        Souris(Cartes(Pic), "Up", Bouton, 5, 3)
    End Sub

    Public Sub Annule()
        Clic(1, MouseButtons.Right)
    End Sub

    ''' <summary>
    ''' Drags a card and drops it with its corner on the point X, Y of the window.
    ''' </summary>
    Public Sub Glisse(Pic As Integer, X As Integer, Y As Integer)
        Dim C = Cartes(Pic)
        Souris(C, "Down", MouseButtons.Left, 5, 3)
        Souris(C, "Move", MouseButtons.Left, 5 + X - C.Left, 3 + Y - C.Top)
        Souris(C, "Up", MouseButtons.Left, 5, 3)
    End Sub

    ''' <summary>
    ''' The picture of the top card of a tas ("T"), pile ("P") or column ("C").
    ''' </summary>
    Public Function Sommet(Zone As String, N As Integer) As Integer
        Select Case Zone
            Case "T" : Return CartesTas(N, NbCartesTas(N)).Pic
            Case "P" : Return CartesPiles(N, NbCartesPiles(N)).Pic
            Case Else : Return CartesColonnes(N, NbCartesColonnes(N)).Pic
        End Select
    End Function

    ''' <summary>
    ''' The point to drop a card on the top of a zone, or on its place when it is empty.
    ''' </summary>
    Public Function Dessus(Zone As String, N As Integer) As Point
        Dim Nombre As Integer = If(Zone = "C", NbCartesColonnes(N), 1)
        Return Position(Tuple.Create(Zone, N, Math.Max(Nombre, 1)))
    End Function

    Public Sub DepotSur(Pic As Integer, Zone As String, N As Integer)
        Dim Point = Dessus(Zone, N)
        Glisse(Pic, Point.X, Point.Y)
    End Sub

    ''' <summary>
    ''' Gives the card at row Ligne of a column the value and suit that a test needs, face up.
    ''' </summary>
    Public Sub Pose(Colonne As Integer, Ligne As Integer, Valeur As Integer, Couleur As String)
        CartesColonnes(Colonne, Ligne).Valeur = Valeur
        CartesColonnes(Colonne, Ligne).Couleur = Couleur
        CartesColonnes(Colonne, Ligne).Marque = 1
    End Sub

    Public Sub PoseSommet(Colonne As Integer, Valeur As Integer, Couleur As String)
        Pose(Colonne, NbCartesColonnes(Colonne), Valeur, Couleur)
    End Sub

    ''' <summary>
    ''' Where the card shown by picture Pic lies: zone ("T", "P", "C"), number and row.
    ''' </summary>
    Public Function Place(Pic As Integer) As Tuple(Of String, Integer, Integer)
        For I As Integer = 1 To NbTas
            For L As Integer = 1 To NbCartesTas(I)
                If CartesTas(I, L).Pic = Pic Then Return Tuple.Create("T", I, L)
            Next
        Next
        For I As Integer = 1 To NbPiles
            For L As Integer = 1 To NbCartesPiles(I)
                If CartesPiles(I, L).Pic = Pic Then Return Tuple.Create("P", I, L)
            Next
        Next
        For I As Integer = 0 To NbColonnes
            For L As Integer = 1 To NbCartesColonnes(I)
                If CartesColonnes(I, L).Pic = Pic Then Return Tuple.Create("C", I, L)
            Next
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' The window point where a card at this place is drawn.
    ''' </summary>
    Public Function Position(Lieu As Tuple(Of String, Integer, Integer)) As Point
        Select Case Lieu.Item1
            Case "T" : Return New Point(CoordTas(Lieu.Item2).X, CoordTas(Lieu.Item2).Y)
            Case "P" : Return New Point(CoordPiles(Lieu.Item2).X, CoordPiles(Lieu.Item2).Y)
            Case Else : Return New Point(CoordColonnes(Lieu.Item2).X, CoordColonnes(Lieu.Item2).Y + CalculDecalage(Lieu.Item2, Lieu.Item3 - 1))
        End Select
    End Function

    ''' <summary>
    ''' Every card is in exactly one place, and its picture is drawn there.
    ''' </summary>
    Public Sub VerifieLesPlaces()
        For Pic As Integer = 1 To NbJeux * NbCartesParJeux
            Dim Lieu = Place(Pic)
            Assert.NotNull(Lieu)
            Assert.Equal(Position(Lieu), Cartes(Pic).Location)
        Next
        Dim Total As Integer
        For I As Integer = 1 To NbTas : Total += NbCartesTas(I) : Next
        For I As Integer = 1 To NbPiles : Total += NbCartesPiles(I) : Next
        For I As Integer = 0 To NbColonnes : Total += NbCartesColonnes(I) : Next
        Assert.Equal(NbJeux * NbCartesParJeux, Total)
    End Sub

    ''' <summary>
    ''' The cards that a click can take: the top of each column and tas, the face-up cards of the
    ''' columns, the top of each pile, and last the stock.
    ''' </summary>
    Public Function Candidates() As List(Of Integer)
        Dim Liste As New List(Of Integer)
        For I As Integer = 1 To NbColonnes
            For L As Integer = NbCartesColonnes(I) To 1 Step -1
                If L = NbCartesColonnes(I) Or CartesColonnes(I, L).Marque = 1 Then Liste.Add(CartesColonnes(I, L).Pic)
            Next
        Next
        For I As Integer = 2 To NbTas
            If NbCartesTas(I) > 0 Then Liste.Add(CartesTas(I, NbCartesTas(I)).Pic)
        Next
        For I As Integer = 1 To NbPiles
            If NbCartesPiles(I) > 0 Then Liste.Add(CartesPiles(I, NbCartesPiles(I)).Pic)
        Next
        If NbCartesTas(1) > 0 Then Liste.Add(CartesTas(1, NbCartesTas(1)).Pic)
        Return Liste
    End Function

    ''' <summary>
    ''' Clicks the candidate cards in turn until one moves, then drags them onto each column;
    ''' returns the card that moved, or 0.
    ''' </summary>
    Public Function JoueUnCoup() As Integer
        For Each Pic As Integer In Candidates()
            Dim Avant = Place(Pic)
            Clic(Pic)
            If Not Place(Pic).Equals(Avant) Then Return Pic
        Next
        For Each Pic As Integer In Candidates()
            Dim Avant = Place(Pic)
            For Colonne As Integer = 1 To NbColonnes
                Glisse(Pic, CoordColonnes(Colonne).X, CoordColonnes(Colonne).Y + CalculDecalage(Colonne, NbCartesColonnes(Colonne) - 1))
                If Not Place(Pic).Equals(Avant) Then Return Pic
            Next
        Next
        Return 0
    End Function

End Module
