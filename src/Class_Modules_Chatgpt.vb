' Les commandes des modules ChatGPT de la liste des plugins (Class_Liste_Plugins_CHATGPT.Mapping).
' Rien dans le code ne dit ce que font ces commandes : elles n'ont pas de méthode Executer,
' la fenêtre principale le signale dans le journal quand on les lance.
Namespace Class_Modules_Chatgpt

    Public Class ONE_FILE_EXCEL_EXPORT_BLOC_ALL_LIST_DWG
    End Class

    Public Class ONE_FILE_EXCEL_IMPORT_BLOC_ALL_LIST_DWG
    End Class

    Public Class DELETE_LINES
    End Class

    Public Class KEEP_LINES
    End Class

    Public Class SET_COLUMN_VALUE
    End Class

    Public Class SORT_COLUMN_X
    End Class

    Public Class SORT_COLUMN_Y
    End Class

    Public Class IMPORT_MODEL_BLOCK
    End Class

    Public Class IMPORT_PAPER_BLOCK
    End Class

    Public Class IMPORT_DYNAMIC_BLOCK_INFO
    End Class

    Public Class EXCEL_EXPORT
    End Class

    Public Class EXCEL_IMPORT
    End Class

    Public Class SAVE
    End Class

    Public Class INSERT_ATTRIBUTES
    End Class

    Public Class CHANGE_TEXT_HEIGHT
    End Class

    Public Class DOUBLON_VALEUR
    End Class

    Public Class GENERATE_TEXT_SEGMENTS
    End Class

    Public Class FILENAME_SPLIT_FILL
    End Class

    Public Class CHECK_TEXT
    End Class

    Public Class INSERT_INVISIBLE_ATTRIBUTES_LIST
    End Class

    Public Class INSERT_INVISIBLE_ATTRIBUTES_LIST_ET_SYNCHRONISATION
    End Class

    Public Class DIALOG_BOX
    End Class

End Namespace
