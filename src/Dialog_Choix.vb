Imports System.Windows.Forms

''' <summary>
''' Fenêtre de choix : l'appelant remplit CheckedListBox_liste, l'utilisateur coche puis valide, et
''' l'appelant relit les éléments cochés après ShowDialog.
''' </summary>
Public Class Dialog_Choix

    Private Str_message As String = ""

    Public Sub New(ByVal Str_message_utilisateur As String)
        ' Cet appel est requis par le concepteur.
        InitializeComponent()
        Str_message = Str_message_utilisateur
    End Sub

    Private Sub Dialog_Choix_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Traduction_Form.traduction_Dialog_Choix(Me)
        ' Le message de l'appelant remplace le texte "..." posé par la traduction
        ToolStripLabel_info.Text = Str_message
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ' Cocher / décocher les éléments qui contiennent le texte recherché (sans tenir compte de la casse)
    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
        Cocher_elements(True, ToolStripTextBox_rechercher.Text)
    End Sub

    Private Sub ToolStripButton_décocher_all_traitement_Click(sender As Object, e As EventArgs) Handles ToolStripButton_décocher_all_traitement.Click
        Cocher_elements(False, ToolStripTextBox_rechercher.Text)
    End Sub

    ' Cocher / décocher toute la liste
    Private Sub ToolStripButton_cocher_all_Click(sender As Object, e As EventArgs) Handles ToolStripButton_cocher_all.Click
        Cocher_elements(True, "")
    End Sub

    Private Sub ToolStripButton_décocher_all_Click(sender As Object, e As EventArgs) Handles ToolStripButton_décocher_all.Click
        Cocher_elements(False, "")
    End Sub

    Private Sub Cocher_elements(ByVal Bool_cocher As Boolean, ByVal Str_texte As String)
        For i = 0 To CheckedListBox_liste.Items.Count - 1
            If CheckedListBox_liste.Items(i).ToString.IndexOf(Str_texte, StringComparison.OrdinalIgnoreCase) >= 0 Then
                CheckedListBox_liste.SetItemChecked(i, Bool_cocher)
            End If
        Next
    End Sub

End Class
