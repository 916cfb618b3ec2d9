''' <summary>
''' Shows an about dialog built from the assembly's metadata, with switches for tooltips and the
''' start-up display, a language list, and an optional panel holding a help or version text file.
''' Load reads stored settings through LitInit, fills every label, then calls AfficheAideVersions,
''' which picks the border style and width from whether that panel is shown. The Init flag makes the
''' help, version, resize and language handlers do nothing until Load has finished. Choices are
''' written back with EcritInit, and Largeur carries the wide width between the resize handler and
''' AfficheAideVersions.
''' </summary>
Friend Class FenVersion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Stays True until the end of Load, so setting controls during loading cannot start a relayout
    ''' or a language switch.
    ''' </summary>
    Private Init As Boolean = True
    ''' <summary>
    ''' Holds the last width over 600 seen while the text panel was open; AfficheAideVersions
    ''' restores it when the panel opens again.
    ''' </summary>
    Private Largeur As Integer

    '----------------------------------------------------------------------------------------------------
    Private Sub BtnOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BtnOK.Click

        ' Settings are saved before the form is disposed.
        Call SauvegardeParametresIni()

        Me.Dispose()

    End Sub

    '----------------------------------------------------------------------------------------------------
    Private Sub FenVersion_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' Current parameters are saved before any of them are read back with LitInit.
        Call SauvegardeParametresIni()

        '----- option effacer le ini

        BtnRaZ.Visible = (LitInit("RàZ") <> "Cacher")


        '----- que faire au démarrage ?

        If LitInit("Démarrage") = "Cacher" Then ChkAideDemarrage.Visible = False

        '----- info bulles

        If LitInit("InfoBulles") = "Cacher" Then ChkInfoBulles.Visible = False

        ' Only the stored value "VersionDem" checks the box. If this changes Checked, its handler
        ' runs, because that handler does not test Init.
        ChkAideDemarrage.Checked = (LitInit("Démarrage") = "VersionDem")

        ' Tooltip state is copied from the main window, not read from the settings.
        ChkInfoBulles.Checked = FenPrincipal.ToolTip.Active

        Me.ToolTip.Active = FenPrincipal.ToolTip.Active

        '----- lecture de la liste des langages

        Call LectureListeLangages(LstLangages)

        ' With a single language there is nothing to choose, so the list and its label are hidden.
        ' Otherwise the current language is selected by name.
        If LstLangages.Items.Count = 1 Then

            LstLangages.Visible = False

            LblLangage.Visible = False

        Else

            LstLangages.Text = RenvoieNomLangage(NumLangage)

        End If

        ' Labels are set only after the language list is filled and selected.
        Call AfficheLibelles()

        '-----

        Try

            ' Reuses the main window's icon. Any failure hides the picture instead.
            Icone.Image = FenPrincipal.IconeApp.Image

        Catch

            Icone.Visible = False

        End Try

        With My.Application.Info

            '-----

            Me.LblProduit.Text = .ProductName

            Me.LblVersion.Text = "V " & CStr(.Version.Major) & "." & CStr(.Version.Minor) & "." & CStr(.Version.Build)

            '-----

            Me.LblTitre.Text = .Title

            Me.LblAuteur.Text = .Copyright

            Me.LblContact.Text = .CompanyName

            Me.LblSite.Text = .Description

            Me.LblTypeDev.Text = .Trademark

        End With

        '-----

        Largeur = Me.Width

        ' Layout is computed while Init is still True, so the handlers stay idle. Init is cleared
        ' just after.
        Call AfficheAideVersions()

        Init = False

    End Sub

    '----------------------------------------------------------------------------------------------------
    Private Sub AfficheLibelles()

        '----- libellés

        ChkInfoBulles.Text = TxtMsg("V02")

        ChkAideDemarrage.Text = TxtMsg("V03")

        ChkAide.Text = TxtMsg("V04")

        ChkVersion.Text = TxtMsg("V05")

        '----- info bulles

        ToolTip.SetToolTip(ChkAideDemarrage, TxtMsg("V06"))

        ToolTip.SetToolTip(ChkInfoBulles, TxtMsg("V07"))

        ToolTip.SetToolTip(ChkAide, TxtMsg("V08"))

        ToolTip.SetToolTip(ChkVersion, TxtMsg("V09"))

        ToolTip.SetToolTip(BtnOK, TxtMsg("V10"))

        '----- libellé langage

        LblLangage.Text = TxtMsg("V11")

        ToolTip.SetToolTip(LstLangages, TxtMsg("V12"))

        '----- umaj init

        BtnRaZ.Text = TxtMsg("V13")

        ToolTip.SetToolTip(BtnRaZ, TxtMsg("V14"))

    End Sub

    '----------------------------------------------------------------------------------------------------
    Private Sub AfficheAideVersions()

        ' Each file name is the assembly name, an underscore, the first two characters of the
        ' language name, and a suffix. For example "Appli" with "Français" gives
        ' "Appli_Fr_hlp.txt". The path is relative to the current directory.
        ChkAide.Visible = My.Computer.FileSystem.FileExists(My.Application.Info.AssemblyName & "_" & Mid(RenvoieNomLangage(NumLangage), 1, 2) & "_hlp.txt")

        ChkVersion.Visible = My.Computer.FileSystem.FileExists(My.Application.Info.AssemblyName & "_" & Mid(RenvoieNomLangage(NumLangage), 1, 2) & "_ver.txt")

        ' Unchecking a hidden box stops a file that is missing for the new language from being
        ' requested.
        If ChkAide.Visible = False Then ChkAide.Checked = False

        If ChkVersion.Visible = False Then ChkVersion.Checked = False

        If ChkAide.Checked = True Or ChkVersion.Checked = True Then

            Dim NomFichier As String

            ' Help wins if both boxes are checked.
            If ChkAide.Checked = True Then

                NomFichier = "_hlp.txt"

            Else

                NomFichier = "_ver.txt"

            End If

            Try

                ' The file is read as UTF-7. Any read error leaves the box empty instead of
                ' raising.
                TexteFichier.Text = My.Computer.FileSystem.ReadAllText(My.Application.Info.AssemblyName & "_" & Mid(RenvoieNomLangage(NumLangage), 1, 2) & NomFichier, System.Text.Encoding.UTF7)

            Catch

                TexteFichier.Text = ""

            End Try

            TexteFichier.Visible = True


            ' With text showing, the form becomes sizable and takes back the remembered width.
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow

            Me.Width = Largeur

        Else

            TexteFichier.Visible = False

            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog

            ' Without text, the form shrinks to the text box's left edge plus 10, so only the info
            ' panel stays visible.
            Me.Width = TexteFichier.Location.X + 10


        End If

        '----- positionne au centre

        Me.Left = CInt((My.Computer.Screen.Bounds.Width - Me.Width) / 2)

    End Sub

    '------------------------------------------------------------------------------------------------------------------------------------------------------
    Private Sub ChkInfoBulles_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkInfoBulles.CheckedChanged

        ' One switch drives the main window's tooltips, this form's tooltips and the stored
        ' "InfoBulles" value, which is saved as "True" or "False".
        FenPrincipal.ToolTip.Active = ChkInfoBulles.Checked

        Call EcritInit("InfoBulles", ChkInfoBulles.Checked.ToString)

        Me.ToolTip.Active = ChkInfoBulles.Checked

    End Sub

    '------------------------------------------------------------------------------------------------------------------------------------------------------
    Private Sub ChkAideDemarrage_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkAideDemarrage.CheckedChanged

        If ChkAideDemarrage.Checked = True Then

            ' "VersionDem" is the value Load compares against. Any other stored value means
            ' unchecked.
            Call EcritInit("Démarrage", "VersionDem")

        Else

            Call EcritInit("Démarrage", "NonDem")
        End If

    End Sub

    '------------------------------------------------------------------------------------------------------------------------------------------------------
    Private Sub LblSite_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LblSite.LinkClicked

        ' Opens the assembly Description, the same text shown in LblSite, in Internet Explorer.
        System.Diagnostics.Process.Start("IExplore.exe", My.Application.Info.Description)

    End Sub

    '----------------------------------------------------------------------------------------------------
    Private Sub ChkAide_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkAide.CheckedChanged

        If Init = True Then Exit Sub

        ' Keeps help and version exclusive. Unchecking the other box fires its handler too, so
        ' AfficheAideVersions can run twice.
        If ChkAide.Checked = True Then ChkVersion.Checked = False

        Call AfficheAideVersions()

    End Sub

    '----------------------------------------------------------------------------------------------------
    Private Sub ChkVersion_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkVersion.CheckedChanged

        If Init = True Then Exit Sub

        If ChkVersion.Checked = True Then ChkAide.Checked = False

        Call AfficheAideVersions()

    End Sub

    '----------------------------------------------------------------------------------------------------
    Private Sub FenVersion_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        If Init = True Then Exit Sub

        ' Height is forced back to 590 on every resize.
        Me.Height = 590

        If TexteFichier.Visible = True Then

            ' While text is shown, the width is at least 600 and the text box fills the rest minus
            ' 30. For example, width 800 with the box at X 300 gives 470.
            If Me.Width < 600 Then Me.Width = 600

            TexteFichier.Width = Me.Width - TexteFichier.Location.X - 30

            ' Under Mono every assignment of the border style resizes the window, which would
            ' raise this event again without end.
            If Me.FormBorderStyle <> FormBorderStyle.SizableToolWindow Then Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow

        Else

            ' Without text, the width is locked to the info panel, as in AfficheAideVersions.
            Me.Width = TexteFichier.Location.X + 10

            If Me.FormBorderStyle <> FormBorderStyle.FixedDialog Then Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog

        End If

        ' Only widths over 600 are remembered, so the narrow dialog width never replaces Largeur.
        If Me.Width > 600 Then Largeur = Me.Width

        ' Centres horizontally. For example, a 1920 screen and a 600 width give Left 660.
        Me.Left = CInt((My.Computer.Screen.Bounds.Width - Me.Width) / 2)

    End Sub

    '----------------------------------------------------------------------------------------------------
    Private Sub LstLangages_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstLangages.SelectedIndexChanged

        If Init = True Then Exit Sub

        ' NumLangage is updated first, because AfficheLibelles and AfficheAideVersions both depend
        ' on it.
        Call ReperageNumLangage(LstLangages.Text)

        Call AfficheLibelles()

        Call AfficheAideVersions()

    End Sub

    '----------------------------------------------------------------------------------------------------
    Private Sub BtnRaZ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRaZ.Click

        ' On Yes, defaults are restored, labels and files are refreshed for the restored settings,
        ' and the form closes.
        If MsgBox(TxtMsg("V15"), MsgBoxStyle.Information + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

            Call ParametresValeursDefaut()

            Call AfficheLibelles()

            Call AfficheAideVersions()

            Me.Close()

        End If

    End Sub

End Class
