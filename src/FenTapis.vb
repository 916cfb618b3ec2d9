' Runs one game of a card patience in its own window. On load it reads the game's layout from a
' parameter string and the score table, builds one or more ordered decks, and shuffles them face
' down into the first heap, with one picture box per card. Mouse handlers let the player drag a
' card and drop it, and a right click replays recorded moves backwards. Resizing recomputes the
' card size and re-places every card from the shared column, pile and heap arrays. Closing adds
' the game's result and time to the score table and stores the window bounds there.
Option Strict Off
Option Explicit On

Friend Class FenTapis
	''' <summary>
	''' Stays True until Load ends, so Resize events raised while Load sets the window bounds return
	''' before the card arrays and controls exist.
	''' </summary>
	Private Init As Boolean = True
	''' <summary>
	''' Pointer position inside the pressed card at press time. MouseMove drags by the pointer's
	''' offset from it.
	''' </summary>
	Private XDep, YDep As Integer
	''' <summary>
	''' Set by MouseMove once the pointer has strayed far enough. MouseUp uses it to tell a drag
	''' that ended back on its start from a plain click.
	''' </summary>
	Private Deplacement As Boolean
	
	Private Sub FenTapis_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
		' Restarts the clock when the window comes back, since Resize stops it on minimize. It is
		' not restarted while Distribution is still set.
		If ModObveVex.Distribution = False Then Chrono.Enabled = True
	End Sub
	
	Private Sub FenTapis_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		If eventArgs.KeyCode = System.Windows.Forms.Keys.F1 Then FenRegles.Show()
		If eventArgs.KeyCode = System.Windows.Forms.Keys.F12 Then Me.Close()
	End Sub
	
	Private Sub FenTapis_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim Colonnes() As String
		Dim Col As Integer
		Dim Lig As Integer
		Dim Autre As Integer
		Dim iCoul As Integer
		
		BackColor = FenPrincipal.Tapis.BackColor
		
		ModObveVex.MajTitre()
		ModObveVex.TempEcoule = 0
		' The clock is stopped and Distribution is set, so a left release on a card calls
		' DistributionCartes instead of moving it.
		Chrono.Enabled = False
		Distribution = True
		For Col = 1 To NbAnnulations
			' A Dep.Genre of "V" marks an undo slot as empty. MouseDown tests slot 1 for it.
			Annule(Col).Dep.Genre = "V"
		Next Col
		
		' Fields are separated by "²". Fields 0 to 7 are read as numbers, and fields 8 to 14 are
		' flags that are True only when exactly "1".
		Colonnes = Split(Parametres(ModObveVex.NumReuss), "²")
		NbParties = ScoresReuss(0, ModObveVex.NumReuss)
		NbGagnees = ScoresReuss(1, ModObveVex.NumReuss)
		NbEnPiles = ScoresReuss(2, ModObveVex.NumReuss)
		' Score rows 4 to 7 hold the window bounds saved by the last close. Setting them raises
		' Resize, which Init blocks.
		Me.Top = ScoresReuss(4, ModObveVex.NumReuss)
		Me.Left = ScoresReuss(5, ModObveVex.NumReuss)
		Me.Height = ScoresReuss(6, ModObveVex.NumReuss)
		Me.Width = ScoresReuss(7, ModObveVex.NumReuss)
		NbCartesLargeur = CInt(Colonnes(0))
		NbJeux = CInt(Colonnes(1))
		NbCartesParJeux = CInt(Colonnes(2))
		NbTas = CInt(Colonnes(3))
		NbPiles = CInt(Colonnes(4))
		NbColonnes = CInt(Colonnes(5))
		NbCouleurs = CInt(Colonnes(6))
		ModObveVex.Redistribution = CInt(Colonnes(7))
		ModObveVex.CompteursTas = (Colonnes(8) = "1")
		ModObveVex.CompteursPiles = (Colonnes(9) = "1")
		ModObveVex.AsPlusFort = (Colonnes(10) = "1")
		ModObveVex.Circulaire = (Colonnes(11) = "1")
		ModObveVex.DeplacementColonne = (Colonnes(12) = "1")
		ModObveVex.ColonneZero = (Colonnes(13) = "1")
		ModObveVex.DistribAs = (Colonnes(14) = "1")
		
		' The game counts as won once NbEnPiles reaches this total of cards.
		ModObveVex.NbARanger = NbJeux * NbCartesParJeux
		ReDim CartesColonnes(NbColonnes, 52)
		ReDim CartesPiles(NbPiles, 52)
		' Slots are used from index 1. The whole deal goes into heap 1, so NbJeux *
		' NbCartesParJeux must not exceed 104.
		ReDim CartesTas(NbTas, 104)
		ReDim CoordColonnes(NbColonnes)
		ReDim CoordPiles(NbPiles)
		ReDim CoordTas(NbTas)
		ReDim NbCartesColonnes(NbColonnes)
		ReDim NbCartesPiles(NbPiles)
		ReDim NbCartesTas(NbTas)
		' Fonds holds the heaps first, then the piles, then the columns. TxtNbr holds the heaps,
		' then the piles, and the loops below use the same offsets.
		ReDim Fonds(NbColonnes + NbPiles + NbTas - 1)
		ReDim TxtNbr(NbPiles + NbTas - 1)
		For Col = 1 To NbTas
			NbCartesTas(Col) = 0
			CreeTxtNbr(Col - 1)
			CreeFond(Col - 1)
		Next Col
		For Col = 1 To NbPiles
			NbCartesPiles(Col) = 0
			CreeTxtNbr(Col + NbTas - 1)
			CreeFond(Col + NbTas - 1)
		Next Col
		NbCartesColonnes(0) = 0
		For Col = 1 To NbColonnes
			NbCartesColonnes(Col) = 0
			CreeFond(Col + NbPiles + NbTas - 1)
		Next Col
		NbCartesTas(1) = NbJeux * NbCartesParJeux
		
		' Must run after the labels exist, because it sizes every TxtNbr entry.
		CalculsDimensions()
		
		Dim JeuOrdre(NbCartesParJeux * NbJeux) As TypeCarte
		
		' Autre is each deck's offset in JeuOrdre. For two 52-card decks it takes the values 0 and
		' 52.
		For Autre = 0 To ((NbJeux - 1) * NbCartesParJeux) Step NbCartesParJeux
			Select Case NbCartesParJeux
				Case 52
					' A card's index is Col + iCoul * 13 + Autre, so each suit is a block of 13.
					' For example, rank 5 of the third suit (iCoul = 2) lands at 5 + 26 = 31. The
					' ace is 1, or 14 when AsPlusFort is set.
					Lig = 13
					For Col = 1 To Lig
						For iCoul = 0 To 3
							If Col = 1 Then
								If AsPlusFort = True Then
									JeuOrdre(Col + iCoul * Lig + Autre).Valeur = 14
								Else
									JeuOrdre(Col + iCoul * Lig + Autre).Valeur = 1
								End If
							Else
								JeuOrdre(Col + iCoul * Lig + Autre).Valeur = Col
							End If
							JeuOrdre(Col + iCoul * Lig + Autre).Marque = 0
						Next iCoul
					Next Col
				Case 32
					Lig = 8
					For Col = 1 To Lig
						For iCoul = 0 To 3
							If Col = 1 Then
								' In a 32-card deck, Col 1 gives 1 and Col 2 to 8 give 7 to 13.
								JeuOrdre(Col + iCoul * Lig + Autre).Valeur = Col
							Else
								JeuOrdre(Col + iCoul * Lig + Autre).Valeur = Col + 5
							End If
							JeuOrdre(Col + iCoul * Lig + Autre).Marque = 0
						Next iCoul
					Next Col
			End Select
			
			For iCoul = 1 To Lig
				' Suits are set by block, in the order "T", "K", "C", "P".
				JeuOrdre(iCoul + Autre).Couleur = "T"
				JeuOrdre(iCoul + Lig + Autre).Couleur = "K"
				JeuOrdre(iCoul + Lig * 2 + Autre).Couleur = "C"
				JeuOrdre(iCoul + Lig * 3 + Autre).Couleur = "P"
			Next iCoul 
		Next Autre 
		ReDim Cartes(NbCartesTas(1))
		
		If DistribAs Then
			' Marks positions 1, 14, 27 and so on, 13 apart (the aces of 52-card decks), so the
			' random draw below never picks them.
			For Col = 1 To NbJeux * 4
				Lig = ((Col - 1) * 13) + 1
				JeuOrdre(Lig).Marque = 1
			Next Col
		End If
		
		For Col = 1 To NbCartesTas(1)
			If Col > NbCartesTas(1) - NbJeux * 4 And DistribAs Then
				' Those marked cards fill the last NbJeux * 4 slots in order. With one deck, Col
				' 49 takes index (49 - 1 - 48) * 13 + 1 = 1, and Col 52 takes 40.
				Lig = (Col - 1 - (NbCartesTas(1) - NbJeux * 4)) * 13 + 1
			Else
				Dim Trouve As Boolean = False
				Do While Trouve = False
					' Rnd is below 1, so this gives an index from 1 to the total. The loop keeps
					' drawing until it hits a card not yet taken.
					Lig = Int(Rnd() * (NbJeux * NbCartesParJeux)) + 1
					If JeuOrdre(Lig).Marque <> 1 Then
						JeuOrdre(Lig).Marque = 1
						Trouve = True
					Else
						Trouve = False
						Lig = Lig + 1
						If Lig > NbJeux * NbCartesParJeux Then Lig = 1
					End If
				Loop 
			End If
			
			CartesTas(1, Col).Couleur = JeuOrdre(Lig).Couleur
			CartesTas(1, Col).Valeur = JeuOrdre(Lig).Valeur
			CartesTas(1, Col).Marque = 0
			' Pic links the heap slot to picture box Cartes(Col). The resize, drag and undo code
			' all reach a card's picture through this link.
			CartesTas(1, Col).Pic = Col
			Cartes(Col) = New System.Windows.Forms.PictureBox
			Controls.Add(Cartes(Col))
			AddHandler Cartes(Col).MouseUp, AddressOf Cartes_MouseUp
			AddHandler Cartes(Col).MouseDown, AddressOf Cartes_MouseDown
			AddHandler Cartes(Col).MouseMove, AddressOf Cartes_MouseMove
			' The three-digit suffix is how the mouse handlers recover the index, with Mid(Name,
			' 6). For example, "Carte007" gives 7.
			Cartes(Col).Name = "Carte" & Format(Col, "000")
			Cartes(Col).Height = HauteurCarte
			Cartes(Col).Width = LargeurCarte
			Cartes(Col).BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
			Cartes(Col).SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
			ModObveVex.AfficheCarte(Cartes(Col), "D", NumDos)
			Cartes(Col).BringToFront()
		Next Col
		' An extra hidden picture at index 0, given the "F" image and only the press and release
		' handlers.
		Cartes(0) = New System.Windows.Forms.PictureBox
		Controls.Add(Cartes(0))
		AddHandler Cartes(0).MouseUp, AddressOf Cartes_MouseUp
		AddHandler Cartes(0).MouseDown, AddressOf Cartes_MouseDown
		Cartes(0).Name = "Carte000"
		Cartes(0).BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Cartes(0).SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
		Cartes(0).Visible = False
		ModObveVex.AfficheCarte(Cartes(0), "F", 3)
		' Runs after CalculsDimensions. The cards are then stacked on heap 1's spot in deal order,
		' so the last card dealt is frontmost.
		ModJeux.CoordCartes()
		
		For Col = 1 To NbCartesTas(1)
			Cartes(Col).Left = CoordTas(1).X
			Cartes(Col).Top = CoordTas(1).Y
			Cartes(Col).BringToFront()
		Next Col
		
		' Only the card data is changed. One suit turns every card to "P". Two suits fold "T" into
		' "P" and "K" into "C". Any other count keeps all four suits.
		Select Case NbCouleurs
			Case 1
				For Col = 1 To NbJeux * NbCartesParJeux
					CartesTas(1, Col).Couleur = "P"
				Next Col
			Case 2
				For Col = 1 To NbJeux * NbCartesParJeux
					Select Case CartesTas(1, Col).Couleur
						Case "T"
							CartesTas(1, Col).Couleur = "P"
						Case "K"
							CartesTas(1, Col).Couleur = "C"
					End Select 
				Next Col
		End Select
		' From here on, Resize re-lays out the table.
		Init = False
	End Sub
	
	Private Sub CalculsDimensions()
		Dim HauteurLargeur As Double
		
		' The width is cut into NbCartesLargeur * 16 + 1 units, and each card spans 15 of them.
		' For example, width 801 with 10 cards gives 161 units, so Intervalle = 4, LargeurCarte =
		' 74 and DecalageCarte = 24.
		Intervalle = Int(Me.Width / (NbCartesLargeur * 16 + 1))
		DecalageCarte = Intervalle * 6
		LargeurCarte = Int((Me.Width * 15) / (NbCartesLargeur * 16 + 1))
		Dim PicTemp As New System.Windows.Forms.PictureBox
		PicTemp.Visible = False
		PicTemp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
		ModObveVex.AfficheCarte(PicTemp, "C", 1)
		' The height-to-width ratio is taken from the natural size of a card image, so cards keep
		' their proportions at any width. The image's own size is read, since Mono does not size an
		' AutoSize picture that is on no form.
		HauteurLargeur = PicTemp.Image.Height / PicTemp.Image.Width
		PicTemp.Image.Dispose()
		PicTemp.Dispose()
		' For example, a card image ratio of 1.5 at width 74 gives a height of 111.
		HauteurCarte = CInt(LargeurCarte * HauteurLargeur)
		For iCpt As Integer = 0 To (NbPiles + NbTas - 1)
			TxtNbr(iCpt).Width = LargeurCarte
			' The counter font is three interval units in points, so it scales with the window.
			TxtNbr(iCpt).Font = Taille(Intervalle * 3)
			' One line of digits as it is drawn: Mono's Label draws no line that does not fit whole.
			TxtNbr(iCpt).Height = TextRenderer.MeasureText("0", TxtNbr(iCpt).Font).Height
		Next iCpt 
	End Sub
	
	Private Function Taille(ByVal T As Single) As System.Drawing.Font
		Taille = New System.Drawing.Font("Comic", T, System.Drawing.FontStyle.Regular)
	End Function
	
	''' <summary>
	''' Creates background picture N. No image or position is set here.
	''' </summary>
	Private Sub CreeFond(ByVal N As Integer)
		Fonds(N) = New System.Windows.Forms.PictureBox
		Controls.Add(Fonds(N))
		Fonds(N).Name = "Fond" & Format(N, "000")
		Fonds(N).SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
	End Sub
	
	Private Sub CreeTxtNbr(ByVal N As Integer)
		TxtNbr(N) = New System.Windows.Forms.Label
		Controls.Add(TxtNbr(N))
		TxtNbr(N).Name = "TxtNbr" & Format(N, "000")
		TxtNbr(N).TextAlign = System.Drawing.ContentAlignment.TopCenter
		' The counter's colours are copied from the main window's counter label and table, so both
		' windows match.
		TxtNbr(N).ForeColor = FenPrincipal.LblNbr1.ForeColor
		TxtNbr(N).BackColor = FenPrincipal.Tapis.BackColor
	End Sub
	
	Private Sub FenTapis_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize
		If Init Then Exit Sub
		
		Select Case Me.WindowState
			Case System.Windows.Forms.FormWindowState.Maximized
				' A maximized window is forced back to normal size instead of being laid out
				' maximized.
				Me.WindowState = System.Windows.Forms.FormWindowState.Normal
			Case System.Windows.Forms.FormWindowState.Minimized
				' The clock stops while the window is minimized. Activated restarts it.
				Chrono.Enabled = False
			Case System.Windows.Forms.FormWindowState.Normal
				CalculsDimensions()
				ModJeux.CoordCartes()
				' Cards are re-placed from the bottom of each column up. Each BringToFront then
				' leaves the later cards overlapping the earlier ones, each at its column offset.
				For Colonne As Integer = 1 To NbColonnes
					For NumCarteColonne As Integer = 1 To NbCartesColonnes(Colonne)
						With Cartes(CartesColonnes(Colonne, NumCarteColonne).Pic)
							.Height = HauteurCarte
							.Width = LargeurCarte
							.Left = CoordColonnes(Colonne).X
							.Top = CoordColonnes(Colonne).Y + CalculDecalage(Colonne, NumCarteColonne - 1)
						End With 
						Cartes(CartesColonnes(Colonne, NumCarteColonne).Pic).BringToFront()
					Next NumCarteColonne
				Next Colonne
				
				For Pile As Integer = 1 To NbPiles
					' Pile and heap cards all share their slot's spot, in stacking order.
					For NumCartePile As Integer = 1 To NbCartesPiles(Pile)
						With Cartes(CartesPiles(Pile, NumCartePile).Pic)
							.Height = HauteurCarte
							.Width = LargeurCarte
							.Left = CoordPiles(Pile).X
							.Top = CoordPiles(Pile).Y
						End With 
						Cartes(CartesPiles(Pile, NumCartePile).Pic).BringToFront()
					Next NumCartePile
				Next Pile
				
				For Tas As Integer = 1 To NbTas
					For NumCarteTas As Integer = 1 To NbCartesTas(Tas)
						With Cartes(CartesTas(Tas, NumCarteTas).Pic)
							.Height = HauteurCarte
							.Width = LargeurCarte
							.Left = CoordTas(Tas).X
							.Top = CoordTas(Tas).Y
						End With 
						Cartes(CartesTas(Tas, NumCarteTas).Pic).BringToFront()
					Next NumCarteTas
				Next Tas
		End Select
	End Sub
	
	Private Sub Cartes_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)
		Dim Num As Integer = CInt(Mid(CType(eventSender, System.Windows.Forms.PictureBox).Name, 6))
		
		' No card can be moved or undone while dealing.
		If Distribution Then Exit Sub
		' On a right click, with undo slot 1 filled and undo enabled, entries are replayed from
		' slot 1. DecalageAnnule moves the next entry up after each one. The loop stops after the
		' first entry whose arrival has a picture, or when the list empties, and that last entry
		' is then dropped too.
		If eventArgs.Button = System.Windows.Forms.MouseButtons.Right And Annule(1).Dep.Genre <> "V" And NbAnnulations > 0 Then
			AnnulationEnCours = True
			Do 
				Select Case Annule(1).Arr.Genre
					Case "R"
						Depart = Annule(1).Dep
						ModObveVex.RetourneCarte(Depart.Genre, Depart.NumCol, Depart.Marque)
					Case "C", "T", "P"
						' To reverse a move, the recorded arrival becomes the start and the
						' recorded departure becomes the target. Each side takes the value and
						' suit stored on the other side, and the picture moved is the departure's.
						Depart = Annule(1).Arr
						Depart.Valeur = Annule(1).Dep.Valeur
						Depart.Couleur = Annule(1).Dep.Couleur
						Arrivee = Annule(1).Dep
						Arrivee.Valeur = Annule(1).Arr.Valeur
						Arrivee.Couleur = Annule(1).Arr.Couleur
						Depart.Pic = Arrivee.Pic
						ModObveVex.DeplaceCarte(False)
					Case "D"
						Depart = Annule(1).Arr
						Depart.Valeur = Annule(1).Dep.Valeur
						Depart.Couleur = Annule(1).Dep.Couleur
						Arrivee = Annule(1).Dep
						' A "D" entry is replayed as a column move starting from a column.
						Depart.Genre = "C"
						Arrivee.Valeur = Annule(1).Arr.Valeur
						Arrivee.Couleur = Annule(1).Arr.Couleur
						Depart.Pic = Arrivee.Pic
						ModObveVex.DeplaceColonne()
				End Select
				If Annule(1).Arr.Pic > 0 Or Annule(1).Dep.Genre = "V" Then Exit Do
				ModObveVex.DecalageAnnule(False)
			Loop 
			ModObveVex.DecalageAnnule(False)
			AnnulationEnCours = False
		Else
			Deplacement = False
			' The card's position plus the pointer offset gives the press point in form
			' coordinates. The point is identified from there.
			Depart = ModObveVex.IdentifieCarte(Cartes(Num).Left + eventArgs.X, Cartes(Num).Top + eventArgs.Y)
			Depart.Pic = Num
			' The starting position is saved so ReafficheColonne can put the card back.
			LeftDep = Cartes(Num).Left
			TopDep = Cartes(Num).Top
			XDep = eventArgs.X
			YDep = eventArgs.Y
		End If
	End Sub
	
	Private Sub Cartes_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)
		Dim Num As Integer = CInt(Mid(CType(eventSender, System.Windows.Forms.PictureBox).Name, 6))
		
		If eventArgs.Button = System.Windows.Forms.MouseButtons.Left Then
			If Distribution Then
				' During dealing, any left release on a card deals instead.
				DistributionCartes()
			Else
				Arrivee = ModObveVex.IdentifieCarte(Cartes(Num).Left + eventArgs.X, Cartes(Num).Top + eventArgs.Y)
				' The card goes back if it was dragged and dropped where it started, or if either
				' end identifies as "V".
				If (IdemArrDep() And Deplacement = True) Or Arrivee.Genre = "V" Or Depart.Genre = "V" Then
					ReafficheColonne()
				Else
					' A click without a drag, released on its start, reaches this line.
					' CherchePlace runs first, and then OkCarte chooses between ActionCartes and
					' putting the card back.
					If IdemArrDep() Then CherchePlace()
					If OkCarte() Then
						ActionCartes()
					Else
						ReafficheColonne()
					End If
				End If
			End If
			' Checked after every left release, dealing included. Winning closes the window, and
			' the close handler records the win.
			If NbEnPiles = NbARanger Then
				Me.Close()
			End If
		End If
	End Sub
	
	Private Sub Cartes_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)
		Dim Num As Integer = CInt(Mid(CType(eventSender, System.Windows.Forms.PictureBox).Name, 6))
		
		With Depart
			If eventArgs.Button = System.Windows.Forms.MouseButtons.Left And .Genre <> "V" Then
				' The card's Left moves with it, so the pointer X stays relative to the card.
				' Adding X - XDep keeps the grab point under the pointer.
				Cartes(Num).Left = Cartes(Num).Left + eventArgs.X - XDep
				Cartes(Num).Top = Cartes(Num).Top + eventArgs.Y - YDep
				Cartes(Num).BringToFront()
				
				'Pour l'effet d'éventail, déplacement des cartes en dessous sur les colonnes
				If .Genre = "C" Then
					If .NumLig < NbCartesColonnes(.NumCol) Then
						' The cards below in a column start following only after the dragged card
						' is more than 100 pixels from the next one, horizontally or beyond their
						' column offsets. They then move by the same step, so they keep that
						' distance.
						If (Math.Abs(Cartes(CartesColonnes(.NumCol, .NumLig + 1).Pic).Left - Cartes(CartesColonnes(.NumCol, .NumLig).Pic).Left) > 100) Or (Math.Abs((Cartes(CartesColonnes(.NumCol, .NumLig + 1).Pic).Top - ModObveVex.CalculDecalage(.NumCol, .NumLig + 1)) - (Cartes(CartesColonnes(.NumCol, .NumLig).Pic).Top - ModObveVex.CalculDecalage(.NumCol, .NumLig))) > 100) Then
							' Running from the last card up leaves the card just below the dragged
							' one frontmost in the tail.
							For iCarte As Integer = NbCartesColonnes(.NumCol) To (.NumLig + 1) Step -1
								Cartes(CartesColonnes(.NumCol, iCarte).Pic).Left = Cartes(CartesColonnes(.NumCol, iCarte).Pic).Left + eventArgs.X - XDep
								Cartes(CartesColonnes(.NumCol, iCarte).Pic).Top = Cartes(CartesColonnes(.NumCol, iCarte).Pic).Top + eventArgs.Y - YDep
								Cartes(CartesColonnes(.NumCol, iCarte).Pic).BringToFront()
							Next iCarte 
						End If
					End If
				End If
				
				' Deplacement is set only after more than 20 pixels in any direction since the
				' press.
				If (Math.Abs(eventArgs.X - XDep) > 20) Or (Math.Abs(eventArgs.Y - YDep) > 20) Then
					Deplacement = True
				End If
			End If
		End With 
	End Sub
	
	Private Sub ReafficheColonne()
		Dim iCarte As Integer
		' Restores the spot saved at the press. For a column start, the cards below are also
		' restacked at their column offsets, as Resize does.
		Cartes(Depart.Pic).Top = TopDep
		Cartes(Depart.Pic).Left = LeftDep
		If Depart.Genre = "C" Then
			For iCarte = Depart.NumLig + 1 To NbCartesColonnes(Depart.NumCol)
				Cartes(CartesColonnes(Depart.NumCol, iCarte).Pic).Left = CoordColonnes(Depart.NumCol).X
				Cartes(CartesColonnes(Depart.NumCol, iCarte).Pic).Top = CoordColonnes(Depart.NumCol).Y + ModObveVex.CalculDecalage(Depart.NumCol, iCarte - 1)
				Cartes(CartesColonnes(Depart.NumCol, iCarte).Pic).BringToFront()
			Next iCarte 
		End If
		
	End Sub
	
	Private Sub FenTapisFormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		Dim NumPos As Integer
		
		Chrono.Enabled = False
		
		' Scores change only once dealing has ended. Otherwise only the window bounds are saved.
		If Not Distribution Then
			If NbEnPiles = NbARanger Then
				' On a win, each card jumps to a random spot inside the window, with a 20 ms pause
				' and a repaint each.
				For NumPos = 1 To NbJeux * NbCartesParJeux
					System.Threading.Thread.Sleep(20)
					Cartes(NumPos).Left = Int((Me.Width - LargeurCarte + 1) * Rnd())
					Cartes(NumPos).Top = Int((Me.Height - HauteurCarte + 1) * Rnd())
					Me.Refresh()
				Next NumPos
				MsgBox(Communs.TxtMsg("Gagne"), MsgBoxStyle.Exclamation, Communs.TxtMsg("Reussite"))
				NbGagnees = NbGagnees + 1
			End If
			
			' Adds this game's share of cards placed, as a percent, to row 2. For example, 78 of
			' 104 cards adds 78 / 2 / 52 * 100 = 75.
			NbEnPiles = ScoresReuss(2, ModObveVex.NumReuss) + (NbEnPiles / NbJeux / NbCartesParJeux * 100)
			TempEcoule = ScoresReuss(3, ModObveVex.NumReuss) + TempEcoule
			NbParties = NbParties + 1
			
			ScoresReuss(0, ModObveVex.NumReuss) = NbParties
			ScoresReuss(1, ModObveVex.NumReuss) = NbGagnees
			ScoresReuss(2, ModObveVex.NumReuss) = NbEnPiles
			ScoresReuss(3, ModObveVex.NumReuss) = TempEcoule
		End If
		
		' The bounds are saved on every close and read back by Load.
		ScoresReuss(4, ModObveVex.NumReuss) = Me.Top
		ScoresReuss(5, ModObveVex.NumReuss) = Me.Left
		ScoresReuss(6, ModObveVex.NumReuss) = Me.Height
		ScoresReuss(7, ModObveVex.NumReuss) = Me.Width
		' Shown before the list is updated: Mono drops the list's headers when it sorts while hidden.
		FenPrincipal.Show()
		ModObveVex.MajListeReuss()
		' The elapsed time is cleared so the next game starts from zero.
		TempEcoule = 0
	End Sub
	
	Private Sub Chrono_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Chrono.Tick
		' Elapsed time is counted in ticks, and the title is refreshed on each one.
		TempEcoule = TempEcoule + 1
		ModObveVex.MajTitre()
	End Sub
End Class
