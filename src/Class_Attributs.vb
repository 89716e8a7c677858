''' <summary>
''' Informations d'un bloc (utilisée par Bloc_Modification_ATTRIBUTS_LIGNE_COMPLETE, qui n'en lit aucun membre).
''' </summary>
Public Class Class_Attributs
End Class
