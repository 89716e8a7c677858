' Saves and restores settings for a folder form as text files in the plugin folder. Each file has
' a version header on its first line, then KEY=value lines, and line breaks inside a value are
' written as the two characters backslash-n. One save/load pair handles a percentage, a block list
' and a grid of variable-to-attribute mappings. A second save/load pair and an export/import pair
' handle only a block list under another header. The remaining helpers merge a value into a grid
' cell, colour tree nodes named in the grid, and write saved values into the form's string fields
' by reflection after a drawing check.
Imports System.Text

Public Class Class_Parametre_outils_Dossier
    ''' <summary>
    ''' The loaders compare the header with an exact ordinal match, so changing this text makes
    ''' files already written unreadable.
    ''' </summary>
    Private Const CFG_VERSION_DOSSIER_DWG As String = "DOSSIER-PARAMETRE-V0.1"
    Private Const CFG_FILENAME_DOSSIER_DWG As String = "PARAMETRE-DOSSIER.INIPLS"

    ''' <summary>
    ''' Throws when the plugin folder is not set, and creates the folder if it is missing so that
    ''' the later write does not fail.
    ''' </summary>
    Private Function GetConfigPath() As String
        Dim folder = Form_Plugins_CAD_V2.Str_mon_dossier_plugins
        If String.IsNullOrWhiteSpace(folder) Then
            Throw New InvalidOperationException(Lang.R("Le dossier du plugin n'est pas défini."))
        End If
        If Not IO.Directory.Exists(folder) Then IO.Directory.CreateDirectory(folder)
        Return IO.Path.Combine(folder, CFG_FILENAME_DOSSIER_DWG)
    End Function

    ''' <summary>
    ''' Rewrites the whole file in this order: the header, then PERCENT, then an optional
    ''' LISTE_BLOC, then one name=value line for each named grid row.
    ''' </summary>
    Public Sub Sauvegarder_Parametres_Dossier_DWG(dgv As DataGridView, NumericUpDown_Option_pourcentage As NumericUpDown, My_RichTextBox As RichTextBox)

        Dim filePath = GetConfigPath()
        Dim lines As New List(Of String)

        lines.Add(CFG_VERSION_DOSSIER_DWG)

        ' Convert.ToInt32 on a Decimal rounds half to even, so a value of 12.5 is stored as 12.
        lines.Add("PERCENT=" & Convert.ToInt32(NumericUpDown_Option_pourcentage.Value).ToString())

        Dim sList As String = If(My_RichTextBox.Text, "").Trim()
        If sList <> "" Then
            ' CrLf must be replaced first; otherwise one Windows break would become two markers.
            ' For example, "A" CrLf "B" becomes A\nB.
            sList = sList.Replace(vbCrLf, "\n").Replace(vbCr, "\n").Replace(vbLf, "\n")
            lines.Add("LISTE_BLOC=" & sList)
        End If

        ' If either column is missing, no mapping lines are written, and the file holds only the
        ' header and the settings.
        If dgv.Columns.Contains("Column_Correspondance_Variables") AndAlso
           dgv.Columns.Contains("Column_Vos_attributs") Then

            Dim idxVar As Integer = dgv.Columns("Column_Correspondance_Variables").Index
            Dim idxVal As Integer = dgv.Columns("Column_Vos_attributs").Index

            For Each row As DataGridViewRow In dgv.Rows

                If row.IsNewRow Then
                    Continue For
                End If

                Dim varName As String = If(row.Cells(idxVar).Value, "").ToString().Trim()
                Dim varValue As String = If(row.Cells(idxVal).Value, "").ToString().Trim()

                ' Rows with no name are dropped. An empty value is still written, as "name=".
                If varName = "" Then
                    Continue For
                End If

                varValue = varValue.Replace(vbCrLf, "\n").Replace(vbCr, "\n").Replace(vbLf, "\n")

                lines.Add($"{varName}={varValue}")
            Next

        End If

        ' Encoding.UTF8 writes a byte-order mark, and ReadAllLines with UTF-8 strips it, so the
        ' header still matches on load.
        IO.File.WriteAllLines(filePath, lines, Encoding.UTF8)

        MsgBox(Lang.R("Enregistrement réussi"))

    End Sub


    ''' <summary>
    ''' Returns False without touching any control when the file is missing, empty or has the wrong
    ''' header. Otherwise it applies the values and returns True.
    ''' </summary>
    Public Function Charger_Parametres_Dossier_DWG(dgv As DataGridView, NumericUpDown_Option_pourcentage As NumericUpDown, My_RichTextBox As RichTextBox) As Boolean

        Dim filePath = GetConfigPath()

        If Not IO.File.Exists(filePath) Then
            Return False
        End If

        Dim allLines() As String = IO.File.ReadAllLines(filePath, Encoding.UTF8)
        If allLines.Length = 0 Then Return False

        If Not String.Equals(allLines(0).Trim(), CFG_VERSION_DOSSIER_DWG, StringComparison.Ordinal) Then
            Return False
        End If

        ' The control's current value is the default, so a file without a PERCENT line keeps it. A
        ' PERCENT value that cannot be parsed makes TryParse set this to 0, which is later clamped
        ' to Minimum.
        Dim loadedPercent As Integer = Convert.ToInt32(NumericUpDown_Option_pourcentage.Value)
        ' If the file has no LISTE_BLOC line, the text box is cleared rather than left as it was.
        Dim loadedListBloc As String = ""

        For i As Integer = 1 To allLines.Length - 1
            Dim line As String = allLines(i).Trim()

            If line.StartsWith("PERCENT=", StringComparison.OrdinalIgnoreCase) Then
                Int32.TryParse(line.Substring("PERCENT=".Length), loadedPercent)

            ElseIf line.StartsWith("OPTION_X=", StringComparison.OrdinalIgnoreCase) Then
                Continue For

            ElseIf line.StartsWith("LISTE_BLOC=", StringComparison.OrdinalIgnoreCase) Then
                loadedListBloc = line.Substring("LISTE_BLOC=".Length).Replace("\n", vbCrLf)

            Else
                ' Any other line is treated as a grid mapping. Only the first existing row whose
                ' name matches, ignoring case, gets the value. Names not in the grid are dropped,
                ' and no rows are added.
                If line.Contains("=") Then
                    ' The split limit of 2 keeps later equals signs in the value: "A=x=y" gives
                    ' the name A and the value "x=y".
                    Dim parts() As String = line.Split(New Char() {"="c}, 2)
                    If parts.Length = 2 Then
                        Dim varName As String = parts(0).Trim()
                        Dim varValue As String = parts(1).Replace("\n", vbCrLf)

                        If dgv.Columns.Contains("Column_Correspondance_Variables") AndAlso
                           dgv.Columns.Contains("Column_Vos_attributs") Then
                            Dim idxVar As Integer = dgv.Columns("Column_Correspondance_Variables").Index
                            Dim idxVal As Integer = dgv.Columns("Column_Vos_attributs").Index

                            For Each row As DataGridViewRow In dgv.Rows
                                If Not row.IsNewRow Then
                                    Dim gridVarName As String = If(row.Cells(idxVar).Value, "").ToString().Trim()
                                    If String.Equals(gridVarName, varName, StringComparison.OrdinalIgnoreCase) Then
                                        row.Cells(idxVal).Value = varValue
                                        Exit For
                                    End If
                                End If
                            Next
                        End If
                    End If
                End If
            End If
        Next

        ' Clamping stops the NumericUpDown setter from throwing ArgumentOutOfRangeException. For
        ' example, a stored 150 with a Maximum of 100 becomes 100.
        NumericUpDown_Option_pourcentage.Value = Math.Max(NumericUpDown_Option_pourcentage.Minimum, Math.Min(NumericUpDown_Option_pourcentage.Maximum, CType(loadedPercent, Decimal)))
        My_RichTextBox.Text = loadedListBloc

        Return True
    End Function

    ''' <summary>
    ''' Adds the value as a new line in the cell unless a line there already equals it, ignoring
    ''' case and surrounding spaces. A blank value does nothing.
    ''' </summary>
    Public Sub AppendUniqueValueToCell(dgv As DataGridView, rowIndex As Integer, colIndex As Integer, valueToAdd As String)
        Dim val = valueToAdd.Trim()
        If val = "" Then Exit Sub

        Dim cell = dgv.Rows(rowIndex).Cells(colIndex)
        Dim existingVal As String = ""

        If cell.Value IsNot Nothing Then
            existingVal = CStr(cell.Value)
        End If

        Dim isAlreadyPresent As Boolean = False

        If existingVal <> "" Then

            ' Each CR becomes LF, so a CrLf becomes two LFs. RemoveEmptyEntries then drops the
            ' empty piece between them.
            Dim normalized = existingVal.Replace(vbCr, vbLf)
            Dim linesArray = normalized.Split(New Char() {ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            For Each ln In linesArray
                If String.Equals(ln.Trim(), val, StringComparison.OrdinalIgnoreCase) Then
                    isAlreadyPresent = True
                    Exit For
                End If
            Next
        End If

        If Not isAlreadyPresent Then
            If existingVal = "" Then

                cell.Value = val
            Else

                ' For example, with "A" CrLf "B" in the cell, adding "c" gives A, B, c on separate
                ' lines, while adding "b" leaves the cell unchanged.
                cell.Value = existingVal.TrimEnd() & vbCrLf & val
            End If
        End If
    End Sub


    ''' <summary>
    ''' Resets the colours, then paints red every node whose text matches any attribute line in the
    ''' grid. The reset covers only root nodes and their direct children.
    ''' </summary>
    Public Sub Colorier_TreeView_Depuis_DataGrid(myTree As TreeView, dgvCartouches As DataGridView)

        For Each nodeP As TreeNode In myTree.Nodes
            nodeP.ForeColor = Color.Black
            For Each nodeC As TreeNode In nodeP.Nodes
                nodeC.ForeColor = Color.Black
            Next
        Next

        For Each row As DataGridViewRow In dgvCartouches.Rows
            Dim allAttributs = If(row.Cells("Column_Vos_attributs").Value, "").ToString().Trim()

            If String.IsNullOrEmpty(allAttributs) Then
                Continue For
            End If

            ' The split is on CrLf only, which matches the separator that AppendUniqueValueToCell
            ' and the loaders write.
            Dim linesAttributes() = allAttributs.Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries)

            For Each attrib In linesAttributes
                attrib = attrib.Trim()

                ColorizeNodeAndChildren(myTree, attrib, Color.Red)

            Next
        Next

    End Sub

    ''' <summary>
    ''' Searches the whole tree and colours each node whose text matches, ignoring case, together
    ''' with its whole subtree. The search also goes on into a matched node's children.
    ''' </summary>
    Private Sub ColorizeNodeAndChildren(tree As TreeView, str_attributs As String, nodeColor As Color)

        ' Each lambda is declared as Nothing first so that its body can call itself recursively.
        Dim recursiveFunction As Action(Of TreeNode) = Nothing
        recursiveFunction = Sub(n As TreeNode)
                                n.ForeColor = nodeColor
                                For Each child As TreeNode In n.Nodes
                                    recursiveFunction(child)
                                Next
                            End Sub

        Dim findNodeByText As Action(Of TreeNodeCollection) = Nothing
        findNodeByText = Sub(nodes As TreeNodeCollection)
                             For Each n As TreeNode In nodes
                                 If n.Text.Equals(str_attributs, StringComparison.OrdinalIgnoreCase) Then
                                     recursiveFunction(n)
                                 End If
                                 findNodeByText(n.Nodes)
                             Next
                         End Sub

        findNodeByText(tree.Nodes)

    End Sub

    ''' <summary>
    ''' The saved settings are applied only when the drawing has no matching attribute blocks. Model
    ''' space is searched first, and paper space only if model space gives no rows. A hit in either
    ''' space locks the form's block list and grid and stops here.
    ''' </summary>
    Public Sub Charger_Parametres_Utilisateur_FromFile_DOSSIER_DWG(ByRef My_Form_Dossier As Form_Dossier)

        Dim b_AnalysisFailed As Boolean = False
        Using My_DRANERO_Teigha As New Class_DRANERO_Teigha()
            My_DRANERO_Teigha.Importer_Datagrdiview_ATTRIBUT_ESPACE_MODEL_avec_filtre(
                Form_Plugins_CAD_V2.DataGridView_DWG_BD2,
                Form_Plugins_CAD_V2.DWG1,
                My_Form_Dossier.Str_Liste_Bloc_DWG_PDG_et_Folio,
                "DWG 1",
                 False
                 )

            If Form_Plugins_CAD_V2.DataGridView_DWG_BD2.RowCount = 0 Then
                My_DRANERO_Teigha.Importer_Datagrdiview_ATTRIBUT_ESPACE_PAPIER_AVEC_FILTRE(
                    Form_Plugins_CAD_V2.DataGridView_DWG_BD2,
                    Form_Plugins_CAD_V2.DWG1,
                    My_Form_Dossier.Str_Liste_Bloc_DWG_PDG_et_Folio,
                    "DWG 1"
                    )

                If Form_Plugins_CAD_V2.DataGridView_DWG_BD2.RowCount > 0 Then
                    b_AnalysisFailed = True
                End If
            Else
                b_AnalysisFailed = True
            End If
        End Using


        If b_AnalysisFailed Then

            My_Form_Dossier.RichTextBox_Liste_bloc.Enabled = False
            My_Form_Dossier.DataGridView_mes_cartouches.ReadOnly = True
            Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Bloc DRANERO modéle trouver paramétre utilisateur désactivé"), Form_Plugins_CAD_V2.Type_Couleur_texte.Rouge)
            Return
        End If

        ' The form's variables are reset before anything is merged or read from the file.
        My_Form_Dossier.Reset_variables()

        Dim filePath = GetConfigPath()

        If Not IO.File.Exists(filePath) Then
            Return
        End If

        ' Merges the text box lines into the backslash-separated block list without
        ' case-insensitive duplicates. For example, "A\B" with the lines "b" and "C" becomes
        ' "A\B\C".
        Dim nameSet As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)

        If Not String.IsNullOrEmpty(My_Form_Dossier.Str_Liste_Bloc_DWG_PDG_et_Folio) Then
            For Each part In My_Form_Dossier.Str_Liste_Bloc_DWG_PDG_et_Folio.Split("\"c)
                If Not String.IsNullOrWhiteSpace(part) Then nameSet.Add(part.Trim())
            Next
        End If

        For Each ln In My_Form_Dossier.RichTextBox_Liste_bloc.Lines
            Dim nameTrim = ln.Trim()
            If nameTrim.Length > 0 AndAlso nameSet.Add(nameTrim) Then
                If String.IsNullOrEmpty(My_Form_Dossier.Str_Liste_Bloc_DWG_PDG_et_Folio) Then
                    My_Form_Dossier.Str_Liste_Bloc_DWG_PDG_et_Folio = nameTrim
                Else
                    My_Form_Dossier.Str_Liste_Bloc_DWG_PDG_et_Folio &= "\" & nameTrim
                End If
            End If
        Next

        ' The header line is skipped because it has no "=". PERCENT and LISTE_BLOC lines go
        ' through the same path and only take effect if the form has a field with that exact name.
        Dim allLines() As String = IO.File.ReadAllLines(filePath)

        For Each lineBrut In allLines
            Dim lineTrim = If(lineBrut, "").Trim()


            If lineTrim.Length = 0 OrElse lineTrim.IndexOf("="c) = -1 Then Continue For

            Dim eqIndex As Integer = lineTrim.IndexOf("="c)
            Dim printVarName As String = lineTrim.Substring(0, eqIndex).Trim()

            Dim printVarValueStr As String = lineTrim.Substring(eqIndex + 1).Trim()

            If printVarValueStr.Length = 0 Then Continue For

            Dim printVarValueTrim As String = If(printVarValueStr, "").Trim()
            Dim array_value() As String
            ' A stored "X\nY" becomes two items, X and Y, and empty pieces are dropped.
            If printVarValueTrim.Contains("\n") Then
                array_value = printVarValueTrim.Split(New String() {"\n"}, StringSplitOptions.RemoveEmptyEntries)
            Else
                array_value = New String() {printVarValueTrim}
            End If

            ' The field is looked up by the exact key text, among public and non-public instance
            ' fields. Only String fields are written.
            Dim field_GET As Reflection.FieldInfo = My_Form_Dossier.GetType().GetField(printVarName, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic)
            If field_GET IsNot Nothing AndAlso field_GET.FieldType Is GetType(String) Then

                Dim str_field_value As String = CStr(If(field_GET.GetValue(My_Form_Dossier), ""))
                Dim arr_field As String() = str_field_value.Split(New Char() {"\"c}, StringSplitOptions.RemoveEmptyEntries)


                Dim nameSet_Fields As New HashSet(Of String)(arr_field.Select(Function(s) s.Trim()), StringComparer.OrdinalIgnoreCase)

                ' Clearing the set means the field's old content is replaced, not merged.
                ' Duplicate saved items collapse case-insensitively, so "x\ny\nX" gives two
                ' entries joined with a backslash.
                nameSet_Fields.Clear()

                For Each name In array_value

                    Dim nameTrim = (name).Trim()
                    If nameTrim = "" Then Continue For

                    nameSet_Fields.Add(nameTrim)
                Next

                field_GET.SetValue(My_Form_Dossier, String.Join("\", nameSet_Fields))
            End If

        Next

    End Sub

    ''' <summary>
    ''' This second configuration has its own header and file name and is separate from the one
    ''' above.
    ''' </summary>
    Private Const CFG_VERSION_25904 As String = "ZENTALOR-PARAMETRE-V0.1"
    Private Const CFG_FILENAME_25904 As String = "ZENTALOR-DOSSIER.INIPLS"

    Private Function GetConfigPath_25904() As String
        Dim folder = Form_Plugins_CAD_V2.Str_mon_dossier_plugins
        If String.IsNullOrWhiteSpace(folder) Then
            Throw New InvalidOperationException(Lang.R("Le dossier du plugin n'est pas défini."))
        End If
        If Not IO.Directory.Exists(folder) Then IO.Directory.CreateDirectory(folder)
        Return IO.Path.Combine(folder, CFG_FILENAME_25904)
    End Function

    ''' <summary>
    ''' Round trip: "A" CrLf "B" is encoded as A\nB and decoded back to "A" CrLf "B". A lone CR or
    ''' LF also comes back as CrLf.
    ''' </summary>
    Private Function EncodeMultiline(text As String) As String
        If String.IsNullOrEmpty(text) Then Return ""
        Return text.Replace(vbCrLf, "\n").Replace(vbCr, "\n").Replace(vbLf, "\n")
    End Function

    Private Function DecodeMultiline(text As String) As String
        If String.IsNullOrEmpty(text) Then Return ""
        Return text.Replace("\n", vbCrLf)
    End Function

    ''' <summary>
    ''' Writes the new content to a .tmp file first, then swaps it in. File.Replace keeps the
    ''' previous file as .bak, and its last argument tells it to ignore metadata errors.
    ''' </summary>
    Public Sub Sauvegarder_Parametres_25904(RichTextBox_les_blocs As RichTextBox)

        Dim filePath = GetConfigPath_25904()
        Dim lines As New List(Of String)

        lines.Add(CFG_VERSION_25904)

        Dim str_les_blocs As String = EncodeMultiline(RichTextBox_les_blocs.Text)
        If str_les_blocs <> "" Then
            lines.Add("LISTE_BLOCS=" & str_les_blocs)
        End If

        Dim sTmp As String = filePath & ".tmp"
        Dim sBak As String = filePath & ".bak"

        Try
            ' Passing True to UTF8Encoding makes it write a byte-order mark.
            IO.File.WriteAllLines(sTmp, lines, New UTF8Encoding(True))

            If IO.File.Exists(filePath) Then
                IO.File.Replace(sTmp, filePath, sBak, True)
            Else
                IO.File.Move(sTmp, filePath)
            End If

        Finally

            ' Removes a leftover temporary file if the replace or move failed. Any error during
            ' the delete is ignored so that it cannot hide the original exception.
            If IO.File.Exists(sTmp) Then
                Try : IO.File.Delete(sTmp) : Catch : End Try
            End If

        End Try

    End Sub

    Public Function Charger_Parametres_25904(RichTextBox_les_blocs As RichTextBox) As Boolean

        Dim filePath = GetConfigPath_25904()

        If Not IO.File.Exists(filePath) Then
            Return False
        End If

        Dim allLines() As String = IO.File.ReadAllLines(filePath, Encoding.UTF8)

        If allLines.Length = 0 Then Return False


        ' The header is not trimmed here, unlike the other loaders, so a trailing space on the
        ' first line makes this return False.
        If Not String.Equals(allLines(0), CFG_VERSION_25904, StringComparison.Ordinal) Then
            Return False
        End If

        Dim str_les_blocs As String = ""


        For i As Integer = 1 To allLines.Length - 1
            Dim line As String = allLines(i)


            ' Lines are not trimmed, so a leading space prevents a match. If there are several
            ' LISTE_BLOCS lines, the last one wins.
            If line.StartsWith("LISTE_BLOCS=", StringComparison.OrdinalIgnoreCase) Then

                str_les_blocs = DecodeMultiline(line.Substring("LISTE_BLOCS=".Length))

            End If

        Next

        ' The text box is cleared when the file has no LISTE_BLOCS line.
        RichTextBox_les_blocs.Text = str_les_blocs

        Return True

    End Function

    ''' <summary>
    ''' Writes the same format as Sauvegarder_Parametres_25904 to a path the caller chooses. The
    ''' text is trimmed first, and the file is overwritten directly with no temporary file.
    ''' </summary>
    Public Sub Exporter_Tenants_Blocs(
        filePath As String,
        RichTextBox_les_blocs As RichTextBox
    )

        Dim lines As New List(Of String)

        lines.Add(CFG_VERSION_25904)

        Dim lst As String = EncodeMultiline(RichTextBox_les_blocs.Text.Trim())
        If lst <> "" Then lines.Add("LISTE_BLOCS=" & lst)

        IO.File.WriteAllLines(filePath, lines, Encoding.UTF8)

    End Sub

    ''' <summary>
    ''' Returns quietly when the file is missing or empty. A wrong header throws
    ''' InvalidDataException instead of returning False as the loader does.
    ''' </summary>
    Public Sub Importer_Tenants_Blocs(
        filePath As String,
        RichTextBox_les_blocs As RichTextBox
    )

        If Not IO.File.Exists(filePath) Then Return

        Dim allLines() As String = IO.File.ReadAllLines(filePath, Encoding.UTF8)
        If allLines.Length = 0 Then Return

        If Not String.Equals(allLines(0).Trim(), CFG_VERSION_25904, StringComparison.Ordinal) Then
            Throw New IO.InvalidDataException(Lang.R("En-tête du fichier invalide, attendu : ") & CFG_VERSION_25904)
        End If

        Dim my_tenant As String = ""
        Dim listBloc As String = ""

        For i As Integer = 1 To allLines.Length - 1
            Dim ln = allLines(i).Trim()

            If ln.StartsWith("LISTE_BLOCS=", StringComparison.OrdinalIgnoreCase) Then
                listBloc = DecodeMultiline(ln.Substring("LISTE_BLOCS=".Length))
            End If
        Next

        ' When the file has no LISTE_BLOCS line, the text box is cleared.
        RichTextBox_les_blocs.Text = listBloc

    End Sub

End Class
