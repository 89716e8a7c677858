''' <summary>
''' Les paramétres de l'utilisateur : le dossier fonction (Form_Plugins_CAD_V2.Str_mon_dossier_plugins, où vivent
''' les fichiers ZENTALOR-DOSSIER.INIPLS et PARAMETRE-DOSSIER.INIPLS) et la langue (Form_Plugins_CAD_V2.Bool_Langue_FR).
''' OK les garde pour les exécutions suivantes.
''' </summary>
Public Class Dialog_Paramétre

    ''' <summary>
    ''' Load copies the current shared settings into the controls, so pressing OK without edits
    ''' stores the same values again.
    ''' </summary>
    Private Sub Dialog_Paramétre_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Traduction_Form.traduction_Dialog_Paramétre(Me)
        TextBox_dossier_fonction.Text = Form_Plugins_CAD_V2.Str_mon_dossier_plugins
        RadioButton_FR.Checked = Form_Plugins_CAD_V2.Bool_Langue_FR
        RadioButton_EN.Checked = Not Form_Plugins_CAD_V2.Bool_Langue_FR
    End Sub

    Private Sub Button_definir_path_Click(sender As Object, e As EventArgs) Handles Button_definir_path.Click
        ' The browser opens on the path already in the box, and Cancel leaves that text unchanged.
        FolderBrowserDialog_dossier_fonction.SelectedPath = TextBox_dossier_fonction.Text
        If FolderBrowserDialog_dossier_fonction.ShowDialog() = DialogResult.OK Then
            TextBox_dossier_fonction.Text = FolderBrowserDialog_dossier_fonction.SelectedPath
        End If
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' The language change is computed before the flag is overwritten, because afterwards both
        ' values would always match.
        Dim Bool_changement_langue As Boolean = Form_Plugins_CAD_V2.Bool_Langue_FR <> RadioButton_FR.Checked
        ' The path is trimmed before it is stored, so stray spaces typed around it are not saved.
        Form_Plugins_CAD_V2.Str_mon_dossier_plugins = TextBox_dossier_fonction.Text.Trim()
        Form_Plugins_CAD_V2.Bool_Langue_FR = RadioButton_FR.Checked
        Form_Plugins_CAD_V2.Sauvegarder_parametres()
        ' Chaque fenêtre ouverte repasse dans la nouvelle langue.
        If Bool_changement_langue Then Form_Plugins_CAD_V2.Traduire_fenetres_ouvertes()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
