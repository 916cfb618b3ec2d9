' The main menu form of a solitaire program: on load it reads a parameter file and a score file,
' restores saved settings through LitInit, builds one list row per solitaire and counts the
' available card backs and card sets by loading images until one fails. Clicks on the back image,
' the two face images, the number labels and the felt change the look at once. The back and
' card-set choices are saved immediately with EcritInit, while the other settings and the score
' file are written only when Quit is pressed. Initialisations must run before the click handlers,
' because it fills NbDos, NbTypeCartes and RepCartes, which those handlers cycle through.
Partial Friend Class FenPrincipal

    ''' <summary>
    ''' Starts True and is cleared only at the very end of Initialisations.
    ''' </summary>
    Private Init As Boolean = True

    Private Function AleaCoul() As String

        Dim Aleatoire As Single
        Dim CoulCarte As String

        CoulCarte = ""
        ' Rnd returns a value in [0,1), so this gives 1 to 4 with equal chance, e.g. Rnd 0.6 gives
        ' Int(2.4)+1 = 3 and the letter "C"; each of the four letter codes is passed as the card's
        ' first argument to AfficheCarte.
        Aleatoire = Int(4 * Rnd()) + 1
        If Aleatoire = 1 Then
            CoulCarte = "T"
        ElseIf Aleatoire = 2 Then
            CoulCarte = "K"
        ElseIf Aleatoire = 3 Then
            CoulCarte = "C"
        ElseIf Aleatoire = 4 Then
            CoulCarte = "P"
        End If

        AleaCoul = CoulCarte

    End Function

    ''' <summary>
    ''' Double-clicking a row in the list also starts play. The form is hidden rather than closed so
    ''' its state survives, and its Activated handler runs again when it is shown.
    ''' </summary>
    Private Sub BtnJouer_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BtnJouer.Click, LstReuss.DoubleClick

        FenTapis.Show()
        Me.Hide()


    End Sub

    Private Sub LstReuss_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LstReuss.Click

        ' The solitaire number is read from sub-item 1 of the clicked row rather than from the row
        ' index, so the selection stays correct whatever the current sort order is; the name comes
        ' from the message key "R" plus that number, e.g. "R5".
        NumReuss = CInt(LstReuss.SelectedItems(0).SubItems(1).Text)
        Nom = TxtMsg("R" & CStr(NumReuss))

    End Sub

    Private Sub BtnQuitter_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BtnQuitter.Click

        ' Flags are stored as "1" or "0", the same values Initialisations compares against on
        ' load.
        If ChkAnnulation.Checked Then
            EcritInit("Annulation", "1")
        Else
            EcritInit("Annulation", "0")
        End If

        If ChkCompteurs.Checked Then
            EcritInit("Compteurs", "1")
        Else
            EcritInit("Compteurs", "0")
        End If

        ' 1 and 2 are the numeric values of SortOrder.Ascending and Descending, which is what lets
        ' Initialisations cast the stored number straight back to Sorting.
        If LstReuss.Sorting = Windows.Forms.SortOrder.Ascending Then
            EcritInit("OrdreTri", "1")
        Else
            EcritInit("OrdreTri", "2")
        End If

        ' Colours are stored as OLE integers and turned back into colours with FromOle on load.
        EcritInit("CouleurNombre", CStr(System.Drawing.ColorTranslator.ToOle(LblNbr1.ForeColor)))
        EcritInit("Reussite", CStr(NumReuss))

        EcritInit("CleTri", CStr(CleTri))
        EcritInit("CouleurTapis", CStr(System.Drawing.ColorTranslator.ToOle(Tapis.BackColor)))

        Dim Msg As String
        Msg = ""

        ' Each record starts with a line break, so the file begins with an empty line and line i
        ' holds solitaire i, matching the loader that starts reading at index 1. A record is eight
        ' counters, each followed by "²", and then the solitaire's name, which the loader ignores.
        For iCpt2 As Integer = 1 To NbReussites
            Msg += vbCrLf
            For iCpt1 As Integer = 0 To 7
                Msg += ScoresReuss(iCpt1, iCpt2) & "²"
            Next
            Msg += TxtMsg("R" & CStr(iCpt2))
        Next iCpt2

        ' The file name has no folder, so it resolves against the current directory; False
        ' overwrites the previous file.
        My.Computer.FileSystem.WriteAllText(My.Application.Info.AssemblyName & ".sco", Msg, False)

        SauvegardeParametresIni()

        ' End terminates the whole application after the form closes.
        Me.Close()
        End

    End Sub

    Private Sub BtnRAZ_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BtnRAZ.Click


        ' Yes clears counters 0 to 3 for every solitaire, No clears them only for the selected one
        ' and Cancel changes nothing. Counters 4 to 7 are never touched, and the list is refreshed
        ' in every case.
        Select Case MsgBox(TxtMsg("EffStats"), MsgBoxStyle.YesNoCancel)

            Case MsgBoxResult.Yes
                For iCpt1 As Integer = 1 To NbReussites
                    ScoresReuss(0, iCpt1) = 0
                    ScoresReuss(1, iCpt1) = 0
                    ScoresReuss(2, iCpt1) = 0
                    ScoresReuss(3, iCpt1) = 0
                Next iCpt1
            Case MsgBoxResult.No
                ScoresReuss(0, NumReuss) = 0
                ScoresReuss(1, NumReuss) = 0
                ScoresReuss(2, NumReuss) = 0
                ScoresReuss(3, NumReuss) = 0
        End Select

        MajListeReuss()


    End Sub

    Private Sub BtnRegles_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BtnRegles.Click

        FenRegles.ShowDialog()

    End Sub

    ''' <summary>
    ''' Fires each time the form regains focus, including when it is shown again after a game.
    ''' </summary>
    Private Sub FenPrincipal_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated

        ActiveNumReussite()

    End Sub

    ''' <summary>
    ''' Label 1 shows the card-back number and labels 2 and 3 show the card-set number.
    ''' </summary>
    Private Sub AffNbr()

        LblNbr1.Text = CStr(NumDos)
        LblNbr2.Text = NumTypeCartes
        LblNbr3.Text = NumTypeCartes

    End Sub

    Private Sub FenPrincipal_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        InitialisationsDebutApplication()
        InitialisationsLibellesApplication()
        Initialisations()


        If LitInit("Démarrage") = "VersionDem" Then
            FenVersion.ShowDialog()
        End If


    End Sub

    ''' <summary>
    ''' Runs again after the version dialog closes, so it clears and rebuilds the list rather than
    ''' adding to it.
    ''' </summary>
    Private Sub Initialisations()

        'Initialisation du générateur de nombres aléatoires
        Randomize()

        Parametres = Split(My.Computer.FileSystem.ReadAllText(My.Application.Info.AssemblyName + ".prm"), vbCrLf)

        Dim ScoreReussitesStr() As String = Split(My.Computer.FileSystem.ReadAllText(My.Application.Info.AssemblyName + ".sco"), vbCrLf)
        Dim ChampsScore() As String

        For iCpt2 As Integer = 1 To NbReussites
            ' Element 0 of the split is the empty line before the first record. CInt throws if a
            ' field is not numeric.
            ChampsScore = Split(ScoreReussitesStr(iCpt2), "²")
            For iCpt1 As Integer = 0 To 7
                ScoresReuss(iCpt1, iCpt2) = CInt(ChampsScore(iCpt1))
            Next
        Next iCpt2

        RepDos = LitInit("RepDosCartes") + "\"

        ChkAnnulation.Checked = (LitInit("Annulation") = "1")
        ChkCompteurs.Checked = (LitInit("Compteurs") = "1")

        LblNbr1.ForeColor = System.Drawing.ColorTranslator.FromOle(CInt(LitInit("CouleurNombre")))
        LblNbr2.ForeColor = LblNbr1.ForeColor
        LblNbr3.ForeColor = LblNbr1.ForeColor

        NumReuss = CInt(LitInit("Reussite"))

        CleTri = CInt(LitInit("CleTri"))
        LstReuss.Sorting = CInt(LitInit("OrdreTri"))

        Tapis.BackColor = System.Drawing.ColorTranslator.FromOle(CInt(LitInit("CouleurTapis")))

        Nom = TxtMsg("R" & CStr(NumReuss))

        AffichageLabels()

        Dim NouvItem As System.Windows.Forms.ListViewItem

        'Remplir la zone d'affichage
        LstReuss.Items.Clear()

        ' Each row gets a placeholder text and eight "0" sub-items so that indices 1 to 8 exist
        ' before MajListeReuss writes to them.
        For i As Integer = 0 To NbReussites - 1
            NouvItem = LstReuss.Items.Add("*")
            NouvItem.SubItems.Insert(1, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, "0"))
            NouvItem.SubItems.Insert(2, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, "0"))
            NouvItem.SubItems.Insert(3, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, "0"))
            NouvItem.SubItems.Insert(4, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, "0"))
            NouvItem.SubItems.Insert(5, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, "0"))
            NouvItem.SubItems.Insert(6, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, "0"))
            NouvItem.SubItems.Insert(7, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, "0"))
            NouvItem.SubItems.Insert(8, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, "0"))
        Next i

        MajListeReuss()

        Dim FinDos As Boolean = True

        ' Tries back images D1, D2, … until AfficheCarte leaves ImgDos.Image as Nothing. If D1 to
        ' D3 load and D4 does not, NbDos ends at 3.
        NbDos = 0
        While FinDos
            AfficheCarte(ImgDos, "D", NbDos + 1)
            If IsNothing(ImgDos.Image) Then
                FinDos = False
            Else
                NbDos = NbDos + 1
            End If
        End While

        ' A saved back number above the count found is lowered to the last back available.
        NumDos = CInt(LitInit("NumDos"))
        If NumDos > NbDos Then NumDos = NbDos

        AfficheCarte(ImgDos, "D", NumDos)

        Dim FinType As Boolean = True
        ' Probes folders J1, J2, … by loading card C1 from each. Str puts a leading space before
        ' positive numbers, hence the Trim, e.g. "1" becomes " 2" and then "2".
        NumTypeCartes = "1"

        While FinType
            RepCartes = LitInit("RepCartes") + "\J" + NumTypeCartes + "\"
            AfficheCarte(ImgFace1, "C", 1)
            If IsNothing(ImgFace1.Image) Then
                FinType = False
            Else
                NumTypeCartes = Trim(Str(Val(NumTypeCartes) + 1))
            End If
        End While

        ' The loop stops on the first missing folder, so with J1 and J2 present it stops at "3"
        ' and the count is 2.
        NbTypeCartes = CInt(NumTypeCartes) - 1
        NumTypeCartes = LitInit("TypeCarte")
        If CInt(NumTypeCartes) > NbTypeCartes Then NumTypeCartes = CStr(NbTypeCartes)
        ' Rebuilt here because probing left RepCartes pointing at the missing folder.
        RepCartes = LitInit("RepCartes") + "\J" + NumTypeCartes + "\"

        AffImgType()

        AffNbr()

        Init = False

    End Sub


#Region "Modifier"
    Private Sub AffichageLabels()

        Text = NbReussites & " " & TxtMsg("Reussites")

        ChkAnnulation.Text = TxtMsg("Annul")
        ChkCompteurs.Text = TxtMsg("Compteurs")

        BtnRegles.Text = TxtMsg("Aide")
        BtnJouer.Text = TxtMsg("Jouer")
        BtnRAZ.Text = TxtMsg("Raz")

        ' Only the even-numbered column headers get text; the odd-numbered columns keep whatever
        ' header they already have.
        LstReuss.Columns(0).Text = TxtMsg("Reussites")
        LstReuss.Columns(2).Text = TxtMsg("Jouees")
        LstReuss.Columns(4).Text = TxtMsg("Gagnees")
        LstReuss.Columns(6).Text = TxtMsg("Cartes")
        LstReuss.Columns(8).Text = TxtMsg("Duree")

        ToolTip.SetToolTip(ChkAnnulation, TxtMsg("AutAnnul"))
        ToolTip.SetToolTip(ChkCompteurs, TxtMsg("AffNbrCartes"))
        ToolTip.SetToolTip(BtnRegles, TxtMsg("AffRegles"))
        ToolTip.SetToolTip(BtnRAZ, TxtMsg("RazStats"))
        ToolTip.SetToolTip(BtnQuitter, TxtMsg("Quitte"))
        ToolTip.SetToolTip(BtnJouer, TxtMsg("Start"))

        ToolTip.SetToolTip(ImgDos, TxtMsg("ChgDos"))
        ToolTip.SetToolTip(ImgFace1, TxtMsg("ChgType"))
        ToolTip.SetToolTip(ImgFace2, TxtMsg("ChgType"))
        ToolTip.SetToolTip(Tapis, TxtMsg("ChgTapis"))
        ToolTip.SetToolTip(LblNbr1, TxtMsg("ClickCoul"))
        ToolTip.SetToolTip(LblNbr2, TxtMsg("ClickCoul"))
        ToolTip.SetToolTip(LblNbr3, TxtMsg("ClickCoul"))

    End Sub

    Private Sub ListeReussColumnClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ColumnClickEventArgs) Handles LstReuss.ColumnClick
        ' Clicking column 2, 4 or 6 sorts by the column after it, 3, 5 or 7. Every click flips the
        ' direction whichever column is clicked, and the key is kept in CleTri so it is saved on
        ' exit.
        CleTri = eventArgs.Column

        Select Case CleTri
            Case 2
                CleTri = 3
            Case 4
                CleTri = 5
            Case 6
                CleTri = 7
        End Select

        With LstReuss
            If .Sorting = Windows.Forms.SortOrder.Ascending Then
                .Sorting = Windows.Forms.SortOrder.Descending
            Else
                .Sorting = Windows.Forms.SortOrder.Ascending
            End If
            .ListViewItemSorter = New ListViewItemComparer(CleTri, .Sorting)

        End With

    End Sub


    Private Sub ChkAnnulation_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkAnnulation.CheckStateChanged, ChkAnnulation.CheckedChanged

        ' CheckedChanged too: under Mono, setting Checked from the saved setting raises only that.
        If ChkAnnulation.Checked Then
            ' Both events can fire for one change; because this only assigns a fixed value,
            ' running it twice gives the same result.
            NbAnnulations = MaxAnnulations
        Else
            NbAnnulations = 0
        End If

    End Sub


#End Region


#Region "Déplacer"
#Region "Couleur commune"
    Private Sub LblNbr_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LblNbr1.MouseClick, LblNbr2.MouseClick, LblNbr3.MouseClick

        ' The dialog opens on the current colour; cancelling leaves all three labels as they were.
        ' The three labels always share one colour.
        ChoixCouleur.Color = LblNbr1.ForeColor
        ChoixCouleur.FullOpen = True

        If ChoixCouleur.ShowDialog <> Windows.Forms.DialogResult.Cancel Then
            LblNbr1.ForeColor = ChoixCouleur.Color
            LblNbr2.ForeColor = LblNbr1.ForeColor
            LblNbr3.ForeColor = LblNbr1.ForeColor
        End If

        AffNbr()

    End Sub

    Private Sub Tapis_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Tapis.MouseClick

        ChoixCouleur.Color = Tapis.BackColor
        ChoixCouleur.FullOpen = True

        ' The felt colour is saved only when Quit is pressed.
        If ChoixCouleur.ShowDialog <> Windows.Forms.DialogResult.Cancel Then Tapis.BackColor = ChoixCouleur.Color
        AffNbr()


    End Sub

    ''' <summary>
    ''' Left click moves forward and right click moves back, wrapping at both ends: with NbDos = 3,
    ''' left on back 3 gives 1 and right on back 1 gives 3. The choice is saved at once.
    ''' </summary>
    Private Sub ImgDos_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ImgDos.MouseClick
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Right
                If NumDos < 2 Then
                    NumDos = NbDos
                Else
                    NumDos -= 1
                End If
            Case Windows.Forms.MouseButtons.Left
                If NumDos = NbDos Then
                    NumDos = 1
                Else
                    NumDos += 1
                End If
        End Select

        EcritInit("NumDos", CStr(NumDos))
        AfficheCarte(ImgDos, "D", NumDos)

        AffNbr()

    End Sub

    Private Sub ImgFace_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ImgFace1.MouseClick, ImgFace2.MouseClick

        ' The same wrap-around as for the backs, over 1 to NbTypeCartes; RepCartes is rebuilt
        ' before AffImgType so the new set is drawn.
        Dim Type As Integer = CInt(NumTypeCartes)

        Select Case e.Button
            Case Windows.Forms.MouseButtons.Right
                If Type < 2 Then
                    Type = NbTypeCartes
                Else
                    Type -= 1
                End If

            Case Windows.Forms.MouseButtons.Left
                If Type = NbTypeCartes Then
                    Type = 1
                Else
                    Type += 1
                End If
        End Select

        NumTypeCartes = CStr(Type)

        EcritInit("TypeCarte", NumTypeCartes)
        RepCartes = LitInit("RepCartes") + "\J" + NumTypeCartes + "\"

        AffImgType()
        AffNbr()

    End Sub

    Private Sub AffImgType()

        ' Shows a random card numbered 1 to 10 and a second card numbered 11 to 13, each with a
        ' random letter code, as a sample of the chosen set.
        AfficheCarte(ImgFace1, AleaCoul, CInt(Int(Rnd() * 10) + 1))
        AfficheCarte(ImgFace2, AleaCoul, CInt(Int(Rnd() * 3) + 11))

    End Sub


    Private Sub LstReuss_ItemMouseHover(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ListViewItemMouseHoverEventArgs) Handles LstReuss.ItemMouseHover

        ' The tooltip is the row text followed by the rules text, looked up by the solitaire
        ' number in sub-item 1.
        ToolTip.SetToolTip(LstReuss, e.Item.Text & vbCrLf & vbCrLf & ReglesReuss(CInt(e.Item.SubItems(1).Text)))

    End Sub

    Private Sub BtnVersion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnVersion.Click

        FenVersion.ShowDialog()
        ' Rereads both files and all settings after the dialog and rebuilds the list.
        Initialisations()

    End Sub
#End Region

#End Region

End Class
