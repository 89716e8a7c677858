' Les commandes Excel de la liste des plugins (Class_Liste_Plugins_CHATGPT.Mapping).
' Rien dans le code ne dit ce que font ces commandes : elles n'ont pas de méthode Executer,
' la fenêtre principale le signale dans le journal quand on les lance.
Namespace Class_PLUGINS_EXCEL

    Public Class EXPORT_EXCEL_DWG_ESPACE_MODEL_ET_INFO_DYNAMIQUE
    End Class

    Public Class EXPORT_EXCEL_DWG_ESPACE_MODEL
    End Class

    Public Class EXPORT_EXCEL_DWG_ESPACE_MODEL_AVEC_CHOIX_DU_FICHIER
    End Class

    Public Class IMPORT_EXCEL_DWG_ESPACE_MODEL
    End Class

    Public Class IMPORT_EXCEL_DWG_ESPACE_MODEL_AVEC_CHOIX_DU_FICHIER
    End Class

    Public Class MISE_A_JOUR_FICHIERS_EXCEL
    End Class

    Public Class IMPORTER_EXCEL_DWG_ESPACE_MODEL_ET_INFO_DYNAMIQUE
    End Class

    Public Class IMPORT_EXCEL_DWG_ESPACE_PAPIER
    End Class

    Public Class EXPORT_EXCEL_DWG_ESPACE_PAPIER
    End Class

    Public Class EXPORT_TEXTE_EXCEL_DWG_ESPACE_MODEL
    End Class

    Public Class EXPORT_TEXTE_EXCEL_DWG_ESPACE_PRESENTATION
    End Class

    Public Class EXPORT_EXCEL_DWG_ESPACE_PRESENTATION
    End Class

    Public Class IMPORT_EXCEL_DWG_ESPACE_PRESENTATION
    End Class

End Namespace
