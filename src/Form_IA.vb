Public Class Form_IA

    ' À l'ouverture, la fenêtre reçoit les textes de la langue choisie.
    Private Sub Form_IA_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Traduction_Form.traduction_Form_IA(Me)
    End Sub

End Class
