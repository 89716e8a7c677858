Imports System.Windows.Forms

''' <summary>
''' Fenêtre "Passer à l'indice suivant" de Form_Dossier : date, description, dessiné / vérifié / approuvé par du nouvel
''' indice. L'appelant relit les TextBox après ShowDialog = OK (Class_Plugins_Dossier.FORM_CHANGER_INDICE).
''' </summary>
Public Class Dialog_Changer_Indice

    Private Sub Dialog_Changer_Indice_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Traduction_Form.traduction_Dialog_Changer_Indice(Me)
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ' Dâte du jour, au format des cartouches (comme Repérer_date_now de Form_Dossier)
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        TextBox_Date.Text = Date.Now.ToString("dd/MM/yyyy")
    End Sub

End Class
