Imports ClosedXML.Excel

''' <summary>
''' Échanges entre un tableau d'attributs (DataGridView) et un classeur Excel (.xlsx), écrit et lu avec ClosedXML :
''' exportation, importation et mise à jour d'un classeur existant. Les lignes se retrouvent par la colonne DRANERO-HANDLE.
''' </summary>
Public Class Class_DRANERO_Excel
    Implements IDisposable

    Private Const Str_colonne_handle As String = "DRANERO-HANDLE"
    Private Const Str_colonne_dwg As String = "DRANERO-DWG"

    '------------Exportation du Datagridview vers un nouveau classeur Excel (fichier choisi par l'utilisateur)------------
    ''' <summary>
    ''' Bool_visible_uniquement : True = seules les colonnes et lignes visibles sont exportées ; la colonne DRANERO-HANDLE
    ''' (cachée) est toujours exportée pour retrouver les lignes à l'importation.
    ''' </summary>
    Public Sub BD_DATAGRIDVIEW_EXPORT_excel(ByVal DataGridView_BD As DataGridView, ByVal Bool_visible_uniquement As Boolean)

        Form_Plugins_CAD_V2.SaveFileDialog_Excel_XLSX.InitialDirectory = Form_Plugins_CAD_V2.STR_InitialDIRECTION()
        If Form_Plugins_CAD_V2.SaveFileDialog_Excel_XLSX.ShowDialog() <> DialogResult.OK Then Exit Sub
        Dim Str_fichier As String = Form_Plugins_CAD_V2.SaveFileDialog_Excel_XLSX.FileName

        ' Colonnes exportées dans l'ordre d'affichage (les colonnes image sont ignorées)
        Dim colonnes As New List(Of DataGridViewColumn)
        For Each col As DataGridViewColumn In DataGridView_BD.Columns.Cast(Of DataGridViewColumn)().OrderBy(Function(c) c.DisplayIndex)
            If TypeOf col Is DataGridViewImageColumn Then Continue For
            If col.Visible OrElse Not Bool_visible_uniquement OrElse col.Name = Str_colonne_handle Then colonnes.Add(col)
        Next

        Using wb As New XLWorkbook()
            Dim ws = wb.Worksheets.Add("DRANERO")
            For c = 0 To colonnes.Count - 1
                ws.Cell(1, c + 1).SetValue(Of String)(colonnes(c).Name)
                ws.Cell(1, c + 1).Style.Font.Bold = True
            Next

            Dim ligne As Integer = 1
            For Each row As DataGridViewRow In DataGridView_BD.Rows
                If row.IsNewRow Then Continue For
                If Bool_visible_uniquement AndAlso Not row.Visible Then Continue For
                ligne += 1
                For c = 0 To colonnes.Count - 1
                    ' Les valeurs restent du texte (ex. "001" ne devient pas 1)
                    ws.Cell(ligne, c + 1).SetValue(Of String)(Convert.ToString(row.Cells(colonnes(c).Index).Value))
                Next
            Next

            wb.SaveAs(Str_fichier)
        End Using

        Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Fichier Excel créé : ") & Str_fichier, Form_Plugins_CAD_V2.Type_Couleur_texte.Vert)
    End Sub

    '------------Importation d'un classeur Excel dans le Datagridview (ligne retrouvée par DRANERO-HANDLE)------------
    ''' <summary>
    ''' Chaque valeur du classeur est écrite dans la ligne du Datagridview qui a le même DRANERO-HANDLE ; le CellValueChanged
    ''' du Datagridview écrit alors la valeur dans le DWG, comme une saisie. Les colonnes DRANERO-* ne sont pas importées.
    ''' Bool_visible_uniquement : True = seules les colonnes et lignes visibles du Datagridview sont modifiées.
    ''' </summary>
    Public Sub BD_DATAGRIDVIEW_IMPORT_excel(ByVal DataGridView_BD As DataGridView, ByVal Bool_visible_uniquement As Boolean)

        Form_Plugins_CAD_V2.OpenFileDialog_Excel_XLSX.InitialDirectory = Form_Plugins_CAD_V2.STR_InitialDIRECTION()
        If Form_Plugins_CAD_V2.OpenFileDialog_Excel_XLSX.ShowDialog() <> DialogResult.OK Then Exit Sub
        Dim Str_fichier As String = Form_Plugins_CAD_V2.OpenFileDialog_Excel_XLSX.FileName

        Dim int_modif As Integer = 0
        Dim bool_handle_trouve As Boolean = False

        Using wb As New XLWorkbook(Str_fichier)
            For Each ws In wb.Worksheets
                Dim entetes = Entetes_feuille(ws)
                If Not entetes.ContainsKey(Str_colonne_handle) Then Continue For
                bool_handle_trouve = True

                Dim bool_dwg = entetes.ContainsKey(Str_colonne_dwg) AndAlso DataGridView_BD.Columns.Contains(Str_colonne_dwg)
                Dim lignes_grille = Index_lignes_par_handle(DataGridView_BD, bool_dwg)
                Dim derniere = ws.LastRowUsed().RowNumber()

                For int_ligne = 2 To derniere
                    Dim cle = Cle_ligne_excel(ws, int_ligne, entetes, bool_dwg)
                    If Not lignes_grille.ContainsKey(cle) Then Continue For

                    For Each index_ligne In lignes_grille(cle)
                        If Bool_visible_uniquement AndAlso Not DataGridView_BD.Rows(index_ligne).Visible Then Continue For
                        For Each kv In entetes
                            If kv.Key.StartsWith("DRANERO-", StringComparison.OrdinalIgnoreCase) Then Continue For
                            If Not DataGridView_BD.Columns.Contains(kv.Key) Then Continue For
                            If Bool_visible_uniquement AndAlso Not DataGridView_BD.Columns(kv.Key).Visible Then Continue For

                            Dim Str_valeur As String = ws.Cell(int_ligne, kv.Value).GetString()
                            ' Seules les valeurs différentes sont écrites (chaque écriture met à jour le DWG)
                            If Convert.ToString(DataGridView_BD(kv.Key, index_ligne).Value) <> Str_valeur Then
                                DataGridView_BD(kv.Key, index_ligne).Value = Str_valeur
                                int_modif += 1
                            End If
                        Next
                    Next
                Next
            Next
        End Using

        If Not bool_handle_trouve Then
            Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Colonne DRANERO-HANDLE introuvable dans le fichier Excel : ") & Str_fichier, Form_Plugins_CAD_V2.Type_Couleur_texte.Rouge)
            Exit Sub
        End If
        Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Valeurs importées depuis Excel : ") & int_modif, Form_Plugins_CAD_V2.Type_Couleur_texte.Vert)
    End Sub

    '------------Mise à jour d'un classeur Excel existant avec les valeurs des attributs du Datagridview------------
    ''' <summary>
    ''' Écrit les valeurs du Datagridview dans les cellules du classeur dont la ligne a le même DRANERO-HANDLE et la colonne
    ''' le même nom d'attribut. Les autres cellules (mise en forme, formules, autres feuilles) ne sont pas touchées.
    ''' Un classeur sans colonne DRANERO-HANDLE n'est pas modifié.
    ''' </summary>
    Public Sub MAJ_Attribut_dans_excel(ByVal DataGridView_BD As DataGridView, ByVal Str_fichier As String)

        Dim int_modif As Integer = 0
        Dim bool_handle_trouve As Boolean = False

        Using wb As New XLWorkbook(Str_fichier)
            For Each ws In wb.Worksheets
                Dim entetes = Entetes_feuille(ws)
                If Not entetes.ContainsKey(Str_colonne_handle) Then Continue For
                bool_handle_trouve = True

                Dim bool_dwg = entetes.ContainsKey(Str_colonne_dwg) AndAlso DataGridView_BD.Columns.Contains(Str_colonne_dwg)
                Dim lignes_grille = Index_lignes_par_handle(DataGridView_BD, bool_dwg)
                Dim derniere = ws.LastRowUsed().RowNumber()

                For int_ligne = 2 To derniere
                    Dim cle = Cle_ligne_excel(ws, int_ligne, entetes, bool_dwg)
                    If Not lignes_grille.ContainsKey(cle) Then Continue For
                    Dim index_ligne = lignes_grille(cle)(0)

                    For Each kv In entetes
                        If kv.Key.StartsWith("DRANERO-", StringComparison.OrdinalIgnoreCase) Then Continue For
                        If Not DataGridView_BD.Columns.Contains(kv.Key) Then Continue For
                        If TypeOf DataGridView_BD.Columns(kv.Key) Is DataGridViewImageColumn Then Continue For

                        Dim Str_valeur As String = Convert.ToString(DataGridView_BD(kv.Key, index_ligne).Value)
                        If ws.Cell(int_ligne, kv.Value).GetString() <> Str_valeur Then
                            ws.Cell(int_ligne, kv.Value).SetValue(Of String)(Str_valeur)
                            int_modif += 1
                        End If
                    Next
                Next
            Next

            If bool_handle_trouve Then wb.Save()
        End Using

        If Not bool_handle_trouve Then
            Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Colonne DRANERO-HANDLE introuvable dans le fichier Excel : ") & Str_fichier, Form_Plugins_CAD_V2.Type_Couleur_texte.Rouge)
            Exit Sub
        End If
        Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Valeurs mises à jour dans Excel : ") & int_modif, Form_Plugins_CAD_V2.Type_Couleur_texte.Vert)
    End Sub

    ' Nom de colonne (ligne 1, sans espaces autour) -> numéro de colonne Excel
    Private Function Entetes_feuille(ws As IXLWorksheet) As Dictionary(Of String, Integer)
        Dim entetes As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
        Dim ligne_entete = ws.FirstRowUsed()
        If ligne_entete Is Nothing OrElse ligne_entete.RowNumber() <> 1 Then Return entetes
        For Each cell In ws.Row(1).CellsUsed()
            Dim nom = cell.GetString().Trim()
            If nom <> "" AndAlso Not entetes.ContainsKey(nom) Then entetes.Add(nom, cell.Address.ColumnNumber)
        Next
        Return entetes
    End Function

    ' Clé d'une ligne : le handle, et le nom du DWG quand le classeur et le Datagridview ont la colonne DRANERO-DWG
    ' (exportation de tous les DWG de la liste : un même handle peut exister dans plusieurs DWG)
    Private Function Index_lignes_par_handle(DataGridView_BD As DataGridView, bool_dwg As Boolean) As Dictionary(Of String, List(Of Integer))
        Dim index As New Dictionary(Of String, List(Of Integer))(StringComparer.OrdinalIgnoreCase)
        If Not DataGridView_BD.Columns.Contains(Str_colonne_handle) Then Return index
        For Each row As DataGridViewRow In DataGridView_BD.Rows
            If row.IsNewRow Then Continue For
            Dim cle = Convert.ToString(row.Cells(Str_colonne_handle).Value).Trim()
            If cle = "" Then Continue For
            If bool_dwg Then cle &= "|" & Convert.ToString(row.Cells(Str_colonne_dwg).Value).Trim()
            If Not index.ContainsKey(cle) Then index.Add(cle, New List(Of Integer))
            index(cle).Add(row.Index)
        Next
        Return index
    End Function

    Private Function Cle_ligne_excel(ws As IXLWorksheet, int_ligne As Integer, entetes As Dictionary(Of String, Integer), bool_dwg As Boolean) As String
        Dim cle = ws.Cell(int_ligne, entetes(Str_colonne_handle)).GetString().Trim()
        If bool_dwg Then cle &= "|" & ws.Cell(int_ligne, entetes(Str_colonne_dwg)).GetString().Trim()
        Return cle
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub

End Class
