Public Class Dialog_Connexion

    ' À l'ouverture, la fenêtre reçoit les textes de la langue choisie.
    Private Sub Dialog_Connexion_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Traduction_Form.traduction_Dialog_Connexion(Me)
    End Sub

End Class
