Imports System.Windows.Forms

Public Class Class_Tools_Datagridview
    Sub New()

    End Sub
    Public Sub EffacerLignesSelonCondition(dgv As DataGridView, nomColonne As String, operateur As String, valeurComparaison As String)
        If Not dgv.Columns.Contains(nomColonne) Then Exit Sub

        Dim idxColonne As Integer = dgv.Columns(nomColonne).Index
        Dim i As Integer

        ' On parcourt à l'envers pour ne pas perturber la liste
        For i = dgv.Rows.Count - 1 To 0 Step -1
            Dim row As DataGridViewRow = dgv.Rows(i)

            If row.IsNewRow Then Continue For

            ' A null cell counts as an empty string and is trimmed, but the comparison value is
            ' not trimmed.
            Dim cellValue As String = (If(row.Cells(idxColonne).Value, "")).ToString().Trim()
            Dim shouldDelete As Boolean = False

            ' CAS 1 : Comparaisons Numériques (Géré : <, >)
            Select Case operateur
                Case "<"
                    Dim valNum, compNum As Double
                    ' Parsing uses the current culture. Rows whose value, or a comparison value,
                    ' does not parse are kept.
                    If Double.TryParse(cellValue, valNum) AndAlso Double.TryParse(valeurComparaison, compNum) Then
                        If valNum < compNum Then shouldDelete = True
                    End If

                Case ">"
                    Dim valNum, compNum As Double
                    If Double.TryParse(cellValue, valNum) AndAlso Double.TryParse(valeurComparaison, compNum) Then
                        If valNum > compNum Then shouldDelete = True
                    End If

                    ' CAS 2 : Comparaisons Texte (Géré : =, <>, *)
                Case "="
                    ' Égalité stricte (ignore la casse)
                    If String.Equals(cellValue, valeurComparaison, StringComparison.OrdinalIgnoreCase) Then shouldDelete = True

                ' Empty cells differ from any non-empty comparison value, so they are deleted too.
                Case "<>"
                    ' Différent de (On supprime si ce N'EST PAS égal)
                    If Not String.Equals(cellValue, valeurComparaison, StringComparison.OrdinalIgnoreCase) Then shouldDelete = True

                ' An empty comparison value matches every cell, so every data row is deleted.
                Case "*"
                    ' Contient (On supprime si la cellule contient le texte cherché)
                    ' On vérifie si la valeur de la cellule contient la valeur de comparaison
                    If cellValue.IndexOf(valeurComparaison, StringComparison.OrdinalIgnoreCase) >= 0 Then shouldDelete = True

            End Select

            If shouldDelete Then dgv.Rows.RemoveAt(i)
        Next
    End Sub
    Public Sub RemplirColonneAvecModele(dgv As DataGridView, nomColonne As String, texteFixe As String, typeIncremente As String, Optional startValue As String = "1")
        If Not dgv.Columns.Contains(nomColonne) Then Exit Sub

        Dim idxColonne As Integer = dgv.Columns(nomColonne).Index

        ' Initialisation des compteurs
        Dim numCounter As Integer = 0
        Dim letterCounter As Integer = Asc("A"c)

        If typeIncremente.Equals("NUMERO", StringComparison.OrdinalIgnoreCase) Then
            ' If the start value does not parse, numbering starts at 0.
            Integer.TryParse(startValue, numCounter)
        ElseIf typeIncremente.Equals("LETTRE", StringComparison.OrdinalIgnoreCase) Then
            ' Only the first character of the start value is used, and the letter count continues
            ' by character code past Z.
            If Not String.IsNullOrEmpty(startValue) Then letterCounter = Asc(startValue.Chars(0))
        End If

        For i As Integer = 0 To dgv.Rows.Count - 1
            Dim row As DataGridViewRow = dgv.Rows(i)
            If row.IsNewRow Then Continue For

            Dim resultat As String = texteFixe

            ' Remplacement des balises $NomColonne$
            ' Note: Une méthode plus performante serait de faire le listing des colonnes avant, 
            ' mais pour voir simple et robuste, la boucle est acceptable pour des tailles moyennes.
            If resultat.Contains("$") Then
                For Each col As DataGridViewColumn In dgv.Columns
                    Dim tag As String = "$" & col.Name & "$"
                    ' Tags are matched case-sensitively, one column at a time. Example: "P-$Nom$-"
                    ' with Nom = "A" and NUMERO from 1 gives "P-A-1", then "P-A-2".
                    If resultat.Contains(tag) Then
                        Dim val As String = (If(row.Cells(col.Index).Value, "")).ToString()
                        resultat = resultat.Replace(tag, val)
                    End If
                Next
            End If

            ' Traitement de l'incrémentation
            Select Case typeIncremente.ToUpper()
                Case "NUMERO"
                    resultat &= numCounter.ToString()
                    numCounter += 1
                Case "LETTRE"
                    resultat &= Chr(letterCounter)
                    letterCounter += 1
            End Select

            row.Cells(idxColonne).Value = resultat
        Next
    End Sub

End Class
