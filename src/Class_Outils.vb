Imports System.IO
Imports System.Windows.Forms

''' <summary>
''' Outils communs aux DataGridView des fenêtres Form_25904, Form_Comparaison et Form_Dossier :
''' copier / coller / couper de cellules, suppression de lignes, déplacement de ligne, présence
''' d'une colonne et test de verrouillage d'un fichier.
''' </summary>
Public Class Class_Outils
    Implements IDisposable

    ''' <summary>
    ''' True si le DataGridView contient une colonne de ce nom. Un nom vide ou Nothing donne False.
    ''' </summary>
    Public Function Verifier_si_colonne_present_dans_le_datagridview(ByVal MyDataGridView As DataGridView, ByVal Str_colonne As String) As Boolean
        If MyDataGridView Is Nothing OrElse String.IsNullOrEmpty(Str_colonne) Then Return False
        Return MyDataGridView.Columns.Contains(Str_colonne)
    End Function

    ' Colonnes visibles dans l'ordre d'affichage
    Private Function Colonnes_visibles(ByVal MyDataGridView As DataGridView) As List(Of DataGridViewColumn)
        Return MyDataGridView.Columns.Cast(Of DataGridViewColumn)().Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).ToList()
    End Function

    ''' <summary>
    ''' Copie les cellules sélectionnées : nbre_de_copie reçoit le nombre de cellules copiées et
    ''' liste_copier un tableau (lignes, colonnes) des valeurs, dans l'ordre des lignes et des
    ''' colonnes affichées. Le texte est aussi mis dans le presse-papiers (tabulations / retours).
    ''' </summary>
    Public Sub Copier_Datagridview(ByVal MyDataGridView As DataGridView, ByRef nbre_de_copie As Integer, ByRef liste_copier As Object)
        Dim cellules = MyDataGridView.SelectedCells.Cast(Of DataGridViewCell)().Where(Function(c) c.OwningColumn.Visible).ToList()
        nbre_de_copie = cellules.Count
        If cellules.Count = 0 Then
            liste_copier = Nothing
            Exit Sub
        End If

        Dim lignes = cellules.Select(Function(c) c.RowIndex).Distinct().OrderBy(Function(r) r).ToList()
        Dim colonnes = cellules.Select(Function(c) c.OwningColumn).Distinct().OrderBy(Function(c) c.DisplayIndex).ToList()
        Dim valeurs(lignes.Count - 1, colonnes.Count - 1) As Object
        For Each c In cellules
            valeurs(lignes.IndexOf(c.RowIndex), colonnes.IndexOf(c.OwningColumn)) = c.Value
        Next
        liste_copier = valeurs

        ' Copie vers le presse-papiers
        Dim sb As New System.Text.StringBuilder
        For i = 0 To lignes.Count - 1
            For j = 0 To colonnes.Count - 1
                If j > 0 Then sb.Append(vbTab)
                sb.Append(If(valeurs(i, j) Is Nothing, "", valeurs(i, j).ToString))
            Next
            If i < lignes.Count - 1 Then sb.Append(vbCrLf)
        Next
        Try
            Clipboard.SetText(If(sb.Length = 0, " ", sb.ToString))
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Colle ce que Copier_Datagridview a copié. Une seule valeur copiée est collée dans toutes
    ''' les cellules sélectionnées ; un bloc de cellules est collé à partir de la première cellule
    ''' sélectionnée (lignes et colonnes visibles). Les cellules en lecture seule ne sont pas
    ''' modifiées. Avant chaque écriture, Str_ancienne_valeur reçoit la valeur de la cellule, pour
    ''' que le CellValueChanged de la fenêtre connaisse l'ancienne valeur.
    ''' </summary>
    Public Sub Coller_Datagridview(ByVal MyDataGridView As DataGridView, ByRef nbre_de_copie As Integer, ByRef liste_copier As Object, Optional ByRef Str_ancienne_valeur As String = Nothing)
        If nbre_de_copie = 0 OrElse liste_copier Is Nothing Then Exit Sub
        Dim valeurs As Object(,) = liste_copier

        If nbre_de_copie = 1 Then
            For Each c As DataGridViewCell In MyDataGridView.SelectedCells.Cast(Of DataGridViewCell)().ToList()
                If c.ReadOnly OrElse Not c.OwningColumn.Visible Then Continue For
                Str_ancienne_valeur = If(c.Value Is Nothing, Nothing, c.Value.ToString)
                c.Value = valeurs(0, 0)
            Next
            Exit Sub
        End If

        ' Point de départ : la cellule sélectionnée la plus en haut à gauche
        Dim selection = MyDataGridView.SelectedCells.Cast(Of DataGridViewCell)().Where(Function(c) c.OwningColumn.Visible).ToList()
        If selection.Count = 0 Then Exit Sub
        Dim Int_ligne As Integer = selection.Min(Function(c) c.RowIndex)
        Dim Int_display As Integer = selection.Min(Function(c) c.OwningColumn.DisplayIndex)
        Dim colonnes = Colonnes_visibles(MyDataGridView).Where(Function(c) c.DisplayIndex >= Int_display).ToList()

        Dim i As Integer = 0
        Dim row As Integer = Int_ligne
        While i <= valeurs.GetUpperBound(0) AndAlso row < MyDataGridView.Rows.Count
            If MyDataGridView.Rows(row).Visible AndAlso Not MyDataGridView.Rows(row).IsNewRow Then
                For j = 0 To Math.Min(valeurs.GetUpperBound(1), colonnes.Count - 1)
                    Dim c As DataGridViewCell = MyDataGridView.Item(colonnes(j).Index, row)
                    If c.ReadOnly Then Continue For
                    Str_ancienne_valeur = If(c.Value Is Nothing, Nothing, c.Value.ToString)
                    c.Value = valeurs(i, j)
                Next
                i += 1
            End If
            row += 1
        End While
    End Sub

    ''' <summary>
    ''' Vide les cellules sélectionnées qui ne sont pas en lecture seule.
    ''' </summary>
    Public Sub Suppresion_valeur_cellule_Datagridview(ByVal MyDataGridView As DataGridView)
        For Each c As DataGridViewCell In MyDataGridView.SelectedCells.Cast(Of DataGridViewCell)().ToList()
            If c.ReadOnly OrElse Not c.OwningColumn.Visible Then Continue For
            c.Value = ""
        Next
    End Sub

    ''' <summary>
    ''' Retire du tableau (pas du DWG) les lignes des cellules sélectionnées, ainsi que les lignes
    ''' portant la même valeur dans la colonne Str_colonne (la même entité, par son handle).
    ''' </summary>
    Public Sub Delete_row_selectionner(ByVal MyDataGridView As DataGridView, ByVal Str_colonne As String)
        Dim lignes = MyDataGridView.SelectedCells.Cast(Of DataGridViewCell)().Select(Function(c) c.RowIndex).Distinct().ToList()
        Dim valeurs As New HashSet(Of String)
        If MyDataGridView.Columns.Contains(Str_colonne) Then
            For Each Int_ligne As Integer In lignes
                Dim v = MyDataGridView.Item(Str_colonne, Int_ligne).Value
                If v IsNot Nothing AndAlso v.ToString <> "" Then valeurs.Add(v.ToString)
            Next
        End If
        For r As Integer = MyDataGridView.Rows.Count - 1 To 0 Step -1
            If MyDataGridView.Rows(r).IsNewRow Then Continue For
            Dim a_supprimer As Boolean = lignes.Contains(r)
            If Not a_supprimer AndAlso valeurs.Count > 0 Then
                Dim v = MyDataGridView.Item(Str_colonne, r).Value
                a_supprimer = v IsNot Nothing AndAlso valeurs.Contains(v.ToString)
            End If
            If a_supprimer Then MyDataGridView.Rows.RemoveAt(r)
        Next
    End Sub

    ''' <summary>
    ''' Monte la ligne de la cellule courante d'une position.
    ''' </summary>
    Public Sub Datagridview_UP_Click(ByVal MyDataGridView As DataGridView)
        Deplacer_ligne(MyDataGridView, -1)
    End Sub

    ''' <summary>
    ''' Descend la ligne de la cellule courante d'une position.
    ''' </summary>
    Public Sub Datagridview_DOWN_Click(ByVal MyDataGridView As DataGridView)
        Deplacer_ligne(MyDataGridView, 1)
    End Sub

    Private Sub Deplacer_ligne(ByVal MyDataGridView As DataGridView, ByVal Int_sens As Integer)
        If MyDataGridView.CurrentCell Is Nothing Then Exit Sub
        Dim Int_col As Integer = MyDataGridView.CurrentCell.ColumnIndex
        Dim Int_row As Integer = MyDataGridView.CurrentCell.RowIndex
        Dim Int_dest As Integer = Int_row + Int_sens
        Dim Int_max As Integer = MyDataGridView.Rows.Count - 1 - If(MyDataGridView.AllowUserToAddRows, 1, 0)
        If Int_dest < 0 OrElse Int_dest > Int_max Then Exit Sub
        Dim row As DataGridViewRow = MyDataGridView.Rows(Int_row)
        MyDataGridView.Rows.RemoveAt(Int_row)
        MyDataGridView.Rows.Insert(Int_dest, row)
        MyDataGridView.ClearSelection()
        MyDataGridView.CurrentCell = MyDataGridView.Item(Int_col, Int_dest)
        MyDataGridView.Rows(Int_dest).Selected = True
    End Sub

    ''' <summary>
    ''' True si le fichier est ouvert (verrouillé) par une autre application. Un fichier absent
    ''' n'est pas en cours d'utilisation.
    ''' </summary>
    Public Function FileInUse(ByVal Str_fichier As String) As Boolean
        If Not File.Exists(Str_fichier) Then Return False
        Try
            Using fs As New FileStream(Str_fichier, FileMode.Open, FileAccess.ReadWrite, FileShare.None)
            End Using
            Return False
        Catch ex As IOException
            Return True
        Catch ex As UnauthorizedAccessException
            Return True
        End Try
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        GC.SuppressFinalize(Me)
    End Sub
End Class
