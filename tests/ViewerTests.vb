Imports System.Drawing
Imports System.Reflection
Imports Plugins_CAD_V2
Imports Teigha.DatabaseServices
Imports Teigha.Geometry

' Form_Viewer, ouverte comme le programme l'ouvre : bouton "afficher DWG" de Form_25904 (commande
' DRANERO.DEV.ZENTALOR) sur un dessin de test fait par le stand-in Teigha (blocs dont la définition a une ligne et un cercle).
Public Class ViewerTests

    ''' <summary>
    ''' Each test instance gets its own folder, which holds the drawing and the parameter file and
    ''' is deleted by Supprimer_dossier.
    ''' </summary>
    Private ReadOnly Dossier As String = Path.Combine(Path.GetTempPath(), "viewer_" & Guid.NewGuid.ToString("N"))

    Private Shared ReadOnly Property Principale As Form_Plugins_CAD_V2
        Get
            Return Plugins_CAD_V2.My.MyProject.Forms.Form_Plugins_CAD_V2
        End Get
    End Property

    ' Trois blocs : CAM_1 (x 100, y 100), CAM_2 (x 300, y 200) et PORTE_LECT (x 200, y 50, échelle 2) ;
    ' chaque définition : un cercle de rayon 5 et une ligne (-5,-5)-(5,5) ; attributs invisibles (hors de l'étendue).
    Private Function Dessin() As String
        ' The folder must exist before SaveAs below and before the parameter file is written into
        ' it.
        Directory.CreateDirectory(Dossier)
        ' Builds a fresh drawing with default tables, including model space, that belongs to no
        ' open document.
        Using db As New Database(True, True)
            Using tr = db.TransactionManager.StartTransaction()
                Dim bt As BlockTable = tr.GetObject(db.BlockTableId, OpenMode.ForWrite)
                Dim ms As BlockTableRecord = tr.GetObject(bt(BlockTableRecord.ModelSpace), OpenMode.ForWrite)
                For Each b In {("CAM_1", 100.0, 100.0, 1.0), ("CAM_2", 300.0, 200.0, 1.0), ("PORTE_LECT", 200.0, 50.0, 2.0)}
                    Dim def As New BlockTableRecord With {.Name = b.Item1}
                    ' bt.Add gives the ObjectId that the block reference needs to point at its
                    ' definition.
                    Dim defId = bt.Add(def)
                    def.AppendEntity(New Circle With {.Center = Point3d.Origin, .Radius = 5})
                    def.AppendEntity(New Line(New Point3d(-5, -5, 0), New Point3d(5, 5, 0)))
                    ' Scale 2 doubles PORTE_LECT's extent to 20 x 20 around (200, 50), which the
                    ' zoom test relies on.
                    Dim br As New BlockReference(New Point3d(b.Item2, b.Item3, 0), defId) With {.ScaleFactors = New Scale3d(b.Item4)}
                    ms.AppendEntity(br)
                    For Each kv In {("NOM_TENANT", b.Item1), ("NOM_ABOUTISSANT", "TGBT"), ("METIER", "VIDEO")}
                        br.AttributeCollection.AppendAttribute(New AttributeReference With {.Tag = kv.Item1, .TextString = kv.Item2, .Invisible = True})
                    Next
                Next
                ' The text stretches the model-space extent beyond the blocks, so the initial view
                ' is checked on X only.
                ms.AppendEntity(New DBText With {.Position = New Point3d(100, 230, 0), .Height = 8, .TextString = "PLAN DE TEST"})
                tr.Commit()
            End Using
            Dim chemin = Path.Combine(Dossier, "plan.dwg")
            ' The drawing goes to disk so the program loads it into DWG1 through Open_DWG, as it
            ' would a real file.
            db.SaveAs(chemin, DwgVersion.Current)
            Return chemin
        End Using
    End Function

    ' Ouvre Form_25904 comme la commande DRANERO.DEV.ZENTALOR et exécute action dans la fenêtre modale, fermée ensuite.
    Private Sub Fenetre_25904(action As Action(Of Form_25904))
        Try
            ' The Finally removes the folder even when Ouvrir_Form_25904 rethrows a failed
            ' assertion.
            Ouvrir_Form_25904(Dossier, Dessin(), "CAM*\n*LECT", action)
        Finally
            Supprimer_dossier()
        End Try
    End Sub

    Private Sub Supprimer_dossier()
        Try
            ' Cleanup errors are swallowed so they cannot hide the test's own outcome.
            Directory.Delete(Dossier, True)
        Catch
        End Try
    End Sub

    Private Shared Sub Appeler(o As Object, methode As String, ParamArray args() As Object)
        ' Reflection calls a protected handler such as OnClick or OnMouseClick directly, raising
        ' the event as a real click would but without mouse input.
        o.GetType.GetMethod(methode, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(o, args)
    End Sub

    Private Shared Function Ligne(f As Form_25904, nom As String) As DataGridViewRow
        ' First throws when no row carries that block name, which fails the test.
        Return f.DataGridView_BD1.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("DRANERO-NAME_BLOC").Value) = nom)
    End Function

    ' Pixel du panneau où tombe le point (x, y) du dessin pour la vue du viewer (même ajustement que le moteur de rendu).
    Private Shared Function Pixel(v As Form_Viewer, x As Double, y As Double) As Point
        Dim r = v.Panel_dessin.ClientRectangle
        Dim a = v.Vue.MinPoint, b = v.Vue.MaxPoint
        ' The smaller ratio keeps the whole view inside the panel; e.g. a 400 x 300 panel and a
        ' 200 x 100 view give s = min(2, 3) = 2.
        Dim s = Math.Min(r.Width / (b.X - a.X), r.Height / (b.Y - a.Y))
        ' The view centre maps to the panel centre, and y is subtracted because screen y grows
        ' downwards.
        Return New Point(CInt(r.Width / 2 + (x - (a.X + b.X) / 2) * s), CInt(r.Height / 2 - (y - (a.Y + b.Y) / 2) * s))
    End Function

    <Fact>
    Public Sub Visionneuse_suit_la_grille_et_un_clic_selectionne_la_ligne()
        Fenetre_25904(Sub(f)
                          ' Single checks that exactly one viewer opened, and DoEvents lets it
                          ' finish its pending layout and paint messages before it is inspected.
                          Appeler(f.PictureBox_button_afficher_DWG, "OnClick", EventArgs.Empty)
                          Dim v = Application.OpenForms.OfType(Of Form_Viewer).Single()
                          Application.DoEvents()
                          ' au départ : tout l'espace objet
                          Assert.Equal(Principale.DWG1.CurrentSpaceId, v.Espace)
                          Assert.True(v.Vue.MinPoint.X < 90 AndAlso v.Vue.MaxPoint.X > 310)
                          Using bmp As New Bitmap(v.Panel_dessin.Width, v.Panel_dessin.Height)
                              v.Panel_dessin.DrawToBitmap(bmp, v.Panel_dessin.ClientRectangle)
                              ' le dessin est peint : des pixels sombres au centre du bloc CAM_1
                              Dim p = Pixel(v, 100, 100)
                              ' Five pixels on the diagonal from -2 to +2 around the centre are
                              ' probed, where the block's line passes; brightness below 0.5 counts
                              ' as dark.
                              Assert.True(Enumerable.Range(-2, 5).Any(Function(d) bmp.GetPixel(p.X + d, p.Y + d).GetBrightness < 0.5))
                          End Using
                          ' ligne sélectionnée -> zoom sur l'étendue du bloc (marge de 10 %, au moins 1)
                          f.DataGridView_BD1.ClearSelection()
                          Ligne(f, "PORTE_LECT").Selected = True
                          ' PORTE_LECT spans 190..210 by 40..60; 10 % of 20 is 2, so the view is
                          ' 188..212 by 38..62.
                          Assert.Equal(New Point3d(188, 38, 0), v.Vue.MinPoint)
                          Assert.Equal(New Point3d(212, 62, 0), v.Vue.MaxPoint)
                          ' zoom sur CAM_2 puis clic au centre de CAM_2 -> sa ligne est sélectionnée
                          Ligne(f, "CAM_2").Selected = True
                          ' CAM_2 spans 295..305 at scale 1; 10 % of 10 is 1, the minimum margin,
                          ' so the corner is 294.
                          Assert.Equal(New Point3d(294, 194, 0), v.Vue.MinPoint)
                          ' Clearing first makes the following click the only possible cause of a
                          ' selected row.
                          f.DataGridView_BD1.ClearSelection()
                          Dim centre = Pixel(v, 300, 200)
                          Appeler(v.Panel_dessin, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, centre.X, centre.Y, 0))
                          Assert.Equal("CAM_2", f.DataGridView_BD1.SelectedRows.Cast(Of DataGridViewRow).Single().Cells("DRANERO-NAME_BLOC").Value)
                          ' un clic hors des blocs ne change rien
                          Dim vide = Pixel(v, 305.8, 205.8)
                          Appeler(v.Panel_dessin, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, vide.X, vide.Y, 0))
                          Assert.Equal("CAM_2", f.DataGridView_BD1.SelectedRows.Cast(Of DataGridViewRow).Single().Cells("DRANERO-NAME_BLOC").Value)
                          ' The viewer is closed here before the helper closes Form_25904.
                          v.Close()
                      End Sub)
    End Sub

    ' Form_Dossier (commande DRANERO.Dossier.OpenFolderDWG) sur le dessin de FormDossierTests : choisir un cartouche
    ' d'une présentation montre cette présentation, zoomée sur l'étendue du cartouche (cadre 420 x 297, marge 42).
    <Fact>
    Public Sub Visionneuse_de_Form_Dossier_montre_la_presentation_du_cartouche_choisi()
        ' The timer logic of Ouvrir_Form_25904 is repeated inline because this window comes from
        ' another command with its own parameter file.
        Directory.CreateDirectory(Dossier)
        Dim chemin = Path.Combine(Dossier, "dossier.dwg")
        FormDossierTests.Creer_dessin(chemin)
        File.WriteAllLines(Path.Combine(Dossier, "PARAMETRE-DOSSIER.INIPLS"), {"DOSSIER-PARAMETRE-V0.1", "PERCENT=90", "LISTE_BLOC=CARTOUCHE", "Str_N_PLAN=N_PLAN"})
        Principale.Str_mon_dossier_plugins = Dossier
        Using t As New Class_DRANERO_Teigha
            Assert.True(t.Open_DWG(Principale.DWG1, chemin, Principale.lm1))
        End Using
        Dim erreur As Exception = Nothing
        ' Executer shows the window modally and blocks; this Windows Forms timer still ticks
        ' inside the modal message loop, which lets the test drive the window from there.
        Dim tm As New Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                Dim f = Application.OpenForms.OfType(Of Form_Dossier).FirstOrDefault(Function(x) x.Visible)
                                If f Is Nothing Then Exit Sub
                                ' The timer stops before the checks so that no later tick can run
                                ' them a second time while they are still in progress.
                                tm.Stop() : tm.Dispose()
                                Try
                                    Appeler(f.PictureBox_button_afficher_DWG, "OnClick", EventArgs.Empty)
                                    Dim v = Application.OpenForms.OfType(Of Form_Viewer).Single()
                                    ' First throws if no cartouche item starts with that
                                    ' presentation, and the failure is kept in erreur.
                                    Dim i = Enumerable.Range(0, f.CheckedListBox_Cartouches.Items.Count).First(Function(k) f.CheckedListBox_Cartouches.Items(k).ToString.StartsWith("PAPIER - Plan RDC"))
                                    ' Changing the selection is what makes the viewer switch to
                                    ' the cartouche's presentation.
                                    f.CheckedListBox_Cartouches.SelectedIndex = i
                                    Using tr = Principale.DWG1.TransactionManager.StartTransaction()
                                        Dim dict As DBDictionary = tr.GetObject(Principale.DWG1.LayoutDictionaryId, OpenMode.ForRead)
                                        Dim lay As Layout = tr.GetObject(dict.GetAt("Plan RDC"), OpenMode.ForRead)
                                        ' The viewer must show the layout's block record, not
                                        ' model space.
                                        Assert.Equal(lay.BlockTableRecordId, v.Espace)
                                    End Using
                                    ' The 420 x 297 frame with a margin of 42 (10 % of 420) gives
                                    ' -42..462 by -42..339.
                                    Assert.Equal(New Point3d(-42, -42, 0), v.Vue.MinPoint)
                                    Assert.Equal(New Point3d(462, 339, 0), v.Vue.MaxPoint)
                                    v.Close()
                                Catch ex As Exception
                                    erreur = ex
                                End Try
                                ' The window is closed on every path, since otherwise the modal
                                ' loop would never end and Executer would never return.
                                f.Close()
                            End Sub
        tm.Start()
        Try
            Call New Class_Plugins_Dossier.FORM_DOSSIER_DWG().Executer()
        Finally
            Supprimer_dossier()
        End Try
        ' The failure is rethrown outside the modal loop, with the original exception's text,
        ' stack trace included, as the message.
        If erreur IsNot Nothing Then Throw New Exception(erreur.ToString)
    End Sub

End Class
