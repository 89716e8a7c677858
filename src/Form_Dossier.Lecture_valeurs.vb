' Builds the value shown in one field of Form_Dossier from the drawing grids on
' Form_Plugins_CAD_V2, and checks whether that field can be edited. A field name may list several
' grid column names separated by backslashes, and a name counts only if the grid has a column with
' that exact trimmed name. Lecture_des_valeurs and Vérifier_presence_colonne look only at
' DataGridView_DWG_BD1 rows whose DRANERO-HANDLE matches a checked item in
' CheckedListBox_Cartouches. The import variant reads every row of DataGridView_DWG_BD2. Only
' white cells are read, and the readers return one shared value, "*" when values differ, or
' Nothing when nothing was read.
Imports plugins_CAD_V2.Commun

Partial Public Class Form_Dossier
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Str_TextBox ends as Nothing when no candidate column exists or no white cell matches, as the
    ''' single value all read cells share, or as "*" at the first cell that differs.
    ''' </summary>
    Private Sub Lecture_des_valeurs(ByVal Str_Nom_colonne As String, ByRef Str_TextBox As String)

        Str_TextBox = Nothing
        Dim Valeur_lue As Boolean = False
        ' For example, "TITRE\ TITLE" gives the candidates "TITRE" and " TITLE", and each is
        ' trimmed before any lookup.
        Dim values() As String = Str_Nom_colonne.Split("\"c)

        Dim foundColumn As String = Nothing

        For Each value As String In values
            ' This loop only gates the method on at least one candidate existing; the row loop
            ' below tests every candidate again and reads all that exist.
            If Form_Plugins_CAD_V2.DataGridView_DWG_BD1.Columns.Contains(value.Trim()) Then
                foundColumn = value.Trim()
                Exit For
            End If
        Next
        If String.IsNullOrEmpty(foundColumn) Then Exit Sub
        For i = 0 To CheckedListBox_Cartouches.Items.Count - 1
            If CheckedListBox_Cartouches.GetItemChecked(i) Then
                Dim str_Nom As String = CheckedListBox_Cartouches.Items(i).ToString.Trim
                ' The handle is the last space-separated word of the item text, so "Plan A 1F3"
                ' gives "1F3"; items with no space are skipped.
                Dim lastSpace As Integer = str_Nom.LastIndexOf(" "c)
                If lastSpace <> -1 AndAlso lastSpace < str_Nom.Length - 1 Then
                    Dim substringAfterLastSpace As String = str_Nom.Substring(lastSpace + 1).Trim()
                    For x1 = 0 To Form_Plugins_CAD_V2.DataGridView_DWG_BD1.Rows.Count - 1 Step 1
                        ' Rows whose DRANERO-HANDLE cell is empty are skipped by the next test.
                        Dim cellValue As String = Form_Plugins_CAD_V2.DataGridView_DWG_BD1.Item("DRANERO-HANDLE", x1).Value
                        If cellValue IsNot Nothing Then
                            If cellValue = substringAfterLastSpace Then
                                For Each Str_Nom_2 In values
                                    Str_Nom_2 = Str_Nom_2.Trim()
                                    If Form_Plugins_CAD_V2.DataGridView_DWG_BD1.Columns.Contains(Str_Nom_2) Then
                                        ' Cells whose back colour is not white are left out of the
                                        ' comparison altogether.
                                        If Form_Plugins_CAD_V2.DataGridView_DWG_BD1.Item(Str_Nom_2, x1).Style.BackColor = Color.White Then
                                            Dim DRANERO_Texte As String = Form_Plugins_CAD_V2.DataGridView_DWG_BD1.Item(Str_Nom_2, x1).Value
                                            If Not Valeur_lue Then
                                                Valeur_lue = True
                                                Str_TextBox = DRANERO_Texte
                                            Else
                                                ' VB string comparison treats Nothing and "" as
                                                ' equal, so an empty cell does not differ from a
                                                ' missing value.
                                                If Str_TextBox <> DRANERO_Texte Then
                                                    Str_TextBox = "*"
                                                    ' Leaving at once keeps "*" from being overwritten
                                                    ' by later cells.
                                                    Exit Sub
                                                End If
                                            End If
                                        End If
                                    End If
                                Next
                            End If
                        End If
                    Next
                End If
            End If
        Next


    End Sub

    ''' <summary>
    ''' Same comparison as Lecture_des_valeurs, but over every row of DataGridView_DWG_BD2 with no
    ''' drawing selection. The mismatch marker is "*" too, which Écriture_valeurs skips.
    ''' </summary>
    Private Sub Lecture_des_valeurs_pour_importation(ByVal Str_Nom_colonne As String, ByRef Str_TextBox As String)
        Str_TextBox = Nothing
        Dim Valeur_lue As Boolean = False
        Dim values() As String = Str_Nom_colonne.Split("\"c)

        Dim foundColumn As String = Nothing

        For Each value As String In values
            If Form_Plugins_CAD_V2.DataGridView_DWG_BD2.Columns.Contains(value.Trim()) Then
                foundColumn = value.Trim()
                Exit For
            End If
        Next
        If String.IsNullOrEmpty(foundColumn) Then Exit Sub
        ' Every row counts here, with no filter on a handle or a checked item.
        For x1 = 0 To Form_Plugins_CAD_V2.DataGridView_DWG_BD2.Rows.Count - 1 Step 1
            For Each Str_Nom_2 In values
                Str_Nom_2 = Str_Nom_2.Trim()
                If Form_Plugins_CAD_V2.DataGridView_DWG_BD2.Columns.Contains(Str_Nom_2) Then
                    If Form_Plugins_CAD_V2.DataGridView_DWG_BD2.Item(Str_Nom_2, x1).Style.BackColor = Color.White Then
                        Dim DRANERO_Texte As String = Form_Plugins_CAD_V2.DataGridView_DWG_BD2.Item(Str_Nom_2, x1).Value
                        If Not Valeur_lue Then
                            'premiére fois que l’on traite un truc 
                            Valeur_lue = True
                            Str_TextBox = DRANERO_Texte
                        Else
                            If Str_TextBox <> DRANERO_Texte Then
                                Str_TextBox = "*"
                                Exit Sub
                            End If
                        End If
                    End If
                End If
            Next Str_Nom_2
        Next

    End Sub

    ''' <summary>
    ''' Returns True only when the first candidate column present in DataGridView_DWG_BD1 is white
    ''' in the first row matching a checked item's handle. Returns False when no candidate column
    ''' exists.
    ''' </summary>
    Private Function Vérifier_presence_colonne(ByVal Str_Nom_colonne As String) As Boolean

        Dim values() As String = Str_Nom_colonne.Split("\"c)
        Dim foundColumn As String = Nothing

        For Each value As String In values
            If Form_Plugins_CAD_V2.DataGridView_DWG_BD1.Columns.Contains(value.Trim()) Then
                foundColumn = value.Trim()
                Exit For
            End If
        Next

        If String.IsNullOrEmpty(foundColumn) Then
            Return False
        End If

        For l = 0 To CheckedListBox_Cartouches.Items.Count - 1
            If CheckedListBox_Cartouches.GetItemChecked(l) Then
                Dim str_Nom As String = CheckedListBox_Cartouches.Items(l).ToString.Trim
                Dim DRANERO_Val As String = ""
                Dim lastSpace As Integer = str_Nom.LastIndexOf(" "c)
                If lastSpace <> -1 AndAlso lastSpace < str_Nom.Length - 1 Then
                    DRANERO_Val = str_Nom.Substring(lastSpace + 1).Trim()
                Else
                    ' An item without a space has no handle and is passed over, and the next
                    ' checked item is tried.
                    Continue For
                End If
                For x1 = 0 To Form_Plugins_CAD_V2.DataGridView_DWG_BD1.Rows.Count - 1 Step 1
                    ' The first row whose DRANERO-HANDLE equals the handle decides the result. Later
                    ' checked drawings are not consulted once a row matches.
                    If DRANERO_Val = Form_Plugins_CAD_V2.DataGridView_DWG_BD1.Item("DRANERO-HANDLE", x1).Value Then
                        ' Only foundColumn is tested here, not the other candidates that the
                        ' reading methods also take into account.
                        If Form_Plugins_CAD_V2.DataGridView_DWG_BD1.Item(foundColumn, x1).Style.BackColor = Color.White Then
                            Return True
                        Else
                            Return False
                        End If

                    End If
                Next

            End If
        Next

        ' Also reached when no checked item has a handle found in DRANERO-HANDLE.
        Return False
    End Function
End Class
