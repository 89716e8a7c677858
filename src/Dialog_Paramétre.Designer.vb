<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Dialog_Paramétre
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()>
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

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.ToolStrip_MENU_PLugins = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton_Les_plugins = New System.Windows.Forms.ToolStripLabel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TextBox_dossier_fonction = New System.Windows.Forms.TextBox()
        Me.Button_definir_path = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.RadioButton_FR = New System.Windows.Forms.RadioButton()
        Me.RadioButton_EN = New System.Windows.Forms.RadioButton()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Button_Portail_Licence = New System.Windows.Forms.Button()
        Me.FolderBrowserDialog_dossier_fonction = New System.Windows.Forms.FolderBrowserDialog()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.ToolStrip_MENU_PLugins.SuspendLayout()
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(330, 262)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Annuler"
        '
        'ToolStrip_MENU_PLugins
        '
        Me.ToolStrip_MENU_PLugins.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton_Les_plugins})
        Me.ToolStrip_MENU_PLugins.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip_MENU_PLugins.Name = "ToolStrip_MENU_PLugins"
        Me.ToolStrip_MENU_PLugins.Size = New System.Drawing.Size(488, 25)
        Me.ToolStrip_MENU_PLugins.TabIndex = 1
        Me.ToolStrip_MENU_PLugins.Text = "ToolStrip3"
        '
        'ToolStripButton_Les_plugins
        '
        Me.ToolStripButton_Les_plugins.Name = "ToolStripButton_Les_plugins"
        Me.ToolStripButton_Les_plugins.Size = New System.Drawing.Size(90, 22)
        Me.ToolStripButton_Les_plugins.Text = "Les Paramétres"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 36)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Votre adresse mail : "
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 60)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Votre clé logiciel"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 84)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Version : "
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 114)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "Votre dossier fonction IA"
        '
        'TextBox_dossier_fonction
        '
        Me.TextBox_dossier_fonction.Location = New System.Drawing.Point(160, 111)
        Me.TextBox_dossier_fonction.Name = "TextBox_dossier_fonction"
        Me.TextBox_dossier_fonction.Size = New System.Drawing.Size(200, 20)
        Me.TextBox_dossier_fonction.TabIndex = 2
        '
        'Button_definir_path
        '
        Me.Button_definir_path.Location = New System.Drawing.Point(366, 109)
        Me.Button_definir_path.Name = "Button_definir_path"
        Me.Button_definir_path.Size = New System.Drawing.Size(110, 23)
        Me.Button_definir_path.TabIndex = 3
        Me.Button_definir_path.Text = "Définir mon dossier"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 148)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "Langue :"
        '
        'RadioButton_FR
        '
        Me.RadioButton_FR.AutoSize = True
        Me.RadioButton_FR.Checked = True
        Me.RadioButton_FR.Location = New System.Drawing.Point(160, 146)
        Me.RadioButton_FR.Name = "RadioButton_FR"
        Me.RadioButton_FR.TabIndex = 4
        Me.RadioButton_FR.TabStop = True
        Me.RadioButton_FR.Text = "Francais"
        '
        'RadioButton_EN
        '
        Me.RadioButton_EN.AutoSize = True
        Me.RadioButton_EN.Location = New System.Drawing.Point(260, 146)
        Me.RadioButton_EN.Name = "RadioButton_EN"
        Me.RadioButton_EN.TabIndex = 5
        Me.RadioButton_EN.Text = "Anglais"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 184)
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "Vérifier version : "
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(160, 179)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(110, 23)
        Me.Button1.TabIndex = 6
        Me.Button1.Text = "Vérifier"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 218)
        Me.Label7.Name = "Label7"
        Me.Label7.Text = "Accéder au portail licence "
        '
        'Button_Portail_Licence
        '
        Me.Button_Portail_Licence.Location = New System.Drawing.Point(160, 213)
        Me.Button_Portail_Licence.Name = "Button_Portail_Licence"
        Me.Button_Portail_Licence.Size = New System.Drawing.Size(160, 23)
        Me.Button_Portail_Licence.TabIndex = 7
        Me.Button_Portail_Licence.Text = "Gérer ma licence en ligne"
        '
        'Dialog_Paramétre
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(488, 303)
        Me.Controls.Add(Me.ToolStrip_MENU_PLugins)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TextBox_dossier_fonction)
        Me.Controls.Add(Me.Button_definir_path)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.RadioButton_FR)
        Me.Controls.Add(Me.RadioButton_EN)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Button_Portail_Licence)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Dialog_Paramétre"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "DRANERO AppliCAD"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ToolStrip_MENU_PLugins.ResumeLayout(False)
        Me.ToolStrip_MENU_PLugins.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents ToolStrip_MENU_PLugins As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton_Les_plugins As System.Windows.Forms.ToolStripLabel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox_dossier_fonction As System.Windows.Forms.TextBox
    Friend WithEvents Button_definir_path As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents RadioButton_FR As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_EN As System.Windows.Forms.RadioButton
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Button_Portail_Licence As System.Windows.Forms.Button
    Friend WithEvents FolderBrowserDialog_dossier_fonction As System.Windows.Forms.FolderBrowserDialog
End Class
