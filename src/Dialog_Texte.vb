Imports System.Windows.Forms

''' <summary>
''' Demande un texte à l'utilisateur : l'appelant relit TextBox_Texte_utilisateur après ShowDialog.
''' </summary>
Public Class Dialog_Texte

    Private Sub Dialog_Texte_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Traduction_Form.traduction_Dialog_Texte(Me)
    End Sub

    ''' <summary>
    ''' OK only sets the result and closes, and the caller then reads TextBox_Texte_utilisateur.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Cancel leaves the typed text in the box, so the caller must check DialogResult before using
    ''' it.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
