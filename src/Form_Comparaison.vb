' Declares the state of a designer-built Windows Forms window: WithEvents references to its tool
' strips, tab pages, split panel, rich text box and image column, plus fields for import, opening
' and verification flags, column and label names for DWG1 and DWG2, check options, copy
' bookkeeping, and a drawing database with its layout manager. Only int_row_en_cours_verification
' gets a starting value here; every other field starts at its type default.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form_Comparaison
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses attach handlers to whatever control these fields hold, and
    ''' assigning a new control moves those handlers to it.
    ''' </summary>
    Friend WithEvents ToolStrip_ouvrir_paln_verif As ToolStrip
    Friend WithEvents ToolStripSeparator17 As ToolStripSeparator
    Friend WithEvents ToolStripLabel1 As ToolStripLabel
    Friend WithEvents TabPage_carnet_cables As TabPage
    Friend WithEvents TabControl_etude_electrique As TabControl
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator16 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator20 As ToolStripSeparator
    Friend WithEvents ToolStripButton_impoort_all_erreur_DWG2 As ToolStripButton
    Friend WithEvents ToolStrip_effacer_lignes_sans_reperes_DWG2 As ToolStripButton
    Friend WithEvents ToolStripButton2 As ToolStripButton
    Friend WithEvents ToolStripSeparator15 As ToolStripSeparator
    Friend WithEvents ToolStripButton_supp_lignes_sans_erreurs_DWG2 As ToolStripButton
    Friend WithEvents ToolStripButton6 As ToolStripButton
    Friend WithEvents ToolStripSeparator13 As ToolStripSeparator
    Friend WithEvents ToolStripTextBox2 As ToolStripTextBox
    Friend WithEvents ToolStripTextBox1 As ToolStripTextBox
    Friend WithEvents ToolStripLabel3 As ToolStripLabel
    Friend WithEvents ToolStripTextBox9 As ToolStripTextBox
    Friend WithEvents ToolStripLabel9 As ToolStripLabel
    Friend WithEvents ToolStripTextBox8 As ToolStripTextBox
    Friend WithEvents ToolStripLabel8 As ToolStripLabel
    Friend WithEvents ToolStripTextBox7 As ToolStripTextBox
    Friend WithEvents ToolStripLabel7 As ToolStripLabel
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents ToolStripButton3 As ToolStripButton
    ''' <summary>
    ''' Despite its name, this field holds a whole ToolStrip, not a button.
    ''' </summary>
    Friend WithEvents ToolStripButton_effacer_ligne_sans_repere_DWG2 As ToolStrip
    Friend WithEvents ToolStripLabel4 As ToolStripLabel
    Friend WithEvents SplitContainer2 As SplitContainer
    Friend WithEvents RichTextBox_info_commande_2 As RichTextBox
    Friend WithEvents DataGridViewImageColumn1 As DataGridViewImageColumn

    ''' <summary>
    ''' Dim at class level declares a Private field, visible in every partial file of this class but
    ''' not outside it. It starts at -1, the value Continuer_verification reads as "no batch".
    ''' </summary>
    Dim int_row_en_cours_verification As Integer = -1

    Dim str_Path_fichier_ini As String
    ''' <summary>
    ''' Public, unlike most state here, so code outside the form can read or set it; it starts
    ''' False.
    ''' </summary>
    Public Bool_en_cours_d_importation As Boolean

    ''' <summary>
    ''' With no As clause this field is Object, so it starts as Nothing rather than False and
    ''' accepts any value.
    ''' </summary>
    Dim bool_modification_fichier_dwg_en_cours
    Dim bool_utilisateur_a_definit_variable As Boolean
    Dim Str_Adresse_excel_bilan_puissance As String
    Dim bool_en_cours_douverture As Boolean
    Dim STR_VAR_Name_Colonne_REPERE_DWG1 As String
    Dim STR_VAR_Name_Colonne_REPERE_DWG2 As String
    Dim str_VAR_nom_etiquette_principale As String
    Dim str_VAR_nom_etiquette_secondaire As String
    Dim bool_annuler_verification As Boolean
    Dim Bool_VAR_VERIFICATION_espaces As Boolean
    Dim Bool_VAR_VERIFICATION_MINUSCULE As Boolean
    Dim Bool_VAR_VERIFICATION_VIRGULE As Boolean
    ''' <summary>
    ''' Public and not initialized, so readers see Nothing until something assigns it.
    ''' </summary>
    Public Str_save As String
    ''' <summary>
    ''' Also untyped, so it is Object and starts as Nothing.
    ''' </summary>
    Dim colonne_copier_BD1
    Dim nbre_de_copie_BD1 As Integer
    Dim str_BD1_value_save_temp As String


    ''' <summary>
    ''' Kept at form level so the database and layout manager outlive a single method call; both
    ''' stay Nothing until assigned.
    ''' </summary>
    Dim DWG_TEMP As Teigha.DatabaseServices.Database
    Dim lm_TEMP As Teigha.DatabaseServices.LayoutManager


    Dim bool_image_creer As Boolean


    Dim bool_importation_carnet_cable_verif As Boolean

End Class
