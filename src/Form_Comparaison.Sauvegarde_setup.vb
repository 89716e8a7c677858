' Saves and restores the comparison form's setup as newline-separated text, and opens the form.
' Creer_save writes into the shared Str_save field a version line, the comment, the correspondence
' row count, then tagged lines for the checked blocks of each drawing and for the three
' correspondence columns. Load_save reads the first three lines by position and the rest by tag,
' then reimports and synchronizes both drawing grids from the restored block selection.
' Load_Save_only_fichier_2 repeats only the second-drawing half. Play imports the first drawing
' and shows the form modally.
Imports Teigha.Runtime
Imports Teigha.DatabaseServices
Imports Microsoft.Office.Interop
Imports Newtonsoft.Json.Linq
Imports Newtonsoft.Json
Imports Color = System.Drawing.Color
Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf
Imports System.Drawing.Printing
Imports Microsoft.Office.Interop.Excel

Imports Teigha.ApplicationServices

Partial Public Class Form_Comparaison
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds Str_save from scratch on each call, because the first assignment replaces any
    ''' earlier content.
    ''' </summary>
    Private Sub Creer_save()

        Str_save = "V0.1"
        Str_save = Str_save & vbNewLine & RichTextBox_commentaire.Text
        ' Load_save reads this count before any tagged line. A count of 1 leaves a grid that holds
        ' one row as it is; otherwise the grid is cleared and that many rows are added for the
        ' DATA lines to fill.
        Str_save = Str_save & vbNewLine & DataGridView_correspondance.Rows.Count

        ' Only checked block names are written, each prefixed with its drawing tag. On load,
        ' unchecked items stay as the block listing left them.
        For i = 0 To CheckedListBox_liste_bloc_DWG1.Items.Count - 1
            If CheckedListBox_liste_bloc_DWG1.GetItemChecked(i) = True Then
                Str_save = Str_save & vbNewLine & "#DWG1#" & CheckedListBox_liste_bloc_DWG1.Items(i)
            End If

        Next
        For i = 0 To CheckedListBox_liste_bloc_DWG2.Items.Count - 1
            If CheckedListBox_liste_bloc_DWG2.GetItemChecked(i) = True Then
                Str_save = Str_save & vbNewLine & "#DWG2#" & CheckedListBox_liste_bloc_DWG2.Items(i)
            End If
        Next

        ' Each column is written as its own run of lines in row order, and Load_save puts the k-th
        ' DATA line of a run into row k. Example: rows A and B give "#DATA-1#A" then "#DATA-1#B",
        ' followed by the DATA-2 lines for the same two rows.
        For i = 0 To DataGridView_correspondance.Rows.Count - 1
            Str_save = Str_save & vbNewLine & "#DATA-1#" & DataGridView_correspondance.Item(0, i).Value
        Next
        For i = 0 To DataGridView_correspondance.Rows.Count - 1
            Str_save = Str_save & vbNewLine & "#DATA-2#" & DataGridView_correspondance.Item(1, i).Value
        Next
        For i = 0 To DataGridView_correspondance.Rows.Count - 1
            Str_save = Str_save & vbNewLine & "#DATA-3#" & DataGridView_correspondance.Item(2, i).Value
        Next


        Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Création Save Temp OK"), Form_Plugins_CAD_V2.Type_Couleur_texte.Noir)
    End Sub

    ''' <summary>
    ''' Restores only the second drawing: it re-lists that drawing's blocks, rechecks the saved
    ''' "#DWG2#" names, reimports DataGridView_DWG2 and resynchronizes it with DataGridView_DWG1.
    ''' The comment, the correspondence grid and the first drawing's grid are left as they are.
    ''' </summary>
    Public Sub Load_Save_only_fichier_2(ByVal Str_valeur_save As String)
        ' Any statement that raises an error is skipped and the next one runs, so one failing step
        ' does not stop the rest of the restore.
        On Error Resume Next
        If Not DWG_TEMP = Nothing Then
            Using Class_DWG As New Class_DRANERO_Teigha
                Class_DWG.Liste_Blocks_BD_dans_Checklistbox(CheckedListBox_liste_bloc_DWG2, DWG_TEMP, True)
            End Using
        End If



        If Str_valeur_save <> Nothing Then
            If Str_valeur_save <> "" Then
                Dim DT_valeur() As String
                ' Splitting on CR and then removing LF from each piece handles the CRLF pairs that
                ' vbNewLine writes.
                DT_valeur = Str_valeur_save.Split(vbCr)
                For i = 0 To UBound(DT_valeur)
                    Dim Texte As String = DT_valeur(i).Replace(vbLf, "")
                    If Texte.Contains("#DWG2#") Then
                        Texte = Texte.Replace("#DWG2#", "")
                        For j = 0 To CheckedListBox_liste_bloc_DWG2.Items.Count - 1
                            ' A saved name checks an item only when it equals that item exactly. A
                            ' name absent from the current drawing's list checks nothing.
                            If CheckedListBox_liste_bloc_DWG2.Items(j) = Texte Then
                                CheckedListBox_liste_bloc_DWG2.SetItemChecked(j, True)
                            End If
                        Next
                    End If
                Next
            End If
        End If


        'Importation du plan 2 si les variables sont remplies !
        If Not DWG_TEMP = Nothing Then
            ' The grid is emptied, then Importation_cables is given the checklist box with the
            ' restored selection.
            DataGridView_DWG2.Rows.Clear()
            Importation_cables(DWG_TEMP, DataGridView_DWG2, CheckedListBox_liste_bloc_DWG2)
            Repérerer_deux_datagridivew_pour_synchronisation(DataGridView_DWG1, DataGridView_DWG2, STR_VAR_Name_Colonne_REPERE_DWG1, STR_VAR_Name_Colonne_REPERE_DWG2, Nothing, "Column_attributs_DWG1", "Column_attributs_DWG2")
        End If
        Mise_a_jour_liste_colonne_LISTEBOX(ListBox_vérification, DataGridView_DWG2)

    End Sub
    ''' <summary>
    ''' Full restore of a save written by Creer_save. It lists both drawings' blocks, reloads the
    ''' comment and the correspondence grid, rechecks the saved blocks, then rebuilds and
    ''' synchronizes both drawing grids.
    ''' </summary>
    Public Sub Load_save(ByVal Str_valeur_save As String)

        ' With errors resumed, a save string too short for the index reads below has those
        ' statements skipped, and the imports at the end still run.
        On Error Resume Next
        ' Les noms des colonnes du repère unique et les options de comparaison sont définis avant
        ' toute importation.
        Maj_parametres()
        If Not Form_Plugins_CAD_V2.DWG1 = Nothing Then
            Using Class_DWG As New Class_DRANERO_Teigha
                Class_DWG.Liste_Blocks_BD_dans_Checklistbox(CheckedListBox_liste_bloc_DWG1, Form_Plugins_CAD_V2.DWG1, True)
            End Using
        End If
        If Not DWG_TEMP = Nothing Then
            Using Class_DWG As New Class_DRANERO_Teigha
                Class_DWG.Liste_Blocks_BD_dans_Checklistbox(CheckedListBox_liste_bloc_DWG2, DWG_TEMP, True)
            End Using
        End If

        If Str_valeur_save <> Nothing Then
            If Str_valeur_save <> "" Then
                Dim DT_valeur() As String
                ' Index 0 holds the version marker and is not read, index 1 is the comment, and
                ' index 2 is the row count.
                DT_valeur = Str_valeur_save.Split(vbCr)

                'Charger les commentaires
                RichTextBox_commentaire.Text = DT_valeur(1).Replace(vbLf, "")
                ' A count of 1 keeps the grid only when it already holds that one row.
                If DT_valeur(2).Replace(vbLf, "") = 1 And DataGridView_correspondance.Rows.Count = 1 Then

                Else
                    ' Example: "3" clears the grid and adds three rows, which the three DATA runs
                    ' then fill by row index.
                    Dim VALEUR_NOMBRE_LIGNE As Integer = DT_valeur(2).Replace(vbLf, "")
                    DataGridView_correspondance.Rows.Clear()
                    DataGridView_correspondance.Rows.Add(VALEUR_NOMBRE_LIGNE)
                End If

                'Cocher les blocs
                For i = 0 To UBound(DT_valeur)
                    Dim Texte As String = DT_valeur(i).Replace(vbLf, "")
                    ' Each line is tested against both tags, and an item is checked only if it
                    ' equals the text left after the tag is removed.
                    If Texte.Contains("#DWG1#") Then
                        Texte = Texte.Replace("#DWG1#", "")
                        For j = 0 To CheckedListBox_liste_bloc_DWG1.Items.Count - 1
                            If CheckedListBox_liste_bloc_DWG1.Items(j) = Texte Then
                                CheckedListBox_liste_bloc_DWG1.SetItemChecked(j, True)
                            End If
                        Next
                    End If
                    If Texte.Contains("#DWG2#") Then
                        Texte = Texte.Replace("#DWG2#", "")
                        For j = 0 To CheckedListBox_liste_bloc_DWG2.Items.Count - 1
                            If CheckedListBox_liste_bloc_DWG2.Items(j) = Texte Then
                                CheckedListBox_liste_bloc_DWG2.SetItemChecked(j, True)
                            End If
                        Next
                    End If
                Next

                'MAJ des blocs enregistrés
                Dim k As Integer = 0
                ' k counts the DATA-1 lines met so far and is the target row, so the n-th DATA-1
                ' line lands in row n-1 whatever lines sit between them.
                For i = 0 To UBound(DT_valeur)
                    Dim Texte As String = DT_valeur(i).Replace(vbLf, "")
                    If Texte.Contains("#DATA-1#") Then

                        DataGridView_correspondance.Item(0, k).Value = Texte.Replace(vbLf, "").Replace("#DATA-1#", "")
                        k += 1
                    End If

                Next
                ' k is reset so the DATA-2 run starts again at row 0.
                k = 0
                For i = 0 To UBound(DT_valeur)
                    Dim Texte As String = DT_valeur(i).Replace(vbLf, "")
                    If Texte.Contains("#DATA-2#") Then

                        DataGridView_correspondance.Item(1, k).Value = Texte.Replace(vbLf, "").Replace("#DATA-2#", "")
                        k += 1
                    End If

                Next
                k = 0
                For i = 0 To UBound(DT_valeur)
                    Dim Texte As String = DT_valeur(i).Replace(vbLf, "")
                    If Texte.Contains("#DATA-3#") Then

                        DataGridView_correspondance.Item(2, k).Value = Texte.Replace(vbLf, "").Replace("#DATA-3#", "")
                        k += 1
                    End If

                Next

            End If
        End If


        ' The first grid is rebuilt only after the block selections are restored. Synchronization
        ' runs again after the second import, so the pairing covers both grids.
        DataGridView_DWG1.Rows.Clear()
        Importation_cables(Form_Plugins_CAD_V2.DWG1, DataGridView_DWG1, CheckedListBox_liste_bloc_DWG1)
        Repérerer_deux_datagridivew_pour_synchronisation(DataGridView_DWG1, DataGridView_DWG2, STR_VAR_Name_Colonne_REPERE_DWG1, STR_VAR_Name_Colonne_REPERE_DWG2, Nothing, "Column_attributs_DWG1", "Column_attributs_DWG2")

        'Importation du plan 2 si les variables sont rempliés !
        If Not DWG_TEMP = Nothing Then
            DataGridView_DWG2.Rows.Clear()
            Importation_cables(DWG_TEMP, DataGridView_DWG2, CheckedListBox_liste_bloc_DWG2)
            Repérerer_deux_datagridivew_pour_synchronisation(DataGridView_DWG1, DataGridView_DWG2, STR_VAR_Name_Colonne_REPERE_DWG1, STR_VAR_Name_Colonne_REPERE_DWG2, Nothing, "Column_attributs_DWG1", "Column_attributs_DWG2")
        End If

        ' The column lists are refreshed from the rebuilt grids.
        Mise_a_jour_liste_colonne_LISTEBOX(ListBox_carnet_cables, DataGridView_DWG1)
        Mise_a_jour_liste_colonne_LISTEBOX(ListBox_vérification, DataGridView_DWG2)

        ' Str_save takes the loaded string, so the field matches this setup until Creer_save
        ' rebuilds it.
        Str_save = Str_valeur_save


    End Sub

    '###############################################################################################
    '                                            PLAY
    '###############################################################################################

    Private Function Str_Test_Erreur_plugin() As String
        ' An empty string means no configuration problem. Play treats any other text as an error
        ' message.
        Dim Texte As String = ""

        Return Texte
    End Function
    ''' <summary>
    ''' On a failed check, Play shows the message in red and returns False without opening the form.
    ''' Otherwise it sets True, imports the first drawing and synchronizes before the form appears.
    ''' </summary>
    Public Function Play() As Boolean

        'FICHIER DWG ACTUEL
        'Verifier si la configuration de démarrage est bonne
        Dim STR_TEXTE_ERREUR As String = Str_Test_Erreur_plugin()
        If STR_TEXTE_ERREUR = "" Then
            Play = True
        Else
            Play = False
            Form_Plugins_CAD_V2.Maj_texte_information_logiciel(STR_TEXTE_ERREUR, Form_Plugins_CAD_V2.Type_Couleur_texte.Rouge)
            Exit Function
        End If

        Importation_cables(Form_Plugins_CAD_V2.DWG1, DataGridView_DWG1, CheckedListBox_liste_bloc_DWG1)
        Repérerer_deux_datagridivew_pour_synchronisation(DataGridView_DWG1, DataGridView_DWG2, STR_VAR_Name_Colonne_REPERE_DWG1, STR_VAR_Name_Colonne_REPERE_DWG2, Nothing, "Column_attributs_DWG1", "Column_attributs_DWG2")

        ' ShowDialog is modal, so Play returns its True result only after the form is closed.
        ShowDialog()
    End Function

    '###############################################################################################
    '                                            EVENT
    '###############################################################################################

    Private Sub ToolStripButton_tailles_colonnes_Click(sender As Object, e As EventArgs) Handles ToolStripButton_tailles_colonnes.Click
        DataGridView_DWG1.AutoResizeColumns()
        DataGridView_DWG2.AutoResizeColumns()
    End Sub

    Private Sub ToolStripButton_save_Click(sender As Object, e As EventArgs) Handles ToolStripButton_save.Click
        ' Saving runs only when the first drawing is set.
        If Not Form_Plugins_CAD_V2.DWG1 = Nothing Then
            Form_Plugins_CAD_V2.Save_DWG(Form_Plugins_CAD_V2.DWG1, True)
        End If
    End Sub

    Private Sub ToolStripButton_BD1_UP_Click(sender As Object, e As EventArgs)
        ' A new Class_Outils is created on each click, and only DataGridView_DWG1 is handed to it.
        Dim Class_outils As New Class_Outils
        Class_outils.Datagridview_UP_Click(DataGridView_DWG1)
    End Sub

    Private Sub ToolStripButton_BD1_DOWN_Click(sender As Object, e As EventArgs)
        Dim Class_outils As New Class_Outils
        Class_outils.Datagridview_DOWN_Click(DataGridView_DWG1)
    End Sub

End Class
