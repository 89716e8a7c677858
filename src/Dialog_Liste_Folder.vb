Public Class Dialog_Liste_Folder

    ' À l'ouverture, la fenêtre reçoit les textes de la langue choisie.
    Private Sub Dialog_Liste_Folder_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Traduction_Form.traduction_Dialog_Liste_Folder(Me)
    End Sub

End Class
