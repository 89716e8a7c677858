' Les commandes de la liste des plugins (Class_Liste_Plugins_CHATGPT.Mapping) qui ouvrent une fenêtre.
' Seules FORM_PLUGINS_ZENTALOR et FORM_PLUGINS_DRANERO_ETUDE ont une méthode Executer : rien dans le code
' ne dit ce que font les autres, la fenêtre principale le signale dans le journal quand on les lance.
Namespace Class_Plugins_FORM

    Public Class FORM_DONNES_DWG
    End Class

    Public Class FORM_PLUGINS_NOMENCLATURE
    End Class

    ''' <summary>
    ''' Ouvre la fenêtre ZENTALOR (Form_25904) sur le DWG en cours (Form_Plugins_CAD_V2.DWG1).
    ''' </summary>
    Public Class FORM_PLUGINS_ZENTALOR
        Public Sub Executer()
            If Form_Plugins_CAD_V2.DWG1 Is Nothing Then
                Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Merci d'ouvrir un fichier DWG"), Form_Plugins_CAD_V2.Type_Couleur_texte.Rouge)
                Exit Sub
            End If
            Using Form_ZENTALOR As New Form_25904
                Form_ZENTALOR.ShowDialog()
            End Using
        End Sub
    End Class

    Public Class FORM_PLUGINS_JALTAVIA
    End Class

    Public Class FORM_PLUGINS_GARLENOR_ONE
    End Class

    ''' <summary>
    ''' Ouvre la fenêtre d'étude (Form_Comparaison) sur le DWG en cours (Form_Plugins_CAD_V2.DWG1).
    ''' </summary>
    Public Class FORM_PLUGINS_DRANERO_ETUDE
        ' La configuration de la fenêtre à sa fermeture (son Str_save), rendue à Load_save à l'ouverture suivante.
        Friend Shared Str_save_etude As String = ""

        Public Sub Executer()
            If Form_Plugins_CAD_V2.DWG1 Is Nothing Then
                Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Merci d'ouvrir un fichier DWG"), Form_Plugins_CAD_V2.Type_Couleur_texte.Rouge)
                Exit Sub
            End If
            Using Form_Etude As New Form_Comparaison
                ' Play importe DWG1 puis ouvre la fenêtre en modal.
                Form_Etude.Load_save(Str_save_etude)
                Form_Etude.Play()
                Str_save_etude = Form_Etude.Str_save
            End Using
        End Sub
    End Class

    Public Class SPEAKCHATGPT
    End Class

End Namespace
