Imports System.IO
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests share: a fresh copy of the data files as the current folder, the program's
''' own forms, and mouse events raised on its controls as a user's clicks raise them.
''' </summary>
Friend Module Outils

    Public Function Principale() As ObveVex.FenPrincipal
        Return ObveVex.My.MyProject.Forms.FenPrincipal
    End Function

    Public Function Tapis() As ObveVex.FenTapis
        Return ObveVex.My.MyProject.Forms.FenTapis
    End Function

    ''' <summary>
    ''' Copies the data files beside the tests into a new folder, makes it the current one and
    ''' writes the given settings lines into ObveVex.ini there.
    ''' </summary>
    Public Function NouveauDossier(ParamArray Reglages() As String) As String
        Dim Source As String = AppDomain.CurrentDomain.BaseDirectory
        Dim Dossier As String = Path.Combine(Path.GetTempPath(), "obvevex-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Dossier)
        For Each Fichier As String In Directory.GetFiles(Source, "ObveVex*.*")
            If Not Fichier.EndsWith(".dll") AndAlso Not Fichier.EndsWith(".exe") AndAlso Not Fichier.EndsWith(".pdb") AndAlso Not Fichier.EndsWith(".config") Then
                File.Copy(Fichier, Path.Combine(Dossier, Path.GetFileName(Fichier)))
            End If
        Next
        For Each Rep As String In {"Dos", "Cartes"}
            My.Computer.FileSystem.CopyDirectory(Path.Combine(Source, Rep), Path.Combine(Dossier, Rep))
        Next
        If Reglages.Length > 0 Then File.WriteAllLines(Path.Combine(Dossier, "ObveVex.ini"), Reglages)
        Environment.CurrentDirectory = Dossier
        Return Dossier
    End Function

    ''' <summary>
    ''' Closes what earlier tests left open, then starts the main window in a new data folder.
    ''' </summary>
    Public Function Demarre(ParamArray Reglages() As String) As ObveVex.FenPrincipal
        FermeTout()
        ' Text drawn as in the program, whose start (My.Application) sets this.
        Application.SetCompatibleTextRenderingDefault(False)
        NouveauDossier(Reglages)
        Dim F As ObveVex.FenPrincipal = Principale()
        F.Show()
        Application.DoEvents()
        Return F
    End Function

    ''' <summary>
    ''' Starts the main window again in the current data folder, as a new start of the program;
    ''' Dialogue answers a dialog that opens at start.
    ''' </summary>
    Public Function Redemarre(Optional Dialogue As Action(Of Form) = Nothing) As ObveVex.FenPrincipal
        FermeTout()
        If Dialogue IsNot Nothing Then RepondDialogue(Dialogue)
        Principale().Show()
        Application.DoEvents()
        Return Principale()
    End Function

    Private ReadOnly Minuteurs As New List(Of Timer)

    Public Sub FermeTout()
        For Each Minuteur As Timer In Minuteurs
            Minuteur.Dispose()
        Next
        Minuteurs.Clear()
        For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
            F.Dispose()
        Next
        ObveVex.My.MyProject.Forms.FenPrincipal = Nothing
        ObveVex.My.MyProject.Forms.FenTapis = Nothing
        ObveVex.My.MyProject.Forms.FenRegles = Nothing
        ObveVex.My.MyProject.Forms.FenVersion = Nothing
    End Sub

    ''' <summary>
    ''' Raises a mouse event (Down, Up, Move, Click) on a control, at X, Y in its own coordinates.
    ''' </summary>
    Public Sub Souris(Controle As Control, Evenement As String, Bouton As MouseButtons, X As Integer, Y As Integer)
        Dim Methode As MethodInfo = GetType(Control).GetMethod("OnMouse" & Evenement, BindingFlags.Instance Or BindingFlags.NonPublic)
        Methode.Invoke(Controle, {New MouseEventArgs(Bouton, 1, X, Y, 0)})
    End Sub

    ''' <summary>
    ''' Raises a plain event (Click, DoubleClick, ...) on a control.
    ''' </summary>
    Public Sub Evenement(Controle As Object, Nom As String, Optional Args As EventArgs = Nothing)
        Dim Methode As MethodInfo = Controle.GetType().GetMethod("On" & Nom, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
        Methode.Invoke(Controle, {If(Args, EventArgs.Empty)})
    End Sub

    ''' <summary>
    ''' Answers the next modal dialog that opens: Reponse gets the dialog's form once it shows.
    ''' </summary>
    Public Sub RepondDialogue(Reponse As Action(Of Form))
        Dim Avant As List(Of Form) = Application.OpenForms.Cast(Of Form).ToList()
        Dim Minuteur As New Timer With {.Interval = 100}
        Minuteurs.Add(Minuteur)
        AddHandler Minuteur.Tick, Sub()
                                      For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
                                          If Not Avant.Contains(F) AndAlso F.Modal AndAlso F.Visible Then
                                              Minuteur.Stop()
                                              Reponse(F)
                                              Exit For
                                          End If
                                      Next
                                  End Sub
        Minuteur.Start()
    End Sub

    Public Sub Repond(Resultat As DialogResult)
        RepondDialogue(Sub(F) F.DialogResult = Resultat)
    End Sub

End Module
