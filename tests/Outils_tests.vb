Imports Plugins_CAD_V2

' Ouverture commune aux tests de Form_25904 (fenêtre, Excel, visionneuse) : comme la commande DRANERO.DEV.ZENTALOR.
Friend Module Outils_tests

    ' Ouvre le dessin comme DWG1, écrit la liste des blocs dans le dossier fonction, lance la commande
    ' DRANERO.DEV.ZENTALOR et exécute action dans la fenêtre modale ouverte, qui est ensuite fermée.
    ' Une erreur levée dans action est relancée après la fermeture. lancer remplace l'appel direct de la commande.
    Friend Sub Ouvrir_Form_25904(dossier As String, chemin As String, liste As String, action As Action(Of Form_25904), Optional lancer As Action = Nothing)
        Dim Principale = Plugins_CAD_V2.My.MyProject.Forms.Form_Plugins_CAD_V2
        Principale.Str_mon_dossier_plugins = dossier
        File.WriteAllLines(Path.Combine(dossier, "ZENTALOR-DOSSIER.INIPLS"), {"ZENTALOR-PARAMETRE-V0.1", "LISTE_BLOCS=" & liste})
        Using t As New Class_DRANERO_Teigha
            Assert.True(t.Open_DWG(Principale.DWG1, chemin, Principale.lm1))
        End Using
        Dim erreur As Exception = Nothing
        Dim tm As New Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                Dim f = Application.OpenForms.OfType(Of Form_25904).FirstOrDefault(Function(x) x.Visible)
                                If f Is Nothing Then Exit Sub
                                tm.Stop() : tm.Dispose()
                                Try
                                    action(f)
                                Catch ex As Exception
                                    erreur = ex
                                End Try
                                f.Close()
                            End Sub
        tm.Start()
        If lancer Is Nothing Then lancer = Sub() Call New Class_Plugins_FORM.FORM_PLUGINS_ZENTALOR().Executer()
        lancer()
        If erreur IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(erreur).Throw()
    End Sub

End Module
