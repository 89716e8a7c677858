' Les commandes PDF de la liste des plugins (Class_Liste_Plugins_CHATGPT.Mapping).
' Rien dans le code ne dit ce que font ces commandes : elles n'ont pas de méthode Executer,
' la fenêtre principale le signale dans le journal quand on les lance.
Namespace Class_Plugins_PDF

    Public Class CREATION_PDF_UN_PDF_PAR_PRESENTATION_avec_choix_des_presentations
    End Class

    Public Class CREATION_PDF_COMPLET
    End Class

    Public Class CREATION_PDF_FUSIONNER_AVEC_CHOIX_PRESENTATIONS
    End Class

    Public Class CREATION_PDF_MODEL_FUSION_NOIR_ET_BLANC
    End Class

    Public Class CREATION_PDF_MODEL_FUSION_COULEUR
    End Class

    Public Class CREATION_PDF_UN_PDF_PAR_PRESENTATION
    End Class

End Namespace
