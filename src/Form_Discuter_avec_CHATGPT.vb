Public Class Form_Discuter_avec_CHATGPT

    ' À l'ouverture, la fenêtre reçoit les textes de la langue choisie.
    Private Sub Form_Discuter_avec_CHATGPT_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Traduction_Form.traduction_Form_Discuter_avec_CHATGPT(Me)
    End Sub

End Class
