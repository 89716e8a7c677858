Imports System.Threading
Imports Newtonsoft.Json.Linq
Imports Plugins_CAD_V2

' ChatUiControlModern : le contrôle est posé sur une fenêtre affichée, comme dans l'exemple du README ; les réponses sont
' données par les boutons et la zone de texte du contrôle, les boîtes de message par un minuteur.
Public Class ChatUiTests

    ' Fenêtre affichée avec le contrôle, sur le contexte Windows Forms du fil (comme le fil de l'interface du programme)
    Private Shared Sub Avec_chat(action As Action(Of ChatUiControlModern))
        ' The current context is kept so that Finally can put it back; the Windows Forms context
        ' lets work posted to it run on this thread whenever the test pumps messages.
        Dim ancien = SynchronizationContext.Current
        SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        ' Disposing the form at the end of Using also disposes the chat control, so each test
        ' starts from a new control.
        Using f As New Form With {.Width = 900, .Height = 600}
            Dim chat As New ChatUiControlModern()
            f.Controls.Add(chat)
            ' The form is shown because Button.PerformClick only raises Click on a button that can
            ' be selected, which needs it to be visible.
            f.Show()
            Try
                action(chat)
            Finally
                ' Restored even when an assertion fails, so the next test does not inherit the
                ' Windows Forms context.
                SynchronizationContext.SetSynchronizationContext(ancien)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Returns the control in column 0 of the given row of the control's first child, which is cast
    ''' to TableLayoutPanel; the tests use row 0 for the new-chat button, row 1 for the message
    ''' bubbles and row 2 for the answer area.
    ''' </summary>
    Private Shared Function Panneau(chat As ChatUiControlModern, ligne As Integer) As Control
        Return CType(chat.Controls(0), TableLayoutPanel).GetControlFromPosition(0, ligne)
    End Function

    Private Shared Function Bouton(chat As ChatUiControlModern, texte As String) As Button
        ' First throws if no button has that text, so a missing choice fails the test at once.
        Return Panneau(chat, 2).Controls.OfType(Of Button).First(Function(b) b.Text = texte)
    End Function

    ''' <summary>
    ''' Messages are pumped instead of blocking, because the task is completed by click and key
    ''' handlers that run on this same thread.
    ''' </summary>
    Private Shared Function Attendre(t As Task(Of String)) As String
        Dim fin = Date.Now.AddSeconds(10)
        While Not t.IsCompleted AndAlso Date.Now < fin : Application.DoEvents() : End While
        ' Result rethrows a faulted task's exception wrapped in an AggregateException.
        Return t.Result
    End Function

    Private Shared Sub Taper(chat As ChatUiControlModern, texte As String)
        ' Single throws unless the answer area holds exactly one text box.
        Dim tb = Panneau(chat, 2).Controls.OfType(Of TextBox).Single()
        tb.Text = texte
        ' OnKeyDown is protected, so it is called by reflection to raise the text box's KeyDown
        ' handlers as if Enter had been pressed.
        GetType(TextBox).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(tb, {New KeyEventArgs(Keys.Enter)})
    End Sub

    ' Répond à la prochaine boîte de message
    Private Shared Sub Repondre(res As DialogResult)
        ' A Windows Forms timer ticks on this thread while the modal box runs its own message
        ' loop, so it must be started before the call that opens the box.
        Dim tm As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                Dim d = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.Visible AndAlso x.Modal)
                                ' Until a modal form is visible the tick returns and the timer
                                ' polls again 50 ms later.
                                If d Is Nothing Then Exit Sub
                                ' Stopped at the first box found, so it answers one box only;
                                ' setting DialogResult closes the modal form, and ShowDialog
                                ' returns that value.
                                tm.Stop() : tm.Dispose()
                                d.DialogResult = res
                            End Sub
        tm.Start()
    End Sub

    Private Shared Function Journal(chat As ChatUiControlModern) As String()
        ' Each entry becomes "who:text", for example the bot's greeting gives "bot:Bonjour", so a
        ' whole conversation is compared as one array.
        Return chat.Entries.Select(Function(e) e.Who & ":" & e.Text).ToArray()
    End Function

    <Fact>
    Public Sub Conversation_choix_texte_saisi_et_export_JSON()
        Avec_chat(Sub(chat)
                      Dim cliques As New List(Of String)
                      ' One value is expected per click.
                      AddHandler chat.ChoixClique, Sub(s, v) cliques.Add(v)
                      chat.BotDire("Bonjour")
                      Dim choix = chat.Ask("Quel format ?", {"DWG", "PDF"})
                      Bouton(chat, "PDF").PerformClick()
                      Assert.Equal("PDF", Attendre(choix))
                      Assert.Equal({"PDF"}, cliques)
                      Assert.Empty(Panneau(chat, 2).Controls) ' les boutons sont effacés

                      Dim saisie = chat.AskText("Nom du fichier ?")
                      Taper(chat, "plan_RDC")
                      Assert.Equal("plan_RDC", Attendre(saisie))
                      chat.UserDire("merci")
                      Dim attendu = {"bot:Bonjour", "bot:Quel format ?", "user:PDF", "bot:Nom du fichier ?", "user:plan_RDC", "user:merci"}
                      Assert.Equal(attendu, Journal(chat))
                      Assert.Equal(4, Panneau(chat, 1).Controls.Count) ' 2 bulles seules + 2 lignes question/réponse

                      ' Armed before the export, whose message box would otherwise block the test
                      ' until someone answers it.
                      Repondre(DialogResult.OK)
                      chat.ExportJsonToClipboard(chat.Entries, "conversation_test")
                      ' The export is expected under a fixed folder in the temp path, with the
                      ' name given as the second argument plus ".json".
                      Dim fichier = Path.Combine(Path.GetTempPath(), "DRANERO_JsonClipboard", "conversation_test.json")
                      Dim json = File.ReadAllText(fichier)
                      Assert.Equal(attendu, JArray.Parse(json).Select(Function(e) e("Who").ToString & ":" & e("Text").ToString).ToArray())
                      Assert.Equal(json, Clipboard.GetText())
                  End Sub)
    End Sub

    <Fact>
    Public Sub AskText_vide_ignore_sauf_allowEmpty_et_Annuler()
        Avec_chat(Sub(chat)
                      Dim saisie = chat.AskText("Nom ?")
                      ' Text made only of spaces is refused when allowEmpty is not set, so the
                      ' task stays pending.
                      Taper(chat, "  ")
                      ' Pumping lets any queued completion run before the check.
                      Application.DoEvents()
                      Assert.False(saisie.IsCompleted)
                      ' The label comes from Lang.R, like the control's own text; cancelling
                      ' completes with "" and logs the translated "(Annulé)" as a user entry.
                      Bouton(chat, Lang.R("Annuler")).PerformClick()
                      Assert.Equal("", Attendre(saisie))
                      Assert.Equal({"bot:Nom ?", "user:" & Lang.R("(Annulé)")}, Journal(chat))

                      Dim vide = chat.AskText("Commentaire ?", allowEmpty:=True)
                      Taper(chat, "")
                      Assert.Equal("", Attendre(vide))
                  End Sub)
    End Sub

    <Fact>
    Public Sub Nouveau_chat_confirme_reinitialise_et_previent()
        Avec_chat(Sub(chat)
                      Dim vus As New List(Of Integer)
                      AddHandler chat.NewChatStarted, Sub() vus.Add(chat.Entries.Count)
                      chat.BotDire("Bonjour")
                      chat.AfficherChoix({"A"})
                      ' The new-chat button is the first control of row 0.
                      Dim nouveau = CType(Panneau(chat, 0).Controls(0), Button)

                      ' Declining the confirmation keeps the entry and does not raise
                      ' NewChatStarted.
                      Repondre(DialogResult.No)
                      nouveau.PerformClick()
                      Assert.Single(chat.Entries)
                      Assert.Empty(vus)

                      Repondre(DialogResult.Yes)
                      nouveau.PerformClick()
                      Assert.Empty(chat.Entries)
                      Assert.Empty(Panneau(chat, 1).Controls)
                      Assert.Empty(Panneau(chat, 2).Controls)
                      Assert.Equal({0}, vus) ' levé après la remise à zéro
                  End Sub)
    End Sub

    <Fact>
    Public Sub Question_interrompue_par_un_nouveau_chat_et_choix_hors_question()
        Avec_chat(Sub(chat)
                      Dim ancienne = chat.Ask("Quel format ?", {"DWG", "PDF"})
                      Repondre(DialogResult.Yes)
                      ' A new chat confirmed while Ask is pending completes the old task with "".
                      CType(Panneau(chat, 0).Controls(0), Button).PerformClick()
                      Application.DoEvents()
                      Assert.True(ancienne.IsCompleted)
                      Assert.Equal("", ancienne.Result)
                      ' la question suivante reçoit seule sa réponse
                      Dim suivante = chat.Ask("Quel calque ?", {"0", "1"})
                      Bouton(chat, "1").PerformClick()
                      Assert.Equal("1", Attendre(suivante))
                      ' un choix affiché hors question est noté une fois
                      chat.AfficherChoix({"B"})
                      Bouton(chat, "B").PerformClick()
                      ' The log starts at "Quel calque ?" because the new chat cleared everything
                      ' before it, and the interrupted question left no user entry.
                      Assert.Equal({"bot:Quel calque ?", "user:1", "user:B"}, Journal(chat))
                  End Sub)
    End Sub

End Class
