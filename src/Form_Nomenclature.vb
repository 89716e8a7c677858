Public Class Form_Nomenclature

    ' À l'ouverture, la fenêtre reçoit les textes de la langue choisie.
    Private Sub Form_Nomenclature_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Traduction_Form.traduction_Form_Nomenclature(Me)
    End Sub

End Class
