''' <summary>
''' Holds the per-variant rules of a family of card games, chosen by the shared NumReuss value:
''' where each area sits on the table, how the opening deal is made, which moves are legal, how a
''' chosen move is carried out, and where a card can go automatically. All five routines work on
''' module-level state kept elsewhere: the CoordTas, CoordPiles and CoordColonnes position arrays,
''' the card arrays and counters for Tas, Piles and Colonnes, and the Depart and Arrivee places that
''' describe the move in progress. CoordCartes fixes positions and then calls the area initialisers,
''' and DistributionCartes deals and only then starts the Chrono timer. CherchePlace fills Arrivee
''' for a given Depart so that the matching OkCarte test passes, OkCarte judges a Depart/Arrivee
''' pair, and ActionCartes performs the move, sometimes rewriting Depart and Arrivee on the way.
''' Each routine branches on NumReuss, so a variant number with no Case leaves that routine without
''' effect, and OkCarte then answers False.
''' </summary>
Module ModJeux

    Public Sub CoordCartes()
        Dim I As Integer
        Dim J As Integer

        ' Positions come from one grid: slot n of a row starts at n * (LargeurCarte + Intervalle)
        ' + Intervalle, and row k at k * (HauteurCarte + Intervalle) + Intervalle, with half-card
        ' offsets used to centre shorter rows. With LargeurCarte 70 and Intervalle 10 the slots
        ' start at X = 10, 90, 170 and so on. Each branch assigns only the entries its variant
        ' uses, and entries it skips keep whatever values they already held.
        Select Case NumReuss
            Case 1
                ' Tas 2 sits in slot 8 of the top row and Tas 1 one slot to its right. With
                ' LargeurCarte 70 and Intervalle 10 that gives X = 650 and X = 730.
                CoordTas(2).X = 8 * (LargeurCarte + Intervalle) + Intervalle
                CoordTas(2).Y = Intervalle
                CoordTas(1).X = CoordTas(2).X + Intervalle + LargeurCarte
                CoordTas(1).Y = Intervalle
                ' Piles fill the top row from the left edge. The columns form a second row whose
                ' top is one card height plus six gaps down, which leaves room under the piles.
                For I = 1 To NbPiles
                    CoordPiles(I).X = (I - 1) * (Intervalle + LargeurCarte) + Intervalle
                    CoordPiles(I).Y = Intervalle
                Next
                For I = 1 To NbColonnes
                    CoordColonnes(I).X = (I - 1) * (Intervalle + LargeurCarte) + Intervalle
                    CoordColonnes(I).Y = Intervalle * 6 + HauteurCarte
                Next
            Case 2
                ' Tas 1 is centred in the FenTapis window. 35 units are taken off the window
                ' height before the vertical position is centred.
                CoordTas(1).X = (FenTapis.Width - LargeurCarte) / 2
                CoordTas(1).Y = (FenTapis.Height - 35 - HauteurCarte) / 2
                ' Pile 1 shares Tas 1's position, and AfficheFond is called at that spot during
                ' the layout step itself.
                CoordPiles(1) = CoordTas(1)
                AfficheFond(0, CoordPiles(1).X, CoordPiles(1).Y, 2)
                ' The eight columns ring Tas 1 in clockwise order. Column 1 is three card widths
                ' left and one height up, columns 2 and 3 are two heights above, 4 and 5 are three
                ' widths right, 6 and 7 are two heights below, and 8 is back at the left. With
                ' LargeurCarte 70, column 1 is 210 units left of Tas 1.
                CoordColonnes(1).X = CoordTas(1).X - LargeurCarte * 3
                CoordColonnes(1).Y = CoordTas(1).Y - HauteurCarte
                CoordColonnes(2).X = CoordTas(1).X - LargeurCarte
                CoordColonnes(2).Y = CoordTas(1).Y - HauteurCarte * 2
                CoordColonnes(3).X = CoordTas(1).X + LargeurCarte
                CoordColonnes(3).Y = CoordTas(1).Y - HauteurCarte * 2
                CoordColonnes(4).X = CoordTas(1).X + LargeurCarte * 3
                CoordColonnes(4).Y = CoordTas(1).Y - HauteurCarte
                CoordColonnes(5).X = CoordTas(1).X + LargeurCarte * 3
                CoordColonnes(5).Y = CoordTas(1).Y + HauteurCarte
                CoordColonnes(6).X = CoordTas(1).X + LargeurCarte
                CoordColonnes(6).Y = CoordTas(1).Y + HauteurCarte * 2
                CoordColonnes(7).X = CoordTas(1).X - LargeurCarte
                CoordColonnes(7).Y = CoordTas(1).Y + HauteurCarte * 2
                CoordColonnes(8).X = CoordTas(1).X - LargeurCarte * 3
                CoordColonnes(8).Y = CoordTas(1).Y + HauteurCarte
            ' This layout is shared by five variants. It is like variant 1, but Tas 2 is in slot 6
            ' and the columns are shifted right by an extra Intervalle plus half a card. With
            ' LargeurCarte 70 and Intervalle 10, column 1 starts at X = 55 instead of 10.
            Case 3, 4, 21, 22, 24
                CoordTas(2).X = 6 * (LargeurCarte + Intervalle) + Intervalle
                CoordTas(2).Y = Intervalle
                CoordTas(1).X = CoordTas(2).X + Intervalle + LargeurCarte
                CoordTas(1).Y = Intervalle
                For I = 1 To NbPiles
                    CoordPiles(I).X = (I - 1) * (Intervalle + LargeurCarte) + Intervalle
                    CoordPiles(I).Y = Intervalle
                Next
                For I = 1 To NbColonnes
                    CoordColonnes(I).X = (I - 1) * (Intervalle + LargeurCarte) + Intervalle * 2 + LargeurCarte / 2
                    CoordColonnes(I).Y = Intervalle * 6 + HauteurCarte
                Next
            Case 5
                ' Tas 1 and pile 1 sit at the two ends of the top row, and the columns fill the
                ' same row between them, so this layout has no second row.
                CoordTas(1).X = 6 * (LargeurCarte + Intervalle) + LargeurCarte / 2
                CoordTas(1).Y = Intervalle
                CoordPiles(1).X = Intervalle + LargeurCarte / 2
                CoordPiles(1).Y = Intervalle
                For I = 1 To NbColonnes
                    ' (I + 1) puts column 1 in slot 2 without the usual leading Intervalle, which
                    ' leaves the start of the row to pile 1 and its half-card indent.
                    CoordColonnes(I).X = (I + 1) * (Intervalle + LargeurCarte)
                    CoordColonnes(I).Y = Intervalle
                Next
            Case 6
                ' Tas 1 sits at seven slots minus half a card and pile 1 at the left with a
                ' half-card indent. The columns form a second row indented by the same half card.
                CoordTas(1).X = 7 * (LargeurCarte + Intervalle) - LargeurCarte / 2
                CoordTas(1).Y = Intervalle
                CoordPiles(1).X = Intervalle + LargeurCarte / 2
                CoordPiles(1).Y = Intervalle
                For I = 1 To NbColonnes
                    CoordColonnes(I).X = (I - 1) * (Intervalle + LargeurCarte) + Intervalle + LargeurCarte / 2
                    CoordColonnes(I).Y = Intervalle * 6 + HauteurCarte
                Next
            Case 7
                ' There are three Tas. Tas 2 and Tas 1 stand side by side on the top row, and Tas
                ' 3 stands directly under Tas 2 at the height of the column row.
                CoordTas(2).X = 6 * (LargeurCarte + Intervalle) - LargeurCarte / 2
                CoordTas(2).Y = Intervalle
                CoordTas(1).X = CoordTas(2).X + Intervalle + LargeurCarte
                CoordTas(1).Y = Intervalle
                CoordTas(3).X = CoordTas(2).X
                CoordTas(3).Y = Intervalle * 6 + HauteurCarte
                For I = 1 To NbPiles
                    CoordPiles(I).X = I * (Intervalle + LargeurCarte)
                    CoordPiles(I).Y = Intervalle
                Next
                For I = 1 To NbColonnes
                    CoordColonnes(I).X = I * (Intervalle + LargeurCarte)
                    CoordColonnes(I).Y = Intervalle * 6 + HauteurCarte
                Next
            Case 8, 9
                ' Tas 1 takes the top-left corner. Piles begin at slot 2, so slot 1 of the top row
                ' stays free, and the columns start at the left edge of the second row.
                CoordTas(1).X = Intervalle
                CoordTas(1).Y = Intervalle
                For I = 1 To NbPiles
                    CoordPiles(I).X = (I + 1) * (Intervalle + LargeurCarte) + Intervalle
                    CoordPiles(I).Y = Intervalle
                Next
                For I = 1 To NbColonnes
                    CoordColonnes(I).X = (I - 1) * (Intervalle + LargeurCarte) + Intervalle
                    CoordColonnes(I).Y = Intervalle * 6 + HauteurCarte
                Next
            Case 10
                ' Variant 10 builds a frame of twelve piles around a 2 by 2 block of columns, on
                ' rows k * (Intervalle + HauteurCarte) + Intervalle. Piles 2–5 form row 1 in slots
                ' 2–5, piles 6–7 run down slot 2 in rows 2–3, piles 8–9 run down slot 5 in rows
                ' 2–3, and piles 10–13 form row 4. Pile 1 and Tas 1 take the two ends of the top
                ' row.
                CoordTas(1).X = 7 * (LargeurCarte + Intervalle) - LargeurCarte / 2
                CoordTas(1).Y = Intervalle
                CoordPiles(1).X = Intervalle + LargeurCarte / 2
                CoordPiles(1).Y = Intervalle
                For I = 2 To 5
                    CoordPiles(I).X = I * (Intervalle + LargeurCarte) + Intervalle
                    CoordPiles(I).Y = Intervalle * 2 + HauteurCarte
                Next
                For I = 6 To 7
                    ' 3 * Intervalle + 2 * LargeurCarte equals the X of slot 2, so piles 6 and 7
                    ' line up under pile 2. (I - 4) gives them rows 2 and 3.
                    CoordPiles(I).X = 3 * Intervalle + 2 * LargeurCarte
                    CoordPiles(I).Y = (I - 4) * (Intervalle + HauteurCarte) + Intervalle
                Next
                For I = 8 To 9
                    ' 6 * Intervalle + 5 * LargeurCarte equals the X of slot 5, so piles 8 and 9
                    ' line up under pile 5. (I - 6) again gives rows 2 and 3.
                    CoordPiles(I).X = 6 * Intervalle + 5 * LargeurCarte
                    CoordPiles(I).Y = (I - 6) * (Intervalle + HauteurCarte) + Intervalle
                Next
                For I = 10 To 13
                    ' (I - 8) maps piles 10–13 to slots 2–5, and Intervalle * 5 + HauteurCarte * 4
                    ' is row 4 of the same grid, which closes the frame.
                    CoordPiles(I).X = (I - 8) * (Intervalle + LargeurCarte) + Intervalle
                    CoordPiles(I).Y = Intervalle * 5 + HauteurCarte * 4
                Next
                For I = 1 To 2
                    For J = 1 To 2
                        ' Index (I - 1) * 2 + J numbers the block down each slot. Columns 1 and 2
                        ' are in slot 3, rows 2 and 3, and columns 3 and 4 are in slot 4. Column 3
                        ' (I = 2, J = 1) is at X = 4 * (Intervalle + LargeurCarte) + Intervalle
                        ' and Y = 2 * (Intervalle + HauteurCarte) + Intervalle.
                        CoordColonnes((I - 1) * 2 + J).X = (I + 2) * (Intervalle + LargeurCarte) + Intervalle
                        CoordColonnes((I - 1) * 2 + J).Y = (J + 1) * (Intervalle + HauteurCarte) + Intervalle
                    Next
                Next
            Case 11, 23
                ' The Tas line up on the top row from slot 4, because of (I + 3), to the right of
                ' the piles, which start at the left edge.
                For I = 1 To NbTas
                    CoordTas(I).X = (I + 3) * (LargeurCarte + Intervalle) + Intervalle
                    CoordTas(I).Y = Intervalle
                Next
                For I = 1 To NbPiles
                    CoordPiles(I).X = (I - 1) * (Intervalle + LargeurCarte) + Intervalle
                    CoordPiles(I).Y = Intervalle
                Next
                For I = 1 To NbColonnes
                    CoordColonnes(I).X = (I - 1) * (Intervalle + LargeurCarte) + Intervalle
                    CoordColonnes(I).Y = Intervalle * 6 + HauteurCarte
                Next
            Case 12
                CoordTas(1).X = 7 * (LargeurCarte + Intervalle) - LargeurCarte / 2
                CoordTas(1).Y = Intervalle
                For I = 1 To NbPiles
                    CoordPiles(I).X = CoordTas(1).X
                    CoordPiles(I).Y = I * (Intervalle + HauteurCarte) + Intervalle * 5
                Next
                For I = 1 To NbColonnes
                    ' Columns run across the top row from half a card in. Column 5 is then pushed
                    ' right by a further half card plus Intervalle, which sets it apart from
                    ' columns 1–4.
                    CoordColonnes(I).X = I * (Intervalle + LargeurCarte) - LargeurCarte / 2
                    CoordColonnes(I).Y = Intervalle
                Next
                CoordColonnes(5).X = CoordColonnes(5).X + LargeurCarte / 2 + Intervalle
            Case 13
                For I = 1 To NbTas
                    CoordTas(I).X = (I - 1) * (LargeurCarte + Intervalle) + LargeurCarte / 2
                    CoordTas(I).Y = Intervalle
                Next
                For I = 1 To NbPiles
                    CoordPiles(I).X = (I + 2) * (Intervalle + LargeurCarte) + LargeurCarte / 2
                    CoordPiles(I).Y = Intervalle
                Next
                For I = 1 To NbColonnes
                    CoordColonnes(I).X = (I - 1) * (Intervalle + LargeurCarte) + LargeurCarte / 2
                    CoordColonnes(I).Y = 1.5 * HauteurCarte
                Next
            Case 14
                ' Here the Tas form the middle row, one card height plus two gaps down. Piles
                ' start at slot 2 of the top row, and the columns make a third row at two card
                ' heights plus three gaps.
                For I = 1 To NbTas
                    CoordTas(I).X = (I - 1) * (LargeurCarte + Intervalle) + LargeurCarte / 2
                    CoordTas(I).Y = 2 * Intervalle + HauteurCarte
                Next
                For I = 1 To NbPiles
                    CoordPiles(I).X = (I + 1) * (Intervalle + LargeurCarte) + LargeurCarte / 2
                    CoordPiles(I).Y = Intervalle
                Next
                For I = 1 To NbColonnes
                    CoordColonnes(I).X = (I - 1) * (Intervalle + LargeurCarte) + LargeurCarte / 2
                    CoordColonnes(I).Y = Intervalle * 3 + HauteurCarte * 2
                Next
            Case 15
                ' Tas 1 is placed just right of the last column, NbColonnes slots across the top
                ' row. With 8 columns it takes slot 8.
                CoordTas(1).X = NbColonnes * (LargeurCarte + Intervalle) + Intervalle
                CoordTas(1).Y = Intervalle
                For I = 1 To NbPiles
                    CoordPiles(I).X = (I - 1) * (Intervalle + LargeurCarte) + Intervalle
                    CoordPiles(I).Y = Intervalle
                Next
                For I = 1 To NbColonnes
                    CoordColonnes(I).X = (I - 1) * (Intervalle + LargeurCarte) + Intervalle
                    ' The columns start right under the piles, one card height plus two gaps down,
                    ' instead of the six-gap drop used by most variants.
                    CoordColonnes(I).Y = 2 * Intervalle + HauteurCarte
                Next
            Case 16
                ' The Tas start at slot 3. Piles 1–2 fill slots 0–1, and piles 3–4 jump to slots
                ' 8–9 through (I + 5), so the Tas sit between the two pairs. Only four piles are
                ' placed, whatever NbPiles holds.
                For I = 1 To NbTas
                    CoordTas(I).X = (I + 2) * (LargeurCarte + Intervalle) + Intervalle
                    CoordTas(I).Y = Intervalle
                Next
                For I = 1 To 2
                    CoordPiles(I).X = (I - 1) * (Intervalle + LargeurCarte) + Intervalle
                    CoordPiles(I).Y = Intervalle
                Next
                For I = 3 To 4
                    CoordPiles(I).X = (I + 5) * (Intervalle + LargeurCarte) + Intervalle
                    CoordPiles(I).Y = Intervalle
                Next
                For I = 1 To NbColonnes
                    CoordColonnes(I).X = (I - 1) * (Intervalle + LargeurCarte) + Intervalle
                    CoordColonnes(I).Y = Intervalle * 2 + HauteurCarte
                Next
            Case 17
                ' The top row is the same as in variants 8 and 9. The columns are indented by half
                ' a card and start only two gaps below the top row.
                CoordTas(1).X = Intervalle
                CoordTas(1).Y = Intervalle
                For I = 1 To NbPiles
                    CoordPiles(I).X = (I + 1) * (Intervalle + LargeurCarte) + Intervalle
                    CoordPiles(I).Y = Intervalle
                Next
                For I = 1 To NbColonnes
                    CoordColonnes(I).X = (I - 1) * (Intervalle + LargeurCarte) + Intervalle + LargeurCarte / 2
                    CoordColonnes(I).Y = Intervalle * 2 + HauteurCarte
                Next
            Case 18
                CoordTas(1).X = 7 * (LargeurCarte + Intervalle) - LargeurCarte / 2
                CoordTas(1).Y = Intervalle
                CoordPiles(1).X = Intervalle + LargeurCarte / 2
                CoordPiles(1).Y = Intervalle
                For I = 1 To 4
                    For J = 1 To 4
                        CoordColonnes((I - 1) * 4 + J).X = (I + 1) * (Intervalle + LargeurCarte) + Intervalle
                        CoordColonnes((I - 1) * 4 + J).Y = J * (Intervalle + HauteurCarte) + Intervalle
                    Next
                Next
            Case 19
                ' This is the layout of variant 1 with a single Tas in slot 8.
                CoordTas(1).X = 8 * (LargeurCarte + Intervalle) + Intervalle
                CoordTas(1).Y = Intervalle
                For I = 1 To NbPiles
                    CoordPiles(I).X = (I - 1) * (Intervalle + LargeurCarte) + Intervalle
                    CoordPiles(I).Y = Intervalle
                Next
                For I = 1 To NbColonnes
                    CoordColonnes(I).X = (I - 1) * (Intervalle + LargeurCarte) + Intervalle
                    CoordColonnes(I).Y = Intervalle * 6 + HauteurCarte
                Next
            Case 20
                ' Tas 1 follows the last pile on the top row. Column 0 is an extra place outside
                ' the 1..NbColonnes range, set right of the last column and 1.5 card heights down.
                ' OkCarte gives it its own rule in variant 20.
                CoordTas(1).X = NbPiles * (LargeurCarte + Intervalle) + Intervalle
                CoordTas(1).Y = Intervalle
                For I = 1 To NbPiles
                    CoordPiles(I).X = (I - 1) * (Intervalle + LargeurCarte) + Intervalle
                    CoordPiles(I).Y = Intervalle
                Next
                CoordColonnes(0).X = NbColonnes * (LargeurCarte + Intervalle) + Intervalle
                CoordColonnes(0).Y = HauteurCarte * 1.5
                For I = 1 To NbColonnes
                    CoordColonnes(I).X = (I - 1) * (Intervalle + LargeurCarte) + Intervalle
                    CoordColonnes(I).Y = Intervalle * 6 + HauteurCarte
                Next
                ' AfficheFond is passed column 0's position, so it must come after that position
                ' is assigned.
                AfficheFond(NbPiles + NbTas - 1, CoordColonnes(0).X, CoordColonnes(0).Y, 1)
            Case 25
                CoordTas(1).X = Intervalle
                CoordTas(1).Y = Intervalle
                For I = 1 To NbPiles
                    CoordPiles(I).X = (I + 1) * (Intervalle + LargeurCarte) + Intervalle
                    CoordPiles(I).Y = Intervalle
                Next
                For I = 1 To NbColonnes
                    CoordColonnes(I).X = (I - 1) * (Intervalle + LargeurCarte) + Intervalle
                    CoordColonnes(I).Y = Intervalle * 6 + HauteurCarte
                Next
            Case 26 To 28
                ' Tas 1 stands right of the piles but is lowered by half a card plus three gaps,
                ' so it sits between the pile row and the column row.
                CoordTas(1).X = NbPiles * (LargeurCarte + Intervalle) + Intervalle
                CoordTas(1).Y = Intervalle * 3 + HauteurCarte / 2
                For I = 1 To NbPiles
                    CoordPiles(I).X = (I - 1) * (Intervalle + LargeurCarte) + Intervalle
                    CoordPiles(I).Y = Intervalle
                Next
                For I = 1 To NbColonnes
                    CoordColonnes(I).X = (I - 1) * (Intervalle + LargeurCarte) + Intervalle
                    CoordColonnes(I).Y = Intervalle * 6 + HauteurCarte
                Next
            Case 29
                ' Tas 1 takes the slot of the last column on the top row. The piles are shifted a
                ' full card width right of the usual slots.
                CoordTas(1).X = (NbColonnes - 1) * (Intervalle + LargeurCarte) + Intervalle
                CoordTas(1).Y = Intervalle
                For I = 1 To NbPiles
                    CoordPiles(I).X = (I - 1) * (Intervalle + LargeurCarte) + Intervalle + LargeurCarte
                    CoordPiles(I).Y = Intervalle
                Next
                For I = 1 To NbColonnes
                    CoordColonnes(I).X = (I - 1) * (Intervalle + LargeurCarte) + Intervalle + LargeurCarte / 2
                    CoordColonnes(I).Y = Intervalle * 6 + HauteurCarte
                Next
            Case 30
                For I = 1 To NbTas
                    ' The Tas form the middle row. The piles sit on the top row from slot 1.5,
                    ' because of (I + 0.5), so they are offset by half a slot, and the columns
                    ' form a third row.
                    CoordTas(I).X = (I - 1) * (LargeurCarte + Intervalle) + Intervalle
                    CoordTas(I).Y = Intervalle * 2 + HauteurCarte
                Next
                For I = 1 To NbPiles
                    CoordPiles(I).X = (I + 0.5) * (Intervalle + LargeurCarte) + Intervalle
                    CoordPiles(I).Y = Intervalle
                Next
                For I = 1 To NbColonnes
                    CoordColonnes(I).X = (I - 1) * (Intervalle + LargeurCarte) + Intervalle
                    CoordColonnes(I).Y = Intervalle * 3 + HauteurCarte * 2
                Next
            Case 31
                ' Two Tas and one pile share the top row: Tas 2 is in slot 1, pile 1 in slot 3 and
                ' Tas 1 in slot NbColonnes - 2. With 10 columns Tas 1 lands in slot 8.
                CoordTas(1).X = (NbColonnes - 2) * (LargeurCarte + Intervalle) + Intervalle
                CoordTas(1).Y = Intervalle
                CoordTas(2).X = Intervalle * 2 + LargeurCarte
                CoordTas(2).Y = Intervalle
                CoordPiles(1).X = 3 * (LargeurCarte + Intervalle) + Intervalle
                CoordPiles(1).Y = Intervalle
                For I = 1 To NbColonnes
                    CoordColonnes(I).X = (I - 1) * (Intervalle + LargeurCarte) + Intervalle
                    CoordColonnes(I).Y = Intervalle * 6 + HauteurCarte
                Next
            Case 32
                ' Tas 1 takes the last column's slot and the piles start from slot 1, so slot 0 of
                ' the top row stays empty.
                CoordTas(1).X = (NbColonnes - 1) * (LargeurCarte + Intervalle) + Intervalle
                CoordTas(1).Y = Intervalle
                For I = 1 To NbPiles
                    CoordPiles(I).X = I * (Intervalle + LargeurCarte) + Intervalle
                    CoordPiles(I).Y = Intervalle
                Next
                For I = 1 To NbColonnes
                    CoordColonnes(I).X = (I - 1) * (Intervalle + LargeurCarte) + Intervalle
                    CoordColonnes(I).Y = Intervalle * 6 + HauteurCarte
                Next
            Case 33
                ' Tas 1 is in slot 7, and the columns are indented by Intervalle plus half a card
                ' as in variant 3.
                CoordTas(1).X = 7 * (LargeurCarte + Intervalle) + Intervalle
                CoordTas(1).Y = Intervalle
                For I = 1 To NbPiles
                    CoordPiles(I).X = (I - 1) * (Intervalle + LargeurCarte) + Intervalle
                    CoordPiles(I).Y = Intervalle
                Next
                For I = 1 To NbColonnes
                    CoordColonnes(I).X = (I - 1) * (Intervalle + LargeurCarte) + Intervalle * 2 + LargeurCarte / 2
                    CoordColonnes(I).Y = Intervalle * 6 + HauteurCarte
                Next
            Case 34
                ' Tas 1 sits alone at the left, halfway between the two Tas rows. The remaining
                ' Tas are split at index CInt(NbTas / 2) + 2, which both loops write, and the
                ' second loop's value wins. CInt rounds halves to even, so with NbTas = 13 it
                ' gives 6. Tas 2–7 then take slots 1–6 of the first row, and Tas 8–13 take slots
                ' 1–6 of the second.
                CoordTas(1).X = Intervalle
                CoordTas(1).Y = Intervalle * 2 + HauteurCarte * 1.5
                For I = 2 To CInt(NbTas / 2) + 2
                    CoordTas(I).X = (I - 1) * (Intervalle + LargeurCarte) + Intervalle
                    CoordTas(I).Y = Intervalle * 2 + HauteurCarte
                Next
                For I = CInt(NbTas / 2) + 2 To NbTas
                    CoordTas(I).X = (I - CInt(NbTas / 2) - 1) * (Intervalle + LargeurCarte) + Intervalle
                    CoordTas(I).Y = Intervalle * 3 + HauteurCarte * 2
                Next
                For I = 1 To NbPiles
                    CoordPiles(I).X = (I - 1) * (Intervalle + LargeurCarte) + Intervalle
                    CoordPiles(I).Y = Intervalle
                Next
                For I = 1 To NbColonnes
                    ' The columns form a fourth row below the two Tas rows, starting from slot 2.
                    CoordColonnes(I).X = (I + 1) * (Intervalle + LargeurCarte) + Intervalle
                    CoordColonnes(I).Y = Intervalle * 4 + HauteurCarte * 3
                Next
            Case 35
                For I = 1 To 2
                    ' Tas 1–2 are at slots 0.5 and 1.5 and Tas 3–4 at slots 5.5 and 6.5, all 1.5
                    ' card heights down. Between them, piles 1–4 form a 2 by 2 block in slots 3–4.
                    CoordTas(I).X = (I - 0.5) * (Intervalle + LargeurCarte) + Intervalle
                    CoordTas(I).Y = Intervalle * 3 + HauteurCarte * 1.5
                Next
                For I = 3 To 4
                    CoordTas(I).X = (I + 2.5) * (Intervalle + LargeurCarte) + Intervalle
                    CoordTas(I).Y = Intervalle * 3 + HauteurCarte * 1.5
                Next
                CoordPiles(1).X = 3 * (Intervalle + LargeurCarte) + Intervalle
                CoordPiles(1).Y = Intervalle
                CoordPiles(2).X = 4 * (Intervalle + LargeurCarte) + Intervalle
                CoordPiles(2).Y = Intervalle
                CoordPiles(3).X = 3 * (Intervalle + LargeurCarte) + Intervalle
                CoordPiles(3).Y = Intervalle * 2 + HauteurCarte
                CoordPiles(4).X = 4 * (Intervalle + LargeurCarte) + Intervalle
                CoordPiles(4).Y = Intervalle * 2 + HauteurCarte
                ' Piles 5 and 6 flank the block in slots 2 and 5, half a card height down, level
                ' with the middle of the block.
                CoordPiles(5).X = 2 * (Intervalle + LargeurCarte) + Intervalle
                CoordPiles(5).Y = Intervalle * 2 + HauteurCarte * 0.5
                CoordPiles(6).X = 5 * (Intervalle + LargeurCarte) + Intervalle
                CoordPiles(6).Y = Intervalle * 2 + HauteurCarte * 0.5
                For I = 1 To NbColonnes
                    ' The columns form a row under the Tas, starting from slot 1.
                    CoordColonnes(I).X = I * (Intervalle + LargeurCarte) + Intervalle
                    CoordColonnes(I).Y = Intervalle * 4 + HauteurCarte * 2.5
                Next
            Case 36
                ' Tas 1 is at slot 5.5 and Tas 2 at slot 7, both on the second row. The columns
                ' start from the left edge on that same row and take Tas 1's Y.
                CoordTas(1).X = 5.5 * (Intervalle + LargeurCarte) + Intervalle
                CoordTas(1).Y = Intervalle * 2 + HauteurCarte
                CoordTas(2).X = 7 * (Intervalle + LargeurCarte) + Intervalle
                CoordTas(2).Y = CoordTas(1).Y
                For I = 1 To NbPiles
                    CoordPiles(I).X = (I - 1) * (Intervalle + LargeurCarte) + Intervalle
                    CoordPiles(I).Y = Intervalle
                Next
                For I = 1 To NbColonnes
                    CoordColonnes(I).X = (I - 1) * (Intervalle + LargeurCarte) + Intervalle
                    CoordColonnes(I).Y = CoordTas(1).Y
                Next
            Case 37
                CoordTas(1).X = 6 * (Intervalle + LargeurCarte) + Intervalle + CInt(LargeurCarte / 2)
                CoordTas(1).Y = 2 * (Intervalle + HauteurCarte) + Intervalle
                CoordPiles(1).X = Intervalle + CInt(LargeurCarte / 2)
                CoordPiles(1).Y = 2 * (Intervalle + HauteurCarte) + Intervalle
                For I = 1 To 5
                    For J = 1 To 5
                        CoordColonnes((J - 1) * 5 + I).X = I * (Intervalle + LargeurCarte) + Intervalle + CInt(LargeurCarte / 2)
                        CoordColonnes((J - 1) * 5 + I).Y = (J - 1) * (Intervalle + HauteurCarte) + Intervalle
                    Next
                Next
        End Select
        ' These run for every variant once the Select has filled the coordinate arrays, so they
        ' read the positions just assigned.
        InitFondTas()
        InitPiles()
        InitColonnes()
        ' InitCarte0 is called only when Redistribution is positive.
        If Redistribution > 0 Then
            InitCarte0()
        End If
    End Sub

    ''' <summary>
    ''' Deals the opening layout for the variant in NumReuss by calling the shared dealing helpers
    ''' in a fixed per-variant order. The number of DistributionColonnes rounds, the places served
    ''' by DistribueInit and the places turned with RetourneCarte all differ between variants, and
    ''' the order of calls sets which place is served first.
    ''' </summary>
    Public Sub DistributionCartes()
        Dim I As Integer
        Dim J As Integer

        ' NbEnPiles and ValeurInitPile are reset before every deal. ValeurInitPile stays 1 for
        ' every variant except 7, which overwrites it below.
        NbEnPiles = 0
        ValeurInitPile = 1
        Select Case NumReuss
            Case 1
                For I = 1 To 4
                    DistributionColonnes(1)
                Next
            Case 2
                For I = 1 To 3
                    DistributionColonnes(2)
                Next
                DistributionColonnes(1)
            Case 3, 4, 24, 33
                ' The round count follows the column count, NbColonnes + 1, so 7 columns mean 8
                ' calls.
                For I = 1 To NbColonnes + 1
                    DistributionColonnes(3)
                Next
            Case 5
                DistributionColonnes(1)
                ' After the single round, NbARanger is lowered by 4.
                NbARanger = NbARanger - 4
            Case 6
                For I = 1 To 5
                    DistributionColonnes(1)
                Next
                DistribueInit("P", 1, 1)
            Case 7
                DistributionColonnes(1)
                ' Tas 3 and then pile 1 are served through DistribueInit. Tas 3 gets 13 as the
                ' last argument, where every other call here passes 1.
                DistribueInit("T", 3, 13)
                DistribueInit("P", 1, 1)
                ' ValeurInitPile copies the Valeur of the card at row 1 of pile 1, so it must
                ' follow DistribueInit("P", 1, 1). OkCarte case 7 uses it as the value an empty
                ' pile accepts.
                ValeurInitPile = CartesPiles(1, 1).Valeur
            Case 8, 9
                For I = 1 To 5
                    DistributionColonnes(2)
                Next
                ' After five DistributionColonnes(2) rounds, columns 1, 4, 7 and 10 each get a
                ' DistribueCarte call. RetourneCarte is then applied to each column from 1 to 10,
                ' a count fixed at 10 rather than NbColonnes.
                DistribueCarte(1, True)
                DistribueCarte(4, True)
                DistribueCarte(7, True)
                DistribueCarte(10, True)
                For I = 1 To 10
                    RetourneCarte("C", I, 1)
                Next
            Case 10
                ' All dealing for variant 10 happens in DistributionFigures, which ActionCartes
                ' also calls on a Tas 1 click.
                DistributionFigures()
            Case 11, 23
                For I = 1 To 6
                    DistributionColonnes(1)
                Next
                ' After six rounds, columns 1–4 each get a DistribueCarte call followed by
                ' RetourneCarte on the same column.
                For I = 1 To 4
                    DistribueCarte(I, True)
                    RetourneCarte("C", I, 1)
                Next
            Case 12
                ' Variant 12 starts with a single DistribueCarte and RetourneCarte per column for
                ' columns 1–4. This is the same step ActionCartes repeats on each Tas 1 click.
                For I = 1 To 4
                    DistribueCarte(I, True)
                    RetourneCarte("C", I, 1)
                Next
            Case 13
                For I = 1 To 6
                    DistributionColonnes(1)
                Next
                ' Each of the four piles is served once, after the six rounds.
                For I = 1 To 4
                    DistribueInit("P", I, 1)
                Next
            Case 14
                For I = 1 To 6
                    DistributionColonnes(1)
                Next
                ' Only Tas 5 to 8 are served by DistribueInit, and Tas 1–4 get nothing from it
                ' here.
                For I = 5 To 8
                    DistribueInit("T", I, 1)
                Next
            Case 15
                For I = 1 To 8
                    DistributionColonnes(1)
                Next
            Case 16
                For I = 1 To 5
                    DistributionColonnes(1)
                Next
                For I = 2 To 3
                    ' Tas 2 and 3 are served once each, after five rounds.
                    DistribueInit("T", I, 1)
                Next
            Case 17
                ' First come NbColonnes rounds of DistributionColonnes(3).
                For I = 1 To NbColonnes
                    DistributionColonnes(3)
                Next
                ' Four passes call DistribueCarte and RetourneCarte on columns 2..NbColonnes, so
                ' column 1 is skipped. With 7 columns that makes 4 × 6 = 24 DistribueCarte calls.
                For I = 1 To 4
                    For J = 2 To NbColonnes
                        DistribueCarte(J, True)
                        RetourneCarte("C", J, 1)
                    Next
                Next
            Case 18
                ' Each column gets two DistribueCarte calls and then one RetourneCarte, working
                ' through the columns in order.
                For I = 1 To NbColonnes
                    DistribueCarte(I, True)
                    DistribueCarte(I, True)
                    RetourneCarte("C", I, 1)
                Next
            Case 19
                ' Two DistributionColonnes(2) rounds are followed by one DistributionColonnes(1).
                ' Variants 21 and 22 use the same three rounds, after serving their piles.
                DistributionColonnes(2)
                DistributionColonnes(2)
                DistributionColonnes(1)
            Case 20
                DistributionColonnes(1)
            Case 21, 22
                For I = 1 To 4
                    ' The four piles are served before the three column rounds.
                    DistribueInit("P", I, 1)
                Next
                DistributionColonnes(2)
                DistributionColonnes(2)
                DistributionColonnes(1)
            Case 25
                For I = 1 To 4
                    DistribueInit("P", I, 1)
                Next
                For I = 1 To 6
                    DistributionColonnes(1)
                Next
            Case 26 To 28
                For I = 1 To 2
                    DistributionColonnes(2)
                Next
                DistributionColonnes(1)
            Case 29
                DistributionColonnes(2)
                ' One DistributionColonnes(2) round is followed by five DistributionColonnes(1)
                ' rounds.
                For I = 1 To 5
                    DistributionColonnes(1)
                Next
            Case 30
                For I = 1 To 3
                    DistribueInit("P", I, 1)
                Next
                For I = 1 To 7
                    DistributionColonnes(1)
                Next
            Case 31
                For I = 1 To 5
                    DistributionColonnes(1)
                Next
                DistribueInit("P", 1, 1)
            Case 32
                ' There are three DistributionColonnes(2) rounds, each followed by RetourneCarte
                ' on columns 5..NbColonnes only, so columns 1–4 are not turned in this phase.
                For I = 1 To 3
                    DistributionColonnes(2)
                    For J = 5 To NbColonnes
                        RetourneCarte("C", J, 1)
                    Next
                Next
                ' J only counts here. With 10 columns the loop makes 7 DistributionColonnes(1)
                ' calls.
                For J = 4 To NbColonnes
                    DistributionColonnes(1)
                Next
            Case 34
                ' Every pile is served first, then come 11 DistributionColonnes(2) rounds and one
                ' DistributionColonnes(1).
                For I = 1 To NbPiles
                    DistribueInit("P", I, 1)
                Next
                For I = 1 To 11
                    DistributionColonnes(2)
                Next
                DistributionColonnes(1)
                ' The For bound NbCartesTas(1) is read once, at loop entry. Each pass calls
                ' DistribueInit for the Tas whose number equals the Valeur of the card currently
                ' on top of Tas 1. With a 5 on top, Tas 5 is the one served.
                For I = 1 To NbCartesTas(1)
                    DistribueInit("T", CartesTas(1, NbCartesTas(1)).Valeur, 1)
                Next
            Case 35
                For I = 1 To 7
                    DistributionColonnes(1)
                Next
                ' After seven rounds, every pile and then columns 2 to 5 are served by
                ' DistribueInit. Column 1 is not served here.
                For I = 1 To NbPiles
                    DistribueInit("P", I, 1)
                Next
                For I = 2 To 5
                    DistribueInit("C", I, 1)
                Next
            Case 36
                ' Every pile is served. Tas 2 then gets twelve DistribueInit calls, and
                ' RetourneCarte is applied to Tas 1 last.
                For I = 1 To NbPiles
                    DistribueInit("P", I, 1)
                Next
                For I = 1 To 12
                    DistribueInit("T", 2, 1)
                Next
                RetourneCarte("T", 1, 1)
            Case 37
                ' Only one round is dealt. Later, a Tas 1 click in ActionCartes closes gaps in the
                ' grid and serves empty columns.
                DistributionColonnes(1)
        End Select

        ' Distribution is cleared and the Chrono timer on FenTapis is enabled only after the
        ' variant's whole deal has run. This happens for every NumReuss, including one with no
        ' Case above.
        Distribution = False
        FenTapis.Chrono.Enabled = True

    End Sub

    ''' <summary>
    ''' Carries out the move described by the shared Depart and Arrivee for the current variant. For
    ''' many variants a Depart of Tas 1 means a dealing action rather than a card move. Several
    ''' branches rewrite Depart or Arrivee before calling DeplaceCarte, so on return these places
    ''' may no longer hold what the caller set.
    ''' </summary>
    Public Sub ActionCartes()
        Dim I As Integer
        Dim K As Integer
        Dim ArriveeTemp As TypePlace
        Dim AnnuleMultiple As Boolean

        Select Case NumReuss
            ' These variants make a single DeplaceCarte(False) call, which is its own undo batch,
            ' with no follow-up.
            Case 11, 13, 14, 16, 23, 34, 35
                DeplaceCarte(False)
            Case 6, 31
                DeplaceCarte(False)
                ' When the card came from Tas 1, RetourneCarte is then applied to pile 1.
                If Depart.NumCol = 1 And Depart.Genre = "T" Then
                    RetourneCarte("P", 1, 1)
                End If
            Case 36
                DeplaceCarte(False)
                ' When the card came from Tas 1, RetourneCarte is then applied to Tas 1 itself.
                If Depart.NumCol = 1 And Depart.Genre = "T" Then
                    RetourneCarte("T", 1, 1)
                End If
            Case 1
                DeplaceCarte(False)
                ' When the card came from Tas 1, RetourneCarte is then applied to Tas 2.
                If Depart.NumCol = 1 And Depart.Genre = "T" Then
                    RetourneCarte("T", 2, 1)
                End If
            Case 17, 25, 30
                ' These variants always go through DeplaceColonne, with no special Tas handling.
                DeplaceColonne()
            Case 8, 9, 26 To 29, 32, 33
                ' A Tas 1 click runs a DistributionColonnes(1) round. Otherwise a target of Genre
                ' "P" goes through ColonneEnPile and any other target through DeplaceColonne.
                If Depart.NumCol = 1 And Depart.Genre = "T" Then
                    DistributionColonnes(1)
                Else
                    If Arrivee.Genre = "P" Then
                        ColonneEnPile()
                    Else
                        DeplaceColonne()
                    End If
                End If
            Case 4
                ' A Tas 1 click is ignored while Tas 1 is empty. Any other move goes through
                ' DeplaceColonne, and if it came from Tas 1 it is followed by RetourneCarte on Tas
                ' 2.
                If Not (Depart.Genre = "T" And Depart.NumCol = 1 And NbCartesTas(1) = 0) Then
                    DeplaceColonne()
                    If Depart.NumCol = 1 And Depart.Genre = "T" Then
                        RetourneCarte("T", 2, 1)
                    End If
                End If
            Case 19, 20
                ' Any Depart of Genre "T", whichever Tas it is, runs a DistributionColonnes(1)
                ' round.
                If Depart.Genre = "T" Then
                    DistributionColonnes(1)
                Else
                    DeplaceColonne()
                End If
            Case 21, 24
                ' A Tas 1 click calls DistribueTas1 with 1, where variants 3, 7 and 22 below pass
                ' 3.
                If Depart.NumCol = 1 And Depart.Genre = "T" Then
                    DistribueTas1(1)
                Else
                    DeplaceColonne()
                End If
            Case 3, 7, 22
                If Depart.NumCol = 1 And Depart.Genre = "T" Then
                    DistribueTas1(3)
                Else
                    DeplaceColonne()
                End If
            Case 2, 18
                ' A pair is removed in two moves. The target is saved in ArriveeTemp, Depart goes
                ' to pile 1, and then the saved target becomes Depart and follows it there.
                ArriveeTemp = Arrivee
                Arrivee.Genre = "P"
                Arrivee.NumCol = 1
                DeplaceCarte(False)
                Depart = ArriveeTemp
                ' Pic is read again from CartesColonnes at the saved column and row before the
                ' second move. DeplaceCarte(True) puts that move in the same undo batch as the
                ' first.
                Depart.Pic = CartesColonnes(Depart.NumCol, Depart.NumLig).Pic
                DeplaceCarte(True)
            Case 5
                ' A Tas 1 click deals a round. Otherwise the move goes through DeplaceCarte, after
                ' the redirection below.
                If Depart.NumCol = 1 And Depart.Genre = "T" Then
                    DistributionColonnes(1)
                Else
                    ' A drop on a non-empty column is redirected to pile 1 with NumLig 255, the
                    ' value OkCarte case 5 accepts for Genre "P". A drop on an empty column stays
                    ' a column move.
                    If Arrivee.Genre = "C" And NbCartesColonnes(Arrivee.NumCol) <> 0 Then
                        Arrivee.Genre = "P"
                        Arrivee.NumCol = 1
                        Arrivee.NumLig = 255
                    End If
                    DeplaceCarte(False)
                End If
            Case 10
                If Depart.NumCol = 1 And Depart.Genre = "T" Then
                    DistributionFigures()
                Else
                    ' Equal values on a target whose Couleur is not "V" form a pair, and both
                    ' cards go to pile 1. Different values, or a "V" target, make a plain move.
                    If Depart.Valeur = Arrivee.Valeur And Arrivee.Couleur <> "V" Then
                        ArriveeTemp = Arrivee
                        Arrivee.Genre = "P"
                        Arrivee.NumCol = 1
                        DeplaceCarte(False)
                        Depart = ArriveeTemp
                        ' The second card's Pic is taken from row 1 of the saved column or pile,
                        ' not from Arrivee.NumLig.
                        If Depart.Genre = "C" Then
                            Depart.Pic = CartesColonnes(Depart.NumCol, 1).Pic
                        Else
                            Depart.Pic = CartesPiles(Depart.NumCol, 1).Pic
                        End If
                        DeplaceCarte(True)
                    Else
                        DeplaceCarte(False)
                    End If
                End If
            Case 12
                If Depart.NumCol = 1 And Depart.Genre = "T" Then
                    ' A stock click deals one card to each of the four columns. Column 1 starts
                    ' the undo batch and the others follow it.
                    DistribueCarte(1, False)
                    RetourneCarte("C", 1, 1)
                    For I = 2 To 4
                        DistribueCarte(I, True)
                        RetourneCarte("C", I, 1)
                    Next
                Else
                    If Arrivee.Genre = "P" Then
                        ColonneEnPile()
                    Else
                        DeplaceColonne()
                    End If
                End If
            Case 15
                ' A Tas 1 click calls DistribueCarte and RetourneCarte for column 1 only, where
                ' variant 12 serves columns 1–4.
                If Depart.NumCol = 1 And Depart.Genre = "T" Then
                    DistribueCarte(1, False)
                    RetourneCarte("C", 1, 1)
                Else
                    DeplaceColonne()
                End If

            Case 37
                ' A Tas 1 click first closes the gaps in the grid and then serves empty columns
                ' from Tas 1. Depart and Arrivee are reused as row-1 column places for each move
                ' inside the click.
                If Depart.NumCol = 1 And Depart.Genre = "T" Then
                    Depart.Genre = "C"
                    Depart.NumLig = 1
                    Arrivee.Genre = "C"
                    Arrivee.NumLig = 1
                    I = 1
                    For K = 1 To NbColonnes
                        If CartesColonnes(K, 1).Couleur = "V" Then
                            ' These bound checks stop the scan before CartesColonnes is read past
                            ' NbColonnes, both before and inside the Do loop.
                            If K + I > NbColonnes Then
                                Exit For
                            End If
                            Do While CartesColonnes(K + I, 1).Couleur = "V"
                                I += 1
                                If K + I > NbColonnes Then
                                    Exit Do
                                End If
                            Loop
                            If K + I > NbColonnes Then
                                Exit For
                            End If

                            ' Depart is loaded field by field from the source column's row-1 card,
                            ' while Arrivee only needs NumCol changed between moves.
                            Depart.NumCol = K + I
                            Depart.Marque = CartesColonnes(K + I, 1).Marque
                            Depart.Valeur = CartesColonnes(K + I, 1).Valeur
                            Depart.Couleur = CartesColonnes(K + I, 1).Couleur
                            Depart.Pic = CartesColonnes(K + I, 1).Pic
                            Arrivee.NumCol = K
                            ' The first gap-closing move starts its undo batch; the others follow it.
                            DeplaceCarte(AnnuleMultiple)
                            AnnuleMultiple = True
                        End If
                    Next

                    ' In this second pass every column still showing "V" in row 1 gets a
                    ' DistribueInit call. The pass stops as soon as Tas 1 is empty, so the
                    ' rightmost gaps can remain when Tas 1 runs out.
                    For K = 1 To NbColonnes
                        If NbCartesTas(1) = 0 Then
                            Exit For
                        End If
                        If CartesColonnes(K, 1).Couleur = "V" Then
                            DistribueInit("C", K, 1)
                        End If
                    Next
                Else
                    ' Outside a Tas 1 click, variant 37 removes a pair the same way as variants 2
                    ' and 18.
                    ArriveeTemp = Arrivee
                    Arrivee.Genre = "P"
                    Arrivee.NumCol = 1
                    DeplaceCarte(False)
                    Depart = ArriveeTemp
                    Depart.Pic = CartesColonnes(Depart.NumCol, Depart.NumLig).Pic
                    DeplaceCarte(True)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Returns whether moving Depart onto Arrivee is allowed in the current variant. The result
    ''' starts False, so any variant or Genre with no branch refuses the move. In VB, And binds
    ''' tighter than Or and neither short-circuits, so A Or B And C means A Or (B And C), and every
    ''' helper in an expression is called.
    ''' </summary>
    Public Function OkCarte() As Boolean
        OkCarte = False
        Select Case NumReuss
            Case 1
                Select Case Arrivee.Genre
                    ' A column accepts SuiteDepArr(-1), or any card on a place whose Couleur is
                    ' "V". CherchePlace sets "V" for an empty Tas, and ActionCartes treats it as a
                    ' gap. A pile accepts SuiteDepArr(1), or a 1 on a "V" place.
                    Case "C" : OkCarte = SuiteDepArr(-1) Or Arrivee.Couleur = "V"
                    Case "P" : OkCarte = SuiteDepArr(1) Or Depart.Valeur = 1 And Arrivee.Couleur = "V"
                    ' A Tas accepts a card when it is empty, or whenever the card comes from Tas
                    ' 1.
                    Case "T" : OkCarte = (NbCartesTas(Arrivee.NumCol) = 0) Or (Depart.Genre = "T" And Depart.NumCol = 1)
                End Select
            Case 2, 18
                ' Two cards pair when they have the same value and the same Genre at both ends,
                ' whatever their Couleur.
                OkCarte = Depart.Valeur = Arrivee.Valeur And Depart.Genre = Arrivee.Genre
            Case 3, 4, 24
                Select Case Arrivee.Genre
                    ' An empty column takes only a 13. A pile needs TestArrPile, together with
                    ' SuiteDepArr(1) or, on an empty place, a value one above Arrivee.Valeur.
                    Case "C" : OkCarte = SuiteInverseDepArr() Or Depart.Valeur = 13 And Arrivee.Couleur = "V"
                    Case "P" : OkCarte = (SuiteDepArr(1) Or Depart.Valeur = Arrivee.Valeur + 1 And Arrivee.Couleur = "V") And TestArrPile()
                    ' A Tas can be reached only by a Tas 1 click.
                    Case "T" : OkCarte = Depart.Genre = "T" And Depart.NumCol = 1 And (NbCartesTas(Arrivee.NumCol) = 0 Or Depart.NumCol = 1)
                End Select
            Case 5
                Select Case Arrivee.Genre
                    ' This reads as (same Couleur And lower Valeur And not from a pile) Or (from a
                    ' Tas), so a card coming from any Tas is accepted on a column.
                    Case "C" : OkCarte = Depart.Couleur = Arrivee.Couleur And Depart.Valeur < Arrivee.Valeur And Depart.Genre <> "P" Or Depart.Genre = "T"
                    ' Pile 1 accepts only when Arrivee.NumLig is 255, the value ActionCartes and
                    ' CherchePlace set when they redirect a move there.
                    Case "P" : OkCarte = Arrivee.NumLig = 255
                End Select
            Case 6
                Select Case Arrivee.Genre
                    ' Pile 1 takes a card one above or one below its top, or any card from a Tas.
                    ' Unlike variant 31, there is no wrap between 13 and 1.
                    Case "P" : OkCarte = Depart.Valeur = Arrivee.Valeur + 1 Or Depart.Valeur = Arrivee.Valeur - 1 Or Depart.Genre = "T"
                End Select
            Case 7
                Select Case Arrivee.Genre
                    Case "C" : Select Case Depart.Genre
                            ' From a column or a pile, a column accepts SuiteInverseDepArr or an
                            ' empty column.
                            Case "C", "P" : OkCarte = SuiteInverseDepArr() Or NbCartesColonnes(Arrivee.NumCol) = 0
                            Case "T"
                                Select Case Depart.NumCol
                                    ' From Tas 2, a "V" column is allowed only while Tas 3 is
                                    ' empty. From Tas 3, any "V" column is allowed.
                                    Case 2 : OkCarte = SuiteInverseDepArr() Or Arrivee.Couleur = "V" And NbCartesTas(3) = 0
                                    Case 3 : OkCarte = SuiteInverseDepArr() Or Arrivee.Couleur = "V"
                                End Select
                        End Select
                    ' A pile needs TestArrPile, together with SuiteDepArr(1) or, on an empty
                    ' place, the ValeurInitPile value recorded during the deal.
                    Case "P" : OkCarte = (SuiteDepArr(1) Or Depart.Valeur = ValeurInitPile And Arrivee.Couleur = "V") And TestArrPile()
                    ' A Tas accepts only when Depart.NumCol is 1, and then only when it is empty
                    ' or the card comes from a Tas.
                    Case "T" : OkCarte = (NbCartesTas(Arrivee.NumCol) = 0 Or Depart.Genre = "T") And Depart.NumCol = 1
                End Select
            Case 8, 9
                Select Case Arrivee.Genre
                    Case "C" : Select Case Depart.Genre
                            ' This reads as (one below the top And TestColonne("C") positive) Or
                            ' (an empty column). Cards from a Tas are always allowed.
                            Case "C" : OkCarte = Depart.Valeur = Arrivee.Valeur - 1 And TestColonne("C") > 0 Or NbCartesColonnes(Arrivee.NumCol) = 0
                            Case "T" : OkCarte = True
                        End Select
                    ' A pile takes a 13 only when TestColonne("C") returns 13.
                    Case "P" : OkCarte = Depart.Valeur = 13 And TestColonne("C") = 13
                End Select
            Case 10
                Select Case Arrivee.Genre
                    Case "C" : Select Case Depart.Genre
                            ' Values of 11 and above never pair between places. A card from a Tas
                            ' is always allowed on a column.
                            Case "C", "P" : OkCarte = Depart.Valeur < 11 And Depart.Valeur = Arrivee.Valeur
                            Case "T" : OkCarte = True
                        End Select
                    Case "P" : Select Case Depart.Genre
                            ' A column card may also go to an empty pile whenever TestFigures() is
                            ' true. Pile-to-pile pairs additionally need a target that is not "V".
                            Case "C" : OkCarte = Depart.Valeur < 11 And Depart.Valeur = Arrivee.Valeur Or TestFigures() And NbCartesPiles(Arrivee.NumCol) = 0
                            Case "P" : OkCarte = Depart.Valeur < 11 And Depart.Valeur = Arrivee.Valeur And Arrivee.Couleur <> "V"
                        End Select
                End Select
            Case 11
                Select Case Arrivee.Genre
                    Case "C" : OkCarte = SuiteInverseDepArr() Or Arrivee.Couleur = "V"
                    Case "P" : OkCarte = SuiteDepArr(1) Or Depart.Valeur = 1 And Arrivee.Couleur = "V"
                    Case "T" : OkCarte = NbCartesTas(Arrivee.NumCol) = 0 Or Depart.Genre = "T" And Depart.NumCol = 1
                End Select
            Case 12
                Select Case Arrivee.Genre
                    Case "C" : Select Case Depart.Genre
                            ' Column 5 accepts a card only while it is empty and TestColonne("N")
                            ' is positive.
                            Case "C" : If Arrivee.NumCol = 5 Then
                                    OkCarte = NbCartesColonnes(5) = 0 And TestColonne("N") > 0
                                Else
                                    ' A card leaving column 5 must be its row-1 card. From other
                                    ' columns, TestColonne("N") must be positive instead.
                                    If Depart.NumCol = 5 Then
                                        OkCarte = (Depart.Valeur = Arrivee.Valeur - 1 Or Arrivee.Couleur = "V") And Depart.NumLig = 1
                                    Else
                                        OkCarte = (Depart.Valeur = Arrivee.Valeur - 1 Or Arrivee.Couleur = "V") And TestColonne("N") > 0
                                    End If
                                End If
                            Case "T" : OkCarte = True
                        End Select
                    ' A pile takes a 13 only when TestColonne("N") returns 13.
                    Case "P" : OkCarte = Depart.Valeur = 13 And TestColonne("N") = 13
                End Select
            Case 13
                Select Case Arrivee.Genre
                    ' Piles climb by one, with 13 wrapping to 1, and refuse a 14th card. With
                    ' Arrivee.Valeur 13 and Depart.Valeur 1, the move passes if the pile holds
                    ' fewer than 13 cards. A Tas takes a column card only while it is empty.
                    Case "P" : OkCarte = (Depart.Valeur = Arrivee.Valeur + 1 Or Depart.Valeur = 1 And Arrivee.Valeur = 13) And NbCartesPiles(Arrivee.NumCol) < 13
                    Case "T" : OkCarte = NbCartesTas(Arrivee.NumCol) = 0 And Depart.Genre = "C"
                End Select
            Case 14
                Select Case Arrivee.Genre
                    ' Columns build down in the same Couleur, and any card may go to an empty
                    ' column. Piles build up in the same Couleur, starting from a 1.
                    Case "C" : OkCarte = NbCartesColonnes(Arrivee.NumCol) = 0 Or Depart.Valeur = Arrivee.Valeur - 1 And Arrivee.Couleur = Depart.Couleur
                    Case "P" : OkCarte = Depart.Valeur = 1 And NbCartesPiles(Arrivee.NumCol) = 0 _
                       Or Depart.Valeur = Arrivee.Valeur + 1 And Arrivee.Couleur = Depart.Couleur
                    Case "T" : OkCarte = NbCartesTas(Arrivee.NumCol) = 0 And Depart.Genre = "C"
                End Select
            Case 15
                Select Case Arrivee.Genre
                    Case "C" : Select Case Depart.Genre
                            Case "C" : OkCarte = (SuiteInverseDepArr() Or NbCartesColonnes(Arrivee.NumCol) = 0) And TestColonne("A") > 0
                            Case "T" : OkCarte = True
                        End Select
                    Case "P" : OkCarte = (SuiteDepArr(1) Or Depart.Valeur = 1 And Arrivee.Couleur = "V") And TestArrPile()
                End Select
            Case 16
                Select Case Arrivee.Genre
                    ' This is variant 14's rule, except that an empty column takes only a 13.
                    Case "C" : OkCarte = NbCartesColonnes(Arrivee.NumCol) = 0 And Depart.Valeur = 13 _
                        Or Depart.Valeur = Arrivee.Valeur - 1 And Arrivee.Couleur = Depart.Couleur
                    Case "P" : OkCarte = Depart.Valeur = 1 And NbCartesPiles(Arrivee.NumCol) = 0 _
                        Or Depart.Valeur = Arrivee.Valeur + 1 And Arrivee.Couleur = Depart.Couleur
                    Case "T" : OkCarte = NbCartesTas(Arrivee.NumCol) = 0 And Depart.Genre = "C"
                End Select
            Case 17
                Select Case Arrivee.Genre
                    ' Column moves need TestInverse and a value one below, or a 13 on a "V" place,
                    ' and never go back onto the source column.
                    Case "C" : OkCarte = (Depart.Valeur = Arrivee.Valeur - 1 And TestInverse(Depart.Couleur, Arrivee.Couleur) Or Depart.Valeur = 13 And Arrivee.Couleur = "V") And (Depart.NumCol <> Arrivee.NumCol)
                    ' A pile accepts only the last card of its column, with Depart.NumLig equal to
                    ' that column's count. That card must be a 1 on an empty pile, or one above
                    ' the top in the same Couleur.
                    Case "P" : OkCarte = Depart.NumLig = NbCartesColonnes(Depart.NumCol) And (Depart.Valeur = 1 And NbCartesPiles(Arrivee.NumCol) = 0 Or Depart.Valeur = Arrivee.Valeur + 1 And Arrivee.Couleur = Depart.Couleur)
                End Select
            Case 19
                Select Case Arrivee.Genre
                    Case "C" : Select Case Depart.Genre
                            ' Column moves also need TestColonne("A") to be positive, on top of
                            ' the sequence or empty-column test.
                            Case "C" : OkCarte = (SuiteInverseDepArr() Or NbCartesColonnes(Arrivee.NumCol) = 0) And TestColonne("A") > 0
                            Case "T" : OkCarte = True
                        End Select
                    Case "P" : OkCarte = (SuiteDepArr(1) Or Depart.Valeur = Arrivee.Valeur + 1 And Arrivee.Couleur = "V") And TestArrPile()
                End Select
            Case 20
                Select Case Arrivee.Genre
                    Case "C" : Select Case Depart.Genre
                            ' Ordinary empty columns take only a 13, and TestColonne("A") must be
                            ' positive.
                            Case "C" : If Arrivee.NumCol <> 0 Then
                                    OkCarte = (SuiteInverseDepArr() Or NbCartesColonnes(Arrivee.NumCol) = 0 And Depart.Valeur = 13) And TestColonne("A") > 0
                                Else
                                    ' Column 0 takes a card only when Tas 1 and column 0 are both
                                    ' empty and TestColonne("A") is positive.
                                    OkCarte = NbCartesTas(1) = 0 And NbCartesColonnes(0) = 0 And TestColonne("A") > 0
                                End If
                            Case "T" : OkCarte = True
                        End Select
                    Case "P" : OkCarte = (SuiteDepArr(1) Or Depart.Valeur = Arrivee.Valeur + 1 And Arrivee.Couleur = "V") And TestArrPile()
                End Select
            Case 21, 22
                Select Case Arrivee.Genre
                    ' Any card may go to an empty column. A Tas can still be reached only by a Tas
                    ' 1 click, as in variant 3.
                    Case "C" : OkCarte = SuiteInverseDepArr() Or NbCartesColonnes(Arrivee.NumCol) = 0
                    Case "P" : OkCarte = (SuiteDepArr(1) Or Depart.Valeur = Arrivee.Valeur + 1 And Arrivee.Couleur = "V") And TestArrPile()
                    Case "T" : OkCarte = Depart.Genre = "T" And Depart.NumCol = 1 And (NbCartesTas(Arrivee.NumCol) = 0 Or Depart.NumCol = 1)
                End Select
            Case 23
                Select Case Arrivee.Genre
                    ' Columns build down in the same Couleur, where variant 11 uses
                    ' SuiteInverseDepArr.
                    Case "C" : OkCarte = NbCartesColonnes(Arrivee.NumCol) = 0 Or Depart.Valeur = Arrivee.Valeur - 1 And Arrivee.Couleur = Depart.Couleur
                    Case "P" : OkCarte = SuiteDepArr(1) Or Depart.Valeur = 1 And Arrivee.Couleur = "V"
                    Case "T" : OkCarte = NbCartesTas(Arrivee.NumCol) = 0 Or Depart.Genre = "T" And Depart.NumCol = 1
                End Select
            Case 25
                Select Case Arrivee.Genre
                    ' A column takes a value one below regardless of Couleur, or any card on a "V"
                    ' place. A pile takes only a column's last card, one above the top and in the
                    ' same Couleur.
                    Case "C" : OkCarte = Depart.Valeur = Arrivee.Valeur - 1 Or Arrivee.Couleur = "V"
                    Case "P" : OkCarte = Depart.NumLig = NbCartesColonnes(Depart.NumCol) And Depart.Valeur = Arrivee.Valeur + 1 And Arrivee.Couleur = Depart.Couleur
                End Select
            Case 26 To 28
                Select Case Arrivee.Genre
                    Case "C" : Select Case Depart.Genre
                            ' A column takes a value one below or an empty place, with
                            ' TestColonne("N") positive. A pile takes a 13 only when
                            ' TestColonne("C") returns 13.
                            Case "C" : OkCarte = (Depart.Valeur = Arrivee.Valeur - 1 Or NbCartesColonnes(Arrivee.NumCol) = 0) And TestColonne("N") > 0
                            Case "T" : OkCarte = True
                        End Select
                    Case "P" : OkCarte = Depart.Valeur = 13 And TestColonne("C") = 13
                End Select
            Case 29
                Select Case Arrivee.Genre
                    Case "C" : Select Case Depart.Genre
                            ' A column takes the same Couleur one below, or a 13 on a "V" place,
                            ' and never the source column. Variant 32 uses the same rule.
                            Case "C" : OkCarte = (Depart.Valeur = Arrivee.Valeur - 1 And Depart.Couleur = Arrivee.Couleur Or Depart.Valeur = 13 And Arrivee.Couleur = "V") And (Depart.NumCol <> Arrivee.NumCol)
                            Case "T" : OkCarte = True
                        End Select
                    Case "P" : OkCarte = Depart.Valeur = 13 And TestColonne("C") = 13
                End Select
            Case 30
                Select Case Arrivee.Genre
                    Case "C" : Select Case Depart.Genre
                            ' From a column the move must also pass TestColonne("C") > 0. From a
                            ' Tas that test is dropped, and the rest is the same.
                            Case "C" : OkCarte = (Depart.Valeur = Arrivee.Valeur - 1 And Depart.Couleur = Arrivee.Couleur And TestColonne("C") > 0) Or (NbCartesColonnes(Arrivee.NumCol) = 0 And Depart.Valeur = 13)
                            Case "T" : OkCarte = (Depart.Valeur = Arrivee.Valeur - 1 And Depart.Couleur = Arrivee.Couleur) Or (NbCartesColonnes(Arrivee.NumCol) = 0 And Depart.Valeur = 13)
                        End Select
                    Case "P" : OkCarte = SuiteDepArr(1) Or Depart.Valeur = 1 And Arrivee.Couleur = "V"
                    ' A Tas accepts only while it is empty, and only the last card of the Depart
                    ' column.
                    Case "T" : OkCarte = (NbCartesTas(Arrivee.NumCol) = 0) And (Depart.NumLig = NbCartesColonnes(Depart.NumCol))
                End Select
            Case 31
                Select Case Arrivee.Genre
                    ' Pile 1 takes one above or one below, with wrap both ways, so a 13 may follow
                    ' a 1 and a 1 may follow a 13. Any card from a Tas is accepted.
                    Case "P" : OkCarte = (Depart.Valeur = Arrivee.Valeur + 1 Or Depart.Valeur = Arrivee.Valeur - 1) Or Depart.Genre = "T" Or (Depart.Valeur = 13 And Arrivee.Valeur = 1) Or (Depart.Valeur = 1 And Arrivee.Valeur = 13)
                    ' Only Tas 2 may take a card, and only while it is empty.
                    Case "T" : OkCarte = NbCartesTas(Arrivee.NumCol) = 0 And Arrivee.NumCol = 2
                End Select
            Case 32
                Select Case Arrivee.Genre
                    Case "C" : Select Case Depart.Genre
                            Case "C" : OkCarte = (Depart.Valeur = Arrivee.Valeur - 1 And Depart.Couleur = Arrivee.Couleur Or Depart.Valeur = 13 And Arrivee.Couleur = "V") And (Depart.NumCol <> Arrivee.NumCol)
                            Case "T" : OkCarte = True
                        End Select
                    Case "P" : OkCarte = Depart.Valeur = 13 And TestColonne("C") = 13
                End Select
            Case 33
                Select Case Arrivee.Genre
                    Case "C" : Select Case Depart.Genre
                            ' A column takes any value one below whatever its Couleur, or a "V"
                            ' place, never the source column, and TestColonne("N") must be
                            ' positive.
                            Case "C" : OkCarte = (Depart.Valeur = Arrivee.Valeur - 1 Or Arrivee.Couleur = "V") And (Depart.NumCol <> Arrivee.NumCol) And TestColonne("N") > 0
                            Case "T" : OkCarte = True
                        End Select
                    Case "P" : OkCarte = Depart.Valeur = 13 And TestColonne("C") = 13
                End Select
            Case 34
                Select Case Arrivee.Genre
                    ' Piles build up by one with no other condition. No other Genre has a rule, so
                    ' moves to columns or Tas are refused.
                    Case "P" : OkCarte = Depart.Valeur = Arrivee.Valeur + 1
                End Select
            Case 35
                Select Case Arrivee.Genre
                    ' Piles climb by one, with 13 wrapping to 1, and the Couleur must differ from
                    ' the pile's top card. Any empty Tas accepts a card.
                    Case "P" : OkCarte = (Depart.Valeur = Arrivee.Valeur + 1 Or Depart.Valeur = 1 And Arrivee.Valeur = 13) And Depart.Couleur <> Arrivee.Couleur
                    Case "T" : OkCarte = NbCartesTas(Arrivee.NumCol) = 0
                End Select
            Case 36
                Select Case Arrivee.Genre
                    ' Columns take cards only from Tas 1. Piles climb by one, whatever the
                    ' Couleur.
                    Case "C" : OkCarte = Depart.Genre = "T" And Depart.NumCol = 1
                    Case "P" : OkCarte = Depart.Valeur = Arrivee.Valeur + 1
                End Select
            Case 37
                ' This branch switches on Depart.Genre, not Arrivee.Genre. A Tas click is always
                ' allowed, and a column card needs an equal value, a column target and
                ' TestVoisinage true for the two column numbers.
                Select Case Depart.Genre
                    Case "C" : OkCarte = Depart.Valeur = Arrivee.Valeur And Depart.Genre = Arrivee.Genre And TestVoisinage(Depart.NumCol, Arrivee.NumCol)
                    Case "T" : OkCarte = True
                End Select
        End Select


    End Function

    ''' <summary>
    ''' Looks for a destination for Depart and writes it into Arrivee. Each variant tries its kinds
    ''' of place in a fixed order and stops at the first fit. Column scans run from left to right
    ''' and stop at the first match, so the lower-numbered column wins.
    ''' </summary>
    Public Sub CherchePlace()
        Dim OkArr As Boolean
        Dim J As Integer

        ' Genre is set to "V" first, so it stays "V" when no branch assigns a place.
        Arrivee.Genre = "V"

        Select Case NumReuss
            Case 1
                ' CherchePile is tried first, and the column scan runs only if it found nothing.
                OkArr = CherchePile(False)
                J = 0
                ' Each scan loop exits on its first hit, so InitCibleColonne runs once, with the
                ' matching J. An empty column counts as a hit for any card here.
                Do While OkArr = False And J < NbColonnes
                    J = J + 1
                    If NbCartesColonnes(J) = 0 Then
                        OkArr = True
                    Else
                        If Depart.Couleur = CartesColonnes(J, NbCartesColonnes(J)).Couleur And Depart.Valeur = CartesColonnes(J, NbCartesColonnes(J)).Valeur - 1 Then
                            OkArr = True
                        End If
                    End If
                    If OkArr = True Then
                        InitCibleColonne(Arrivee, J, NbCartesColonnes(J))
                    End If
                Loop
                ' ChercheTas receives the current result, and its return value replaces it.
                OkArr = ChercheTas(OkArr)
                ' This reads as (nothing found And Tas 2 empty) Or (Depart is Tas 1). A card taken
                ' from Tas 1 is therefore always sent to Tas 2, replacing any pile or column
                ' target found above.
                If OkArr = False And NbCartesTas(2) = 0 Or Depart.Genre = "T" And Depart.NumCol = 1 Then
                    OkArr = True
                    Arrivee.Genre = "T"
                    Arrivee.NumCol = 2
                    Arrivee.NumLig = 0
                End If
            Case 2, 18
                OkArr = False
                J = 0
                Do While OkArr = False And J < NbColonnes
                    J = J + 1
                    ' The partner is the top card of another non-empty column with the same value.
                    ' The source column is skipped.
                    If NbCartesColonnes(J) > 0 And J <> Depart.NumCol Then
                        If Depart.Valeur = CartesColonnes(J, NbCartesColonnes(J)).Valeur Then
                            OkArr = True
                        End If
                    End If
                    If OkArr = True Then
                        InitCibleColonne(Arrivee, J, NbCartesColonnes(J))
                    End If
                Loop
            Case 3, 4, 24
                OkArr = CherchePile(False)
                J = 0
                Do While OkArr = False And J < NbColonnes
                    J = J + 1
                    ' An empty column accepts only a 13. An occupied one needs TestInverse on the
                    ' two Couleurs and a top value one higher.
                    If NbCartesColonnes(J) = 0 And Depart.Valeur = 13 Then
                        OkArr = True
                    Else
                        If NbCartesColonnes(J) > 0 Then
                            If TestInverse(Depart.Couleur, CartesColonnes(J, NbCartesColonnes(J)).Couleur) And Depart.Valeur = CartesColonnes(J, NbCartesColonnes(J)).Valeur - 1 Then
                                OkArr = True
                            End If
                        End If
                    End If
                    If OkArr Then
                        InitCibleColonne(Arrivee, J, NbCartesColonnes(J))
                    End If
                Loop
                OkArr = ChercheTas(OkArr)
                ' This is the same Tas 2 fallback as variant 1.
                If OkArr = False And NbCartesTas(2) = 0 Or Depart.Genre = "T" And Depart.NumCol = 1 Then
                    OkArr = True
                    Arrivee.Genre = "T"
                    Arrivee.NumCol = 2
                    Arrivee.NumLig = 0
                End If
            Case 5
                Select Case Depart.Genre
                    ' A Tas card gets only Genre "C", and Arrivee's other fields are left
                    ' unchanged.
                    Case "T" : Arrivee.Genre = "C"
                    Case "C"
                        OkArr = False
                        J = 0
                        ' The first choice is this: if any column's top card has Depart's Couleur
                        ' and a higher value, the card goes to pile 1 with NumLig 255, the
                        ' combination OkCarte case 5 accepts. For example, a 4 with a 9 of the
                        ' same Couleur on top of column 2 is sent to the pile.
                        Do While OkArr = False And J < NbColonnes
                            J = J + 1
                            If NbCartesColonnes(J) > 0 Then
                                If Depart.Couleur = CartesColonnes(J, NbCartesColonnes(J)).Couleur And Depart.Valeur < CartesColonnes(J, NbCartesColonnes(J)).Valeur Then
                                    OkArr = True
                                End If
                            End If
                            If OkArr Then
                                Arrivee.Genre = "P"
                                Arrivee.NumCol = 1
                                Arrivee.NumLig = 255
                            End If
                        Loop
                        J = 0
                        ' Otherwise the first empty column is chosen. Arrivee copies Couleur and
                        ' Marque from Depart, with Valeur one higher, so OkCarte case 5's test
                        ' (same Couleur, Depart lower) passes for that place.
                        Do While OkArr = False And J < NbColonnes
                            J = J + 1
                            OkArr = (NbCartesColonnes(J) = 0)
                            If OkArr = True Then
                                Arrivee.Couleur = Depart.Couleur
                                Arrivee.Valeur = Depart.Valeur + 1
                                Arrivee.Marque = Depart.Marque
                                Arrivee.Genre = "C"
                                Arrivee.NumCol = J
                            End If
                        Loop
                End Select
            Case 6
                ' This reads the top of pile 1 directly, as (from a Tas) Or (pile top not 13 And
                ' Depart one above or below it), so a 13 on pile 1 blocks all but Tas cards.
                ' Arrivee.Valeur = Depart.Valeur - 1 makes OkCarte case 6's one-above test true.
                If Depart.Genre = "T" Or CartesPiles(1, NbCartesPiles(1)).Valeur <> 13 And (Depart.Valeur = CartesPiles(1, NbCartesPiles(1)).Valeur + 1 Or Depart.Valeur = CartesPiles(1, NbCartesPiles(1)).Valeur - 1) Then
                    Arrivee.Genre = "P"
                    Arrivee.Valeur = Depart.Valeur - 1
                    Arrivee.NumCol = 1
                    Arrivee.NumLig = 0
                End If
            Case 7
                OkArr = CherchePile(False)
                J = 0
                Do While OkArr = False And J < NbColonnes
                    J = J + 1
                    If NbCartesColonnes(J) = 0 Then
                        OkArr = True
                    Else
                        If NbCartesColonnes(J) > 0 Then
                            Dim ValeurTemp As Integer
                            ' A column topped by a 1 is treated as 14, so a 13 passing TestInverse
                            ' can go on it. A top of 1 gives ValeurTemp 14, and a Depart of 13
                            ' matches.
                            If CartesColonnes(J, NbCartesColonnes(J)).Valeur = 1 Then
                                ValeurTemp = 14
                            Else
                                ValeurTemp = CartesColonnes(J, NbCartesColonnes(J)).Valeur
                            End If
                            If TestInverse(Depart.Couleur, CartesColonnes(J, NbCartesColonnes(J)).Couleur) And Depart.Valeur = ValeurTemp - 1 Then
                                OkArr = True
                            End If
                        End If
                    End If
                    If OkArr = True Then
                        InitCibleColonne(Arrivee, J, NbCartesColonnes(J))
                    End If
                Loop
                ' Tas targets are sought only for cards that come from a Tas.
                If Depart.Genre = "T" Then
                    OkArr = ChercheTas(OkArr)
                    ' Within this block Depart is a Tas, so Depart.NumCol = 1 alone sends every
                    ' Tas 1 card to Tas 2.
                    If OkArr = False And NbCartesTas(2) = 0 Or Depart.NumCol = 1 Then
                        OkArr = True
                        Arrivee.Genre = "T"
                        Arrivee.NumCol = 2
                        Arrivee.NumLig = 0
                    End If
                End If
            Case 8, 9
                Select Case Depart.Genre
                    Case "T"
                        Arrivee.Genre = "C"
                    Case "C"
                        ' A 13 goes to the first empty pile only when TestColonne("C") returns 13.
                        ' Other cards look for an empty column, or one whose top has the same
                        ' Couleur and is one higher.
                        If Depart.Valeur = 13 And TestColonne("C") = 13 Then
                            J = 0
                            ' OkArr is False from its declaration, and these loops rely on that
                            ' starting value.
                            Do While OkArr = False And J < NbPiles
                                J = J + 1
                                If NbCartesPiles(J) = 0 Then
                                    OkArr = True
                                End If
                            Loop
                            If OkArr Then
                                Arrivee.Genre = "P"
                                Arrivee.NumCol = J
                            End If
                        Else
                            J = 0
                            Do While OkArr = False And J < NbColonnes
                                J = J + 1
                                If NbCartesColonnes(J) = 0 Then
                                    OkArr = True
                                Else
                                    If Depart.Couleur = CartesColonnes(J, NbCartesColonnes(J)).Couleur And Depart.Valeur = CartesColonnes(J, NbCartesColonnes(J)).Valeur - 1 Then
                                        OkArr = True
                                    End If
                                End If
                                If OkArr = True Then
                                    InitCibleColonne(Arrivee, J, NbCartesColonnes(J))
                                End If
                            Loop
                        End If
                End Select
            Case 10
                Select Case Depart.Genre
                    Case "T"
                        Arrivee.Genre = "C"
                    Case "C"
                        OkArr = False
                        ' J starts at 1 and is raised before use, so the pile scan begins at pile
                        ' 2 and pile 1 is never a pairing target. Only values under 11 pair, and a
                        ' pile match wins over a column match.
                        J = 1
                        Do While OkArr = False And J < NbPiles
                            J = J + 1
                            If NbCartesPiles(J) > 0 Then
                                If Depart.Valeur = CartesPiles(J, NbCartesPiles(J)).Valeur And Depart.Valeur < 11 Then
                                    OkArr = True
                                End If
                            End If
                            If OkArr = True Then
                                InitCiblePile(Arrivee, J, NbCartesPiles(J))
                            End If
                        Loop
                        J = 0
                        Do While OkArr = False And J < NbColonnes
                            J = J + 1
                            If NbCartesColonnes(J) > 0 And J <> Depart.NumCol Then
                                If Depart.Valeur = CartesColonnes(J, NbCartesColonnes(J)).Valeur And Depart.Valeur < 11 Then
                                    OkArr = True
                                End If
                            End If
                            If OkArr = True Then
                                InitCibleColonne(Arrivee, J, NbCartesColonnes(J))
                            End If
                        Loop
                    Case "P"
                        ' A card from pile 1 gets no target. Cards from other piles search piles 2
                        ' and up, skipping their own, and then the columns.
                        If Depart.NumCol > 1 Then
                            OkArr = False
                            J = 1
                            Do While OkArr = False And J < NbPiles
                                J = J + 1
                                If NbCartesPiles(J) > 0 And J <> Depart.NumCol Then
                                    If Depart.Valeur = CartesPiles(J, NbCartesPiles(J)).Valeur And Depart.Valeur < 11 Then
                                        OkArr = True
                                    End If
                                End If
                                If OkArr = True Then
                                    InitCiblePile(Arrivee, J, NbCartesPiles(J))
                                End If
                            Loop
                            J = 0
                            Do While OkArr = False And J < NbColonnes
                                J = J + 1
                                If NbCartesColonnes(J) > 0 And J <> Depart.NumCol Then
                                    If Depart.Valeur = CartesColonnes(J, NbCartesColonnes(J)).Valeur And Depart.Valeur < 11 Then
                                        OkArr = True
                                    End If
                                End If
                                If OkArr = True Then
                                    InitCibleColonne(Arrivee, J, NbCartesColonnes(J))
                                End If
                            Loop
                        End If
                End Select
            Case 11
                ' CherchePile is tried first. Then comes the first empty column, or one whose top
                ' passes TestInverse and is one higher, and then ChercheTas.
                OkArr = CherchePile(False)
                J = 0
                Do While OkArr = False And J < NbColonnes
                    J = J + 1
                    If NbCartesColonnes(J) = 0 Then
                        OkArr = True
                    Else
                        If TestInverse(Depart.Couleur, CartesColonnes(J, NbCartesColonnes(J)).Couleur) And Depart.Valeur = CartesColonnes(J, NbCartesColonnes(J)).Valeur - 1 Then
                            OkArr = True
                        End If
                    End If
                    If OkArr Then
                        InitCibleColonne(Arrivee, J, NbCartesColonnes(J))
                    End If
                Loop
                OkArr = ChercheTas(OkArr)
            Case 12
                Select Case Depart.Genre
                    ' A Tas card is sent to the columns only when it comes from Tas 1.
                    Case "T" : If Depart.NumCol = 1 Then
                            Arrivee.Genre = "C"
                        End If
                    ' A 13 goes to an empty pile when TestColonne("N") returns 13. Otherwise the
                    ' target is an empty column, or any column whose top is one higher, whatever
                    ' the Couleur.
                    Case "C" : If Depart.Valeur = 13 And TestColonne("N") = 13 Then
                            J = 0
                            Do While OkArr = False And J < NbPiles
                                J = J + 1
                                If NbCartesPiles(J) = 0 Then
                                    OkArr = True
                                End If
                            Loop
                            If OkArr Then
                                Arrivee.Genre = "P"
                                Arrivee.NumCol = J
                            End If
                        Else
                            J = 0
                            Do While OkArr = False And J < NbColonnes
                                J = J + 1
                                If NbCartesColonnes(J) = 0 Then
                                    OkArr = True
                                Else
                                    If Depart.Valeur = CartesColonnes(J, NbCartesColonnes(J)).Valeur - 1 Then
                                        OkArr = True
                                    End If
                                End If
                                If OkArr = True Then
                                    InitCibleColonne(Arrivee, J, NbCartesColonnes(J))
                                End If
                            Loop
                        End If
                End Select
            Case 13
                J = 0
                ' This looks for a pile with fewer than 13 cards whose top is one below Depart, or
                ' a 13 under a 1. Arrivee.Valeur = Depart.Valeur - 1 satisfies OkCarte's one-above
                ' test even for a 1, whose target value becomes 0.
                Do While OkArr = False And J < NbPiles
                    J = J + 1
                    If NbCartesPiles(J) <> 13 And (Depart.Valeur = CartesPiles(J, NbCartesPiles(J)).Valeur + 1 Or Depart.Valeur = 1 And CartesPiles(J, NbCartesPiles(J)).Valeur = 13) Then
                        Arrivee.Genre = "P"
                        Arrivee.Valeur = Depart.Valeur - 1
                        Arrivee.NumCol = J
                        Arrivee.NumLig = 0
                        OkArr = True
                    End If
                Loop
                OkArr = ChercheTas(OkArr)
            Case 14
                J = 0
                ' Piles come first: a 1 goes to an empty pile, otherwise the target is a pile
                ' topped by the same Couleur one lower.
                Do While OkArr = False And J < NbPiles
                    J = J + 1
                    If NbCartesPiles(J) = 0 And Depart.Valeur = 1 Then
                        InitPileArrivee(J)
                        OkArr = True
                    Else
                        ' The empty If branch skips empty piles for cards other than 1, so the
                        ' ElseIf never reads the top of an empty pile.
                        If NbCartesPiles(J) = 0 Then
                        ElseIf Depart.Valeur = CartesPiles(J, NbCartesPiles(J)).Valeur + 1 And Depart.Couleur = CartesPiles(J, NbCartesPiles(J)).Couleur Then
                            InitPileArrivee(J)
                            OkArr = True
                        End If
                    End If
                Loop
                ' Then come the columns: any empty one, or one with the same Couleur that is one
                ' higher. ChercheTas comes last.
                J = 0
                Do While OkArr = False And J < NbColonnes
                    J = J + 1
                    If NbCartesColonnes(J) = 0 Then
                        OkArr = True
                    Else
                        If Depart.Couleur = CartesColonnes(J, NbCartesColonnes(J)).Couleur And Depart.Valeur = CartesColonnes(J, NbCartesColonnes(J)).Valeur - 1 Then
                            OkArr = True
                        End If
                    End If
                    If OkArr = True Then
                        InitCibleColonne(Arrivee, J, NbCartesColonnes(J))
                    End If
                Loop
                OkArr = ChercheTas(OkArr)
            Case 15
                Select Case Depart.Genre
                    Case "T" : Arrivee.Genre = "C"
                    Case "C"
                        OkArr = CherchePile(False)
                        J = 0
                        Do While OkArr = False And J < NbColonnes
                            J = J + 1
                            If NbCartesColonnes(J) = 0 Then
                                OkArr = True
                            Else
                                If TestInverse(Depart.Couleur, CartesColonnes(J, NbCartesColonnes(J)).Couleur) And Depart.Valeur = CartesColonnes(J, NbCartesColonnes(J)).Valeur - 1 Then
                                    OkArr = True
                                End If
                            End If
                            If OkArr Then
                                InitCibleColonne(Arrivee, J, NbCartesColonnes(J))
                            End If
                        Loop
                End Select
            Case 16
                J = 0
                Do While OkArr = False And J < NbPiles
                    J = J + 1
                    If NbCartesPiles(J) = 0 And Depart.Valeur = 1 Then
                        InitPileArrivee(J)
                        OkArr = True
                    Else
                        If NbCartesPiles(J) = 0 Then
                        ElseIf Depart.Valeur = CartesPiles(J, NbCartesPiles(J)).Valeur + 1 And Depart.Couleur = CartesPiles(J, NbCartesPiles(J)).Couleur Then
                            InitPileArrivee(J)
                            OkArr = True
                        End If
                    End If
                Loop
                ' Unlike variant 14, an empty column takes only a 13 here. The empty If branch
                ' keeps other cards from reading an empty column's top.
                J = 0
                Do While OkArr = False And J < NbColonnes
                    J = J + 1
                    If NbCartesColonnes(J) = 0 And Depart.Valeur = 13 Then
                        OkArr = True
                    Else
                        If NbCartesColonnes(J) = 0 Then
                        ElseIf Depart.Couleur = CartesColonnes(J, NbCartesColonnes(J)).Couleur And Depart.Valeur = CartesColonnes(J, NbCartesColonnes(J)).Valeur - 1 Then
                            OkArr = True
                        End If
                    End If
                    If OkArr = True Then
                        InitCibleColonne(Arrivee, J, NbCartesColonnes(J))
                    End If
                Loop
                OkArr = ChercheTas(OkArr)
            Case 17
                J = 0
                Do While OkArr = False And J < NbPiles
                    J = J + 1
                    ' Piles take only the last card of its column, matching OkCarte case 17.
                    ' Columns need TestInverse and a top one higher, or an empty column for a 13.
                    ' No Tas is searched.
                    If NbCartesPiles(J) = 0 And Depart.Valeur = 1 And Depart.NumLig = NbCartesColonnes(Depart.NumCol) Then
                        InitPileArrivee(J)
                        OkArr = True
                    Else
                        If NbCartesPiles(J) = 0 Then
                        ElseIf Depart.Valeur = CartesPiles(J, NbCartesPiles(J)).Valeur + 1 And Depart.Couleur = CartesPiles(J, NbCartesPiles(J)).Couleur And Depart.NumLig = NbCartesColonnes(Depart.NumCol) Then
                            InitPileArrivee(J)
                            OkArr = True
                        End If
                    End If
                Loop
                J = 0
                Do While OkArr = False And J < NbColonnes
                    J = J + 1
                    If NbCartesColonnes(J) = 0 And Depart.Valeur = 13 Then
                        OkArr = True
                    Else
                        If NbCartesColonnes(J) = 0 Then
                        ElseIf Depart.Valeur = CartesColonnes(J, NbCartesColonnes(J)).Valeur - 1 And TestInverse(Depart.Couleur, CartesColonnes(J, NbCartesColonnes(J)).Couleur) Then
                            OkArr = True
                        End If
                    End If
                    If OkArr = True Then
                        InitCibleColonne(Arrivee, J, NbCartesColonnes(J))
                    End If
                Loop
            Case 19
                Select Case Depart.Genre
                    Case "T" : Arrivee.Genre = "C"
                    Case "C"
                        OkArr = CherchePile(False)
                        J = 0
                        Do While OkArr = False And J < NbColonnes
                            J = J + 1
                            If NbCartesColonnes(J) = 0 Then
                                OkArr = True
                            Else
                                If TestInverse(Depart.Couleur, CartesColonnes(J, NbCartesColonnes(J)).Couleur) And Depart.Valeur = CartesColonnes(J, NbCartesColonnes(J)).Valeur - 1 Then
                                    OkArr = True
                                End If
                            End If
                            If OkArr Then
                                InitCibleColonne(Arrivee, J, NbCartesColonnes(J))
                            End If
                        Loop
                End Select
            Case 20
                Select Case Depart.Genre
                    Case "T" : Arrivee.Genre = "C"
                    Case "C"
                        OkArr = CherchePile(False)
                        J = 0
                        Do While OkArr = False And J < NbColonnes
                            J = J + 1
                            If NbCartesColonnes(J) = 0 Then
                                ' An empty column is a hit only for a 13. For other cards OkArr
                                ' stays False and the scan goes on.
                                OkArr = (Depart.Valeur = 13)
                            Else
                                If TestInverse(Depart.Couleur, CartesColonnes(J, NbCartesColonnes(J)).Couleur) And Depart.Valeur = CartesColonnes(J, NbCartesColonnes(J)).Valeur - 1 Then
                                    OkArr = True
                                End If
                            End If
                            If OkArr Then
                                InitCibleColonne(Arrivee, J, NbCartesColonnes(J))
                            End If
                        Loop
                End Select
            Case 21, 22
                OkArr = CherchePile(False)
                J = 0
                Do While OkArr = False And J < NbColonnes
                    J = J + 1
                    If NbCartesColonnes(J) = 0 Then
                        OkArr = True
                    Else
                        If NbCartesColonnes(J) > 0 Then
                            If TestInverse(Depart.Couleur, CartesColonnes(J, NbCartesColonnes(J)).Couleur) And Depart.Valeur = CartesColonnes(J, NbCartesColonnes(J)).Valeur - 1 Then
                                OkArr = True
                            End If
                        End If
                    End If
                    If OkArr = True Then
                        InitCibleColonne(Arrivee, J, NbCartesColonnes(J))
                    End If
                Loop
                OkArr = ChercheTas(OkArr)
                ' This is the same Tas 2 fallback as variant 1.
                If OkArr = False And NbCartesTas(2) = 0 Or Depart.Genre = "T" And Depart.NumCol = 1 Then
                    OkArr = True
                    Arrivee.Genre = "T"
                    Arrivee.NumCol = 2
                    Arrivee.NumLig = 0
                End If
            Case 23
                OkArr = CherchePile(False)
                J = 0
                Do While OkArr = False And J < NbColonnes
                    J = J + 1
                    If NbCartesColonnes(J) = 0 Then
                        OkArr = True
                    Else
                        ' Columns need the same Couleur here, where variant 11 uses TestInverse.
                        If Depart.Couleur = CartesColonnes(J, NbCartesColonnes(J)).Couleur And Depart.Valeur = CartesColonnes(J, NbCartesColonnes(J)).Valeur - 1 Then
                            OkArr = True
                        End If
                    End If
                    If OkArr Then
                        InitCibleColonne(Arrivee, J, NbCartesColonnes(J))
                    End If
                Loop
                OkArr = ChercheTas(OkArr)
            Case 25
                J = 0
                Do While OkArr = False And J < NbPiles
                    J = J + 1
                    ' Piles take only the last card of its column, as in variant 17. An empty
                    ' column takes any card, and an occupied one needs the same Couleur and a top
                    ' one higher.
                    If NbCartesPiles(J) = 0 And Depart.Valeur = 1 And Depart.NumLig = NbCartesColonnes(Depart.NumCol) Then
                        InitPileArrivee(J)
                        OkArr = True
                    Else
                        If NbCartesPiles(J) = 0 Then
                        ElseIf Depart.Valeur = CartesPiles(J, NbCartesPiles(J)).Valeur + 1 And Depart.Couleur = CartesPiles(J, NbCartesPiles(J)).Couleur And Depart.NumLig = NbCartesColonnes(Depart.NumCol) Then
                            InitPileArrivee(J)
                            OkArr = True
                        End If
                    End If
                Loop
                J = 0
                Do While OkArr = False And J < NbColonnes
                    J = J + 1
                    If NbCartesColonnes(J) = 0 Then
                        OkArr = True
                    Else
                        If NbCartesColonnes(J) = 0 Then
                        Else
                            If Depart.Valeur = CartesColonnes(J, NbCartesColonnes(J)).Valeur - 1 And Depart.Couleur = CartesColonnes(J, NbCartesColonnes(J)).Couleur Then
                                OkArr = True
                            End If
                        End If
                    End If
                    If OkArr = True Then
                        InitCibleColonne(Arrivee, J, NbCartesColonnes(J))
                    End If
                Loop
            Case 26 To 28
                Select Case Depart.Genre
                    Case "T" : Arrivee.Genre = "C"
                    Case "C"
                        ' A 13 goes to the first empty pile when TestColonne("C") returns 13.
                        ' Otherwise the target is an empty column, or one with the same Couleur
                        ' that is one higher.
                        If Depart.Valeur = 13 And TestColonne("C") = 13 Then
                            J = 0
                            Do While OkArr = False And J < NbPiles
                                J = J + 1
                                If NbCartesPiles(J) = 0 Then
                                    OkArr = True
                                End If
                            Loop
                            If OkArr Then
                                Arrivee.Genre = "P"
                                Arrivee.NumCol = J
                            End If
                        Else
                            J = 0
                            Do While OkArr = False And J < NbColonnes
                                J = J + 1
                                If NbCartesColonnes(J) = 0 Then
                                    OkArr = True
                                Else
                                    If Depart.Couleur = CartesColonnes(J, NbCartesColonnes(J)).Couleur And Depart.Valeur = CartesColonnes(J, NbCartesColonnes(J)).Valeur - 1 Then
                                        OkArr = True
                                    End If
                                End If
                                If OkArr = True Then
                                    InitCibleColonne(Arrivee, J, NbCartesColonnes(J))
                                End If
                            Loop
                        End If
                End Select
            Case 29
                Select Case Depart.Genre
                    Case "T" : Arrivee.Genre = "C"
                    Case "C"
                        If Depart.Valeur = 13 And TestColonne("C") = 13 Then
                            J = 0
                            Do While OkArr = False And J < NbPiles
                                J = J + 1
                                If NbCartesPiles(J) = 0 Then
                                    OkArr = True
                                End If
                            Loop
                            If OkArr Then
                                Arrivee.Genre = "P"
                                Arrivee.NumCol = J
                            End If
                        Else
                            J = 0
                            Do While OkArr = False And J < NbColonnes
                                J = J + 1
                                ' Empty columns are a hit only for a 13. The empty Else body skips
                                ' them for other cards before any top card is read.
                                If NbCartesColonnes(J) = 0 And Depart.Valeur = 13 Then
                                    OkArr = True
                                Else
                                    If NbCartesColonnes(J) = 0 Then
                                    Else
                                        If Depart.Valeur = CartesColonnes(J, NbCartesColonnes(J)).Valeur - 1 And Depart.Couleur = CartesColonnes(J, NbCartesColonnes(J)).Couleur Then
                                            OkArr = True
                                        End If
                                    End If
                                End If
                                If OkArr Then
                                    InitCibleColonne(Arrivee, J, NbCartesColonnes(J))
                                End If
                            Loop
                        End If
                End Select
            Case 30
                OkArr = CherchePile(False)
                J = 0
                Do While OkArr = False And J < NbColonnes
                    J = J + 1
                    ' This reads as (same Couleur And one higher) Or (empty And 13).
                    If Depart.Couleur = CartesColonnes(J, NbCartesColonnes(J)).Couleur And Depart.Valeur = CartesColonnes(J, NbCartesColonnes(J)).Valeur - 1 _
                    Or NbCartesColonnes(J) = 0 And Depart.Valeur = 13 Then
                        OkArr = True
                    End If
                    If OkArr Then
                        InitCibleColonne(Arrivee, J, NbCartesColonnes(J))
                    End If
                Loop
                OkArr = ChercheTas(OkArr)
            Case 31
                ' This uses the same pile 1 test as OkCarte case 31, wrap both ways included.
                ' Setting Arrivee.Valeur to Depart.Valeur - 1 then makes OkCarte's one-above test
                ' hold.
                If Depart.Genre = "T" Or Depart.Valeur = CartesPiles(1, NbCartesPiles(1)).Valeur + 1 Or Depart.Valeur = CartesPiles(1, NbCartesPiles(1)).Valeur - 1 _
                Or Depart.Valeur = 13 And CartesPiles(1, NbCartesPiles(1)).Valeur = 1 Or Depart.Valeur = 1 And CartesPiles(1, NbCartesPiles(1)).Valeur = 13 Then
                    Arrivee.Genre = "P"
                    Arrivee.Valeur = Depart.Valeur - 1
                    Arrivee.NumCol = 1
                    Arrivee.NumLig = 0
                End If
            Case 32
                Select Case Depart.Genre
                    Case "T" : Arrivee.Genre = "C"
                    Case "C"
                        If Depart.Valeur = 13 And TestColonne("C") = 13 Then
                            J = 0
                            Do While OkArr = False And J < NbPiles
                                J = J + 1
                                If NbCartesPiles(J) = 0 Then
                                    OkArr = True
                                End If
                            Loop
                            If OkArr Then
                                Arrivee.Genre = "P"
                                Arrivee.NumCol = J
                            End If
                        Else
                            J = 0
                            Do While OkArr = False And J < NbColonnes
                                J = J + 1
                                If NbCartesColonnes(J) = 0 And Depart.Valeur = 13 Then
                                    OkArr = True
                                Else
                                    If NbCartesColonnes(J) = 0 Then
                                    Else
                                        If Depart.Valeur = CartesColonnes(J, NbCartesColonnes(J)).Valeur - 1 And Depart.Couleur = CartesColonnes(J, NbCartesColonnes(J)).Couleur Then
                                            OkArr = True
                                        End If
                                    End If
                                End If
                                If OkArr Then
                                    InitCibleColonne(Arrivee, J, NbCartesColonnes(J))
                                End If
                            Loop
                        End If
                End Select
            Case 33
                Select Case Depart.Genre
                    Case "T" : Arrivee.Genre = "C"
                    Case "C"
                        If Depart.Valeur = 13 And TestColonne("C") = 13 Then
                            J = 0
                            Do While OkArr = False And J < NbPiles
                                J = J + 1
                                If NbCartesPiles(J) = 0 Then
                                    OkArr = True
                                End If
                            Loop
                            If OkArr Then
                                Arrivee.Genre = "P"
                                Arrivee.NumCol = J
                            End If
                        Else
                            J = 0
                            Do While OkArr = False And J < NbColonnes
                                J = J + 1
                                ' Any empty column counts as a hit. Otherwise the column's top
                                ' must have the same Couleur and be one higher.
                                If NbCartesColonnes(J) = 0 Then
                                    OkArr = True
                                Else
                                    If Depart.Couleur = CartesColonnes(J, NbCartesColonnes(J)).Couleur And Depart.Valeur = CartesColonnes(J, NbCartesColonnes(J)).Valeur - 1 Then
                                        OkArr = True
                                    End If
                                End If
                                If OkArr = True Then
                                    InitCibleColonne(Arrivee, J, NbCartesColonnes(J))
                                End If
                            Loop
                        End If
                End Select
            Case 34
                ' Only CherchePile is tried, so columns and Tas are never proposed.
                OkArr = CherchePile(False)
            Case 35
                Select Case Depart.Genre
                    Case "T", "C"
                        J = 0
                        Dim DernCarPile As TypeCarte
                        ' DernCarPile copies the top card of pile J. A pile fits when Depart is
                        ' one above that card, or is a 1 on a 13, and differs in Couleur. Arrivee
                        ' takes the top card's Couleur and Valeur, so OkCarte case 35 re-checks
                        ' the same pair.
                        Do While OkArr = False And J < NbPiles
                            J = J + 1
                            DernCarPile = CartesPiles(J, NbCartesPiles(J))
                            If (Depart.Valeur = DernCarPile.Valeur + 1 Or Depart.Valeur = 1 And DernCarPile.Valeur = 13) And Depart.Couleur <> DernCarPile.Couleur Then
                                OkArr = True
                                Arrivee.Genre = "P"
                                Arrivee.Couleur = DernCarPile.Couleur
                                Arrivee.Valeur = DernCarPile.Valeur
                                Arrivee.NumCol = J
                                Arrivee.NumLig = 0
                            End If
                        Loop
                        ' Only when no pile fits is the first empty Tas taken, marked with Couleur
                        ' "V".
                        J = 0
                        Do While OkArr = False And J < NbTas
                            J = J + 1
                            If NbCartesTas(J) = 0 Then
                                OkArr = True
                                Arrivee.Genre = "T"
                                Arrivee.Couleur = "V"
                                Arrivee.NumCol = J
                                Arrivee.NumLig = 0
                            End If
                        Loop
                End Select
            Case 36
                Select Case Depart.Genre
                    Case "T", "C"
                        J = 0
                        Dim DernCarPile As TypeCarte
                        Do While OkArr = False And J < NbPiles
                            J = J + 1
                            DernCarPile = CartesPiles(J, NbCartesPiles(J))
                            ' Only piles are searched, for a value one above the top card,
                            ' whatever the Couleur.
                            If Depart.Valeur = DernCarPile.Valeur + 1 Then
                                OkArr = True
                                Arrivee.Genre = "P"
                                Arrivee.Couleur = DernCarPile.Couleur
                                Arrivee.Valeur = DernCarPile.Valeur
                                Arrivee.NumCol = J
                                Arrivee.NumLig = 0
                            End If
                        Loop
                End Select
            Case 37
                OkArr = False
                J = 0
                Do While OkArr = False And J < NbColonnes
                    J = J + 1
                    ' The partner must be a non-empty column other than the source, with an equal
                    ' value, and TestVoisinage must accept the two column numbers.
                    If NbCartesColonnes(J) > 0 And J <> Depart.NumCol And TestVoisinage(Depart.NumCol, J) Then
                        If Depart.Valeur = CartesColonnes(J, NbCartesColonnes(J)).Valeur Then
                            OkArr = True
                        End If
                    End If
                    If OkArr = True Then
                        InitCibleColonne(Arrivee, J, NbCartesColonnes(J))
                    End If
                Loop
        End Select
    End Sub

End Module
