Module Communs

    ''' <summary>
    ''' Settings, one "key=value" a line, in the file named after the assembly with the
    ''' extension .ini, beside the other data files.
    ''' </summary>
    Private Parametres As New Dictionary(Of String, String)
    ''' <summary>
    ''' Messages by key; each holds one text per language, numbered from 1 as NumLangage is.
    ''' </summary>
    Private Messages As New Dictionary(Of String, String())
    Private Langages() As String
    Public NumLangage As Integer

    Private Function FichierIni() As String
        Return My.Application.Info.AssemblyName & ".ini"
    End Function

    ''' <summary>
    ''' Reads the settings file over the defaults, then applies the tooltip setting to the main
    ''' window.
    ''' </summary>
    Public Sub InitialisationsDebutApplication()
        Dim Ligne() As String
        ParametresValeursDefaut()
        If My.Computer.FileSystem.FileExists(FichierIni) Then
            For Each Texte As String In System.IO.File.ReadAllLines(FichierIni)
                Ligne = Split(Texte, "=", 2)
                If UBound(Ligne) = 1 Then Parametres(Ligne(0)) = Ligne(1)
            Next
        End If
        NumLangage = CInt(LitInit("Langage"))
        FenPrincipal.ToolTip.Active = (LitInit("InfoBulles") <> "False")
    End Sub

    Public Sub ParametresValeursDefaut()
        Parametres.Clear()
        Parametres("Démarrage") = "NonDem"
        Parametres("RàZ") = "Afficher"
        Parametres("InfoBulles") = "True"
        Parametres("Langage") = "1"
        Parametres("Annulation") = "1"
        Parametres("Compteurs") = "1"
        Parametres("OrdreTri") = "1"
        Parametres("CouleurNombre") = CStr(ColorTranslator.ToOle(Color.Yellow))
        Parametres("Reussite") = "1"
        Parametres("CleTri") = "0"
        Parametres("CouleurTapis") = CStr(ColorTranslator.ToOle(Color.DarkGreen))
        Parametres("RepDosCartes") = "Dos"
        Parametres("RepCartes") = "Cartes"
        Parametres("NumDos") = "1"
        Parametres("TypeCarte") = "1"
        NumLangage = 1
    End Sub

    Public Function LitInit(ByVal Cle As String) As String
        Return Parametres(Cle)
    End Function

    ''' <summary>
    ''' Every value written is saved to the file at once.
    ''' </summary>
    Public Sub EcritInit(ByVal Cle As String, ByVal Valeur As String)
        Parametres(Cle) = Valeur
        SauvegardeParametresIni()
    End Sub

    Public Sub SauvegardeParametresIni()
        Dim Texte As New System.Text.StringBuilder
        For Each Parametre As KeyValuePair(Of String, String) In Parametres
            Texte.AppendLine(Parametre.Key & "=" & Parametre.Value)
        Next
        My.Computer.FileSystem.WriteAllText(FichierIni, Texte.ToString, False)
    End Sub

    ''' <summary>
    ''' Reads the message file: its first line names the languages after a leading "²", and each
    ''' other line is a key followed by one text per language, all separated by "²".
    ''' </summary>
    Public Sub InitialisationsLibellesApplication()
        Dim Lignes() As String = System.IO.File.ReadAllLines(My.Application.Info.AssemblyName & ".msg")
        Langages = Split(Lignes(0), "²")
        Messages.Clear()
        For I As Integer = 1 To UBound(Lignes)
            Dim Ligne() As String = Split(Lignes(I), "²")
            Messages(Ligne(0)) = Ligne
        Next
    End Sub

    Public Function TxtMsg(ByVal Cle As String) As String
        Return Messages(Cle)(NumLangage)
    End Function

    Public Sub LectureListeLangages(ByVal Liste As ComboBox)
        Liste.Items.Clear()
        For I As Integer = 1 To UBound(Langages)
            Liste.Items.Add(Langages(I))
        Next
    End Sub

    Public Function RenvoieNomLangage(ByVal Num As Integer) As String
        Return Langages(Num)
    End Function

    Public Sub ReperageNumLangage(ByVal NomLangage As String)
        NumLangage = Array.IndexOf(Langages, NomLangage, 1)
        EcritInit("Langage", CStr(NumLangage))
    End Sub

End Module
