Partial Public Class Class_DRANERO_Teigha

    ''' <summary>
    ''' Place le fichier dans le presse-papiers comme une copie de l'explorateur (liste de fichiers),
    ''' en réessayant tant que le presse-papiers est occupé par une autre application.
    ''' </summary>
    Private Sub InternalCopyService(filePath As String, attempts As Integer, delayMs As Integer)
        Dim liste_fichiers As New System.Collections.Specialized.StringCollection From {filePath}
        For i = 1 To attempts
            Try
                Clipboard.SetFileDropList(liste_fichiers)
                Exit Sub
            Catch ex As System.Runtime.InteropServices.ExternalException When i < attempts
                ' Presse-papiers occupé : on attend puis on réessaie
                Threading.Thread.Sleep(delayMs)
            End Try
        Next
    End Sub

End Class
