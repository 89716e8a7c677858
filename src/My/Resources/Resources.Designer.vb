Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Plugins_CAD_V2.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Friend ReadOnly Property __() As String
            Get
                Return ResourceManager.GetString("_", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property _01EXCELBLOCDYNAMIQUE() As String
            Get
                Return ResourceManager.GetString("_01EXCELBLOCDYNAMIQUE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property _01EXCELESPACEMODEL() As String
            Get
                Return ResourceManager.GetString("_01EXCELESPACEMODEL", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property _01EXCELESPACEPAPIER() As String
            Get
                Return ResourceManager.GetString("_01EXCELESPACEPAPIER", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property _01EXCELPRESENTATION() As String
            Get
                Return ResourceManager.GetString("_01EXCELPRESENTATION", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property _01EXCELTEXTESESPACEMODEL() As String
            Get
                Return ResourceManager.GetString("_01EXCELTEXTESESPACEMODEL", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property _01EXCELTEXTESESPACESPAPIERS() As String
            Get
                Return ResourceManager.GetString("_01EXCELTEXTESESPACESPAPIERS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property _02PDF() As String
            Get
                Return ResourceManager.GetString("_02PDF", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property _04DIVERSCONTROLE() As String
            Get
                Return ResourceManager.GetString("_04DIVERSCONTROLE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property _04DIVERSCOULEURS() As String
            Get
                Return ResourceManager.GetString("_04DIVERSCOULEURS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property _04DIVERSMODIFICATIONS() As String
            Get
                Return ResourceManager.GetString("_04DIVERSMODIFICATIONS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property _04DIVERSOPTIMISATION() As String
            Get
                Return ResourceManager.GetString("_04DIVERSOPTIMISATION", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property _04DIVERSSUPPRESION() As String
            Get
                Return ResourceManager.GetString("_04DIVERSSUPPRESION", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property _04DIVERSTEXTES() As String
            Get
                Return ResourceManager.GetString("_04DIVERSTEXTES", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property _04DIVERSVERSION() As String
            Get
                Return ResourceManager.GetString("_04DIVERSVERSION", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property _05CARTOUCHESDWG() As String
            Get
                Return ResourceManager.GetString("_05CARTOUCHESDWG", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property _06NOMENCLATURE() As String
            Get
                Return ResourceManager.GetString("_06NOMENCLATURE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property _08VISULERDONNEES() As String
            Get
                Return ResourceManager.GetString("_08VISULERDONNEES", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property _1FichierPDFParFeuillesDeVotreDWG() As String
            Get
                Return ResourceManager.GetString("_1FichierPDFParFeuillesDeVotreDWG", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property _1SuppressionÉlémentsNonVisibleCalqueMasqué() As String
            Get
                Return ResourceManager.GetString("_1SuppressionÉlémentsNonVisibleCalqueMasqué", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property _2SuppressionHachureExploséSplineEtPolyline2D() As String
            Get
                Return ResourceManager.GetString("_2SuppressionHachureExploséSplineEtPolyline2D", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property _3SuppressionÉlémentsNettoyer() As String
            Get
                Return ResourceManager.GetString("_3SuppressionÉlémentsNettoyer", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property À() As String
            Get
                Return ResourceManager.GetString("À", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AccélérerLeDWGEnSupprimantLesÉlémentsInutilesPurgeNettoyage() As String
            Get
                Return ResourceManager.GetString("AccélérerLeDWGEnSupprimantLesÉlémentsInutilesPurgeNettoyage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AccèsRefusé() As String
            Get
                Return ResourceManager.GetString("AccèsRefusé", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ActualiserFonction() As String
            Get
                Return ResourceManager.GetString("ActualiserFonction", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Adresse() As String
            Get
                Return ResourceManager.GetString("Adresse", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AdresseDuFichierDWG1() As String
            Get
                Return ResourceManager.GetString("AdresseDuFichierDWG1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AdresseMail() As String
            Get
                Return ResourceManager.GetString("AdresseMail", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AdresseMailObligatoireFermetureDuLogiciel() As String
            Get
                Return ResourceManager.GetString("AdresseMailObligatoireFermetureDuLogiciel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AfficherCalques() As String
            Get
                Return ResourceManager.GetString("AfficherCalques", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AfficherImagesDesBlocs() As String
            Get
                Return ResourceManager.GetString("AfficherImagesDesBlocs", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AfficherMasquerColonnes() As String
            Get
                Return ResourceManager.GetString("AfficherMasquerColonnes", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AjouterLesAttributsDRANERODansLesDéfinitionsDeBlocs() As String
            Get
                Return ResourceManager.GetString("AjouterLesAttributsDRANERODansLesDéfinitionsDeBlocs", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Annuler() As String
            Get
                Return ResourceManager.GetString("Annuler", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AttentionLaFonctionEffectuéeLesTraitementsCiDessousConfirmerLeTraitement() As String
            Get
                Return ResourceManager.GetString("AttentionLaFonctionEffectuéeLesTraitementsCiDessousConfirmerLeTraitement", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AttentionLogicielLimitéÀ10000LignesDesLignesPeuventNePasÊtreImportées() As String
            Get
                Return ResourceManager.GetString("AttentionLogicielLimitéÀ10000LignesDesLignesPeuventNePasÊtreImportées", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AttentionLogicielLimitéÀ600ColonnesDesColonnesPeuventNePasÊtreImportées() As String
            Get
                Return ResourceManager.GetString("AttentionLogicielLimitéÀ600ColonnesDesColonnesPeuventNePasÊtreImportées", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ATTENTIONNousNePouvonsPasGarantirQuIlNeRestePasDesDoublons() As String
            Get
                Return ResourceManager.GetString("ATTENTIONNousNePouvonsPasGarantirQuIlNeRestePasDesDoublons", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ATTRIBUTS() As String
            Get
                Return ResourceManager.GetString("ATTRIBUTS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AucuneInformationÀExporter() As String
            Get
                Return ResourceManager.GetString("AucuneInformationÀExporter", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AucuneVidéoTutoriel() As String
            Get
                Return ResourceManager.GetString("AucuneVidéoTutoriel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AucunPluginAssociéÀCetteLigne() As String
            Get
                Return ResourceManager.GetString("AucunPluginAssociéÀCetteLigne", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Blocs() As String
            Get
                Return ResourceManager.GetString("Blocs", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BLOCS2() As String
            Get
                Return ResourceManager.GetString("BLOCS2", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BlocsDynamques() As String
            Get
                Return ResourceManager.GetString("BlocsDynamques", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Calques() As String
            Get
                Return ResourceManager.GetString("Calques", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CARTOUCHE() As String
            Get
                Return ResourceManager.GetString("CARTOUCHE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Catégorie() As String
            Get
                Return ResourceManager.GetString("Catégorie", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CePluginNeContientPasDeMéthodeExecuter() As String
            Get
                Return ResourceManager.GetString("CePluginNeContientPasDeMéthodeExecuter", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CePluginPermetDeCréerUnTableauDeDonnéePourModifierVotreFichierDWG() As String
            Get
                Return ResourceManager.GetString("CePluginPermetDeCréerUnTableauDeDonnéePourModifierVotreFichierDWG", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CePluginPermetDeModifierLaCouleurDesBlocsEtPasserLesHachureEnJaune() As String
            Get
                Return ResourceManager.GetString("CePluginPermetDeModifierLaCouleurDesBlocsEtPasserLesHachureEnJaune", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CePluginPermetDeSélectionnerDesBlocsEtDExporterLeurInformaitonsYComprisLesDonnéesDynanmiquesVersExcel() As String
            Get
                Return ResourceManager.GetString("CePluginPermetDeSélectionnerDesBlocsEtDExporterLeurInformaitonsYComprisLesDonnéesDynanmiq" & _
                        "uesVersExcel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CePluginPermetDExporterLesAttributsDesEspacesPapierVersExcel() As String
            Get
                Return ResourceManager.GetString("CePluginPermetDExporterLesAttributsDesEspacesPapierVersExcel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CePluginPermetDÉxporterUneListeDAttributVersEXCEL() As String
            Get
                Return ResourceManager.GetString("CePluginPermetDÉxporterUneListeDAttributVersEXCEL", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CePluginPermetDÉxporterUneListeDAttributVersEXCELUneFênetreSAfficheraPourDéfinirLeNomDuFichierExcel() As String
            Get
                Return ResourceManager.GetString("CePluginPermetDÉxporterUneListeDAttributVersEXCELUneFênetreSAfficheraPourDéfinirLeNomDuFic" & _
                        "hierExcel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CePluginPermetDImporterLesInformaitonsYComprisLesDonnéesDynanmiquesVersExcel() As String
            Get
                Return ResourceManager.GetString("CePluginPermetDImporterLesInformaitonsYComprisLesDonnéesDynanmiquesVersExcel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CePluginPermetDImporterUneListeDAttributVersEXCELUneFênetreSAfficheraPourDéfinirLeNomDuFichierExcel() As String
            Get
                Return ResourceManager.GetString("CePluginPermetDImporterUneListeDAttributVersEXCELUneFênetreSAfficheraPourDéfinirLeNomDuFic" & _
                        "hierExcel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CePluginPermetDMporterUneListeDAttributsDepuisEXCEL() As String
            Get
                Return ResourceManager.GetString("CePluginPermetDMporterUneListeDAttributsDepuisEXCEL", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CePluginPermetLaMiseÀJourDonnéesVersFichiersEXCELBD_DRANERO() As String
            Get
                Return ResourceManager.GetString("CePluginPermetLaMiseÀJourDonnéesVersFichiersEXCELBD_DRANERO", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ChatGPT() As String
            Get
                Return ResourceManager.GetString("ChatGPT", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ChatGTP() As String
            Get
                Return ResourceManager.GetString("ChatGTP", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CléLogiciel() As String
            Get
                Return ResourceManager.GetString("CléLogiciel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Cocher() As String
            Get
                Return ResourceManager.GetString("Cocher", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CocherLesÉlementsDeLaListeComportantLeTexteSuivant() As String
            Get
                Return ResourceManager.GetString("CocherLesÉlementsDeLaListeComportantLeTexteSuivant", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ColonneGroupe() As String
            Get
                Return ResourceManager.GetString("ColonneGroupe", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ConfirmerLaMISEAJOURDuFichier() As String
            Get
                Return ResourceManager.GetString("ConfirmerLaMISEAJOURDuFichier", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ConfirmerLEXPORTATIONDesAttributsVersLeFichier() As String
            Get
                Return ResourceManager.GetString("ConfirmerLEXPORTATIONDesAttributsVersLeFichier", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ConfirmerLIMPORTATIONDuFichier() As String
            Get
                Return ResourceManager.GetString("ConfirmerLIMPORTATIONDuFichier", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ConfirmerLOuvertureDeLEnsembleDesDWG() As String
            Get
                Return ResourceManager.GetString("ConfirmerLOuvertureDeLEnsembleDesDWG", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CONTROLE() As String
            Get
                Return ResourceManager.GetString("CONTROLE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ConversionDWGVersVersion2007() As String
            Get
                Return ResourceManager.GetString("ConversionDWGVersVersion2007", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ConversionDWGVersVersion2010() As String
            Get
                Return ResourceManager.GetString("ConversionDWGVersVersion2010", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ConversionDWGVersVersion2013() As String
            Get
                Return ResourceManager.GetString("ConversionDWGVersVersion2013", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CopierClé() As String
            Get
                Return ResourceManager.GetString("CopierClé", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property COPIERCOLLER() As String
            Get
                Return ResourceManager.GetString("COPIERCOLLER", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property COTATIONS() As String
            Get
                Return ResourceManager.GetString("COTATIONS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CotationsCouleurModifiableByBlock() As String
            Get
                Return ResourceManager.GetString("CotationsCouleurModifiableByBlock", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CouleurDesEntitésInternesMiseÀByBlock() As String
            Get
                Return ResourceManager.GetString("CouleurDesEntitésInternesMiseÀByBlock", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CouleurEnDuBLOCEtHachuresEnJaune() As String
            Get
                Return ResourceManager.GetString("CouleurEnDuBLOCEtHachuresEnJaune", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CouleursEnByBlockSaufHachures() As String
            Get
                Return ResourceManager.GetString("CouleursEnByBlockSaufHachures", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CréationCalque() As String
            Get
                Return ResourceManager.GetString("CréationCalque", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CréationEnCours() As String
            Get
                Return ResourceManager.GetString("CréationEnCours", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CréationImage() As String
            Get
                Return ResourceManager.GetString("CréationImage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CréerCalques() As String
            Get
                Return ResourceManager.GetString("CréerCalques", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CréerLesImagesDesBlocs() As String
            Get
                Return ResourceManager.GetString("CréerLesImagesDesBlocs", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CréerUnPDFDuFichierDWG() As String
            Get
                Return ResourceManager.GetString("CréerUnPDFDuFichierDWG", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CréerUnPDFDuFichierDWGAvecChoixDesPrésentations() As String
            Get
                Return ResourceManager.GetString("CréerUnPDFDuFichierDWGAvecChoixDesPrésentations", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CréerUnPDFFusionnéCompletDuFichierDWG() As String
            Get
                Return ResourceManager.GetString("CréerUnPDFFusionnéCompletDuFichierDWG", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CréerUnPDFFusionnéCompletDuFichierDWGEnSélectionnantDansUneFênetreLesPrésentations() As String
            Get
                Return ResourceManager.GetString("CréerUnPDFFusionnéCompletDuFichierDWGEnSélectionnantDansUneFênetreLesPrésentations", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Dcocher() As String
            Get
                Return ResourceManager.GetString("Dcocher", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DéfinirLeNomDuCalqueCalqueCopierDansLePressePapier() As String
            Get
                Return ResourceManager.GetString("DéfinirLeNomDuCalqueCalqueCopierDansLePressePapier", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DeLEspaceObjet() As String
            Get
                Return ResourceManager.GetString("DeLEspaceObjet", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DeLEspacePapiers() As String
            Get
                Return ResourceManager.GetString("DeLEspacePapiers", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DemandeDePrixLogiciel() As String
            Get
                Return ResourceManager.GetString("DemandeDePrixLogiciel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DéplacerLesEntitésInternesDesBlocsSurLeCalque0() As String
            Get
                Return ResourceManager.GetString("DéplacerLesEntitésInternesDesBlocsSurLeCalque0", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DescendreLigne() As String
            Get
                Return ResourceManager.GetString("DescendreLigne", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DétectionDeBlocsSuperposésDansLEspaceObjet() As String
            Get
                Return ResourceManager.GetString("DétectionDeBlocsSuperposésDansLEspaceObjet", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DimensionBlocsEtComposition() As String
            Get
                Return ResourceManager.GetString("DimensionBlocsEtComposition", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DONNESDWG() As String
            Get
                Return ResourceManager.GetString("DONNESDWG", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DoubleClicsPourExécuterLaFonction() As String
            Get
                Return ResourceManager.GetString("DoubleClicsPourExécuterLaFonction", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DoublonSTrouvéS() As String
            Get
                Return ResourceManager.GetString("DoublonSTrouvéS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property EchelleDesBlocs() As String
            Get
                Return ResourceManager.GetString("EchelleDesBlocs", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property EffacerTableau() As String
            Get
                Return ResourceManager.GetString("EffacerTableau", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property EnAttente() As String
            Get
                Return ResourceManager.GetString("EnAttente", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property EnCoursDUtilisation() As String
            Get
                Return ResourceManager.GetString("EnCoursDUtilisation", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property EnregistrementRéussi() As String
            Get
                Return ResourceManager.GetString("EnregistrementRéussi", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Enregistrer() As String
            Get
                Return ResourceManager.GetString("Enregistrer", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ERREUR2() As String
            Get
                Return ResourceManager.GetString("ERREUR2", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErreurAucuneLigne() As String
            Get
                Return ResourceManager.GetString("ErreurAucuneLigne", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErreurAucunNuméroDeLicenceMerciDeContacterPLSBRASANIXParMailContactDraneroBrasanixFr() As String
            Get
                Return ResourceManager.GetString("ErreurAucunNuméroDeLicenceMerciDeContacterPLSBRASANIXParMailContactDraneroBrasanixFr", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErreurCréationLettreInterdite() As String
            Get
                Return ResourceManager.GetString("ErreurCréationLettreInterdite", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErreurDans() As String
            Get
                Return ResourceManager.GetString("ErreurDans", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErreurDansLeNomDeVotreDWG() As String
            Get
                Return ResourceManager.GetString("ErreurDansLeNomDeVotreDWG", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErreurImpossibleDeRenommer() As String
            Get
                Return ResourceManager.GetString("ErreurImpossibleDeRenommer", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErreurKEYLOGICIELContacterDraneroBrasanixCONTACTPLSBRASANIXFR() As String
            Get
                Return ResourceManager.GetString("ErreurKEYLOGICIELContacterDraneroBrasanixCONTACTPLSBRASANIXFR", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErreurLorsDeLaCréationDuFichier() As String
            Get
                Return ResourceManager.GetString("ErreurLorsDeLaCréationDuFichier", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErreurLorsDeLaCréationDuFichierDWG() As String
            Get
                Return ResourceManager.GetString("ErreurLorsDeLaCréationDuFichierDWG", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErreurLorsDeLExploration() As String
            Get
                Return ResourceManager.GetString("ErreurLorsDeLExploration", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ERREURSauvegarde() As String
            Get
                Return ResourceManager.GetString("ERREURSauvegarde", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErreurSauvegardeVérifierQueVotreFichierNEstPasOuvert() As String
            Get
                Return ResourceManager.GetString("ErreurSauvegardeVérifierQueVotreFichierNEstPasOuvert", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErreurTropDeDonnéesÀImporter() As String
            Get
                Return ResourceManager.GetString("ErreurTropDeDonnéesÀImporter", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property EstIntrouvableMerciDImporterUnFichierEXCELPLUGINSCAD() As String
            Get
                Return ResourceManager.GetString("EstIntrouvableMerciDImporterUnFichierEXCELPLUGINSCAD", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property EtesVousSûrDeSupprimer() As String
            Get
                Return ResourceManager.GetString("EtesVousSûrDeSupprimer", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property EXCEL() As String
            Get
                Return ResourceManager.GetString("EXCEL", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Executer() As String
            Get
                Return ResourceManager.GetString("Executer", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Execution() As String
            Get
                Return ResourceManager.GetString("Execution", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property EXPLOSEANONYMEBLOC() As String
            Get
                Return ResourceManager.GetString("EXPLOSEANONYMEBLOC", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ExploserLesBlocsANONYMESEtSpéciaux() As String
            Get
                Return ResourceManager.GetString("ExploserLesBlocsANONYMESEtSpéciaux", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ExploserLesBlocsSélectionnerEtConserverLesValeursDesAttributsEnTextesDeVotreDWG() As String
            Get
                Return ResourceManager.GetString("ExploserLesBlocsSélectionnerEtConserverLesValeursDesAttributsEnTextesDeVotreDWG", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ExplosionBloc() As String
            Get
                Return ResourceManager.GetString("ExplosionBloc", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ExportationExcelLigne() As String
            Get
                Return ResourceManager.GetString("ExportationExcelLigne", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ExportationExcelTerminé() As String
            Get
                Return ResourceManager.GetString("ExportationExcelTerminé", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ExportDynamicBlockInformationVersExcel() As String
            Get
                Return ResourceManager.GetString("ExportDynamicBlockInformationVersExcel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ExporterAttributsDesEspacesPapier() As String
            Get
                Return ResourceManager.GetString("ExporterAttributsDesEspacesPapier", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ExporterAttributsVersExcel() As String
            Get
                Return ResourceManager.GetString("ExporterAttributsVersExcel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ExporterAttributsVersExcelAvecChoixDuFichier() As String
            Get
                Return ResourceManager.GetString("ExporterAttributsVersExcelAvecChoixDuFichier", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ExporterLaListeDeVosPrésentationsDWGVersEXCELVousPourrezLesRenommerDepuisExcel() As String
            Get
                Return ResourceManager.GetString("ExporterLaListeDeVosPrésentationsDWGVersEXCELVousPourrezLesRenommerDepuisExcel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ExporterLesPrésentationsDWGVersEXCEL() As String
            Get
                Return ResourceManager.GetString("ExporterLesPrésentationsDWGVersEXCEL", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ExporterLesTextesDesEspacesMODELVersExcel() As String
            Get
                Return ResourceManager.GetString("ExporterLesTextesDesEspacesMODELVersExcel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ExporterLesTextesDesEspacesPapierVersExcel() As String
            Get
                Return ResourceManager.GetString("ExporterLesTextesDesEspacesPapierVersExcel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ExporterLeTableauCiDessousAuFormatXLS() As String
            Get
                Return ResourceManager.GetString("ExporterLeTableauCiDessousAuFormatXLS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ExporterPrésentationsVersExcel() As String
            Get
                Return ResourceManager.GetString("ExporterPrésentationsVersExcel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ExporterTextesDesPrésentationsVersExcel() As String
            Get
                Return ResourceManager.GetString("ExporterTextesDesPrésentationsVersExcel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ExporterTextesVersExcel() As String
            Get
                Return ResourceManager.GetString("ExporterTextesVersExcel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ExporterVersExcel() As String
            Get
                Return ResourceManager.GetString("ExporterVersExcel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ExportExcel() As String
            Get
                Return ResourceManager.GetString("ExportExcel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FaireExploserTousLesBlocs() As String
            Get
                Return ResourceManager.GetString("FaireExploserTousLesBlocs", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FermerLeLogiciel() As String
            Get
                Return ResourceManager.GetString("FermerLeLogiciel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Fichier() As String
            Get
                Return ResourceManager.GetString("Fichier", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FichierEnCoursDUtilisation() As String
            Get
                Return ResourceManager.GetString("FichierEnCoursDUtilisation", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FichierIntrouvable() As String
            Get
                Return ResourceManager.GetString("FichierIntrouvable", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FichierPDF() As String
            Get
                Return ResourceManager.GetString("FichierPDF", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FichierPDFEnCoursDUtilsiation() As String
            Get
                Return ResourceManager.GetString("FichierPDFEnCoursDUtilsiation", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FichiersDWGDwgDwg() As String
            Get
                Return ResourceManager.GetString("FichiersDWGDwgDwg", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FichiersExcelXlsXls() As String
            Get
                Return ResourceManager.GetString("FichiersExcelXlsXls", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FichiersExcelXlsxXlsx() As String
            Get
                Return ResourceManager.GetString("FichiersExcelXlsxXlsx", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ForcerLesStylesDeTexteÀARIAL() As String
            Get
                Return ResourceManager.GetString("ForcerLesStylesDeTexteÀARIAL", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ForcerTousLesÉlémentsDesBlocsÀAvoirLaCouleurByBlock() As String
            Get
                Return ResourceManager.GetString("ForcerTousLesÉlémentsDesBlocsÀAvoirLaCouleurByBlock", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property GénérerUneNomenclatureÀPartirDuFichierDWG() As String
            Get
                Return ResourceManager.GetString("GénérerUneNomenclatureÀPartirDuFichierDWG", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property GrâceÀCePluginGénérezUneNomenclatureÀPartirDuFichierDWGEtExportezLaVersExcelOuDAutresDocuments() As String
            Get
                Return ResourceManager.GetString("GrâceÀCePluginGénérezUneNomenclatureÀPartirDuFichierDWGEtExportezLaVersExcelOuDAutresDocume" & _
                        "nts", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Groupes() As String
            Get
                Return ResourceManager.GetString("Groupes", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property HachureExploséeOnSupprimePOLYLIGNE2D() As String
            Get
                Return ResourceManager.GetString("HachureExploséeOnSupprimePOLYLIGNE2D", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property HachureExploséeOnSupprimeSPLINE() As String
            Get
                Return ResourceManager.GetString("HachureExploséeOnSupprimeSPLINE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property IMPORTATION() As String
            Get
                Return ResourceManager.GetString("IMPORTATION", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ImportationAnnulée() As String
            Get
                Return ResourceManager.GetString("ImportationAnnulée", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ImportationExcelLigne() As String
            Get
                Return ResourceManager.GetString("ImportationExcelLigne", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ImportationExcelTerminé() As String
            Get
                Return ResourceManager.GetString("ImportationExcelTerminé", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ImportationExcelTerminée() As String
            Get
                Return ResourceManager.GetString("ImportationExcelTerminée", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ImportationInfoDynamiques() As String
            Get
                Return ResourceManager.GetString("ImportationInfoDynamiques", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ImportationsAttributs() As String
            Get
                Return ResourceManager.GetString("ImportationsAttributs", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ImportationsTextes() As String
            Get
                Return ResourceManager.GetString("ImportationsTextes", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ImportAttributsVersExcelAvecChoixDuFichier() As String
            Get
                Return ResourceManager.GetString("ImportAttributsVersExcelAvecChoixDuFichier", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Importer() As String
            Get
                Return ResourceManager.GetString("Importer", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ImporterAttributsDepuisEXCEL() As String
            Get
                Return ResourceManager.GetString("ImporterAttributsDepuisEXCEL", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ImporterAttributsEspacePAPIERDepuisEXCEL() As String
            Get
                Return ResourceManager.GetString("ImporterAttributsEspacePAPIERDepuisEXCEL", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ImporterDepuisExcel() As String
            Get
                Return ResourceManager.GetString("ImporterDepuisExcel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ImporterDynamicBlockInformationVersExcel() As String
            Get
                Return ResourceManager.GetString("ImporterDynamicBlockInformationVersExcel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ImporterElements() As String
            Get
                Return ResourceManager.GetString("ImporterElements", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ImporterInformations() As String
            Get
                Return ResourceManager.GetString("ImporterInformations", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ImporterLaListeDeVosPrésentationsDWGVersEXCELVosPréentationsDWGSerontRenommées() As String
            Get
                Return ResourceManager.GetString("ImporterLaListeDeVosPrésentationsDWGVersEXCELVosPréentationsDWGSerontRenommées", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ImporterLeNomDesPrésentationsDepuisExcel() As String
            Get
                Return ResourceManager.GetString("ImporterLeNomDesPrésentationsDepuisExcel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ImporterLesBlocs() As String
            Get
                Return ResourceManager.GetString("ImporterLesBlocs", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ImporterLesPrésentations() As String
            Get
                Return ResourceManager.GetString("ImporterLesPrésentations", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ImporterLesTextesContenueDansLesBlocs() As String
            Get
                Return ResourceManager.GetString("ImporterLesTextesContenueDansLesBlocs", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ImporterLesTextesDepuisExcel() As String
            Get
                Return ResourceManager.GetString("ImporterLesTextesDepuisExcel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ImporterLesTextesDesEspacesMODELDepuisExcel() As String
            Get
                Return ResourceManager.GetString("ImporterLesTextesDesEspacesMODELDepuisExcel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ImporterLesTextesDesEspacesPapierDepuisExcel() As String
            Get
                Return ResourceManager.GetString("ImporterLesTextesDesEspacesPapierDepuisExcel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ImporterLesTextesDesPrésentationsDepuisExcel() As String
            Get
                Return ResourceManager.GetString("ImporterLesTextesDesPrésentationsDepuisExcel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ImporterTexte() As String
            Get
                Return ResourceManager.GetString("ImporterTexte", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ImporterUnFichierXLSPourModifierLeTableauCiDessous() As String
            Get
                Return ResourceManager.GetString("ImporterUnFichierXLSPourModifierLeTableauCiDessous", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ImportExcel() As String
            Get
                Return ResourceManager.GetString("ImportExcel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ImpossibleDeCollerDansUneListeDéroulante() As String
            Get
                Return ResourceManager.GetString("ImpossibleDeCollerDansUneListeDéroulante", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ImpossibleDeModifierLaListeDéroulante() As String
            Get
                Return ResourceManager.GetString("ImpossibleDeModifierLaListeDéroulante", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ImpossibleDEnregistrerLeFichierDWG() As String
            Get
                Return ResourceManager.GetString("ImpossibleDEnregistrerLeFichierDWG", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ImpossibleDeSeConnecterMerciDeVé() As String
            Get
                Return ResourceManager.GetString("ImpossibleDeSeConnecterMerciDeVé", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ImpossibleDeSeConnecterMerciDeVérifierVotrePareFeuOuVotreConnexionInternet() As String
            Get
                Return ResourceManager.GetString("ImpossibleDeSeConnecterMerciDeVérifierVotrePareFeuOuVotreConnexionInternet", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Impression() As String
            Get
                Return ResourceManager.GetString("Impression", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ImpressionEnFinalisation() As String
            Get
                Return ResourceManager.GetString("ImpressionEnFinalisation", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ImpressionParamétrageOkImpressionEnCours() As String
            Get
                Return ResourceManager.GetString("ImpressionParamétrageOkImpressionEnCours", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ImprimerLeDWGEnPlusieurPDF() As String
            Get
                Return ResourceManager.GetString("ImprimerLeDWGEnPlusieurPDF", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ImprimerLeDWGEnPlusieurPDFAvecChoixDesPrésentations() As String
            Get
                Return ResourceManager.GetString("ImprimerLeDWGEnPlusieurPDFAvecChoixDesPrésentations", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property InformationsDExecution() As String
            Get
                Return ResourceManager.GetString("InformationsDExecution", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property InformationsExecutionPlugin() As String
            Get
                Return ResourceManager.GetString("InformationsExecutionPlugin", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property InformationsGroupes() As String
            Get
                Return ResourceManager.GetString("InformationsGroupes", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property InsertionDesAttributsDRANERODansLesBlocs() As String
            Get
                Return ResourceManager.GetString("InsertionDesAttributsDRANERODansLesBlocs", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property JoursPourAcheterLeLogicielMerciDePrendreContactAvecLÉquipeDeDRANEROBrasaNixContactDraneroBrasanixFr() As String
            Get
                Return ResourceManager.GetString("JoursPourAcheterLeLogicielMerciDePrendreContactAvecLÉquipeDeDRANEROBrasaNixContactDraneroBrasanixFr" & _
                        "", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property LaFeuille() As String
            Get
                Return ResourceManager.GetString("LaFeuille", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property LaVersionDémonstrationEstTerminée() As String
            Get
                Return ResourceManager.GetString("LaVersionDémonstrationEstTerminée", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property LectureSeul() As String
            Get
                Return ResourceManager.GetString("LectureSeul", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property LectureSeule() As String
            Get
                Return ResourceManager.GetString("LectureSeule", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property LeFichierNExistePas() As String
            Get
                Return ResourceManager.GetString("LeFichierNExistePas", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property LesDoublonsSontIndiquésParUnRondRougeSurLeCalquePLSVERIFICATION() As String
            Get
                Return ResourceManager.GetString("LesDoublonsSontIndiquésParUnRondRougeSurLeCalquePLSVERIFICATION", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property LesOutils() As String
            Get
                Return ResourceManager.GetString("LesOutils", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property LesPlugins() As String
            Get
                Return ResourceManager.GetString("LesPlugins", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property LicenceIntrouvableMerciDePrendreContactAvecLÉquipeDeDRANEROBrasaNix() As String
            Get
                Return ResourceManager.GetString("LicenceIntrouvableMerciDePrendreContactAvecLÉquipeDeDRANEROBrasaNix", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Ligne() As String
            Get
                Return ResourceManager.GetString("Ligne", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Lignes() As String
            Get
                Return ResourceManager.GetString("Lignes", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property LimitéDansLeTemps() As String
            Get
                Return ResourceManager.GetString("LimitéDansLeTemps", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Logo() As String
            Get
                Return ResourceManager.GetString("Logo", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Masquer() As String
            Get
                Return ResourceManager.GetString("Masquer", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Menu() As String
            Get
                Return ResourceManager.GetString("Menu", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MerciDeCompléterVotreAdresseMail() As String
            Get
                Return ResourceManager.GetString("MerciDeCompléterVotreAdresseMail", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MerciDeDéfinirLaConfigurationDeLaPrésentationImpressionAnnulée() As String
            Get
                Return ResourceManager.GetString("MerciDeDéfinirLaConfigurationDeLaPrésentationImpressionAnnulée", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MerciDeDéfinirLeNomDeLAttributÀAjouterAuBlocCetAttributSeraInvisible() As String
            Get
                Return ResourceManager.GetString("MerciDeDéfinirLeNomDeLAttributÀAjouterAuBlocCetAttributSeraInvisible", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MerciDeDéfinirLesBlocsÀExporterVersExcel() As String
            Get
                Return ResourceManager.GetString("MerciDeDéfinirLesBlocsÀExporterVersExcel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MerciDeDéfinirLesBlocsÀRéimporterPourModifierLesAttributs() As String
            Get
                Return ResourceManager.GetString("MerciDeDéfinirLesBlocsÀRéimporterPourModifierLesAttributs", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MerciDeDéfinirLesÉlementsÀImporter() As String
            Get
                Return ResourceManager.GetString("MerciDeDéfinirLesÉlementsÀImporter", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MerciDeDéposerDesFichiersDWGÀTraiter() As String
            Get
                Return ResourceManager.GetString("MerciDeDéposerDesFichiersDWGÀTraiter", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MerciDeRenseignerVotreAdresseMail() As String
            Get
                Return ResourceManager.GetString("MerciDeRenseignerVotreAdresseMail", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MerciDeSaisirLeTexteRecherche() As String
            Get
                Return ResourceManager.GetString("MerciDeSaisirLeTexteRecherche", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MerciDeSélectionnerAuMoinsUneCellule() As String
            Get
                Return ResourceManager.GetString("MerciDeSélectionnerAuMoinsUneCellule", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MerciDeSélectionnerDesBlocs() As String
            Get
                Return ResourceManager.GetString("MerciDeSélectionnerDesBlocs", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MerciDeSélectionnerLesBlocsAuxquelsAjouterLAttribut() As String
            Get
                Return ResourceManager.GetString("MerciDeSélectionnerLesBlocsAuxquelsAjouterLAttribut", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MerciDeSélectionnerUnÉlementÀRechercherSiVousSouhaitezImporterLEnsembleDesInformationsVousDevezIndiquerDansLeMenuDeRecherche() As String
            Get
                Return ResourceManager.GetString("MerciDeSélectionnerUnÉlementÀRechercherSiVousSouhaitezImporterLEnsembleDesInformationsVousD" & _
                        "evezIndiquerDansLeMenuDeRecherche", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MerciDeSélectionnerUneSeuleCellule() As String
            Get
                Return ResourceManager.GetString("MerciDeSélectionnerUneSeuleCellule", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MerciDeSélectionnerVosPrésetations() As String
            Get
                Return ResourceManager.GetString("MerciDeSélectionnerVosPrésetations", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MerciDIndiquerUnTitre() As String
            Get
                Return ResourceManager.GetString("MerciDIndiquerUnTitre", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MESPLUGINS() As String
            Get
                Return ResourceManager.GetString("MESPLUGINS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MessageDRANEROBrasaNix() As String
            Get
                Return ResourceManager.GetString("MessageDRANEROBrasaNix", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MessagePourProposerLEnregistrement() As String
            Get
                Return ResourceManager.GetString("MessagePourProposerLEnregistrement", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MettreÀJourLesCotationsPourPermettreDeChangerLeurCouleurByBlock() As String
            Get
                Return ResourceManager.GetString("MettreÀJourLesCotationsPourPermettreDeChangerLeurCouleurByBlock", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MettreÀJourLesStylesDesTextesEnARIAL() As String
            Get
                Return ResourceManager.GetString("MettreÀJourLesStylesDesTextesEnARIAL", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MISEAJOUR() As String
            Get
                Return ResourceManager.GetString("MISEAJOUR", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MISEAJOURANNULEEFEUILLEBD_PLSINTROUVABLE() As String
            Get
                Return ResourceManager.GetString("MISEAJOURANNULEEFEUILLEBD_PLSINTROUVABLE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MiseÀJourAttribut() As String
            Get
                Return ResourceManager.GetString("MiseÀJourAttribut", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MiseÀJourAttributs() As String
            Get
                Return ResourceManager.GetString("MiseÀJourAttributs", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MiseÀJourCALQUE() As String
            Get
                Return ResourceManager.GetString("MiseÀJourCALQUE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MiseÀJourCouleur() As String
            Get
                Return ResourceManager.GetString("MiseÀJourCouleur", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MiseÀJourDonnéesVersFichiersEXCEL() As String
            Get
                Return ResourceManager.GetString("MiseÀJourDonnéesVersFichiersEXCEL", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MISEAJOUREXCEL() As String
            Get
                Return ResourceManager.GetString("MISEAJOUREXCEL", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MiseÀJourIndiceSommaireFolioEtNombreDâteDuJou() As String
            Get
                Return ResourceManager.GetString("MiseÀJourIndiceSommaireFolioEtNombreDâteDuJou", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MiseÀJourIndiceSommaireFolioEtNombreDâteDuJourIMPRESSION() As String
            Get
                Return ResourceManager.GetString("MiseÀJourIndiceSommaireFolioEtNombreDâteDuJourIMPRESSION", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MiseÀJourPositionX() As String
            Get
                Return ResourceManager.GetString("MiseÀJourPositionX", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MiseÀJourPositionY() As String
            Get
                Return ResourceManager.GetString("MiseÀJourPositionY", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Modification() As String
            Get
                Return ResourceManager.GetString("Modification", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MODIFICATIONS() As String
            Get
                Return ResourceManager.GetString("MODIFICATIONS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModificationSurLeCalque0() As String
            Get
                Return ResourceManager.GetString("ModificationSurLeCalque0", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModifieLEnsembleDesÉlementsEnGris() As String
            Get
                Return ResourceManager.GetString("ModifieLEnsembleDesÉlementsEnGris", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModifierLaVersionDuDWGEn2007() As String
            Get
                Return ResourceManager.GetString("ModifierLaVersionDuDWGEn2007", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModifierLaVersionDuDWGEn2010() As String
            Get
                Return ResourceManager.GetString("ModifierLaVersionDuDWGEn2010", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModifierLaVersionDuDWGEn2013() As String
            Get
                Return ResourceManager.GetString("ModifierLaVersionDuDWGEn2013", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModifierXREFEnGris() As String
            Get
                Return ResourceManager.GetString("ModifierXREFEnGris", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MonterLigne() As String
            Get
                Return ResourceManager.GetString("MonterLigne", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NePasAfficherLesInformationsDÉxecution() As String
            Get
                Return ResourceManager.GetString("NePasAfficherLesInformationsDÉxecution", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NETTOYER() As String
            Get
                Return ResourceManager.GetString("NETTOYER", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Nom() As String
            Get
                Return ResourceManager.GetString("Nom", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NomDeLAttributNonDéfini() As String
            Get
                Return ResourceManager.GetString("NomDeLAttributNonDéfini", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NOMENCLATURE() As String
            Get
                Return ResourceManager.GetString("NOMENCLATURE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Nomenclature_DWG() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("Nomenclature_DWG", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property Nomenclature_EXCEL() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("Nomenclature_EXCEL", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property OPTIMISATION() As String
            Get
                Return ResourceManager.GetString("OPTIMISATION", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OptimisationPurgeNettoyageDuDWG() As String
            Get
                Return ResourceManager.GetString("OptimisationPurgeNettoyageDuDWG", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Outils() As String
            Get
                Return ResourceManager.GetString("Outils", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OutilsCocherLesBlocsComportantLeTexteSuivant() As String
            Get
                Return ResourceManager.GetString("OutilsCocherLesBlocsComportantLeTexteSuivant", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OuvertureDuFichier() As String
            Get
                Return ResourceManager.GetString("OuvertureDuFichier", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OuvertureDuFichierDWG() As String
            Get
                Return ResourceManager.GetString("OuvertureDuFichierDWG", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Ouvrir() As String
            Get
                Return ResourceManager.GetString("Ouvrir", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OuvrirFichierDWG() As String
            Get
                Return ResourceManager.GetString("OuvrirFichierDWG", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OuvrirLeDocumentPourModifierLesIndicesSuivantModéleDRANEROBrasaNix() As String
            Get
                Return ResourceManager.GetString("OuvrirLeDocumentPourModifierLesIndicesSuivantModéleDRANEROBrasaNix", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OuvrirLeDocumentPourModifierLesInformationsDesCartouches() As String
            Get
                Return ResourceManager.GetString("OuvrirLeDocumentPourModifierLesInformationsDesCartouches", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OuvrirLeLogicielVersionDEMONSTRATION() As String
            Get
                Return ResourceManager.GetString("OuvrirLeLogicielVersionDEMONSTRATION", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OuvrirLeLogicielVersionPAYANTE() As String
            Get
                Return ResourceManager.GetString("OuvrirLeLogicielVersionPAYANTE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OuvrirLesFichiers() As String
            Get
                Return ResourceManager.GetString("OuvrirLesFichiers", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OuvrirMonDossierFonction() As String
            Get
                Return ResourceManager.GetString("OuvrirMonDossierFonction", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OuvrirUnDossier() As String
            Get
                Return ResourceManager.GetString("OuvrirUnDossier", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OuvrirUnFichierDWG() As String
            Get
                Return ResourceManager.GetString("OuvrirUnFichierDWG", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property OuvrirVotreFichierExcel() As String
            Get
                Return ResourceManager.GetString("OuvrirVotreFichierExcel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Paramétres() As String
            Get
                Return ResourceManager.GetString("Paramétres", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PasserLeCartoucheÀLIndiceSuivant() As String
            Get
                Return ResourceManager.GetString("PasserLeCartoucheÀLIndiceSuivant", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PDF() As String
            Get
                Return ResourceManager.GetString("PDF", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PermetDeChangerAutomatiquementEtExecuterLesMiseÀJourMiseÀJourIndiceSommaireFolioEtNombreDâteDuJourIMPRESSION() As String
            Get
                Return ResourceManager.GetString("PermetDeChangerAutomatiquementEtExecuterLesMiseÀJourMiseÀJourIndiceSommaireFolioEtNombreDâ" & _
                        "teDuJourIMPRESSION", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DRANEROBrasaNixConnexion() As String
            Get
                Return ResourceManager.GetString("DRANEROBrasaNixConnexion", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PLSBRASANIXListeDesCalque() As String
            Get
                Return ResourceManager.GetString("PLSBRASANIXListeDesCalque", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DRANEROBrasaNixVisualisationDonnées() As String
            Get
                Return ResourceManager.GetString("DRANEROBrasaNixVisualisationDonnées", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PLSDWG() As String
            Get
                Return ResourceManager.GetString("PLSDWG", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PLUGINSPARDEFAUTS() As String
            Get
                Return ResourceManager.GetString("PLUGINSPARDEFAUTS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property POINTS() As String
            Get
                Return ResourceManager.GetString("POINTS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PrésentationMODELIntrouvable() As String
            Get
                Return ResourceManager.GetString("PrésentationMODELIntrouvable", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PrésentationRenommée() As String
            Get
                Return ResourceManager.GetString("PrésentationRenommée", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PropagerValeurAuxMemesBlocs() As String
            Get
                Return ResourceManager.GetString("PropagerValeurAuxMemesBlocs", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Rechercher() As String
            Get
                Return ResourceManager.GetString("Rechercher", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RechercheRemplacementLaValeurDUnAttributsOuDUnTexteDansLesDWG() As String
            Get
                Return ResourceManager.GetString("RechercheRemplacementLaValeurDUnAttributsOuDUnTexteDansLesDWG", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RechercherEtRemplacerUnTextesDansTousLesDWG() As String
            Get
                Return ResourceManager.GetString("RechercherEtRemplacerUnTextesDansTousLesDWG", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RéductionÉlémentsSuppressionCalqueMasqué() As String
            Get
                Return ResourceManager.GetString("RéductionÉlémentsSuppressionCalqueMasqué", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RéductionÉlémentsSuppressionCalqueMasquée() As String
            Get
                Return ResourceManager.GetString("RéductionÉlémentsSuppressionCalqueMasquée", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RepèrerAutomatiquementLesCartouches() As String
            Get
                Return ResourceManager.GetString("RepèrerAutomatiquementLesCartouches", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RepèrerAutomatiquementLesCartouchesIMPRESSION() As String
            Get
                Return ResourceManager.GetString("RepèrerAutomatiquementLesCartouchesIMPRESSION", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Sauvegardé() As String
            Get
                Return ResourceManager.GetString("Sauvegardé", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Sauvegardé2() As String
            Get
                Return ResourceManager.GetString("Sauvegardé2", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SauvegardeAutomatique() As String
            Get
                Return ResourceManager.GetString("SauvegardeAutomatique", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SauvegardeManuel() As String
            Get
                Return ResourceManager.GetString("SauvegardeManuel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SauvegarderAutomatiquement() As String
            Get
                Return ResourceManager.GetString("SauvegarderAutomatiquement", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SauvegarderVotreFichierExcel() As String
            Get
                Return ResourceManager.GetString("SauvegarderVotreFichierExcel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SouhaiterNePasAfficherDeMessageDEnregistrement() As String
            Get
                Return ResourceManager.GetString("SouhaiterNePasAfficherDeMessageDEnregistrement", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SouhaitezVousExécuterLaFonction() As String
            Get
                Return ResourceManager.GetString("SouhaitezVousExécuterLaFonction", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SouhaitezVousSauvegarderLeFichier() As String
            Get
                Return ResourceManager.GetString("SouhaitezVousSauvegarderLeFichier", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SuppressionHachure() As String
            Get
                Return ResourceManager.GetString("SuppressionHachure", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SUPPRIMERELEMENTSNETTOYERBLOCS() As String
            Get
                Return ResourceManager.GetString("SUPPRIMERELEMENTSNETTOYERBLOCS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SupprimerLesÉlémentsNETTOYERDansLesBlocs() As String
            Get
                Return ResourceManager.GetString("SupprimerLesÉlémentsNETTOYERDansLesBlocs", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SupprimerLesÉlementsNettoyerDuDWG() As String
            Get
                Return ResourceManager.GetString("SupprimerLesÉlementsNettoyerDuDWG", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SupprimerLesÉlémentsNETTOYEREspaceModéle() As String
            Get
                Return ResourceManager.GetString("SupprimerLesÉlémentsNETTOYEREspaceModéle", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SupprimerLesÉlementsSOLIDContenueDansLesBlocs() As String
            Get
                Return ResourceManager.GetString("SupprimerLesÉlementsSOLIDContenueDansLesBlocs", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SupprimerLesÉlementsSOLIDDeLEspaceOBJET() As String
            Get
                Return ResourceManager.GetString("SupprimerLesÉlementsSOLIDDeLEspaceOBJET", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SupprimerLesÉlementsSOLIDDesBlocs() As String
            Get
                Return ResourceManager.GetString("SupprimerLesÉlementsSOLIDDesBlocs", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SupprimerLesLignesAVECLaMêmeValeur() As String
            Get
                Return ResourceManager.GetString("SupprimerLesLignesAVECLaMêmeValeur", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SupprimerLesLignesNONSélectionnées() As String
            Get
                Return ResourceManager.GetString("SupprimerLesLignesNONSélectionnées", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SupprimerLesLignesSANSLaMêmeValeur() As String
            Get
                Return ResourceManager.GetString("SupprimerLesLignesSANSLaMêmeValeur", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SupprimerLesLignesSELECTIONNES() As String
            Get
                Return ResourceManager.GetString("SupprimerLesLignesSELECTIONNES", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SupprimerTousLesPointsDansLeDWG() As String
            Get
                Return ResourceManager.GetString("SupprimerTousLesPointsDansLeDWG", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SupprimerTousLesPointsDuDWG() As String
            Get
                Return ResourceManager.GetString("SupprimerTousLesPointsDuDWG", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TableauIndiceDeRévisionComplet() As String
            Get
                Return ResourceManager.GetString("TableauIndiceDeRévisionComplet", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TaillesCol() As String
            Get
                Return ResourceManager.GetString("TaillesCol", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TaillesColonnes() As String
            Get
                Return ResourceManager.GetString("TaillesColonnes", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Textes() As String
            Get
                Return ResourceManager.GetString("Textes", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TEXTES2() As String
            Get
                Return ResourceManager.GetString("TEXTES2", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TousLesÉlémentsConstituantLesBlocsSontDéplacésSurLeCalque0() As String
            Get
                Return ResourceManager.GetString("TousLesÉlémentsConstituantLesBlocsSontDéplacésSurLeCalque0", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TousLesÉlémentsDesBlocsOntLeurCouleurEnDuBLOCByBlockSaufLesHachures() As String
            Get
                Return ResourceManager.GetString("TousLesÉlémentsDesBlocsOntLeurCouleurEnDuBLOCByBlockSaufLesHachures", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TraitementEffectué() As String
            Get
                Return ResourceManager.GetString("TraitementEffectué", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Tutoriel() As String
            Get
                Return ResourceManager.GetString("Tutoriel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property VérificationEffectuée() As String
            Get
                Return ResourceManager.GetString("VérificationEffectuée", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property VérificationSiHachureExplosée() As String
            Get
                Return ResourceManager.GetString("VérificationSiHachureExplosée", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property VérifierLesBlocsSuperposésDansLEspaceOBJET() As String
            Get
                Return ResourceManager.GetString("VérifierLesBlocsSuperposésDansLEspaceOBJET", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property VeuillezSélectionnerUneSeulCellule() As String
            Get
                Return ResourceManager.GetString("VeuillezSélectionnerUneSeulCellule", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property VeuillezSélectionnerUneSeuleCellule() As String
            Get
                Return ResourceManager.GetString("VeuillezSélectionnerUneSeuleCellule", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property VidéoTutoriel() As String
            Get
                Return ResourceManager.GetString("VidéoTutoriel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ViderLaListe() As String
            Get
                Return ResourceManager.GetString("ViderLaListe", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property VisualiserEtModifierLesDonnéesDUnDWG() As String
            Get
                Return ResourceManager.GetString("VisualiserEtModifierLesDonnéesDUnDWG", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property VotreLicenceEstDisponibleJusquAu() As String
            Get
                Return ResourceManager.GetString("VotreLicenceEstDisponibleJusquAu", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property VotreLicenceEstTerminéeMerciDePrendreContactAvecLÉquipeDeDRANEROBrasaNix() As String
            Get
                Return ResourceManager.GetString("VotreLicenceEstTerminéeMerciDePrendreContactAvecLÉquipeDeDRANEROBrasaNix", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property VotreLogicielDeDémonstrationEstTerminéeMerciDePrendreContactAvecLÉquipeDeDRANEROBrasaNixContactDraneroBrasanixFr() As String
            Get
                Return ResourceManager.GetString("VotreLogicielDeDémonstrationEstTerminéeMerciDePrendreContactAvecLÉquipeDeDRANEROBrasaNixContac" & _
                        "tDraneroBrasanixFr", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property VotreLogicielEstEncoreDisponible() As String
            Get
                Return ResourceManager.GetString("VotreLogicielEstEncoreDisponible", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property XREF() As String
            Get
                Return ResourceManager.GetString("XREF", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
