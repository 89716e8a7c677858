Imports System.Windows.Forms
Imports Teigha.DatabaseServices

''' <summary>
''' Écrit dans le DWG la cellule modifiée d'un DataGridView d'import (une ligne par bloc, handle
''' dans DRANERO-HANDLE, une colonne par étiquette d'attribut).
''' </summary>
Public Class Class_Datagridview_DWG
    Implements IDisposable

    ''' <summary>
    ''' La colonne modifiée donne l'étiquette de l'attribut mis à jour sur le bloc dont le handle
    ''' est dans DRANERO-HANDLE (espace objet ou présentation). DRANERO-COLOR et DRANERO-LAYER
    ''' mettent à jour la couleur et le calque du bloc (avec toute la ligne). Les autres colonnes
    ''' DRANERO-* ne sont pas écrites.
    ''' </summary>
    Public Sub DataGridView_CellValueChanged(ByVal MyDataGridView As DataGridView,
                                            ByVal Str_ancienne_valeur As String,
                                            ByVal db As Database,
                                            ByVal Int_row As Integer,
                                            ByVal Int_col As Integer)
        If db = Nothing Then Exit Sub
        If Int_row < 0 OrElse Int_col < 0 Then Exit Sub
        If Not MyDataGridView.Columns.Contains("DRANERO-HANDLE") Then Exit Sub

        Dim Str_colonne As String = MyDataGridView.Columns(Int_col).Name
        Dim Str_handle As String = CStr(MyDataGridView.Item("DRANERO-HANDLE", Int_row).Value)
        If String.IsNullOrEmpty(Str_handle) Then Exit Sub
        Dim Str_valeur As String = If(MyDataGridView.Item(Int_col, Int_row).Value Is Nothing, "", MyDataGridView.Item(Int_col, Int_row).Value.ToString)

        If Str_colonne = "DRANERO-COLOR" OrElse Str_colonne = "DRANERO-LAYER" Then
            Using Cls_DRANERO_Teigha As New Class_DRANERO_Teigha
                Cls_DRANERO_Teigha.Bloc_Modification_ATTRIBUTS_LIGNE_COMPLETE(db, MyDataGridView, Int_row)
            End Using
        ElseIf Not Str_colonne.StartsWith("DRANERO-") Then
            Modifier_attribut_bloc(db, Str_handle, Str_colonne, Str_valeur)
        End If
    End Sub

    ''' <summary>
    ''' Cherche la référence de bloc de ce handle dans l'espace objet et dans toutes les
    ''' présentations, et met le texte dans son premier attribut d'étiquette Str_TAG. Un handle ou
    ''' une étiquette introuvable ne change rien.
    ''' </summary>
    Private Sub Modifier_attribut_bloc(db As Database, Str_handle As String, Str_TAG As String, Str_valeur As String)
        Using tr As Transaction = db.TransactionManager.StartTransaction()
            Using bt As BlockTable = tr.GetObject(db.BlockTableId, OpenMode.ForRead)
                For Each btrId As ObjectId In bt
                    Using btr As BlockTableRecord = tr.GetObject(btrId, OpenMode.ForRead)
                        If Not btr.IsLayout Then Continue For
                        For Each id As ObjectId In btr
                            If id.Handle.ToString <> Str_handle Then Continue For
                            Using obj As DBObject = tr.GetObject(id, OpenMode.ForWrite)
                                If obj.GetType().Name = "BlockReference" Then
                                    Dim bref As BlockReference = obj
                                    For j = 0 To bref.AttributeCollection.Count - 1
                                        Using att As AttributeReference = tr.GetObject(bref.AttributeCollection.Item(j), OpenMode.ForWrite)
                                            If att.Tag = Str_TAG Then
                                                att.TextString = Str_valeur
                                                Exit For
                                            End If
                                        End Using
                                    Next
                                End If
                            End Using
                            Exit For
                        Next
                    End Using
                Next
            End Using
            tr.Commit()
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        GC.SuppressFinalize(Me)
    End Sub
End Class
