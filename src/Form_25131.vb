Public Class Form_25131

    ' À l'ouverture, la fenêtre reçoit les textes de la langue choisie.
    Private Sub Form_25131_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Traduction_Form.traduction_Form_25131(Me)
    End Sub

End Class
