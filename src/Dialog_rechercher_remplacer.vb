Imports System.Windows.Forms

''' <summary>
''' Demande le texte à rechercher et son remplacement : l'appelant relit TextBox_Texte_rechercher et
''' TextBox_Texte_remplacer après ShowDialog.
''' </summary>
Public Class Dialog_rechercher_remplacer

    Private Sub Dialog_rechercher_remplacer_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Traduction_Form.traduction_Dialog_rechercher_remplacer(Me)
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
