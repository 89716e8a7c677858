' Holds a Windows Forms dialog's state as fields only, with no methods. Its controls are declared
' Friend WithEvents, so any code in the assembly can reach them and handlers can attach with
' Handles clauses. Its public String fields hold a drawing's revision table, identity block and
' code parts. Because it has no logic, values move in and out only when other classes read or
' assign these fields. Every String field starts as Nothing except
' Str_Liste_Bloc_DWG_PDG_et_Folio.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Form_Dossier
    Inherits System.Windows.Forms.Form

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Despite its name, this member's type is ToolStripLabel, so it raises label events such as
    ''' Click, not button-specific ones.
    ''' </summary>
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripButton_Les_plugins As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TabPageParametre As System.Windows.Forms.TabPage
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents TreeView_Blocs As System.Windows.Forms.TreeView
    Friend WithEvents ToolStrip_MENU_PLugins As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator6 As ToolStripSeparator
    ''' <summary>
    ''' Unqualified types such as DataGridView and ToolStrip name the same classes as the fully
    ''' qualified ones above, which means System.Windows.Forms is imported at file or project level.
    ''' </summary>
    Friend WithEvents DataGridView_mes_cartouches As DataGridView
    Friend WithEvents ToolStrip2 As ToolStrip
    Friend WithEvents ToolStripLabel2 As ToolStripLabel
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents ToolStripButton_save_fichier_IA As ToolStripButton
    Friend WithEvents ToolStripSeparator7 As ToolStripSeparator
    Friend WithEvents SplitContainer4 As SplitContainer
    Friend WithEvents Label2 As Label
    ''' <summary>
    ''' A NumericUpDown yields a Decimal Value, so copying it into an Integer field such as
    ''' Int_pourcentage_presentation needs a conversion, and VB rounds halves to even.
    ''' </summary>
    Friend WithEvents NumericUpDown_Option_pourcentage As System.Windows.Forms.NumericUpDown
    Friend WithEvents ToolStrip3 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabel3 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator8 As ToolStripSeparator
    ''' <summary>
    ''' These three DataGridViewTextBoxColumn members are WithEvents fields of their own, so code
    ''' can address each column directly as well as by index in its grid.
    ''' </summary>
    Friend WithEvents Column_Valeurs_DRANERO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column_Correspondance_Variables As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column_Vos_attributs As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ToolStripTextBox_rechercher_Paramétre As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripButton_Annuler_recherche As System.Windows.Forms.ToolStripButton
    Friend WithEvents SplitContainer5 As System.Windows.Forms.SplitContainer
    Friend WithEvents RichTextBox_Liste_bloc As System.Windows.Forms.RichTextBox
    Friend WithEvents ToolStrip4 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabel4 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents TextBox_FOLIO_SUIVANT As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox_folio_suivant As System.Windows.Forms.CheckBox
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' Despite its name, this member's type is ToolStripButton, the reverse of ToolStripButton3.
    ''' </summary>
    Friend WithEvents ToolStripLabel5 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripDropDownButton1 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents SélectionneUniqueToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton_DESIGNATION_presentation As System.Windows.Forms.ToolStripButton
    Friend WithEvents SplitContainer6 As System.Windows.Forms.SplitContainer
    Friend WithEvents PictureBox_button_afficher_DWG As System.Windows.Forms.PictureBox

    ''' <summary>
    ''' Dim at class level declares a Private field. It stays Nothing until it is assigned.
    ''' </summary>
    Dim My_Dialog_viewer As Form_Viewer
    ''' <summary>
    ''' Typed as Object, so members accessed on it bind late and are resolved only at run time.
    ''' </summary>
    Private liste_copier_Indice As Object
    ''' <summary>
    ''' Integer field that starts at 0.
    ''' </summary>
    Private nbre_de_copie_Indice As Integer

    'Declaration des variables Public pour la page indice
    Public Str_IND_A As String
    ''' <summary>
    ''' The revision fields form seven groups of twelve, with suffixes A through L. Slot B of every
    ''' group, for example, is Str_IND_B, Str_APPROUVER_B, Str_DESSINE_B, Str_DATE_B,
    ''' Str_DESIGNATION_B, Str_MODIF_B and Str_VERIFIE_B. Any code that walks the table must name
    ''' each field, because they are not in an array.
    ''' </summary>
    Public Str_IND_B As String
    Public Str_IND_C As String
    Public Str_IND_D As String
    Public Str_IND_E As String
    Public Str_IND_F As String
    Public Str_IND_G As String
    Public Str_IND_H As String
    Public Str_IND_I As String
    Public Str_IND_J As String
    Public Str_IND_K As String
    Public Str_IND_L As String

    ''' <summary>
    ''' One field for each of slots A to L, matching the Str_IND_ fields letter for letter.
    ''' </summary>
    Public Str_APPROUVER_A As String
    Public Str_APPROUVER_B As String
    Public Str_APPROUVER_C As String
    Public Str_APPROUVER_D As String
    Public Str_APPROUVER_E As String
    Public Str_APPROUVER_F As String
    Public Str_APPROUVER_G As String
    Public Str_APPROUVER_H As String
    Public Str_APPROUVER_I As String
    Public Str_APPROUVER_J As String
    Public Str_APPROUVER_K As String
    Public Str_APPROUVER_L As String

    Public Str_DESSINE_A As String
    Public Str_DESSINE_B As String
    Public Str_DESSINE_C As String
    Public Str_DESSINE_D As String
    Public Str_DESSINE_E As String
    Public Str_DESSINE_F As String
    Public Str_DESSINE_G As String
    Public Str_DESSINE_H As String
    Public Str_DESSINE_I As String
    Public Str_DESSINE_J As String
    Public Str_DESSINE_K As String
    Public Str_DESSINE_L As String

    ''' <summary>
    ''' Dates are kept as String, so no date parsing or validation happens when these fields are
    ''' assigned.
    ''' </summary>
    Public Str_DATE_A As String
    Public Str_DATE_B As String
    Public Str_DATE_C As String
    Public Str_DATE_D As String
    Public Str_DATE_E As String
    Public Str_DATE_F As String
    Public Str_DATE_G As String
    Public Str_DATE_H As String
    Public Str_DATE_I As String
    Public Str_DATE_J As String
    Public Str_DATE_K As String
    Public Str_DATE_L As String

    Public Str_DESIGNATION_A As String
    Public Str_DESIGNATION_B As String
    Public Str_DESIGNATION_C As String
    Public Str_DESIGNATION_D As String
    Public Str_DESIGNATION_E As String
    Public Str_DESIGNATION_F As String
    Public Str_DESIGNATION_G As String
    Public Str_DESIGNATION_H As String
    Public Str_DESIGNATION_I As String
    Public Str_DESIGNATION_J As String
    Public Str_DESIGNATION_K As String
    Public Str_DESIGNATION_L As String

    ''' <summary>
    ''' These follow the same A to L pattern as the other revision groups.
    ''' </summary>
    Public Str_MODIF_A As String
    Public Str_MODIF_B As String
    Public Str_MODIF_C As String
    Public Str_MODIF_D As String
    Public Str_MODIF_E As String
    Public Str_MODIF_F As String
    Public Str_MODIF_G As String
    Public Str_MODIF_H As String
    Public Str_MODIF_I As String
    Public Str_MODIF_J As String
    Public Str_MODIF_K As String
    Public Str_MODIF_L As String

    Public Str_VERIFIE_A As String
    Public Str_VERIFIE_B As String
    Public Str_VERIFIE_C As String
    Public Str_VERIFIE_D As String
    Public Str_VERIFIE_E As String
    Public Str_VERIFIE_F As String
    Public Str_VERIFIE_G As String
    Public Str_VERIFIE_H As String
    Public Str_VERIFIE_I As String
    Public Str_VERIFIE_J As String
    Public Str_VERIFIE_K As String
    Public Str_VERIFIE_L As String

    'Page la tabulation identité
    Public Str_NOM_SOCIETE As String
    ''' <summary>
    ''' Identity block fields are free text, and each stays Nothing until set.
    ''' </summary>
    Public Str_ADRESSE As String
    Public Str_CODE_POSTAL_VILLE As String
    Public Str_CONTACT As String
    Public Str_Mail As String

    Public Str_CLIENT1 As String
    Public Str_CLIENT2 As String
    Public Str_CLIENT3 As String

    Public Str_AFFAIRE1 As String
    Public Str_AFFAIRE2 As String
    Public Str_AFFAIRE3 As String
    Public Str_NUM_AFFAIRE As String

    ''' <summary>
    ''' Plan and folio values, including Str_Nombre_folio and Str_Folio_suivant_nombre, are Strings,
    ''' so any arithmetic on them needs an explicit conversion.
    ''' </summary>
    Public Str_N_PLAN As String
    Public Str_DESIGNATION_PLAN_1 As String
    Public Str_DESIGNATION_PLAN_2 As String
    Public Str_DESIGNATION_PLAN_3 As String
    Public Str_Nom_du_folio As String
    Public Str_Repere_folio As String
    Public Str_Nombre_folio As String
    Public Str_Folio_suivant_nombre As String

    Public Str_IK1_MAX As String
    Public Str_IK23_MAX As String
    Public Str_REGIME_NEUTRE As String
    Public Str_Date_premiere_diffusion As String
    Public Str_Date As String
    Public Str_format As String
    ''' <summary>
    ''' Dimensions and scale are held as text, so "420" and "420.0" are different values here.
    ''' </summary>
    Public Str_longueur As String
    Public Str_largeur As String
    Public Str_ECHELLE As String

    'Page la tabulation Code
    Public Str_ID_AFFAIRE As String
    ''' <summary>
    ''' Each code part has its own String field, and any full identifier has to be built by
    ''' concatenating them in the needed order.
    ''' </summary>
    Public Str_ID_EMETTEUR As String
    Public Str_ID_PHASE As String
    Public Str_ID_LOT As String
    Public Str_ID_BAT As String
    Public Str_ID_NIVEAU As String
    Public Str_ID_TYPE As String
    Public Str_ID_NUMERO As String
    Public Str_ID_INDICE As String
    ''' <summary>
    ''' Unlike the other String fields, this one starts as an empty String rather than Nothing, so
    ''' calls such as Length or Split on it work before it is first assigned.
    ''' </summary>
    Public Str_Liste_Bloc_DWG_PDG_et_Folio As String = ""
    ''' <summary>
    ''' Integer field that starts at 0 until it is assigned.
    ''' </summary>
    Public Int_pourcentage_presentation As Integer

    'Variables Privees
    Private bool_modification As Boolean
    ''' <summary>
    ''' Private flag that starts as False and is reachable only inside this class.
    ''' </summary>
    Private bool_en_cours_import As Boolean

End Class
