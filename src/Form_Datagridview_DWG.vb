Public Class Form_Datagridview_DWG

    ' À l'ouverture, la fenêtre reçoit les textes de la langue choisie.
    Private Sub Form_Datagridview_DWG_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Traduction_Form.traduction_Form_Datagridview_DWG(Me)
    End Sub

End Class
