' La commande "DRANERO.BD.UpdateDesignAttributes" de la liste des plugins (Class_Liste_Plugins_CHATGPT.Mapping).
' Rien dans le code ne dit ce qu'elle fait : elle n'a pas de méthode Executer.
Public Class Class_25904
End Class
