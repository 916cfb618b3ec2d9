Imports ObveVex.ModObveVex

''' <summary>
''' The tests drive the main window by raising its handlers by name, then check both its controls
''' and the module's shared state, such as NumReuss, ScoresReuss, CleTri and NbAnnulations.
''' </summary>
Public Class FenPrincipalTests

    ''' <summary>
    ''' Reads one pixel near the top-left corner, so two pictures can be told apart without
    ''' comparing whole images; the cast assumes the image is a Bitmap.
    ''' </summary>
    Private Shared Function Pixel(Image As Image) As Integer
        Return CType(Image, Bitmap).GetPixel(5, 5).ToArgb()
    End Function

    ''' <summary>
    ''' Finds a game's row by the number in its second column rather than by its position, since
    ''' sorting reorders the rows; First throws if no row holds that number.
    ''' </summary>
    Private Shared Function Ligne(F As ObveVex.FenPrincipal, Jeu As Integer) As ListViewItem
        Return F.LstReuss.Items.Cast(Of ListViewItem).First(Function(I) I.SubItems(1).Text = CStr(Jeu))
    End Function

    <Fact>
    Public Sub Le_demarrage_montre_les_37_jeux_et_les_reglages_enregistres()
        ' Each argument is a setting written as key=value, the same form as a line of the settings
        ' file, so the window must show these values instead of the defaults.
        Dim F = Demarre("Annulation=0", "Compteurs=1", "CouleurTapis=" & ColorTranslator.ToOle(Color.Navy),
                        "CouleurNombre=" & ColorTranslator.ToOle(Color.Red), "NumDos=2", "TypeCarte=2", "Reussite=6")
        Assert.Equal("37 Réussites", F.Text)
        Assert.Equal(37, F.LstReuss.Items.Count)
        Assert.Equal("Golf", Ligne(F, 6).Text)
        Assert.Equal("Monte-Carlo", Ligne(F, 37).Text)
        Assert.Equal("6", F.LstReuss.SelectedItems(0).SubItems(1).Text)
        Assert.False(F.ChkAnnulation.Checked)
        Assert.True(F.ChkCompteurs.Checked)
        Assert.Equal(Color.Navy.ToArgb(), F.Tapis.BackColor.ToArgb())
        Assert.Equal(Color.Red.ToArgb(), F.LblNbr1.ForeColor.ToArgb())
        ' The back and face pictures are each checked by one pixel, against the colours this test
        ' expects for back 2 and card type 2.
        Assert.Equal(Color.FromArgb(&HA0, &H20, &H20).ToArgb(), Pixel(F.ImgDos.Image))
        Assert.Equal(Color.FromArgb(&HF0, &HE0, &HA0).ToArgb(), Pixel(F.ImgFace1.Image))
        Assert.Equal("2", F.LblNbr2.Text)
    End Sub

    <Fact>
    Public Sub Un_clic_choisit_le_jeu_qui_reste_choisi_apres_la_partie()
        Dim F = Demarre()
        ' Selecting the row does not by itself choose the game: the Click handler reads the
        ' selection and sets both the number and the name.
        Ligne(F, 11).Selected = True
        Evenement(F.LstReuss, "Click")
        Assert.Equal(11, NumReuss)
        Assert.Equal("FreeCell", Nom)
        Evenement(F.BtnJouer, "Click")
        Assert.True(Tapis().Visible)
        ' Closing the game window must bring the main window back, with game 11 still selected.
        Tapis().Close()
        Assert.True(F.Visible)
        Assert.Equal("11", F.LstReuss.SelectedItems(0).SubItems(1).Text)
    End Sub

    <Fact>
    Public Sub Un_clic_sur_un_entete_trie_la_liste_et_chaque_clic_inverse_le_sens()
        Dim F = Demarre()
        ' Games 3 and 30 get 9 and 12 in row 0. After the update, a descending sort puts 12 before
        ' 9 at the head of the list.
        ScoresReuss(0, 3) = 9
        ScoresReuss(0, 30) = 12
        MajListeReuss()
        ' A click on column 2 sets the sort key to 3 and starts in descending order. A second
        ' click on the same column flips to ascending, which moves game 30 to the last of the 37
        ' rows, index 36.
        Evenement(F.LstReuss, "ColumnClick", New ColumnClickEventArgs(2))
        Assert.Equal(3, CleTri)
        Assert.Equal(SortOrder.Descending, F.LstReuss.Sorting)
        Assert.Equal({"30", "3"}, {F.LstReuss.Items(0).SubItems(1).Text, F.LstReuss.Items(1).SubItems(1).Text})
        Evenement(F.LstReuss, "ColumnClick", New ColumnClickEventArgs(2))
        Assert.Equal(SortOrder.Ascending, F.LstReuss.Sorting)
        Assert.Equal("30", F.LstReuss.Items(36).SubItems(1).Text)
    End Sub

    ''' <summary>
    ''' Yes clears every game, so games 4 and 5 both drop to 0. No clears only the chosen game 4 and
    ''' leaves game 5 at 5. Cancel leaves both at 5.
    ''' </summary>
    <Theory>
    <InlineData(DialogResult.Yes, 0, 0)>
    <InlineData(DialogResult.No, 0, 5)>
    <InlineData(DialogResult.Cancel, 5, 5)>
    Public Sub Effacer_vide_tous_les_jeux_le_jeu_choisi_ou_rien(Reponse As DialogResult, JeuChoisi As Integer, Autre As Integer)
        Dim F = Demarre("Reussite=4")
        For Jeu As Integer = 1 To 37
            For Rang As Integer = 0 To 3
                ScoresReuss(Rang, Jeu) = 5
            Next
        Next
        Repond(Reponse)
        Evenement(F.BtnRAZ, "Click")
        ' The loop fills rows 0 to 3. Row 4 is not written by the test and is expected to read 20
        ' in all three cases.
        Assert.Equal({JeuChoisi, JeuChoisi, JeuChoisi, JeuChoisi, 20}, {ScoresReuss(0, 4), ScoresReuss(1, 4), ScoresReuss(2, 4), ScoresReuss(3, 4), ScoresReuss(4, 4)})
        Assert.Equal(Autre, ScoresReuss(0, 5))
        ' The list's third column must show the same count as row 0 after the clear.
        Assert.Equal(CStr(JeuChoisi), Ligne(F, 4).SubItems(2).Text)
    End Sub

    <Fact>
    Public Sub Annulation_autorisee_ou_non()
        Dim F = Demarre("Annulation=1")
        ' With undo allowed the counter reads 255. Unchecking the box sets it to 0 at once, before
        ' any game starts.
        Assert.Equal(255, NbAnnulations)
        F.ChkAnnulation.Checked = False
        Assert.Equal(0, NbAnnulations)
    End Sub

    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub Afficher_les_compteurs_montre_ou_cache_le_nombre_de_cartes_du_talon(Compteurs As Boolean)
        Dim F = Demarre("Reussite=1", "Compteurs=" & If(Compteurs, "1", "0"))
        Evenement(F.BtnJouer, "Click")
        Assert.Equal(Compteurs, TxtNbr(0).Visible)
        ' The counter's text is 104 whether or not it is shown, so the setting changes only its
        ' visibility.
        Assert.Equal("104", TxtNbr(0).Text)
    End Sub

    ''' <summary>
    ''' Whether a label draws its text: Mono's Label draws no line that does not fit whole in it.
    ''' </summary>
    Private Shared Function Dessine(Etiquette As Label) As Boolean
        ' A line that is cut off leaves no pixel in the fore colour, so one exact match anywhere
        ' is enough to show the text was drawn.
        Using Image As New Bitmap(Etiquette.Width, Etiquette.Height)
            Etiquette.DrawToBitmap(Image, New Rectangle(Point.Empty, Etiquette.Size))
            For X As Integer = 0 To Image.Width - 1
                For Y As Integer = 0 To Image.Height - 1
                    If Image.GetPixel(X, Y).ToArgb() = Etiquette.ForeColor.ToArgb() Then Return True
                Next
            Next
        End Using
        Return False
    End Function

    <Fact>
    Public Sub Les_compteurs_se_dessinent_a_la_taille_de_depart_et_apres_un_redimensionnement()
        Dim F = Demarre("Reussite=3", "Compteurs=1")
        Evenement(F.BtnJouer, "Click")
        Distribue()
        ' After the deal, game 3 shows 24 cards left and 0 turned. Both labels must draw at the
        ' starting size, and the first must draw again once widening the table to 700 pixels
        ' forces a new layout.
        Assert.Equal({"24", "0"}, {TxtNbr(0).Text, TxtNbr(1).Text})
        Assert.True(Dessine(TxtNbr(0)) And Dessine(TxtNbr(1)))
        Tapis().Width = 700
        Assert.True(Dessine(TxtNbr(0)))
    End Sub

    <Fact>
    Public Sub Les_clics_sur_le_dos_et_les_faces_changent_d_image_et_sont_gardes()
        Dim F = Demarre()
        ' From the default back 1, a left click shows back 2's pixel, a second left click returns
        ' to back 1, and a right click goes to back 2.
        Souris(F.ImgDos, "Click", MouseButtons.Left, 5, 5)
        Assert.Equal(Color.FromArgb(&HA0, &H20, &H20).ToArgb(), Pixel(F.ImgDos.Image))
        Souris(F.ImgDos, "Click", MouseButtons.Left, 5, 5)
        Assert.Equal(1, NumDos)
        Souris(F.ImgDos, "Click", MouseButtons.Right, 5, 5)
        Assert.Equal(2, NumDos)
        ' A left click on the second face picture switches to card type 2, which then shows in the
        ' first face picture.
        Souris(F.ImgFace2, "Click", MouseButtons.Left, 5, 5)
        Assert.Equal(Color.FromArgb(&HF0, &HE0, &HA0).ToArgb(), Pixel(F.ImgFace1.Image))
        ' After a restart both numbers read 2, so the back and the card type were written to the
        ' settings and read back.
        Redemarre()
        Assert.Equal({"2", "2"}, {Principale().LblNbr1.Text, Principale().LblNbr2.Text})
    End Sub

    <Fact>
    Public Sub Les_clics_sur_le_tapis_et_les_nombres_ouvrent_le_choix_de_couleur()
        Dim F = Demarre()
        ' Queues an answer for the next dialog that sets the colour dialog's colour and closes it
        ' with OK, as if the user had picked that colour.
        Dim Choisit = Sub(Couleur As Color) RepondDialogue(Sub(D)
                                                               F.ChoixCouleur.Color = Couleur
                                                               D.DialogResult = DialogResult.OK
                                                           End Sub)
        Choisit(Color.Purple)
        Souris(F.Tapis, "Click", MouseButtons.Left, 200, 200)
        Assert.Equal(Color.Purple.ToArgb(), F.Tapis.BackColor.ToArgb())
        Choisit(Color.Orange)
        ' A click on the second number label must change the fore colour of the third label too.
        Souris(F.LblNbr2, "Click", MouseButtons.Left, 5, 5)
        Assert.Equal(Color.Orange.ToArgb(), F.LblNbr3.ForeColor.ToArgb())
        ' With Cancel the table keeps purple.
        Repond(DialogResult.Cancel)
        Souris(F.Tapis, "Click", MouseButtons.Left, 200, 200)
        Assert.Equal(Color.Purple.ToArgb(), F.Tapis.BackColor.ToArgb())
    End Sub

End Class

''' <summary>
''' Quit ends the process (End), so this job runs the program itself and clicks it with xdotool.
''' </summary>
Public Class QuitterTests

    ''' <summary>
    ''' Runs xdotool, waits for it and returns its exit code. A search returns 0 once a window
    ''' matches, which the wait loop below relies on.
    ''' </summary>
    Private Shared Function Xdotool(Arguments As String) As Integer
        Using P = Process.Start(New ProcessStartInfo("xdotool", Arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            P.WaitForExit()
            Return P.ExitCode
        End Using
    End Function

    <Fact>
    Public Sub Quitter_enregistre_options_scores_et_reglages_et_le_demarrage_suivant_les_montre()
        ' The screen points of the controls, read from the same window started here.
        Dim F = Demarre()
        ' The points are read in this process before it closes its windows, and the clicks below
        ' reuse them on the separately started program's window.
        Dim Annul = F.ChkAnnulation.PointToScreen(New Point(8, F.ChkAnnulation.Height \ 2))
        Dim Entete = F.LstReuss.PointToScreen(New Point(40, 8))
        Dim Quitter = F.BtnQuitter.PointToScreen(New Point(F.BtnQuitter.Width \ 2, F.BtnQuitter.Height \ 2))
        Dim Jouer = F.BtnJouer.PointToScreen(New Point(F.BtnJouer.Width \ 2, F.BtnJouer.Height \ 2))
        FermeTout()
        Dim Dossier = Environment.CurrentDirectory
        Dim Scores = IO.File.ReadAllText("ObveVex.sco").Split({vbCrLf}, StringSplitOptions.None)
        Scores(6) = "3²1²150²200²" & Scores(6).Split("²"c)(4) & "²" & String.Join("²", Scores(6).Split("²"c), 5, 4)
        IO.File.WriteAllText("ObveVex.sco", String.Join(vbCrLf, Scores))

        ' MONO_IOMAP=all lets Mono match file paths regardless of case. The working directory is
        ' the test's own, so the program reads and writes the same settings and score files.
        Dim Info As New ProcessStartInfo("mono", """" & IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ObveVex.exe") & """") With {
            .UseShellExecute = False, .WorkingDirectory = Dossier}
        Info.EnvironmentVariables("MONO_IOMAP") = "all"
        Using Programme = Process.Start(Info)
            ' Waits up to 60 tries of 500 ms, 30 seconds in all, for a window whose title starts
            ' with "37 ".
            For Essai As Integer = 1 To 60
                If Xdotool("search --name ""^37 """) = 0 Then Exit For
                Threading.Thread.Sleep(500)
            Next
            Threading.Thread.Sleep(1000)
            ' A game opened and closed first: the list's headers must still take the click.
            Xdotool($"mousemove {Jouer.X} {Jouer.Y} click 1")
            Threading.Thread.Sleep(1000)
            ' The game window is found by its title and F12 closes it, which the game tests show
            ' adds the game to the totals.
            Xdotool("search --name ""^Quarante"" windowfocus key F12")
            Threading.Thread.Sleep(1000)
            ' This click unchecks undo, which is on by default, and the header click sorts the
            ' list; the restart below expects both to be kept.
            Xdotool($"mousemove {Annul.X} {Annul.Y} click 1")
            Threading.Thread.Sleep(500)
            Xdotool($"mousemove {Entete.X} {Entete.Y} click 1")
            Threading.Thread.Sleep(500)
            Xdotool($"mousemove {Quitter.X} {Quitter.Y} click 1")
            ' Quitting ends the process, so the test waits up to 20 seconds for it to exit.
            Assert.True(Programme.WaitForExit(20000))
        End Using

        Dim G = Redemarre()
        Assert.False(G.ChkAnnulation.Checked)
        Assert.Equal(SortOrder.Descending, G.LstReuss.Sorting)
        Assert.Equal({3, 1, 150, 200}, {ScoresReuss(0, 6), ScoresReuss(1, 6), ScoresReuss(2, 6), ScoresReuss(3, 6)})
        Dim Golf = G.LstReuss.Items.Cast(Of ListViewItem).First(Function(I) I.SubItems(1).Text = "6")
        ' Golf's row derives its figures from the edited line: 1 win in 3 games is 33 %, 150 over
        ' 3 games is 50 %, and 200 seconds over 3 games is about 66.7 seconds, shown as 01:07.
        Assert.Equal({"3", "33 %", "50 %", "01:07"}, {Golf.SubItems(2).Text, Golf.SubItems(4).Text, Golf.SubItems(6).Text, Golf.SubItems(8).Text})
    End Sub

End Class
