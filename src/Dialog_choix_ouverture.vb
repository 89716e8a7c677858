Public Class Dialog_choix_ouverture

    ' À l'ouverture, la fenêtre reçoit les textes de la langue choisie.
    Private Sub Dialog_choix_ouverture_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Traduction_Form.traduction_Dialog_choix_ouverture(Me)
    End Sub

End Class
