Imports System.Globalization
Imports System.Threading
Imports Newtonsoft.Json.Linq
Imports Plugins_CAD_V2
Imports Teigha.DatabaseServices
Imports Teigha.Geometry

' Tests de la fenêtre principale, créée comme le programme la crée : l'instance par défaut (My.Forms).
Public Class MainWindowTests
    Implements IDisposable

    ''' <summary>
    ''' Each xUnit test runs on a new instance of this class, so every test gets its own empty
    ''' folder; the "N" format gives 32 hex digits with no hyphens, which keeps the folder name a
    ''' single plain token.
    ''' </summary>
    Private ReadOnly Dossier_temp As String = Path.Combine(Path.GetTempPath(), "MainWindowTests_" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' Saved so Dispose can put it back; if the variable was unset this is Nothing, and setting
    ''' Nothing later removes the variable again.
    ''' </summary>
    Private ReadOnly Ancien_XDG As String = Environment.GetEnvironmentVariable("XDG_DATA_HOME")
    ''' <summary>
    ''' Dispose restores both CurrentUICulture and CurrentCulture from this one saved UI culture,
    ''' because the language test can switch the program to English.
    ''' </summary>
    Private ReadOnly Ancienne_culture As CultureInfo = Thread.CurrentThread.CurrentUICulture

    Public Sub New()
        ' Les paramétres (Class_Fichier_Ini, LocalApplicationData) vont dans un dossier temporaire.
        Directory.CreateDirectory(Dossier_temp)
        ' This must be set before any form is created, because the form's Load reads the settings
        ' from there. Starting from an empty folder is why a first window sees an empty plugin
        ' folder.
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", Path.Combine(Dossier_temp, "data"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Setting the default instance to Nothing disposes the shown form, so the next access to
        ' My.Forms builds a fresh window instead of reusing this test's one.
        Plugins_CAD_V2.My.MyProject.Forms.Form_Plugins_CAD_V2 = Nothing
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", Ancien_XDG)
        Thread.CurrentThread.CurrentUICulture = Ancienne_culture
        Thread.CurrentThread.CurrentCulture = Ancienne_culture
    End Sub

    ' La fenêtre principale affichée (son Load lit les paramétres et remplit la liste des plugins).
    Private Function Fenetre() As Form_Plugins_CAD_V2
        ' The My.Forms getter creates the form on first access and returns the same instance until
        ' it is set back to Nothing.
        Dim f = Plugins_CAD_V2.My.MyProject.Forms.Form_Plugins_CAD_V2
        f.Show()
        ' Pumps pending window messages so that Load and any queued handlers have finished before
        ' the test reads the grids.
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>
    ''' Calls the grid's protected On... method through reflection, which raises the same event a
    ''' user click would, so the form's own handlers run. Button columns answer OnCellContentClick,
    ''' and the command list needs "OnCellDoubleClick"; colonne and ligne are the column and row
    ''' indexes.
    ''' </summary>
    Private Shared Sub Cliquer(grille As DataGridView, colonne As Integer, ligne As Integer, Optional methode As String = "OnCellContentClick")
        GetType(DataGridView).GetMethod(methode, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
            Invoke(grille, {New DataGridViewCellEventArgs(colonne, ligne)})
    End Sub

    ' Un dessin du stand-in Teigha avec un point et un cercle dans l'espace objet.
    Private Function Creer_dessin(nom As String) As String
        Dim chemin = Path.Combine(Dossier_temp, nom)
        ' True, True builds a new drawing that already has its block table and model space, unlike
        ' the (False, True) form used to read a file back.
        Using db As New Database(True, True)
            Using tr = db.TransactionManager.StartTransaction()
                Dim bt As BlockTable = tr.GetObject(db.BlockTableId, OpenMode.ForRead)
                Dim ms As BlockTableRecord = tr.GetObject(bt(BlockTableRecord.ModelSpace), OpenMode.ForWrite)
                ms.AppendEntity(New DBPoint(New Point3d(1, 2, 0)))
                ms.AppendEntity(New Circle() With {.Center = Point3d.Origin, .Radius = 5})
                ' The commit must come before SaveAs, or the point and circle would not be in the
                ' written file.
                tr.Commit()
            End Using
            ' The entities are added as a point, then a circle, and Entites returns model space in
            ' that order, which the assertions rely on.
            db.SaveAs(chemin, DwgVersion.Current)
        End Using
        Return chemin
    End Function

    ' Les noms de type des entités de l'espace objet.
    Private Shared Function Entites(db As Database) As List(Of String)
        Dim liste As New List(Of String)
        Using tr = db.TransactionManager.StartTransaction()
            Dim bt As BlockTable = tr.GetObject(db.BlockTableId, OpenMode.ForRead)
            Dim ms As BlockTableRecord = tr.GetObject(bt(BlockTableRecord.ModelSpace), OpenMode.ForRead)
            For Each id As ObjectId In ms
                ' Only the runtime type name is kept, so each test compares drawings by the kinds
                ' of entities and their order, not by geometry.
                liste.Add(tr.GetObject(id, OpenMode.ForRead).GetType().Name)
            Next
        End Using
        Return liste
    End Function

    Private Shared Function Chemins(f As Form_Plugins_CAD_V2) As List(Of String)
        ' Reads the path column of every row, top to bottom, so row order in the grid is what the
        ' assertions compare.
        Return f.DataGridView_Liste_DWG_a_traiter.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(f.Column_DWG_1.Index).Value)).ToList()
    End Function

    <Fact>
    Public Sub Opened_drawing_is_listed_and_becomes_DWG1()
        Dim chemin = Creer_dessin("plan.dwg")
        Dim f = Fenetre()
        f.Ouvrir_fichier_DWG(chemin)
        Assert.Equal({chemin}, Chemins(f))
        Assert.Equal(Path.GetFullPath(chemin), f.DWG1.Filename)
        ' Opening a file also makes its containing folder the initial directory for later dialogs.
        Assert.Equal(Dossier_temp, f.STR_InitialDIRECTION())
    End Sub

    <Fact>
    Public Sub Folder_rows_move_open_and_remove()
        Dim a = Creer_dessin("a.dwg"), b = Creer_dessin("b.dwg")
        Dim f = Fenetre()
        ' The files were created as a then b, and the assertion below expects the folder scan to
        ' list them in that order.
        f.Ajouter_dossier_DWG(Dossier_temp)
        Assert.Equal({a, b}, Chemins(f))
        Dim g = f.DataGridView_Liste_DWG_a_traiter
        ' Trace: "down" on row 0 turns a, b into b, a; "up" on row 1 turns it back into a, b;
        ' "open" on row 1 loads b into DWG1; "delete" on row 0 leaves only b.
        Cliquer(g, f.Column_Descendre_DWG1.Index, 0)
        Assert.Equal({b, a}, Chemins(f))
        Cliquer(g, f.Column_Monter_DWG1.Index, 1)
        Assert.Equal({a, b}, Chemins(f))
        Cliquer(g, f.Column_DWG1_Ouvrir.Index, 1)
        Assert.Equal(Path.GetFullPath(b), f.DWG1.Filename)
        Cliquer(g, f.Column_Supprimer.Index, 0)
        Assert.Equal({b}, Chemins(f))
        f.ToolStripButton_vider_liste.PerformClick()
        Assert.Empty(Chemins(f))
    End Sub

    <Fact>
    Public Sub Save_DWG_writes_the_edit_to_the_file()
        Dim chemin = Creer_dessin("plan.dwg")
        Dim f = Fenetre()
        f.Ouvrir_fichier_DWG(chemin)
        Using tr = f.DWG1.TransactionManager.StartTransaction()
            Dim bt As BlockTable = tr.GetObject(f.DWG1.BlockTableId, OpenMode.ForRead)
            Dim ms As BlockTableRecord = tr.GetObject(bt(BlockTableRecord.ModelSpace), OpenMode.ForWrite)
            ms.AppendEntity(New Circle() With {.Center = Point3d.Origin, .Radius = 9})
            tr.Commit()
        End Using
        ' The edit is committed first, then a separate Database rereads the file, so the check
        ' proves the third entity reached disk and not just memory.
        Assert.True(f.Save_DWG(f.DWG1, True))
        Using relu As New Database(False, True)
            relu.ReadDwgFile(chemin, FileOpenMode.OpenForReadAndAllShare, False, "")
            Assert.Equal({"DBPoint", "Circle", "Circle"}, Entites(relu))
        End Using
    End Sub

    <Fact>
    Public Sub Log_line_reaches_main_and_external_box()
        Dim f = Fenetre()
        Dim externe As New RichTextBox
        ' Once an external box is assigned, every log line is written to both boxes.
        f.RichTextBox_Externe = externe
        f.Maj_texte_information_logiciel("ligne du journal", Form_Plugins_CAD_V2.Type_Couleur_texte.Vert)
        Assert.Contains("ligne du journal", f.RichTextBox_info_commande.Text)
        Assert.Contains("ligne du journal", externe.Text)
    End Sub

    <Fact>
    Public Sub Settings_are_kept_across_two_instances_and_language_retranslates()
        Dim f1 = Fenetre()
        ' An empty string proves this window read the fresh, empty settings folder set up in the
        ' constructor.
        Assert.Equal("", f1.Str_mon_dossier_plugins)
        Using d As New Dialog_Paramétre
            d.Show()
            d.TextBox_dossier_fonction.Text = Dossier_temp
            d.RadioButton_EN.Checked = True
            ' OK saves the folder and the English choice and, as the assertions show, retranslates
            ' the window that is already open.
            d.OK_Button.PerformClick()
        End Using
        ' La fenêtre déjà ouverte repasse par sa traduction, modes de sauvegarde compris.
        Assert.Equal("Open a folder", f1.ToolStripButton_ouvrir_dossier.Text)
        Assert.Equal({"Automatic save", "Manual save"}, f1.ToolStripComboBox_Save_DWG.Items.Cast(Of String))
        Using d As New Dialog_Paramétre
            d.Show()
            Assert.Equal("Cancel", d.Cancel_Button.Text)
        End Using
        ' Dropping the default instance makes f2 run Load again, so its values can only come from
        ' the saved settings file. This shows the settings persist between windows.
        Plugins_CAD_V2.My.MyProject.Forms.Form_Plugins_CAD_V2 = Nothing

        Dim f2 = Fenetre()
        Assert.NotSame(f1, f2)
        Assert.Equal(Dossier_temp, f2.Str_mon_dossier_plugins)
        Assert.False(f2.Bool_Langue_FR)
    End Sub

    <Fact>
    Public Sub Command_list_filled_filtered_and_run()
        Dim f = Fenetre()
        Dim g = f.DataGridView_Plugins
        ' The list holds exactly one row per mapped command.
        Assert.Equal(Class_Liste_Plugins_CHATGPT.Mapping.Count, g.Rows.Count)
        Assert.True(f.ToolStripTextBox_Rechercher.Width > 0)
        Dim ligne = g.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(f.Column_Plugins_Adresse.Index).Value) = "DRANERO.Dossier.OpenFolderDWG")
        Assert.Equal("Dossier", ligne.Cells(f.Column_Plugins_Categorie.Index).Value)
        Assert.Equal("OpenFolderDWG", ligne.Cells(f.Column_Plugins_Nom_plugin.Index).Value)

        ' Recherche : seules les commandes dont le nom ou la catégorie contient le texte restent visibles.
        f.ToolStripTextBox_Rechercher.Text = "pdf"
        f.ToolStripButton1.PerformClick()
        Dim visibles = g.Rows.Cast(Of DataGridViewRow).Where(Function(r) r.Visible).ToList()
        ' Six is the number of mapped commands whose name or category contains "pdf", so this
        ' count follows the contents of Mapping.
        Assert.Equal(6, visibles.Count)
        f.ToolStripButton_Annuler_recherche.PerformClick()
        Assert.True(g.Rows.Cast(Of DataGridViewRow).All(Function(r) r.Visible))

        ' Une commande sans Executer est signalée dans le journal.
        Dim pdf = g.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(f.Column_Plugins_Adresse.Index).Value) = "DRANERO.PDF.FullPdf")
        ' A double-click on the name column is what runs a command.
        Cliquer(g, f.Column_Plugins_Nom_plugin.Index, pdf.Index, "OnCellDoubleClick")
        Assert.Contains("Ce plugin ne contient pas de méthode Executer", f.RichTextBox_info_commande.Text)

        ' Une commande jointe de bout en bout : "Supprimer tous les points" sur DWG1, puis sauvegardé (mode automatique).
        Dim chemin = Creer_dessin("points.dwg")
        f.Ouvrir_fichier_DWG(chemin)
        Dim points = g.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(f.Column_Plugins_Adresse.Index).Value) = "DRANERO.Tools.DeleteAllPoints")
        Cliquer(g, f.Column_Plugins_Nom_plugin.Index, points.Index, "OnCellDoubleClick")
        ' The point is gone from the drawing in memory, and the reread below shows the command's
        ' save also wrote the file.
        Assert.Equal({"Circle"}, Entites(f.DWG1))
        Using relu As New Database(False, True)
            relu.ReadDwgFile(chemin, FileOpenMode.OpenForReadAndAllShare, False, "")
            Assert.Equal({"Circle"}, Entites(relu))
        End Using
    End Sub

    <Fact>
    Public Sub Function_folder_that_cannot_be_opened_is_reported_in_red()
        ' Pas de xdg-open dans le PATH : l'ouverture échoue, le journal le dit et le programme continue.
        Dim ancien = Environment.GetEnvironmentVariable("PATH")
        ' With PATH pointing at a folder that holds only drawings, launching the program that
        ' opens the folder cannot find it.
        Environment.SetEnvironmentVariable("PATH", Dossier_temp)
        Try
            Dim f = Fenetre()
            f.Str_mon_dossier_plugins = Dossier_temp
            f.OuvrirMonDossierFonctionToolStripMenuItem.PerformClick()
            Assert.Contains("Impossible d'ouvrir le fichier : " & Dossier_temp, f.RichTextBox_info_commande.Text)
        Finally
            ' Restored in Finally so a failed assertion does not leave the process without a PATH
            ' for the next tests.
            Environment.SetEnvironmentVariable("PATH", ancien)
        End Try
    End Sub

    <Fact>
    Public Sub GetJsonCommandName_matches_the_instance_not_the_type()
        Dim inst = Class_Liste_Plugins_CHATGPT.Mapping("DRANERO.Tools.Reduire_nombre_bloc")
        Assert.Equal("DRANERO.Tools.Reduire_nombre_bloc", Class_Liste_Plugins_CHATGPT.GetJsonCommandName(inst))
        Assert.Equal("DRANERO.Tools.GroupeToblock", Class_Liste_Plugins_CHATGPT.GetJsonCommandName(Class_Liste_Plugins_CHATGPT.Mapping("DRANERO.Tools.GroupeToblock")))
        ' A newly built command object is not one of the Mapping values, so it gets Nothing; so
        ' does Nothing itself.
        Assert.Null(Class_Liste_Plugins_CHATGPT.GetJsonCommandName(New Class_Plugins_PDF.CREATION_PDF_COMPLET))
        Assert.Null(Class_Liste_Plugins_CHATGPT.GetJsonCommandName(Nothing))
    End Sub

    <Fact>
    Public Sub JObjectToDict_ignores_case_and_keeps_nested_json()
        ' JObject keys are case-sensitive, so "Path" and "path" are two distinct properties here.
        Dim o As New JObject From {{"Path", "c:\a.dwg"}, {"path", "c:\b.dwg"}, {"Opt", New JObject From {{"x", 1}}}, {"L", New JArray(1, 2)}}
        Dim d = Class_Liste_Plugins_CHATGPT.JObjectToDict(o)
        ' The dictionary ignores case: "path" overwrites "Path", which leaves 3 keys, and
        ' d("PATH") holds the later value, c:\b.dwg.
        Assert.Equal(3, d.Count)
        Assert.Equal("c:\b.dwg", d("PATH"))
        ' Nested objects and arrays are stored as their JSON text, so they can be parsed back and
        ' compared.
        Assert.Equal(o("Opt").ToString(), d("opt"))
        Assert.True(JToken.DeepEquals(JToken.Parse(d("l")), New JArray(1, 2)))
        ' Nothing gives an empty dictionary, not an exception.
        Assert.Empty(Class_Liste_Plugins_CHATGPT.JObjectToDict(Nothing))
    End Sub

End Class
