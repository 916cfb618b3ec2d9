Imports ObveVex.ModObveVex

''' <summary>
''' Checks that rules exist for every game in every language and reach the user through the button,
''' the hover and F1.
''' </summary>
Public Class FenReglesTests

    <Fact>
    Public Sub Chaque_jeu_a_ses_regles_dans_chaque_langue()
        Demarre()
        Dim Lignes = IO.File.ReadAllLines("ObveVex_hlp.txt")
        For Jeu As Integer = 1 To 37
            For Langue As Integer = 1 To 2
                ' Each game and language needs a marker line R<game>-<language> in the help file,
                ' 74 in all for 37 games and 2 languages.
                Assert.Contains("R" & Jeu & "-" & Langue, Lignes)
            Next
        Next
        Assert.StartsWith("Sept colonnes de cinq cartes visibles et une carte sur la pile." & vbCrLf & "Une carte du dessus", ReglesReuss(6))
    End Sub

    <Fact>
    Public Sub Le_bouton_Regles_ouvre_les_regles_du_jeu_choisi_dans_une_fenetre_redimensionnable()
        Dim F = Demarre("Reussite=11")
        Dim Texte As String = Nothing
        Dim Largeur As Integer
        Dim Defile As Boolean
        RepondDialogue(Sub(D)
                           Dim R = CType(D, ObveVex.FenRegles)
                           Texte = R.TexteMessage.Text
                           ' A click gives the box the focus, so that its text can be scrolled.
                           Defile = R.TexteMessage.Focus()
                           ' After the window is set to 300 pixels wide, the assertion below
                           ' expects the text box to be 463 pixels wide.
                           R.Width = 300
                           Largeur = R.TexteMessage.Width
                           R.Close()
                       End Sub)
        Evenement(F.BtnRegles, "Click")
        Assert.StartsWith("Règles de la réussite FreeCell" & vbCrLf & vbCrLf & "Huit colonnes", Texte)
        Assert.Equal(463, Largeur)
        Assert.True(Defile)
    End Sub

    <Fact>
    Public Sub Le_survol_d_une_ligne_montre_le_nom_et_les_regles()
        Dim F = Demarre()
        Dim Ligne = F.LstReuss.Items.Cast(Of ListViewItem).First(Function(I) I.SubItems(1).Text = "37")
        ' The tooltip shows the game's name, a blank line, then its rules.
        Evenement(F.LstReuss, "ItemMouseHover", New ListViewItemMouseHoverEventArgs(Ligne))
        Assert.StartsWith("Monte-Carlo" & vbCrLf & vbCrLf & "Vingt-cinq cartes", F.ToolTip.GetToolTip(F.LstReuss))
    End Sub

    <Fact>
    Public Sub F1_dans_une_partie_ouvre_les_regles_du_jeu()
        Dim F = Demarre("Reussite=5")
        Evenement(F.BtnJouer, "Click")
        Evenement(Tapis(), "KeyDown", New KeyEventArgs(Keys.F1))
        ' The default instance is checked after the key handler has returned, so F1 must show the
        ' rules window without blocking the game.
        Dim R = ObveVex.My.MyProject.Forms.FenRegles
        Assert.True(R.Visible)
        Assert.Contains("As en haut", R.TexteMessage.Text)
        Assert.Contains("les quatre as", R.TexteMessage.Text)
    End Sub

End Class
