' Sets the visible texts of the add-in's dialogs and forms from French source strings. Each public
' shared method takes one form and first switches the calling thread's UI and formatting culture
' through ApplyCulture, based on Form_Plugins_CAD_V2.Bool_Langue_FR. It then assigns the result of
' Lang.R for each French string to captions, labels, tool strip items, column headers, tooltips
' and dialog titles. The methods keep no state of their own: the language flag is their only
' shared input, and the thread culture is their only side effect beyond the form. Every method
' returns without touching the form when it is Nothing. Each also wraps its assignments in a Try
' whose Catch discards any exception, so a failure part way leaves earlier texts applied and later
' ones unchanged.
Imports System.Globalization
Imports System.Threading
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Drawing

''' <summary>
''' Holds only shared routines, one per form type. NotInheritable together with the private
''' constructor below means no other code can create or derive from it, so callers always write
''' Traduction_Form.traduction_X(form).
''' </summary>
Public NotInheritable Class Traduction_Form

    ''' <summary>
    ''' Empty private constructor whose only effect is to block New Traduction_Form() from outside
    ''' the class; no instance state exists.
    ''' </summary>
    Private Sub New()
    End Sub

    ' --- Applique la culture demandée une fois (optionnel mais recommandé)
    Private Shared Sub ApplyCulture()
        ' GetCultureInfo returns cached read-only CultureInfo objects, so calling ApplyCulture at
        ' the start of every routine does not build new cultures each time. fr-FR is a specific
        ' culture, while "en" is the neutral English culture.
        Dim fr = CultureInfo.GetCultureInfo("fr-FR")
        Dim en = CultureInfo.GetCultureInfo("en")

        ' The shared flag is read on every call, so each routine re-applies whatever language is
        ' currently chosen; any value other than True selects English. Example: with the flag
        ' True, 1.5 formats as "1,5" on this thread afterwards; with False it formats as "1.5".
        If Form_Plugins_CAD_V2.Bool_Langue_FR = True Then
            ' Both properties are set together so the thread never mixes one language's resources
            ' with the other's number and date formats. CurrentUICulture drives ResourceManager
            ' lookups, and CurrentCulture drives Parse and ToString. The change applies only to
            ' the thread running this code, but it affects all later formatting there, not just
            ' the texts set below.
            Thread.CurrentThread.CurrentUICulture = fr
            Thread.CurrentThread.CurrentCulture = fr
        Else
            Thread.CurrentThread.CurrentUICulture = en
            Thread.CurrentThread.CurrentCulture = en
        End If

    End Sub

    ' ================== Dialog_choix_ouverture ==================
    Public Shared Sub traduction_Dialog_choix_ouverture(ByRef f As Dialog_choix_ouverture)
        ' Culture is applied before the Nothing check, so even a call with f = Nothing changes the
        ' thread culture.
        ApplyCulture()
        ' ByRef does not replace the caller's variable here: f is only read, so the caller's
        ' reference stays the same after the call.
        If f Is Nothing Then Exit Sub
        ' Assignments run in order and any exception is swallowed. For example, if the OK button
        ' line throws, the title and Cancel text already set stay, and both radio captions keep
        ' their previous text.
        Try
            f.Text = Lang.R("DRANERO-ApplICAD - Choix")
            f.Cancel_Button.Text = Lang.R("Annuler")
            f.OK_Button.Text = Lang.R("OK")
            ' Only the radio captions change; which option is checked is left as it was.
            f.RadioButton_nouveau.Text = Lang.R("Créer un nouveau plugin")
            f.RadioButton_ouvrir.Text = Lang.R("Ouvrir un plugin existant")
        Catch ex As Exception
        End Try
    End Sub

    ' ================== Dialog_Liste_Folder ==================
    Public Shared Sub traduction_Dialog_Liste_Folder(ByRef f As Dialog_Liste_Folder)
        ApplyCulture()
        If f Is Nothing Then Exit Sub
        Try
            f.Text = Lang.R("Liste de dossier")
            f.OK_Button.Text = Lang.R("OK")
            f.Cancel_Button.Text = Lang.R("Annuler")
            ' The identifier-like string "ToolStrip2" goes through Lang.R like any other text; the
            ' same string is reused for several tool strips in the routines below.
            f.ToolStrip_Menu_DWG.Text = Lang.R("ToolStrip2")
            f.ToolStripButton_ajouter_dossier.Text = Lang.R("Ajouter des dossiers")
            f.ToolStripButton_vider_liste.Text = Lang.R("Vider la liste")
            ' The IsNot Nothing guard means a Nothing label skips only this assignment instead of
            ' jumping to the Catch.
            If f.ToolStripLabel_glisser_deposer IsNot Nothing Then f.ToolStripLabel_glisser_deposer.Text = Lang.R("Vous pouvez également faire un glisser-déposer")
        Catch ex As Exception
        End Try
    End Sub

    ' ================== Dialog_Paramétre ==================
    Public Shared Sub traduction_Dialog_Paramétre(ByRef f As Dialog_Paramétre)
        ApplyCulture()
        If f Is Nothing Then Exit Sub
        Try
            ' Title, labels and buttons of the settings dialog; the texts are independent, so
            ' their order matters only for which ones stay set if a line throws.
            f.Text = Lang.R("DRANERO AppliCAD")
            f.Label1.Text = Lang.R("Votre adresse mail : ")
            f.Label2.Text = Lang.R("Votre clé logiciel")
            f.Label3.Text = Lang.R("Version : ")
            f.ToolStrip_MENU_PLugins.Text = Lang.R("ToolStrip3")
            f.ToolStripButton_Les_plugins.Text = Lang.R("Les Paramétres")
            f.Label4.Text = Lang.R("Votre dossier fonction IA")
            f.Button_definir_path.Text = Lang.R("Définir mon dossier")
            f.Label5.Text = Lang.R("Langue :")
            ' Only the two language captions are set here; the Checked state of either radio
            ' button is not touched by this routine.
            f.RadioButton_FR.Text = Lang.R("Francais")
            f.RadioButton_EN.Text = Lang.R("Anglais")
            f.Label6.Text = Lang.R("Vérifier version : ")
            f.Button1.Text = Lang.R("Vérifier")
            f.Label7.Text = Lang.R("Accéder au portail licence ")
            f.Button_Portail_Licence.Text = Lang.R("Gérer ma licence en ligne")
            f.Cancel_Button.Text = Lang.R("Annuler")
        Catch ex As Exception
        End Try
    End Sub
    ' ================== Dialog_Choix ==================
    Public Shared Sub traduction_Dialog_Choix(ByVal f As Dialog_Choix)
        ApplyCulture()
        ' Unlike the other routines, f is taken ByVal and a disposed form is also rejected. OrElse
        ' short-circuits, so IsDisposed is never read when f is Nothing.
        If f Is Nothing OrElse f.IsDisposed Then Exit Sub
        Try
            f.Text = Lang.R("Plugins-CAD - Sélection")
            f.OK_Button.Text = Lang.R("OK")
            f.Cancel_Button.Text = Lang.R("Annuler")
            f.ToolStripLabel2.Text = Lang.R("Explication")
            f.ToolStripLabel3.Text = Lang.R("Rechercher")
            ' ToolTipText is shown on hover only; the search box's typed content is not touched,
            ' so an active filter text stays in place.
            f.ToolStripTextBox_rechercher.ToolTipText = Lang.R("Saisir un texte pour filtrer")
            ' ToolStripButton2 and ToolStripButton_cocher_all get the same string below, as do the
            ' two Décocher buttons.
            f.ToolStripButton2.Text = Lang.R("Cocher")
            f.ToolStripButton_décocher_all_traitement.Text = Lang.R("Décocher")
            f.ToolStripLabel_info.Text = Lang.R("...")
            f.ToolStripButton_cocher_all.Text = Lang.R("Cocher")
            f.ToolStripButton_décocher_all.Text = Lang.R("Décocher")
            ' AccessibleName is not drawn on screen; it is the name exposed to accessibility
            ' clients for the checked list.
            f.CheckedListBox_liste.AccessibleName = Lang.R("Liste des éléments à cocher")
        Catch ex As Exception
        End Try
    End Sub
    ' ================== Dialog_Texte ==================
    Public Shared Sub traduction_Dialog_Texte(ByRef f As Dialog_Texte)
        ApplyCulture()
        If f Is Nothing Then Exit Sub
        Try
            f.Text = Lang.R("DRANERO-AppliCAD")
            f.OK_Button.Text = Lang.R("OK")
            f.Cancel_Button.Text = Lang.R("Annuler")
            ' Dialog_rechercher_remplacer passes this exact string for its own label too, so both
            ' dialogs show the same result from Lang.R.
            f.Label_Texte_utilisateur.Text = Lang.R("Outils : Cocher les blocs comportant le texte suivant :")
        Catch ex As Exception
        End Try
    End Sub

    ' ================== Dialog_rechercher_remplacer ==================
    Public Shared Sub traduction_Dialog_rechercher_remplacer(ByRef f As Dialog_rechercher_remplacer)
        ApplyCulture()
        If f Is Nothing Then Exit Sub
        Try
            f.Text = Lang.R("DRANERO AppliCAD")
            f.OK_Button.Text = Lang.R("OK")
            f.Cancel_Button.Text = Lang.R("Annuler")
            ' The search and replace labels come before the shared tool label, so a failure on
            ' either of them leaves that last label unchanged.
            f.Label_Texte_rechercher.Text = Lang.R("Texte recherché")
            f.Label_Texte_remplacer.Text = Lang.R("Texte remplacé")
            f.Label_Texte_utilisateur.Text = Lang.R("Outils : Cocher les blocs comportant le texte suivant :")
        Catch ex As Exception
        End Try
    End Sub

    ' ================== Dialog_Liste_calque ==================
    Public Shared Sub traduction_Dialog_Liste_calque(ByRef f As Dialog_Liste_calque)
        ApplyCulture()
        If f Is Nothing Then Exit Sub
        Try
            ' Only the window title of the layer list dialog is set; its other controls keep their
            ' designer text.
            f.Text = Lang.R("Liste des calques")
        Catch ex As Exception
        End Try
    End Sub

    ' ================== Dialog_Connexion ==================
    Public Shared Sub traduction_Dialog_Connexion(ByRef f As Dialog_Connexion)
        ApplyCulture()
        If f Is Nothing Then Exit Sub
        Try
            f.Text = Lang.R("DRANERO-AppliCAD")
            f.Label2.Text = Lang.R("Adresse mail :")
            f.Label_Clé_logiciel.Text = Lang.R("Clé Logiciel :")
            f.Button_copier.Text = Lang.R("Copier Clé")
            f.Button_demande_de_prix.Text = Lang.R("Demande de prix")
            f.Button_DEMO.Text = Lang.R("Ouvrir le logiciel")
            ' "V2" and "X" are passed through Lang.R like the other texts, so what appears is
            ' whatever Lang.R returns for them, not necessarily the literal.
            f.Label4.Text = Lang.R("V2")
            f.Button2.Text = Lang.R("X")
            ' As in Dialog_Paramétre, only the language captions change; the radio selection state
            ' is not set here.
            f.RadioButton_EN.Text = Lang.R("Anglais")
            f.RadioButton_FR.Text = Lang.R("Francais")
            f.Label1.Text = Lang.R("Langue :")
            ' Button3 and Button_demande_de_prix receive the same string, so both show identical
            ' text.
            f.Button3.Text = Lang.R("Demande de prix")

        Catch ex As Exception
        End Try
    End Sub

    ' ================== Dialog_Changer_Indice ==================
    Public Shared Sub traduction_Dialog_Changer_Indice(ByRef f As Dialog_Changer_Indice)
        ApplyCulture()
        If f Is Nothing Then Exit Sub
        Try
            ' The designer's blank line is kept; the title is set before the buttons, so it is
            ' applied even if a later label throws.
            f.Text = Lang.R("DRANERO-AppliCAD - Changer Indice")

            f.OK_Button.Text = Lang.R("OK")
            f.Cancel_Button.Text = Lang.R("Annuler")
            f.Label20.Text = Lang.R("Dâte")
            f.Label1.Text = Lang.R("Description")
            f.Label2.Text = Lang.R("Dessiné par ")
            f.Label3.Text = Lang.R("Vérifier par")
            f.Label4.Text = Lang.R("Approuvé par")
            ' Label20 and Button1 share the "Dâte" spelling in their source strings; each is
            ' passed to Lang.R exactly as written.
            f.Button1.Text = Lang.R("Dâte du jour")
        Catch ex As Exception
        End Try
    End Sub

    ' ================== Form_Nomenclature ==================
    Public Shared Sub traduction_Form_Nomenclature(ByRef f As Form_Nomenclature)
        ApplyCulture()
        If f Is Nothing Then Exit Sub
        Try
            f.Text = Lang.R("DRANERO-AppliCAD - Nomenclature")
            f.ToolStripLabel1.Text = Lang.R("Différencier les blocs en fonction d'attribut")
            f.ToolStripLabel2.Text = Lang.R("Additionner un attribut pour quantifier les blocs")
            f.ToolStripLabel3.Text = Lang.R("Nom du bloc pour créer la nomenclature")
            f.CopierToolStripMenuItem2.Text = Lang.R("Copier")
            f.CollerToolStripMenuItem2.Text = Lang.R("Coller")
            ' The leading & makes the next letter the keyboard mnemonic where the item shows its
            ' text, as long as the string returned by Lang.R still contains the ampersand.
            f.EnregistrerToolStripButton.Text = Lang.R("&Enregistrer")
            f.ToolStripButton_Nomenclature_UP.Text = Lang.R("Up")
            f.ToolStripButton_Nomenclature_DOWN.Text = Lang.R("Down")
            f.ToolStripButton_tailles_colonnes.Text = Lang.R("Tailles Col.")

            ' The drop-down button gets its caption first, then each of its menu items; the items
            ' are set through their own fields, not through the drop-down's item collection.
            f.ToolStripDropDownButton6.Text = Lang.R("Exporter/Importer")
            f.ToolStripMenuItem_export_exel.Text = Lang.R("Exporter vers Document Excel")
            f.ToolStripMenuItem_NOMENCLATURE_creation_DWG_Legende.Text = Lang.R("Créer fichier DWG Légende")
            f.ToolStripMenuItem_NOMENCLATURE_creer_dwg_Nomenclature.Text = Lang.R("Créer fichier DWG Nomenclature")

            f.ToolStripDropDownButton7.Text = Lang.R("Création")
            f.MasquerImageToolStripMenuItem.Text = Lang.R("Masquer image")
            f.AfficherImageToolStripMenuItem.Text = Lang.R("Afficher image")

            f.ToolStripButton_actu_tableau.Text = Lang.R("Actualiser tableau")
            f.ToolStripButton_creer_image.Text = Lang.R("Création Image")
            f.ToolStripButton_additionner_att.Text = Lang.R("Importer Informations dynamiques")

            ' Overwrites the info box on every call, so any execution log it held is replaced by
            ' the waiting message.
            f.RichTextBox_info_commande_2.Text = Lang.R("Informations exécutions plugin : ////////////////// En attente //////////////////")
            f.ToolStripButton_nom_bloc.Text = Lang.R("Modifier Nom blocs")
        Catch ex As Exception
        End Try
    End Sub
    ' ================== Form_25131 ==================
    Public Shared Sub traduction_Form_25131(ByRef f As Form_25131)
        ApplyCulture()
        If f Is Nothing Then Exit Sub
        Try
            ' The trailing space inside the string is passed to Lang.R as part of it.
            f.Text = Lang.R("DRANERO ApplICAD x SELVELIA ")

            f.ToolStrip_Menu_DWG.Text = Lang.R("ToolStrip2")
            f.ToolStripLabel1.Text = Lang.R("Les blocs du DWG :")
            f.ToolStrip1.Text = Lang.R("ToolStrip1")
            f.ToolStripButton1.Text = Lang.R("1/ Définissez vos modifications en effectuant des opérations de glisser-déposer")
            f.ToolStrip2.Text = Lang.R("ToolStrip2")
            f.ToolStripLabel2.Text = Lang.R("2/ Enregistrer")
            f.Button1.Text = Lang.R("Enregistrer le plugin")
            f.Label1.Text = Lang.R("Nom du plugin")
            ' Set unconditionally, so a script already in the box is replaced each time this
            ' routine runs; Form_IA instead fills its box only when empty.
            f.RichTextBox_chatgpt.Text = Lang.R("script géneré suivant votre tableau des modifications")

        Catch ex As Exception
        End Try
    End Sub
    ' ================== Form_25904 ==================
    ' ==== Form_25904 : applique tous les textes statiques fixes ====
    Public Shared Sub traduction_Form_25904(ByRef f As Form_25904)
        ApplyCulture()
        If f Is Nothing Then Exit Sub
        Try

            ' Same window title string as several dialogs above, so they all share one result from
            ' Lang.R.
            f.Text = Lang.R("DRANERO-AppliCAD")
            f.TabPage1.Text = Lang.R("Logiciel")

            f.ToolStrip2.Text = Lang.R("ToolStrip2")
            f.ToolStripLabel8.Text = Lang.R("Hauteur Bâtiment")
            f.ToolStripButton_bloc_echelle_DWG.Text = Lang.R("Bloc DWG Echelle")

            f.ToolStrip_Menu_DWG.Text = Lang.R("ToolStrip2")
            f.ToolStripButton_ouvrir_un_fichier_IA.Text = Lang.R("Les filtres : ")
            f.ToolStripButton5.Text = Lang.R("Outils")
            ' The context menu item is set through its own field, so it gets its text even while
            ' its menu is not shown.
            f.PropagerValeurAuxMemesBlocsToolStripMenuItem.Text = Lang.R("Propager cette valeur aux lignes du même bloc")
            f.ToolStrip1.Text = Lang.R("ToolStrip2")
            f.ToolStripLabel2.Text = Lang.R("Légende :")
            f.ToolStripLabel3.Text = Lang.R("Vidéo")
            f.ToolStripLabel5.Text = Lang.R("CA")
            f.ToolStripLabel6.Text = Lang.R("Intrusion")
            f.ToolStripLabel7.Text = Lang.R("Les tenants sont en gras")
            f.ToolStripLabel9.Text = Lang.R("Long. Estimatif : Hauteur Bât + écart X +  écart Y")

        Catch
        End Try
    End Sub
    ' ================== Discussion AVEC CHAT GPT ==================
    Public Shared Sub traduction_Form_Discuter_avec_CHATGPT(ByRef f As Form_Discuter_avec_CHATGPT)
        ApplyCulture()
        If f Is Nothing Then Exit Sub
        Try
            f.Text = Lang.R("Discuter de vos DWG avec ChatGPT")
            ' Each control is checked individually, so a Nothing control skips just its own line.
            ' With these guards, the Catch is reached only when Lang.R or a property setter
            ' throws, or on the unguarded title line above.
            If f.Label1 IsNot Nothing Then
                f.Label1.Text = Lang.R("1. Le contexte (qui / quoi)")
            End If
            If f.Label2 IsNot Nothing Then
                f.Label2.Text = Lang.R("2. L’objectif (ce que tu veux)")
            End If
            If f.Label3 IsNot Nothing Then
                f.Label3.Text = Lang.R("3. Les contraintes (règles à respecter)")
            End If
            If f.Label4 IsNot Nothing Then
                ' Label4 carries step 5 and Label7 carries step 4; the numbers inside the strings,
                ' not the control names, give the reading order.
                f.Label4.Text = Lang.R("5. L’exemple")
            End If
            If f.Label7 IsNot Nothing Then
                f.Label7.Text = Lang.R("4. Les données DWG")
            End If
            If f.Label5 IsNot Nothing Then
                f.Label5.Text = Lang.R("Explications pour l'IA")
            End If
            If f.Button_ajouter_fichier IsNot Nothing Then
                f.Button_ajouter_fichier.Text = Lang.R("Ajouter des fichiers exemples")
            End If
            If f.Button_Executer IsNot Nothing Then
                f.Button_Executer.Text = Lang.R("Exécuter")
            End If
            If f.Button_creer_plugins IsNot Nothing Then
                f.Button_creer_plugins.Text = Lang.R("Créer un plugin")
            End If
            ' The save, new and open tool buttons follow the same guard pattern, so any of them
            ' can be Nothing without affecting the others.
            If f.ToolStripButton_SAve IsNot Nothing Then
                f.ToolStripButton_SAve.Text = Lang.R("Enregistrer")
            End If
            If f.ToolStripButton_nouveau_fichier IsNot Nothing Then
                f.ToolStripButton_nouveau_fichier.Text = Lang.R("Nouveau")
            End If
            If f.ToolStripButton_ouvrir_fichier_DWG IsNot Nothing Then
                f.ToolStripButton_ouvrir_fichier_DWG.Text = Lang.R("Ouvrir")
            End If
        Catch ex As Exception
        End Try
    End Sub
    ' ================== Form_IA ==================
    Public Shared Sub traduction_Form_IA(ByRef f As Form_IA)
        ApplyCulture()
        If f Is Nothing Then Exit Sub
        Try
            f.Text = Lang.R("IA")

            f.ToolStrip_Menu_DWG.Text = Lang.R("ToolStrip2")
            f.ToolStripButton1.Text = Lang.R("Fichier : ")
            f.ToolStripButton_ouvrir_un_fichier_IA.Text = Lang.R("Ouvrir fichier IA")
            f.ToolStripButton_nouvea_fichier_IA.Text = Lang.R("Nouveau Fichier IA")
            f.ToolStripButton_save_fichier_IA.Text = Lang.R("Enregistrer")
            f.ToolStripButton_save_AS_fichier_IA.Text = Lang.R("Enregistrer Sous")
            ' Fills the placeholder only when the box is empty; in VB, = "" is also True when Text
            ' is Nothing. A pasted script therefore survives repeated calls. Once the placeholder
            ' itself is in the box, a later call in the other language leaves it in the language
            ' it was first written in.
            If f.RichTextBox_chatgpt.Text = "" Then
                f.RichTextBox_chatgpt.Text = Lang.R("Coller le script géneré par chatGPT")
            End If
            f.ToolStrip2.Text = Lang.R("ToolStrip2")
            f.ToolStripButton_Executer_SCRIPT.Text = Lang.R("Executer")
            f.ToolStripButton_verifier.Text = Lang.R("Vérifier")
            f.ToolStrip1.Text = Lang.R("ToolStrip2")
            ' The label and the following buttons sit on the ChatGPT tool strip; they are set
            ' after the execution strip, so they stay unchanged if a line there throws.
            f.ToolStripLabel1.Text = Lang.R("ChatGPT : ")
            f.ToolStripButton2.Text = Lang.R("Ouvrir l'assistant")
            f.ToolStripButton_coller_script.Text = Lang.R("Coller Script")
            f.ToolStripButton_copier_donners_pour_discuter_gpt.Text = Lang.R("Copier vos données DWG pour discuter avec l'IA")
            f.ToolStripButton_Fonctions_disponible.Text = Lang.R("Les fonctions disponibles")

        Catch ex As Exception
        End Try
    End Sub
    ' ================== Form_Comparaison ==================

    Public Shared Sub traduction_Form_Comparaison(ByRef f As Form_Comparaison)
        ApplyCulture()
        If f Is Nothing Then Exit Sub
        Try
            f.Text = Lang.R("Comparaison")
            f.TabPage_carnet_cables.Text = Lang.R("Comparaison")
            f.TabPage_Parametre.Text = Lang.R("Paramètres")
            f.ToolStrip1.Text = Lang.R("Comparaison")
            f.ToolStripLabel2.Text = Lang.R("DWG 1 :")
            f.ToolStripButton_save.Text = Lang.R("&Enregistrer")
            f.ToolStripButton_actu_tableau.Text = Lang.R("Actualiser tableau")
            ' Tag holds any object and is not displayed; here it receives the same string as Text,
            ' and the same pairing recurs on several buttons below.
            f.ToolStripButton_actu_tableau.Tag = Lang.R("Actualiser tableau")
            f.ToolStripButton_tailles_colonnes.Text = Lang.R("Tailles Col.")
            f.ToolStripDropDownButton10.Text = Lang.R("Vérifier")
            f.ToolStripMenuItem_verifier_cable_identique.Text = Lang.R("Vérifier informations câbles indentiques")
            f.ToolStripMenuItem_Verife_doublon.Text = Lang.R("Vérifier doublon")
            f.ToolStripButton1.Text = Lang.R("Ré-Aligner les colonnes")
            f.ToolStripButton1.Tag = Lang.R("Ré-Aligner les colonnes")
            f.ToolStripButton4.Text = Lang.R("Vérifier tableaux")
            f.ToolStripButton4.Tag = Lang.R("Vérifier tableaux")
            ' An empty literal, not passed through Lang.R, so this strip's text is blank in both
            ' languages.
            f.ToolStrip_ouvrir_paln_verif.Text = ""
            f.ToolStripLabel1.Text = Lang.R("DWG 2 :")
            f.OuvrirToolStripButton_ouvrir_verification.Text = Lang.R("&Ouvrir ")
            f.ToolStripButton5.Text = Lang.R("&Enregistrer")
            f.ToolStripButton5.Tag = Lang.R("Enregistrer fichier DWG")
            f.ToolStripButton_effacer_tableau_verif.Text = Lang.R("Effacer Tableau")
            f.ToolStripButton_actualiser_tableau_verif.Text = Lang.R("Actualiser tableau")
            f.ToolStripButton_actualiser_tableau_verif.Tag = Lang.R("Actualiser tableau")
            f.ToolStripDropDownButton1.Text = Lang.R("Outils")
            f.OuvrirPlusieursFichiersToolStripMenuItem.Text = Lang.R("Ouvrir Plusieurs fichiers")
            f.ContinuerVérificationToolStripMenuItem.Text = Lang.R("Continuer vérification")
            f.OptionsToolStripMenuItem.Text = Lang.R("Options")
            ' These option items are set only for their text; their checked state is left as it
            ' was.
            f.ActualiserLeDWG1ÀChaqueOuvertureDeFichierToolStripMenuItem.Text = Lang.R("Actualiser le DWG 1 à chaque ouverture de fichier")
            f.ActualiserLeDWG2ÀChaqueVérificationToolStripMenuItem.Text = Lang.R("Actualiser le DWG 2 à chaque vérification")
            f.SupprimerLesCâblesIntrouvableDWG1ToolStripMenuItem.Text = Lang.R("Supprimer les câbles Introuvable DWG1")
            f.SupprimerLesCâblesIntrouvableDWG2ToolStripMenuItem.Text = Lang.R("Supprimer les câbles Introuvable DWG2")
            f.VérifierDoublonsDWG1ToolStripMenuItem.Text = Lang.R("Vérifier Doublons DWG1")
            f.VérifierDoublonsDWG2ToolStripMenuItem.Text = Lang.R("Vérifier Doublons DWG2")
            f.VérifierTenantDWG1Colonne2ToolStripMenuItem.Text = Lang.R("Message Tenant DWG1 ( colonne 2 )")
            f.ToolStripButton_verifier.Text = Lang.R("Continuer vérification")
            f.ToolStripButton_verifier.Tag = Lang.R("Continuer vérification")
            f.ToolStripButton3.Text = Lang.R("Corriger l'ensemble des erreurs VERS DWG 2")
            f.ToolStripLabel7.Text = Lang.R("Légende Couleurs :")
            f.ToolStripTextBox7.Text = Lang.R("Trouvé sur le plan")
            f.ToolStripTextBox8.Text = Lang.R("Introuvable sur le plan")
            f.ToolStripTextBox9.Text = Lang.R("Erreur")
            f.ToolStripLabel3.Text = Lang.R("/")
            f.ToolStripTextBox1.Text = Lang.R("Non modifiable")
            f.ToolStripLabel4.Text = Lang.R("/")
            f.ToolStripTextBox2.Text = Lang.R("Non vérifié")
            f.ToolStripButton6.Text = Lang.R("Effacer sans REPERE + OK")
            f.ToolStripButton_supp_lignes_sans_erreurs_DWG2.Text = Lang.R("Effacer les lignes sans erreurs")
            f.ToolStripButton2.Text = Lang.R("Effacer lignes INTROUVABLE")
            f.ToolStrip_effacer_lignes_sans_reperes_DWG2.Text = Lang.R("Effacer lignes sans REPERE")
            f.ToolStripButton_impoort_all_erreur_DWG2.Text = Lang.R("Corriger l'ensemble des erreurs vers le DWG 1")
            ' Three spaces are passed to Lang.R, so both DWG menu headers show whatever that
            ' returns for a blank-looking string.
            f.ToolStripMenuItem_DWG1.Text = Lang.R("   ")
            f.CorrigerLensembleDesErreursSélectionnéesToolStripMenuItem.Text = Lang.R("Corriger l'ensemble des erreurs sélectionnées")
            f.SupprimerLesLignesNonSélectionnéesToolStripMenuItem.Text = Lang.R("Supprimer les lignes non sélectionnées")
            f.SupprimerLesLignesSélectionnéesToolStripMenuItem.Text = Lang.R("Supprimer les lignes sélectionnées")
            f.SupprimerLesLignesAvecLaMêmeValeurToolStripMenuItem.Text = Lang.R("Supprimer les lignes AVEC la même valeur")
            f.SupprimerLesLignesSANSLaMêmeValeurToolStripMenuItem.Text = Lang.R("Supprimer les lignes SANS la même valeur")
            f.ToolStripMenuItem_DWG2.Text = Lang.R("   ")
            f.CorrigerLensembleDesErreursSélectionnéesToolStripMenuItem1.Text = Lang.R("Corriger l'ensemble des erreurs sélectionnées")
            f.SupprimerLesCellulesNonSélectionnéesToolStripMenuItem.Text = Lang.R("Supprimer les lignes non sélectionnées")
            f.SupprimerLesLignesSélectionnéeToolStripMenuItem.Text = Lang.R("Supprimer les lignes sélectionnée")
            f.SupprimerLesLignesAvecLesMêmesValeursToolStripMenuItem.Text = Lang.R("Supprimer les lignes AVEC les même valeur")
            f.SupprimerLesLignesSANSLaMêmesValeursToolStripMenuItem.Text = Lang.R("Supprimer les lignes SANS la même valeur")
            f.Label7.Text = Lang.R("ETAPE 1 : SELECTIONNER VOS BLOCS DU FICHIER DWG 1")
            f.Label9.Text = Lang.R("ETAPE 2 : SELECTIONNER VOS BLOCS DU FICHIER DWG 2")
            f.Label10.Text = Lang.R("ETAPE 3 : DEFINIR LA CORRESPONDANCE")
            f.Label3.Text = Lang.R("ETAPE 4 : ANALYSER")
            f.Label12.Text = Lang.R("ETAPE 5 : SAUVEGARDER POUR CREER VOTRE PLUGIN")
            f.Label2.Text = Lang.R("Mes blocs Fichier 1")
            f.Label6.Text = Lang.R("Mes blocs Fichier 2")
            ' Both counters are reset to the zero form on every call, so counts shown from an
            ' earlier selection are overwritten.
            f.Label_Nbr_fichier_1.Text = Lang.R("0 Sélectioné(s)")
            f.Label_Nbr_fichier_2.Text = Lang.R("0 Sélectioné(s)")
            f.Label1.Text = Lang.R("DWG 1")
            f.Label5.Text = Lang.R("Faire correspondre les attributs entre les deux plans")
            f.Label8.Text = Lang.R("DWG 2")
            f.Label11.Text = Lang.R("<- Ajouter ligne si besoin ")
            f.Label_descipriotn.Text = Lang.R("Description du plugins")
            f.Button_actualiser_fichier_1.Text = Lang.R("Valider")
            f.Button_importer_att_fichier_2.Text = Lang.R("Valider")
            f.Button_open_file_2.Text = Lang.R("Ouvrir")
            f.Button_Ajouter_ligne.Text = Lang.R("Ajouter ligne")
            f.Button_analyser_parametre.Text = Lang.R("Analyser les paramétres + les deux tableaux de comparaisons")
            f.Button_save_plugin.Text = Lang.R("Sauvegarder le plugin")
            f.Button_save_as_plugin.Text = Lang.R("Créer un nouveau plugin")
            f.Button_reinitialialiser.Text = Lang.R("Réinitialiser le plugin")
            ' HeaderText changes only the visible column titles; column names and cell values are
            ' unaffected.
            f.Column_Unique.HeaderText = Lang.R("Rep. Unique")
            f.Column_attributs_DWG1.HeaderText = Lang.R("DWG 1")
            f.Column_attributs_DWG2.HeaderText = Lang.R("DWG 2")
            f.SaveFileDialog_DRANERO.Title = Lang.R("Enregistrer votre fichier DRANERO")
            ' Filters are literal and not passed through Lang.R. Setting Filter requires
            ' description|pattern pairs, and a malformed string throws ArgumentException, which
            ' the Catch would swallow, leaving the remaining lines unset.
            f.SaveFileDialog_DRANERO.Filter = "DRANERO(*.dranero)|*.dranero"
            f.OpenFileDialog_DWG.Filter = "DWG(*.dwg)|*.dwg"
            ' The two results are joined with + and no separator, so they appear on one line.
            ' Form_Datagridview_DWG inserts Environment.NewLine between the same two strings.
            f.RichTextBox_info_commande_2.Text = Lang.R("Informations execution plugin :") + Lang.R("////////////////// En Attente ////////////////// ")


        Catch ex As Exception
        End Try
    End Sub
    ' ================== Dialog_Licence ==================
    Public Shared Sub traduction_Dialog_Licence(ByRef f As Dialog_Licence)
        ApplyCulture()
        If f Is Nothing Then Exit Sub
        Try
            f.Text = Lang.R("DRANERO-AppliCAD - Licence")
            ' The licence labels receive only their fixed captions; any date or day count is not
            ' set by this routine.
            f.Label3.Text = Lang.R("Votre licence est disponible jusqu'au : ")
            f.Label4.Text = Lang.R("Nombre de jour restant")
            f.Button_Portail_Licence.Text = Lang.R("Gérer ma licence en ligne")

        Catch ex As Exception
        End Try
    End Sub

    ' ================== Form_Datagridview_DWG ==================
    Public Shared Sub traduction_Form_Datagridview_DWG(ByRef f As Form_Datagridview_DWG)
        ApplyCulture()
        If f Is Nothing Then Exit Sub
        Try
            f.Text = Lang.R("DRANERO-AppliCAD - Données DWG")
            ' The "/" literal bypasses Lang.R, as does the one set on ToolStrip1 below, so both
            ' strips keep the same text in either language.
            f.ToolStrip_Attributs_blocs.Text = "/"
            f.ToolStripLabel1.Text = Lang.R("Données")
            f.EnregistrerToolStripButton.Text = Lang.R("Enregistrer")
            f.ToolStripButton_ATTRIBUTS_BD2_UP.Text = Lang.R("Monter Ligne")
            f.ToolStripButton_ATTRIBUTS_BD2_DOWN.Text = Lang.R("Descendre ligne")
            f.ToolStripButton_Tailes_colonne.Text = Lang.R("Taille colonne")
            f.ToolStripButton_BD2_Exporter.Text = Lang.R("Exporter vers EXCEL")
            f.ToolStripButton_BD2_Importer_Excel.Text = Lang.R("Importer depuis EXCEL")
            f.ToolStripButton_effacer_Tableau.Text = Lang.R("Effacer Tableau")
            f.ToolStrip1.Text = "/"
            f.ToolStripLabel3.Text = Lang.R("Outils")
            f.ToolStripDropDownButton1.Text = Lang.R("Importer")
            ' Menu items are assigned one by one in menu order; the two "Blocs" items and the two
            ' "TOUT les blocs" items each get identical strings.
            f.EspaceObjetToolStripMenuItem.Text = Lang.R("Espace Objet")
            f.BlocsToolStripMenuItem.Text = Lang.R("Blocs")
            f.TOUTLesBlocsToolStripMenuItem.Text = Lang.R("TOUT les blocs")
            f.SélectionnerLesBlocsToolStripMenuItem.Text = Lang.R("Sélectionner les blocs")
            f.TexteToolStripMenuItem.Text = Lang.R("Texte")
            f.DesTextesToolStripMenuItem.Text = Lang.R("Des textes")
            f.EspacePapierToolStripMenuItem.Text = Lang.R("Espace Papier")
            f.BlocsToolStripMenuItem1.Text = Lang.R("Blocs")
            f.TOUTLesBlocsToolStripMenuItem1.Text = Lang.R("TOUT les blocs")
            f.PrésentationToolStripMenuItem.Text = Lang.R("Présentation")
            f.LesPrésentationsDuDWGToolStripMenuItem.Text = Lang.R("Les présentations du DWG")
            f.ToolStripDropDownButton2.Text = Lang.R("Outils")
            f.CalqueToolStripMenuItem.Text = Lang.R("Calque")
            f.CréerCalqueToolStripMenuItem.Text = Lang.R("Créer calque")
            f.AfficherLesCalquesToolStripMenuItem.Text = Lang.R("Afficher les calques")
            f.ChatgptToolStripMenuItem.Text = Lang.R("Chatgpt")
            f.ExporterInformationsPourIAToolStripMenuItem.Text = Lang.R("Exporter informations pour IA")
            f.BlocsToolStripMenuItem2.Text = Lang.R("Blocs")
            f.ImporterInformationsDynamiquesToolStripMenuItem.Text = Lang.R("Importer informations dynamiques")
            f.ImporterLesTextesContenuesDansLesBlocsToolStripMenuItem.Text = Lang.R("Importer les textes contenu dans les blocs")
            f.ImporterDimensionEtCompositionDesBlocsToolStripMenuItem.Text = Lang.R("Importer Dimension et composition des blocs")
            f.ImagesToolStripMenuItem.Text = Lang.R("Images")
            f.CréerLesImagesDesBlocsToolStripMenuItem.Text = Lang.R("Créer les images des blocs")
            f.AfficherLesImagesDesBlocsToolStripMenuItem.Text = Lang.R("Afficher les images des blocs")
            f.SupprimerLesLignesSELECTIONNESToolStripMenuItem.Text = Lang.R("Supprimer les lignes SELECTIONNES")
            f.SupprimerLesLignesNonSélectionnéesToolStripMenuItem.Text = Lang.R("Supprimer les lignes NON sélectionnées")
            f.PropagerValeurAuxMemesBlocsToolStripMenuItem.Text = Lang.R("Propager valeur aux memes blocs")
            f.SupprimerLesLignesAvecLaMêmeValeurToolStripMenuItem.Text = Lang.R("Supprimer les lignes AVEC la même valeur")
            f.SupprimerLesLignesSANSLaMêmeValeurToolStripMenuItem.Text = Lang.R("Supprimer les lignes SANS la même valeur")
            ' Environment.NewLine puts the waiting banner on its own line, and the info box is
            ' overwritten on each call.
            f.RichTextBox_Info_Commande_2.Text = Lang.R("Informations execution plugin :") + Environment.NewLine + Lang.R("////////////////// En Attente ////////////////// ")

        Catch ex As Exception
        End Try
    End Sub

    ' ================== Form_Dossier ==================
    Public Shared Sub traduction_Form_Dossier(ByRef f As Form_Dossier)
        ApplyCulture()
        If f Is Nothing Then Exit Sub
        Try
            f.Text = Lang.R("DRANERO-AppliCAD - Dossier")
            f.TabPage1.Text = Lang.R("Info Affaire")
            f.TabPage2.Text = Lang.R("Indice de révision")
            f.TabPageParametre.Text = Lang.R("Paramétres")
            f.ToolStrip_Menu_DWG.Text = Lang.R("ToolStrip2")
            f.ToolStripButton_Les_plugins.Text = Lang.R("Les cartouches")
            f.ToolStripButton_cocher_cartouche.Text = Lang.R("Cocher ")
            f.ToolStripButton_décocher_cartouche.Text = Lang.R("Décocher ")
            f.ToolStripDropDownButton1.Text = Lang.R("Option")
            f.SélectionneUniqueToolStripMenuItem.Text = Lang.R("Sélection Unique")


            ' Société is a control whose Text receives the string; this starts the company group
            ' of labels on the project info tab.
            f.Société.Text = Lang.R("Société")
            f.Label20.Text = Lang.R("Nom de votre société")
            f.Label25.Text = Lang.R("Adresse")
            f.Label24.Text = Lang.R("Code postal et ville")
            f.Label23.Text = Lang.R("Contact")
            f.Label22.Text = Lang.R("Mail")
            f.GroupBox1.Text = Lang.R("Client")
            f.Label5.Text = Lang.R("Client 1")
            f.Label1.Text = Lang.R("Client 2")
            f.Label3.Text = Lang.R("Client 3")
            f.GroupBox2.Text = Lang.R("Affaire")
            f.Label7.Text = Lang.R("Titre de l’affaire")
            f.Label4.Text = Lang.R("Sous-titre de l’affaire 1")
            f.Label6.Text = Lang.R("Sous-titre de l’affaire 2")
            f.Label8.Text = Lang.R("N° d’Affaire")
            f.GroupBox3.Text = Lang.R("Document")
            f.Label12.Text = Lang.R("N° Plan")
            f.Label9.Text = Lang.R("Désignation 1")
            f.Label10.Text = Lang.R("Désignation 2")
            f.Label34.Text = Lang.R("Désignation 3")
            f.Label13.Text = Lang.R("Repère Folios")
            f.Label14.Text = Lang.R("Nbre Folios")
            f.Label_nom_folio.Text = Lang.R("Nom du folio")
            f.Label39.Text = Lang.R("Folios Suivant")
            ' The leading space inside the string is passed to Lang.R as written.
            f.GroupBox4.Text = Lang.R(" Informations complémentaires")
            f.Label19.Text = Lang.R("IK1 Max")
            f.Label16.Text = Lang.R("IK2/3 Max")
            f.Label17.Text = Lang.R("Régime de neutre")
            f.Label18.Text = Lang.R("Dâte 1er diffusion")
            f.Label35.Text = Lang.R("Dâte")
            f.GroupBox5.Text = Lang.R("Format document")
            f.Label27.Text = Lang.R("Echelle")
            f.Label37.Text = Lang.R("Format")
            f.Label36.Text = Lang.R("Longueur")
            f.Label38.Text = Lang.R("Largeur")
            f.GroupBox6.Text = Lang.R("Identifiants Cartouche")
            f.Label15.Text = Lang.R("AFFAIRE")
            f.Label21.Text = Lang.R("EMETTEUR")
            f.Label26.Text = Lang.R("PHASE")
            f.Label28.Text = Lang.R("LOT")
            f.Label29.Text = Lang.R("BAT")
            f.Label30.Text = Lang.R("NIVEAU")
            f.Label31.Text = Lang.R("TYPE")
            f.Label32.Text = Lang.R("NUMERO")
            f.Label33.Text = Lang.R("INDICE")

            f.ToolStrip1.Text = Lang.R("ToolStrip2")
            f.ToolStripButton3.Text = Lang.R("Repérages : ")
            f.ToolStripButton_cocher_all_traitement.Text = Lang.R("Cocher ")
            f.ToolStripButton_décocher_all_traitement.Text = Lang.R("Décocher ")
            f.ToolStripLabel5.Text = Lang.R("Importer  les info d'un autre DWG")
            f.ToolStripButton1.Text = Lang.R("Passer à l'indice suivant")
            ' Only the check box captions are set; their Checked values, and therefore which steps
            ' run, are not changed here.
            f.CheckBox_last_indice_folio.Text = Lang.R("Mise à jour dernier Indice sur Folio")
            f.CheckBox_MAJ_Sommaire.Text = Lang.R("Mise à jour du sommaire")
            f.CheckBox_nombre_folio.Text = Lang.R("Repérer nombre de folio")
            f.CheckBox_folio.Text = Lang.R("Repérer les folios")
            f.CheckBox_folio_suivant.Text = Lang.R("Repérer les valeurs folios suivant")
            f.CheckBox_reperer_date_day.Text = Lang.R("Repérer la dâte d'aujourd'hui")
            f.CheckBox_maj_presentation.Text = Lang.R("Mise à jour présentations")
            f.CheckBox_imprimer.Text = Lang.R("Imprimer en PDF")
            f.Button_Executer.Text = Lang.R("Executer")
            ' Revision grid headers; only HeaderText is set, so existing rows and their values
            ' stay as they are.
            f.Column_Indice.HeaderText = Lang.R("Indice")
            f.Column_Date.HeaderText = Lang.R("Date")
            f.Column_Description_Indice.HeaderText = Lang.R("Description")
            f.Column_Dessiné.HeaderText = Lang.R("Dessiné Par")
            f.Column_Verifié.HeaderText = Lang.R("Vérifié Par")
            f.Column_Approuvé.HeaderText = Lang.R("Approuvé Par")
            f.ToolStrip_MENU_PLugins.Text = Lang.R("ToolStrip3")
            f.ToolStripLabel1.Text = Lang.R("Les blocs du dessin ( faire un glisser déposé )")
            f.ToolStrip3.Text = Lang.R("ToolStrip3")
            f.ToolStripLabel3.Text = Lang.R("Options")
            f.Label2.Text = Lang.R("Pourcentage présentation appliqué à la présentation")
            f.ToolStrip2.Text = Lang.R("Correspondances attributs")
            f.ToolStripLabel2.Text = Lang.R("La correspondances : ")
            f.ToolStripButton_save_fichier_IA.Text = Lang.R("Enregistrer")
            f.ToolStrip4.Text = Lang.R("ToolStrip4")
            f.ToolStripLabel4.Text = Lang.R("Les blocs :")
            f.Column_Valeurs_DRANERO.HeaderText = Lang.R("Valeur")
            ' The header is set to the column's own name as a literal, not through Lang.R, so it
            ' reads the same in both languages.
            f.Column_Correspondance_Variables.HeaderText = "Column_Correspondance_Variables"
            f.Column_Vos_attributs.HeaderText = Lang.R("Vos attributs")

            ' One single string holds both the label and the banner, unlike Form_Comparaison and
            ' Form_Datagridview_DWG, which pass the two parts to Lang.R separately.
            f.RichTextBox_Info_Commande_2.Text = Lang.R("Informations execution plugin :////////////////// En Attente ////////////////// ")

        Catch ex As Exception
        End Try
    End Sub

    ' ================== Form_Plugins_CAD_V2 ==================
    Public Shared Sub traduction_Form_Plugins_CAD_V2(ByRef f As Form_Plugins_CAD_V2)
        ' This form's class also holds the Bool_Langue_FR flag that ApplyCulture reads, so the
        ' culture set here follows that same shared field.
        ApplyCulture()
        If f Is Nothing Then Exit Sub
        Try
            f.Text = Lang.R("Plugins-CAD-V2")
            f.ToolStripLabel1.Text = Lang.R("Menu")
            f.ToolStripButton_MENU_Chat_GPT.Text = Lang.R("ChatGPT")
            f.ToolStripButton_Fenetre_les_plugins.Text = Lang.R("Les plugins")
            f.ToolStripButton_Menu_Parametre.Text = Lang.R("Paramétres")
            f.ToolStripButton_Tutoriel.Text = Lang.R("Fonctionnement")

            f.ToolStrip_Menu_DWG.Text = Lang.R("ToolStrip2")
            f.ToolStripLabel2.Text = Lang.R("Les fichiers DWG à traiter :")
            f.ToolStripButton_ouvrir_fichier_DWG.Text = Lang.R("Ouvrir un fichier DWG")
            f.ToolStripButton_ouvrir_dossier.Text = Lang.R("Ouvrir un dossier")
            f.ToolStripButton_vider_liste.Text = Lang.R("Vider la liste")
            f.ToolStripButton_open_vers_autocad_all_dwg.Text = Lang.R("Ouvrir les fichiers DWG")
            ' Item replacement by index requires the combo to already hold at least two items.
            ' With fewer, the indexer throws ArgumentOutOfRangeException, the Catch swallows it,
            ' and every later line, including headers and dialog titles, is skipped.
            f.ToolStripComboBox_Save_DWG.Items(0) = Lang.R("Sauvegarde automatique")
            f.ToolStripComboBox_Save_DWG.Items(1) = Lang.R("Sauvegarde manuel")
            ' Both HeaderText and Text are set: the first titles the column, the second is the
            ' caption the column supplies for its cells.
            f.Column_DWG1_Ouvrir.HeaderText = Lang.R("Ouvrir")
            f.Column_DWG1_Ouvrir.Text = Lang.R("Ouvrir")
            f.Column_DWG_1.HeaderText = Lang.R("Adresse du fichier DWG1")
            f.Column_Supprimer.Text = Lang.R("x")
            ' The arrow glyphs are literals that bypass Lang.R, so the move buttons look the same
            ' in both languages.
            f.Column_Descendre_DWG1.Text = "↓"
            f.Column_Monter_DWG1.Text = "↑"
            f.ToolStrip_MENU_PLugins.Text = Lang.R("ToolStrip3")
            f.ToolStripButton_Les_plugins.Text = Lang.R("Les plugins :")
            f.ToolStripButton1.Text = Lang.R("Rechercher")
            ' Only the tooltip is set for the cancel-search button, so its own Text stays as
            ' designed.
            f.ToolStripButton_Annuler_recherche.ToolTipText = Lang.R("Annuler la recherche")
            f.ToolStripDropDownButton1.Text = Lang.R("Outils")
            f.OuvrirMonDossierFonctionToolStripMenuItem.Text = Lang.R("Ouvrir mon dossier Fonction")
            f.ActualiserFonctionToolStripMenuItem.Text = Lang.R("Actualiser mes fonctions")
            f.Column_Plugins_Logo.HeaderText = Lang.R("Logo")
            f.Column_Plugins_Categorie.HeaderText = Lang.R("Catégorie")
            f.Column_Plugins_Nom_plugin.HeaderText = Lang.R("Nom")
            f.Column_Plugins_Adresse.HeaderText = Lang.R("Adresse")
            f.Column_Plugins_Dossier.HeaderText = Lang.R("Dossier")
            f.Column_Plugins_HTML.HeaderText = Lang.R("Fonctionnement")
            f.Column_Plugins_lien_HTML.HeaderText = Lang.R("Lien HTML")
            f.Column_Plugins_DWG_Necessaire.HeaderText = Lang.R("Sans DWG requis")
            f.Column_Plugins_Traitement_en_1_fois.HeaderText = Lang.R("Traitement en 1 fois")
            f.ToolStrip_MENU_info_exe.Text = Lang.R("ToolStrip4")
            f.ToolStripButton_Info_exe.Text = Lang.R("Information execution : ")

            f.ContextMenuStrip_Rename.Text = Lang.R("Renommer")
            f.RenommerFonctionsToolStripMenuItem.Text = Lang.R("Ouvrir pour modifications Fichier IA")

            ' Only the dialog titles are set here; no filter is assigned to these file dialogs in
            ' this routine.
            f.OpenFileDialog_DWG.Title = Lang.R("Ouvrir fichier DWG")

            f.OpenFileDialog_Excel_XLSX.Title = Lang.R("Ouvrir votre fichier Excel")

            f.SaveFileDialog_Excel_XLSX.Title = Lang.R("Sauvegarder votre fichier Excel")


        Catch ex As Exception
        End Try
    End Sub
End Class
