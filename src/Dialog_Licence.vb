Public Class Dialog_Licence

    ' À l'ouverture, la fenêtre reçoit les textes de la langue choisie.
    Private Sub Dialog_Licence_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Traduction_Form.traduction_Dialog_Licence(Me)
    End Sub

End Class
