Imports Teigha.DatabaseServices

''' <summary>
''' Fenêtre principale : la liste des fichiers DWG à traiter, la liste des plugins et le journal d'exécution.
''' </summary>
Public Class Form_Plugins_CAD_V2

    Public DWG1 As Database ' Le fichier DWG en cours
    Public lm1 As LayoutManager ' Le gestionnaire des présentations du DWG en cours
    Public Str_mon_dossier_plugins As String = "" ' Le dossier des fonctions (fichiers de paramétres .INIPLS)
    Public Bool_Langue_FR As Boolean = True
    Public Bool_en_cours_d_importation As Boolean ' Vrai pendant une importation dans les Datagridview
    Public RichTextBox_Externe As RichTextBox ' Le journal de la fenêtre ouverte, recopie du journal principal

    Public Enum Type_Couleur_texte
        Noir
        Vert
        Rouge
        A_DEFINIR
    End Enum

    Public Enum Type_Importation
        ATTRIBUTS_MODEL
        ATTRIBUTS_PAPER
        LAYOUT
        TEXTE
        TEXTE_PAPIER
    End Enum

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Ajoute une ligne colorée au journal de la fenêtre principale, et au journal externe s'il est défini.
    ''' </summary>
    Public Sub Maj_texte_information_logiciel(ByVal Str_texte_a_ajouter As String, Type_Couleur As Type_Couleur_texte)
        Dim couleur As Color = Color.Black
        Select Case Type_Couleur
            Case Type_Couleur_texte.Vert : couleur = Color.Green
            Case Type_Couleur_texte.Rouge : couleur = Color.Red
        End Select
        For Each rtb In {RichTextBox_info_commande, RichTextBox_Externe}
            If rtb Is Nothing OrElse rtb.IsDisposed Then Continue For
            rtb.SelectionStart = rtb.TextLength
            rtb.SelectionLength = 0
            rtb.SelectionColor = couleur
            rtb.AppendText(Str_texte_a_ajouter & vbLf)
            rtb.SelectionColor = rtb.ForeColor
            rtb.ScrollToCaret()
        Next
    End Sub

End Class
