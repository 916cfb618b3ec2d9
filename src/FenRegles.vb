Imports System

Partial Friend Class FenRegles
	
	' Fenêtre des règles

#Region "Déclarations"
    
    ''' <summary>
    ''' Stays True until Load ends, so Resize events raised while the form is being built leave the
    ''' text box alone.
    ''' </summary>
    Private Init As Boolean = True
    
    Private Largeur As Integer
    
#End Region

#Region "Appels de procédures"

    ' BtnOK_Click
    Private Sub BtnOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) 
        Me.Dispose()
    End Sub

    ' FenRegles_Load
    Private Sub FenRegles_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' Largeur initiale de la fenêtre
        Largeur = Me.Width

        ' Afficher les règles pour la réussite choisie
        TexteMessage.Text = TxtMsg("Regles") & " " & Nom & ControlChars.CrLf & ControlChars.CrLf & ReglesReuss(NumReuss)

        ' Sorties de procédure
        Init = False

    End Sub

    ' FenRegles_Resize
    Private Sub FenRegles_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        ' Ignorer ds l'initialisation
        If Init Then Exit Sub

        ' Changer la hauteur
        If Me.Height < 300 Then
            ' Setting Height raises Resize again, and that inner pass sizes the text box to 240
            ' high.
            Me.Height = 300
        End If

        ' Réajuster la hauteur du texte
        TexteMessage.Height = Me.Height - 60

        ' Changer la largeur
        If Me.Width < 500 Then
            ' At the 500 minimum, the text box ends up 463 wide.
            Me.Width = 500
        End If

        ' Réajuster la largeur du texte
        TexteMessage.Width = Me.Width - 37

    End Sub

#End Region

End Class
