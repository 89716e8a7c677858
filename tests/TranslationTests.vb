Imports System.Globalization
Imports System.Threading
Imports Plugins_CAD_V2

''' <summary>
''' xUnit builds a new instance for each test and disposes it afterwards, so the fields below
''' capture the thread cultures and the shared language flag before the test and Dispose puts them
''' back, keeping one test's language from leaking into the next.
''' </summary>
Public Class TranslationTests
    Implements IDisposable

    Private ReadOnly _ui As CultureInfo = Thread.CurrentThread.CurrentUICulture
    Private ReadOnly _culture As CultureInfo = Thread.CurrentThread.CurrentCulture
    Private ReadOnly _fr As Boolean = Principale.Bool_Langue_FR

    ''' <summary>
    ''' Returns the default instance from My.Forms, the same form object the program reads, so
    ''' setting Bool_Langue_FR here changes what the translation code under test sees.
    ''' </summary>
    Private Shared ReadOnly Property Principale As Form_Plugins_CAD_V2
        Get
            Return Global.Plugins_CAD_V2.My.MyProject.Forms.Form_Plugins_CAD_V2
        End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Restores the flag first, then both cultures, which Langue and the translation routines
        ' may have switched.
        Principale.Bool_Langue_FR = _fr
        Thread.CurrentThread.CurrentUICulture = _ui
        Thread.CurrentThread.CurrentCulture = _culture
    End Sub

    ' Choisit la langue comme le réglage du programme, puis applique la culture sans fenêtre.
    Private Shared Sub Langue(fr As Boolean)
        Principale.Bool_Langue_FR = fr
        ' The Rf test depends on this call to switch the thread culture, since nothing else in it
        ' touches the culture.
        Traduction_Form.traduction_Form_IA(Nothing)
    End Sub

    <Fact>
    Public Sub Form_Dossier_title_follows_the_language_setting()
        Using f As New Form_Dossier()
            Principale.Bool_Langue_FR = True
            ' The same window is translated twice, once per language, so the second call must
            ' overwrite the texts set by the first.
            Traduction_Form.traduction_Form_Dossier(f)
            Assert.Equal("DRANERO-AppliCAD - Dossier", f.Text)
            Assert.Equal("Info Affaire", f.TabPage1.Text)

            Principale.Bool_Langue_FR = False
            Traduction_Form.traduction_Form_Dossier(f)
            Assert.Equal("DRANERO-AppliCAD - Project Folder", f.Text)
            Assert.Equal("Project info", f.TabPage1.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Window_runs_its_routine_when_it_opens()
        Principale.Bool_Langue_FR = False
        Using f As New Dialog_Licence()
            ' Before Show the button still has its designer text even though English is chosen;
            ' the texts change only when the window opens.
            Assert.Equal("Gérer ma licence en ligne", f.Button_Portail_Licence.Text)
            f.Show()
            Assert.Equal("DRANERO-AppliCAD - Licence", f.Text)
            Assert.Equal("Manage my licence online", f.Button_Portail_Licence.Text)
            Assert.Equal("Days remaining", f.Label4.Text)
        End Using
    End Sub

    <Fact>
    Public Sub MakeKey_rules()
        ' Accents are dropped, the colon and space both become underscores, a leading digit gets
        ' an underscore prefix, a typographic apostrophe becomes an underscore with the outer
        ' spaces trimmed, and a blank text maps to Text_Empty.
        Assert.Equal("Echelle_1_2", Lang.MakeKey("Échelle 1:2"))
        Assert.Equal("_3D_vue", Lang.MakeKey("3D vue"))
        Assert.Equal("L_objectif", Lang.MakeKey(" L’objectif "))
        Assert.Equal("Text_Empty", Lang.MakeKey("   "))
    End Sub

    <Fact>
    Public Sub Whitespace_around_a_text_is_kept_around_its_translation()
        Langue(False)
        ' The key is looked up without the surrounding spaces, and the two leading and one
        ' trailing space are put back around the result.
        Assert.Equal("  Cancel ", Lang.R("  Annuler "))
        Langue(True)
        Assert.Equal("  Annuler ", Lang.R("  Annuler "))
    End Sub

    <Fact>
    Public Sub Missing_key_falls_back_to_the_text_and_is_logged()
        Langue(False)
        Assert.Equal(" Texte jamais traduit ", Lang.R(" Texte jamais traduit "))
        ' A missing text is logged under its MakeKey form, not as written.
        Assert.Contains("Texte_jamais_traduit", MissingKeysLogger.Cles_manquantes)
        Assert.Equal("   ", Lang.R("   "))
        Assert.Contains("Text_Empty", MissingKeysLogger.Cles_manquantes)
    End Sub

    <Fact>
    Public Sub Rf_formats_its_arguments_with_the_chosen_culture()
        Langue(True)
        ' The same 2.5 is written 2,5 under French and 2.5 under English.
        Assert.Equal("Longueur 2,5 m", Lang.Rf("Longueur {0} m", 2.5))
        Langue(False)
        Assert.Equal("Longueur 2.5 m", Lang.Rf("Longueur {0} m", 2.5))
    End Sub

End Class
