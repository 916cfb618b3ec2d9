Imports ObveVex.ModObveVex

''' <summary>
''' Each test opens the Version window from the main window and checks what it shows and what it
''' saves for the next start.
''' </summary>
Public Class FenVersionTests

    ''' <summary>
    ''' Opens the Version window from the main window's button and hands it to Action while it is
    ''' shown; Action must close it.
    ''' </summary>
    Private Shared Sub Version(F As ObveVex.FenPrincipal, Action As Action(Of ObveVex.FenVersion))
        ' The answer is queued before the click, because the click does not return until the
        ' window it opens is closed.
        RepondDialogue(Sub(D) Action(CType(D, ObveVex.FenVersion)))
        Evenement(F.BtnVersion, "Click")
    End Sub

    <Fact>
    Public Sub La_fenetre_montre_les_informations_de_l_assemblage()
        Dim Textes() As String = Nothing
        Dim Icone As Image = Nothing
        Version(Demarre(), Sub(V)
                               ' The texts are gathered in the same order as the expected list
                               ' below: product, version, title, author, contact, site and
                               ' development type.
                               Textes = {V.LblProduit.Text, V.LblVersion.Text, V.LblTitre.Text, V.LblAuteur.Text, V.LblContact.Text, V.LblSite.Text, V.LblTypeDev.Text}
                               Icone = V.Icone.Image
                               Evenement(V.BtnOK, "Click")
                           End Sub)
        Assert.Equal({"ObveVex", "V 1.0.0", "ObveVex - 37 réussites", "ObveVex", "obvevex@localhost", "http://localhost/obvevex", "Visual Basic .NET"}, Textes)
        Assert.NotNull(Icone)
    End Sub

    <Fact>
    Public Sub Les_info_bulles_s_eteignent_partout_et_le_restent()
        Dim Dialogue As Boolean
        Version(Demarre(), Sub(V)
                               ' Unchecking turns off the dialog's own tooltips at once, and after
                               ' OK the main window's too. A restart keeps them off because
                               ' start-up activates tooltips only when the InfoBulles setting is
                               ' not "False".
                               V.ChkInfoBulles.Checked = False
                               Dialogue = V.ToolTip.Active
                               Evenement(V.BtnOK, "Click")
                           End Sub)
        Assert.False(Dialogue)
        Assert.False(Principale().ToolTip.Active)
        Assert.False(Redemarre().ToolTip.Active)
    End Sub

    <Fact>
    Public Sub Afficher_au_demarrage_ouvre_la_fenetre_au_demarrage_suivant()
        Version(Demarre(), Sub(V)
                               ' Checking the box makes the next start open this window. The
                               ' handler unchecks it again, so the third start must open nothing.
                               V.ChkAideDemarrage.Checked = True
                               Evenement(V.BtnOK, "Click")
                           End Sub)
        Dim Ouverte As Boolean
        Redemarre(Sub(D)
                      Ouverte = TypeOf D Is ObveVex.FenVersion
                      CType(D, ObveVex.FenVersion).ChkAideDemarrage.Checked = False
                      Evenement(CType(D, ObveVex.FenVersion).BtnOK, "Click")
                  End Sub)
        Assert.True(Ouverte)
        Ouverte = False
        Redemarre(Sub(D)
                      Ouverte = True
                      D.Close()
                  End Sub)
        ' A window opened at start may appear only once pending messages are handled, so the test
        ' waits and pumps them before asserting that none opened.
        Threading.Thread.Sleep(300)
        Application.DoEvents()
        Assert.False(Ouverte)
    End Sub

    <Fact>
    Public Sub Choisir_l_anglais_traduit_la_fenetre_puis_la_principale_et_les_regles_et_reste_choisi()
        Dim Libelle As String = Nothing
        Version(Demarre(), Sub(V)
                               ' Choosing English translates the dialog's own labels at once,
                               ' before OK.
                               V.LstLangages.Text = "English"
                               Libelle = V.ChkInfoBulles.Text
                               Evenement(V.BtnOK, "Click")
                           End Sub)
        Assert.Equal("Tooltips", Libelle)
        ' The language is saved as the number found for its name, so the main window, the game
        ' names, the rules and a fresh start all come up in English.
        Dim F = Principale()
        Assert.Equal("37 Solitaires", F.Text)
        Assert.Equal("Play", F.BtnJouer.Text)
        Assert.Contains(F.LstReuss.Items.Cast(Of ListViewItem), Function(I) I.Text = "Aces Up")
        Assert.StartsWith("Four columns.", ReglesReuss(5))
        Assert.Equal("37 Solitaires", Redemarre().Text)
    End Sub

    <Fact>
    Public Sub Les_cases_Aide_et_Historique_montrent_un_texte_l_une_apres_l_autre_ou_replient()
        Dim Textes As New List(Of String)
        Dim Replie As Boolean
        Version(Demarre(), Sub(V)
                               ' Checking Aide shows the help text. Checking Version then shows
                               ' the version history and unchecks Aide, so only one text shows at
                               ' a time.
                               V.ChkAide.Checked = True
                               Textes.Add(If(V.TexteFichier.Visible, V.TexteFichier.Text, ""))
                               V.ChkVersion.Checked = True
                               Textes.Add(If(V.TexteFichier.Visible And Not V.ChkAide.Checked, V.TexteFichier.Text, ""))
                               V.ChkVersion.Checked = False
                               ' With both boxes off, the text is hidden and the window narrows to
                               ' less than 20 pixels past the text's left edge.
                               Replie = Not V.TexteFichier.Visible And V.Width < V.TexteFichier.Left + 20
                               Evenement(V.BtnOK, "Click")
                           End Sub)
        Assert.StartsWith("Choisissez une réussite", Textes(0))
        Assert.StartsWith("V 1.0.0", Textes(1))
        Assert.True(Replie)
    End Sub

    <Theory>
    <InlineData(DialogResult.Yes, "Français", False)>
    <InlineData(DialogResult.No, "English", True)>
    Public Sub Reinitialiser_remet_les_reglages_par_defaut_apres_Oui(Reponse As DialogResult, Langue As String, Ouverte As Boolean)
        Dim Apres As String = Nothing
        Dim Visible As Boolean
        ' The start uses language 2 and back 2. Yes resets every setting to its default, which
        ' gives language 1, Français, and back 1, and closes the window. No keeps both settings
        ' and leaves the window open, so the handler closes it.
        Version(Demarre("Langage=2", "NumDos=2"), Sub(V)
                                                                  Repond(Reponse)
                                                                  Evenement(V.BtnRaZ, "Click")
                                                                  Visible = V.Visible
                                                                  If Visible Then V.Close()
                                                              End Sub)
        Assert.Equal(Ouverte, Visible)
        Assert.Equal(Langue, ObveVex.Communs.RenvoieNomLangage(ObveVex.Communs.NumLangage))
        Assert.Equal(If(Ouverte, 2, 1), NumDos)
    End Sub

    <Fact>
    Public Sub Le_lien_du_site_passe_la_description_au_navigateur()
        Version(Demarre(), Sub(V)
                               Evenement(V.LblSite, "LinkClicked", New LinkLabelLinkClickedEventArgs(Nothing))
                               Evenement(V.BtnOK, "Click")
                           End Sub)
        ' Waits up to 50 tries of 100 ms, 5 seconds in all, for the log file written when the link
        ' is opened, then expects the site address as its only line.
        For Essai As Integer = 1 To 50
            If IO.File.Exists("IExplore.log") Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Assert.Equal({"http://localhost/obvevex"}, IO.File.ReadAllLines("IExplore.log"))
    End Sub

End Class
