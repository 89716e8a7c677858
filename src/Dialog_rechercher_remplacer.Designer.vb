<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Dialog_rechercher_remplacer
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.Label_Texte_utilisateur = New System.Windows.Forms.Label()
        Me.Label_Texte_rechercher = New System.Windows.Forms.Label()
        Me.TextBox_Texte_rechercher = New System.Windows.Forms.TextBox()
        Me.Label_Texte_remplacer = New System.Windows.Forms.Label()
        Me.TextBox_Texte_remplacer = New System.Windows.Forms.TextBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(230, 139)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(170, 29)
        Me.TableLayoutPanel1.TabIndex = 10
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(78, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(88, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(78, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Annuler"
        '
        'Label_Texte_utilisateur
        '
        Me.Label_Texte_utilisateur.AutoSize = True
        Me.Label_Texte_utilisateur.Location = New System.Drawing.Point(12, 12)
        Me.Label_Texte_utilisateur.Name = "Label_Texte_utilisateur"
        Me.Label_Texte_utilisateur.TabIndex = 2
        Me.Label_Texte_utilisateur.Text = "Texte :"
        '
        'Label_Texte_rechercher
        '
        Me.Label_Texte_rechercher.AutoSize = True
        Me.Label_Texte_rechercher.Location = New System.Drawing.Point(12, 40)
        Me.Label_Texte_rechercher.Name = "Label_Texte_rechercher"
        Me.Label_Texte_rechercher.TabIndex = 3
        Me.Label_Texte_rechercher.Text = "Texte recherché"
        '
        'TextBox_Texte_rechercher
        '
        Me.TextBox_Texte_rechercher.Location = New System.Drawing.Point(15, 58)
        Me.TextBox_Texte_rechercher.Name = "TextBox_Texte_rechercher"
        Me.TextBox_Texte_rechercher.Size = New System.Drawing.Size(385, 20)
        Me.TextBox_Texte_rechercher.TabIndex = 4
        '
        'Label_Texte_remplacer
        '
        Me.Label_Texte_remplacer.AutoSize = True
        Me.Label_Texte_remplacer.Location = New System.Drawing.Point(12, 88)
        Me.Label_Texte_remplacer.Name = "Label_Texte_remplacer"
        Me.Label_Texte_remplacer.TabIndex = 5
        Me.Label_Texte_remplacer.Text = "Texte remplacé"
        '
        'TextBox_Texte_remplacer
        '
        Me.TextBox_Texte_remplacer.Location = New System.Drawing.Point(15, 106)
        Me.TextBox_Texte_remplacer.Name = "TextBox_Texte_remplacer"
        Me.TextBox_Texte_remplacer.Size = New System.Drawing.Size(385, 20)
        Me.TextBox_Texte_remplacer.TabIndex = 6
        '
        'Dialog_rechercher_remplacer
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(412, 180)
        Me.Controls.Add(Me.TextBox_Texte_remplacer)
        Me.Controls.Add(Me.Label_Texte_remplacer)
        Me.Controls.Add(Me.TextBox_Texte_rechercher)
        Me.Controls.Add(Me.Label_Texte_rechercher)
        Me.Controls.Add(Me.Label_Texte_utilisateur)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Dialog_rechercher_remplacer"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "DRANERO AppliCAD"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Label_Texte_utilisateur As System.Windows.Forms.Label
    Friend WithEvents Label_Texte_rechercher As System.Windows.Forms.Label
    Friend WithEvents TextBox_Texte_rechercher As System.Windows.Forms.TextBox
    Friend WithEvents Label_Texte_remplacer As System.Windows.Forms.Label
    Friend WithEvents TextBox_Texte_remplacer As System.Windows.Forms.TextBox

End Class
