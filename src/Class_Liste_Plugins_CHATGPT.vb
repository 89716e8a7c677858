' Resolves JSON command names to the plugin objects that carry them out, and turns JSON argument
' objects into plain string dictionaries for those plugins. Every plugin instance is created once,
' when the module is first used, and lives in the shared Mapping table. Forward lookups go from a
' command name to its instance through Mapping. GetJsonCommandName does the reverse: it searches
' the same table for an instance that is already held there. JObjectToDict flattens a command's
' JSON arguments into a case-insensitive dictionary whose values are all strings.
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

''' <summary>
''' Module state is shared by every caller in the process, so each plugin object in Mapping is
''' reused by all commands that name it rather than being recreated per call.
''' </summary>
Public Module Class_Liste_Plugins_CHATGPT

    ''' <summary>
    ''' Keys are compared with the default ordinal, case-sensitive comparer, so
    ''' "DRANERO.PDF.FullPdf" matches but "dranero.pdf.fullpdf" does not. Every value comes from its
    ''' own New expression, so no two keys share an object. "DRANERO.Tools.GroupeToblock" and
    ''' "DRANERO.Tools.Reduire_nombre_bloc" therefore hold two distinct instances of the same class.
    ''' ReadOnly fixes only the reference: entries can still be added or removed at run time.
    ''' Building the table constructs every listed plugin up front, so a constructor that throws
    ''' would stop the module from initializing.
    ''' </summary>
    Public ReadOnly Mapping As New Dictionary(Of String, Object) From {
        {"DRANERO.PDF.OnePdfPerPresentationWithChoice", New Class_Plugins_PDF.CREATION_PDF_UN_PDF_PAR_PRESENTATION_avec_choix_des_presentations},
        {"DRANERO.Excel.ExportModelAndDynamicInfo", New Class_PLUGINS_EXCEL.EXPORT_EXCEL_DWG_ESPACE_MODEL_ET_INFO_DYNAMIQUE},
        {"DRANERO.Excel.ExportModel", New Class_PLUGINS_EXCEL.EXPORT_EXCEL_DWG_ESPACE_MODEL},
        {"DRANERO.Excel.ExportModelWithFileChoice", New Class_PLUGINS_EXCEL.EXPORT_EXCEL_DWG_ESPACE_MODEL_AVEC_CHOIX_DU_FICHIER},
        {"DRANERO.Excel.ImportModel", New Class_PLUGINS_EXCEL.IMPORT_EXCEL_DWG_ESPACE_MODEL},
        {"DRANERO.Excel.ImportModelWithFileChoice", New Class_PLUGINS_EXCEL.IMPORT_EXCEL_DWG_ESPACE_MODEL_AVEC_CHOIX_DU_FICHIER},
        {"DRANERO.Excel.UpdateExcelFiles", New Class_PLUGINS_EXCEL.MISE_A_JOUR_FICHIERS_EXCEL},
        {"DRANERO.Excel.ImportModelAndDynamicInfo", New Class_PLUGINS_EXCEL.IMPORTER_EXCEL_DWG_ESPACE_MODEL_ET_INFO_DYNAMIQUE},
        {"DRANERO.Excel.ImportPaperSpace", New Class_PLUGINS_EXCEL.IMPORT_EXCEL_DWG_ESPACE_PAPIER},
        {"DRANERO.Excel.ExportPaperSpace", New Class_PLUGINS_EXCEL.EXPORT_EXCEL_DWG_ESPACE_PAPIER},
        {"DRANERO.Excel.ExportTextModel", New Class_PLUGINS_EXCEL.EXPORT_TEXTE_EXCEL_DWG_ESPACE_MODEL},
        {"DRANERO.Excel.ExportTextPresentation", New Class_PLUGINS_EXCEL.EXPORT_TEXTE_EXCEL_DWG_ESPACE_PRESENTATION},
        {"DRANERO.Excel.OneFileExcelExportBlocAllListDwg", New Class_Modules_Chatgpt.ONE_FILE_EXCEL_EXPORT_BLOC_ALL_LIST_DWG},
        {"DRANERO.Excel.OneFileExcelImportBlocAllListDwg", New Class_Modules_Chatgpt.ONE_FILE_EXCEL_IMPORT_BLOC_ALL_LIST_DWG},
        {"DRANERO.PDF.FullPdf", New Class_Plugins_PDF.CREATION_PDF_COMPLET},
        {"DRANERO.PDF.MergePdfWithChoice", New Class_Plugins_PDF.CREATION_PDF_FUSIONNER_AVEC_CHOIX_PRESENTATIONS},
        {"DRANERO.PDF.PDFMODELBandW", New Class_Plugins_PDF.CREATION_PDF_MODEL_FUSION_NOIR_ET_BLANC},
        {"DRANERO.PDF.PDFMODELCOLOR", New Class_Plugins_PDF.CREATION_PDF_MODEL_FUSION_COULEUR},
        {"DRANERO.PDF.OnePdfPerPresentation", New Class_Plugins_PDF.CREATION_PDF_UN_PDF_PAR_PRESENTATION},
        {"DRANERO.Form.DwgData", New Class_Plugins_FORM.FORM_DONNES_DWG},
        {"DRANERO.Excel.ExportPresentation", New Class_PLUGINS_EXCEL.EXPORT_EXCEL_DWG_ESPACE_PRESENTATION},
        {"DRANERO.Excel.ImportPresentation", New Class_PLUGINS_EXCEL.IMPORT_EXCEL_DWG_ESPACE_PRESENTATION},
        {"DRANERO.Tools.DeleteSolidInBlocks", New Class_Plugins_Divers.Supprimer_les_elements_solid_dans_blocs},
        {"DRANERO.Tools.UpdateBlockColorByBlock", New Class_Plugins_Divers.Mise_a_jour_couleur_elements_bloc_en_ByBlock},
        {"DRANERO.Tools.CheckOverlappedBlocks", New Class_Plugins_Divers.Verifier_blocs_superposes_espace_objet},
        {"DRANERO.Tools.MoveBlockEntitiesToLayer0", New Class_Plugins_Divers.Deplacer_elements_bloc_sur_calque_0},
        {"DRANERO.Tools.GroupeToblock", New Class_Plugins_Divers.Transformer_les_goupes_en_bloc},
        {"DRANERO.Tools.Reduire_nombre_bloc", New Class_Plugins_Divers.Transformer_les_goupes_en_bloc},
        {"DRANERO.Tools.UpdateDimensionColorByBlock", New Class_Plugins_Divers.Mise_a_jour_cotations_couleur_ByBlock},
        {"DRANERO.Tools.SearchReplaceAttributes", New Class_Plugins_Divers.Rechercher_remplacer_valeurs_attributs_DWG_en_attente},
        {"DRANERO.Tools.UpdateTextStylesToArial", New Class_Plugins_Divers.Mise_a_jour_styles_textes_en_ARIAL},
        {"DRANERO.Tools.ChangeVersion2013", New Class_Plugins_Divers.Modifier_version_DWG_en_2013},
        {"DRANERO.Tools.ChangeVersion2007", New Class_Plugins_Divers.Modifier_version_DWG_en_2007},
        {"DRANERO.Tools.ChangeVersionDXF", New Class_Plugins_Divers.Exporter_DWG_en_DXF},
        {"DRANERO.Tools.ChangeVersion2010", New Class_Plugins_Divers.Modifier_version_DWG_en_2010},
        {"DRANERO.Tools.ChangeXrefToGray", New Class_Plugins_Divers.Modifier_XREF_en_gris},
        {"DRANERO.Tools.DeleteSolidInModelSpace", New Class_Plugins_Divers.Supprimer_les_elements_solid_espace_objet},
        {"DRANERO.Tools.InsertAttributesInBlocks", New Class_Plugins_Divers.Insertion_attributs_dans_blocs},
        {"DRANERO.Tools.InsertAttributesInBlocksandSyncrhonisation", New Class_Plugins_Divers.Insertion_attributs_dans_blocs_avec_synchronistation_des_attributs},
        {"DRANERO.Tools.UpdateBlockColorByBlockExceptHatch", New Class_Plugins_Divers.Mise_a_jour_couleur_elements_bloc_en_ByBlock_sauf_hachures},
        {"DRANERO.Tools.SpeedUpDWG3", New Class_Plugins_Divers.Accelerer_DWG_COMPLET},
        {"DRANERO.Tools.ExplodeAnonymousBlocks", New Class_Plugins_Divers.Exploser_blocs_anonymes},
        {"DRANERO.Tools.BlockColorAndHatchYellow", New Class_Plugins_Divers.Couleur_DuBloc_et_Hachure_Jaune},
        {"DRANERO.Tools.DeleteAllPoints", New Class_Plugins_Divers.Supprimer_all_points},
        {"DRANERO.Tools.DeleteCleanElementsInBlocks", New Class_Plugins_Divers.Supprimer_elements_NETTOYER_DANS_BLOCS},
        {"DRANERO.Tools.DeleteCleanElementsInModelSpace", New Class_Plugins_Divers.Supprimer_elements_NETTOYER_ESPACE_MODEL},
        {"DRANERO.Tools.ModifyLineweightByLayer", New Class_Plugins_Divers.Modifier_epaisseur_elements_en_layer},
        {"DRANERO.Dossier.OpenFolderDWG", New Class_Plugins_Dossier.FORM_DOSSIER_DWG},
        {"DRANERO.Dossier.UpdateFolderDWGAndPrint", New Class_Plugins_Dossier.FORM_REPERER_DOSSIER_DWG_ET_IMPRESSION},
        {"DRANERO.Dossier.UpdateFolderDWG", New Class_Plugins_Dossier.FORM_REPERER_DOSSIER_DWG},
        {"DRANERO.Dossier.OpenModelDWG", New Class_Plugins_Dossier.FORM_OUVRIR_MODEL_DWG},
        {"DRANERO.Dossier.UpdateRevisionIndex", New Class_Plugins_Dossier.FORM_CHANGER_INDICE},
        {"DRANERO.Form.Nomenclature", New Class_Plugins_FORM.FORM_PLUGINS_NOMENCLATURE},
        {"DRANERO.DEV.ZENTALOR", New Class_Plugins_FORM.FORM_PLUGINS_ZENTALOR},
        {"DRANERO.DEV.JALTAVIA", New Class_Plugins_FORM.FORM_PLUGINS_JALTAVIA},
        {"DRANERO.DEV.KEMONE", New Class_Plugins_FORM.FORM_PLUGINS_GARLENOR_ONE},
        {"DRANERO.DEV.PLSETUDE", New Class_Plugins_FORM.FORM_PLUGINS_DRANERO_ETUDE},
        {"DRANERO.Tools.ExplodeAllBlocks", New Class_Plugins_Divers.Exploser_tous_les_blocs},
        {"DRANERO.BD.DeleteLines", New Class_Modules_Chatgpt.DELETE_LINES},
        {"DRANERO.BD.KeepLines", New Class_Modules_Chatgpt.KEEP_LINES},
        {"DRANERO.BD.SetColumnValue", New Class_Modules_Chatgpt.SET_COLUMN_VALUE},
        {"DRANERO.BD.SortByX", New Class_Modules_Chatgpt.SORT_COLUMN_X},
        {"DRANERO.BD.SortByY", New Class_Modules_Chatgpt.SORT_COLUMN_Y},
        {"DRANERO.BD.ImportModelBlock", New Class_Modules_Chatgpt.IMPORT_MODEL_BLOCK},
        {"DRANERO.BD.ImportPaperBlock", New Class_Modules_Chatgpt.IMPORT_PAPER_BLOCK},
        {"DRANERO.BD.ImportDynamicBlockInfo", New Class_Modules_Chatgpt.IMPORT_DYNAMIC_BLOCK_INFO},
        {"DRANERO.BD.ExcelExport", New Class_Modules_Chatgpt.EXCEL_EXPORT},
        {"DRANERO.BD.ExcelImport", New Class_Modules_Chatgpt.EXCEL_IMPORT},
        {"DRANERO.BD.Save", New Class_Modules_Chatgpt.SAVE},
        {"DRANERO.BD.InsertAttributes", New Class_Modules_Chatgpt.INSERT_ATTRIBUTES},
        {"DRANERO.BD.ChangeTextHeightInBlocks", New Class_Modules_Chatgpt.CHANGE_TEXT_HEIGHT},
        {"DRANERO.BD.CheckDuplicates", New Class_Modules_Chatgpt.DOUBLON_VALEUR},
        {"DRANERO.BD.GenerateTextSegments", New Class_Modules_Chatgpt.GENERATE_TEXT_SEGMENTS},
        {"DRANERO.BD.FilenameSplitFill", New Class_Modules_Chatgpt.FILENAME_SPLIT_FILL},
        {"DRANERO.BD.CheckText", New Class_Modules_Chatgpt.CHECK_TEXT},
        {"DRANERO.BD.InsertInvisibleAttributesList", New Class_Modules_Chatgpt.INSERT_INVISIBLE_ATTRIBUTES_LIST},
        {"DRANERO.BD.InsertInvisibleAttributesListandSyncrhonisation", New Class_Modules_Chatgpt.INSERT_INVISIBLE_ATTRIBUTES_LIST_ET_SYNCHRONISATION},
        {"DRANERO.BD.UpdateDesignAttributes", New Class_25904},
        {"DRANERO.BD.SPEAKCHATGPT", New Class_Plugins_FORM.SPEAKCHATGPT},
        {"DRANERO.BD.DialogBox", New Class_Modules_Chatgpt.DIALOG_BOX}
    }

    ''' <summary>
    ''' Retourne la clé (Command JSON) correspondant à l'instance d'un plugin
    ''' (selon le Mapping ci-dessus), ou Nothing si non trouvée.
    ''' </summary>
    Public Function GetJsonCommandName(pluginInstance As Object) As String
        ' Linear scan over all entries, because the dictionary is indexed only by name. The cost
        ' grows with the size of the table, which is fine for occasional reverse lookups.
        For Each kvp In Mapping
            ' Matches on object identity, not on type or equality. Only the exact instance stored
            ' in Mapping is found. A freshly created object of the same plugin class returns
            ' Nothing. Since each key owns a separate instance, at most one key can match, so the
            ' enumeration order does not affect the result.
            If ReferenceEquals(kvp.Value, pluginInstance) Then
                Return kvp.Key
            End If
        Next
        ' Reached when the instance is Nothing or was never stored in Mapping. Callers must handle
        ' a Nothing name.
        Return Nothing
    End Function

    ''' <summary>
    ''' Converts each top-level property of the JSON arguments into a name/text pair. Nested objects
    ''' and arrays are not flattened further; they become their JSON text.
    ''' </summary>
    Public Function JObjectToDict(argsObj As JObject) As Dictionary(Of String, String)
        ' Case-insensitive keys let plugins read "Column", "column" or "COLUMN" interchangeably.
        ' Reading a key that is absent with the indexer still throws, so optional arguments need
        ' TryGetValue or ContainsKey.
        Dim res As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        ' A missing argument object yields an empty dictionary, never Nothing, so callers always
        ' get a usable instance.
        If argsObj Is Nothing Then Return res
        For Each prop In argsObj.Properties()
            ' Assignment through the indexer instead of Add means that properties differing only
            ' by case do not throw. The later property in document order wins. For example,
            ' {"Col":"A","col":"B"} gives Col = "B". A property whose Value is Nothing is stored
            ' as an empty string.
            res(prop.Name) = If(prop.Value Is Nothing, "", prop.Value.ToString())
        Next
        ' The returned dictionary is a new object each call, owned by the caller, and independent
        ' of argsObj.
        Return res
    End Function

End Module
