' A WinForms chat control that shows bot and user messages as rounded bubbles in a scrolling
' column, with a bottom bar holding either choice buttons or a text box. Ask and AskText open a
' question row through StartQuestionRow, and AddUserOnCurrentRow later drops the user's answer
' bubble into that row's right column. Each then awaits a TaskCompletionSource that a click, Enter
' or cancel completes. _questionEnCours keeps the pending source so Reinitialiser can end the wait
' with an empty string, and _log records a ChatEntry for every bubble added. ExportJsonToClipboard
' stands apart: it serializes an object, writes it to a temp file and puts it on the clipboard in
' three formats.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.IO
Imports Newtonsoft.Json

Public Class ChatUiControlModern
    Inherits UserControl

    Private ReadOnly pnlTop As Panel
    Private ReadOnly btnNewChat As Button
    Private ReadOnly pnlMessages As FlowLayoutPanel
    Private ReadOnly pnlBoutons As FlowLayoutPanel
    ''' <summary>
    ''' Right-hand column of the latest question row; while set, answers land beside the question,
    ''' and BotDire, UserDire, Reinitialiser and the end of Ask/AskText reset it so later answers
    ''' get their own row.
    ''' </summary>
    Private _currentRightHost As FlowLayoutPanel = Nothing
    ''' <summary>
    ''' Completion source of the question being awaited, kept so Reinitialiser can finish the wait
    ''' with an empty string.
    ''' </summary>
    Private _questionEnCours As TaskCompletionSource(Of String) = Nothing
    ''' <summary>
    ''' Raised only after the clicked choice has already been added as a user bubble; Ask subscribes
    ''' to it for the length of one question.
    ''' </summary>
    Public Event ChoixClique As EventHandler(Of String)


    ' Palette douce (light)
    Private ReadOnly CouleurFond As Color = Color.FromArgb(246, 247, 249)
    Private ReadOnly CouleurBot As Color = Color.White
    Private ReadOnly CouleurUser As Color = Color.FromArgb(28, 28, 30)
    Private ReadOnly CouleurBarre As Color = Color.White
    ''' <summary>
    ''' Shared by every bubble label and by AskText's input box.
    ''' </summary>
    Private ReadOnly PoliceUI As New Font("Segoe UI", 10, FontStyle.Regular)

    ' Historique lisible (facultatif si tu veux l’exploiter)
    Public Structure ChatEntry
        Public Property Who As String    ' "bot" ou "user"
        Public Property Text As String
        Public Shared Function Bot(t As String) As ChatEntry
            Return New ChatEntry With {.Who = "bot", .Text = t}
        End Function
        Public Shared Function [User](t As String) As ChatEntry
            Return New ChatEntry With {.Who = "user", .Text = t}
        End Function
    End Structure
    Private ReadOnly _log As New List(Of ChatEntry)
    ''' <summary>
    ''' Returns the live list itself, so it shows later additions and empties when Reinitialiser
    ''' clears it.
    ''' </summary>
    Public ReadOnly Property Entries As IReadOnlyList(Of ChatEntry)
        Get
            Return _log
        End Get
    End Property

    ' Événements
    Public Event NewChatStarted As EventHandler

    Public Sub New()
        DoubleBuffered = True
        Dock = DockStyle.Fill
        BackColor = CouleurFond

        ' Layout global
        Dim root As New TableLayoutPanel With {.Dock = DockStyle.Fill, .ColumnCount = 1, .RowCount = 3}
        ' The top bar keeps a fixed 44 pixels; messages and buttons split the remaining height
        ' 80/20.
        root.RowStyles.Add(New RowStyle(SizeType.Absolute, 44))   ' barre du haut
        root.RowStyles.Add(New RowStyle(SizeType.Percent, 80))   ' messages
        root.RowStyles.Add(New RowStyle(SizeType.Percent, 20))   ' boutons
        Controls.Add(root)

        ' Barre supérieure à gauche : bouton "nouveau chat"
        pnlTop = New Panel With {.Dock = DockStyle.Fill, .BackColor = CouleurBarre}
        btnNewChat = New Button With {
            .AutoSize = True, .Text = Lang.R("Nouveau chat"),
            .FlatStyle = FlatStyle.Flat, .Padding = New Padding(12, 6, 12, 6)
        }
        btnNewChat.FlatAppearance.BorderSize = 1
        btnNewChat.FlatAppearance.BorderColor = Color.FromArgb(220, 222, 226)
        AddHandler btnNewChat.Click, AddressOf OnNewChatClick
        pnlTop.Controls.Add(btnNewChat)
        ' pnlTop is a plain Panel with no layout, so the button is placed absolutely, 8 pixels
        ' down inside the 44-pixel row.
        btnNewChat.Location = New Point(10, 8)
        root.Controls.Add(pnlTop, 0, 0)

        ' Zone des messages
        pnlMessages = New FlowLayoutPanel With {
            .Dock = DockStyle.Fill, .AutoScroll = True, .WrapContents = False,
            .FlowDirection = FlowDirection.TopDown, .Padding = New Padding(16), .BackColor = CouleurFond
        }
        root.Controls.Add(pnlMessages, 0, 1)

        ' Barre de boutons
        pnlBoutons = New FlowLayoutPanel With {
            .Dock = DockStyle.Fill, .AutoScroll = True, .WrapContents = True,
            .FlowDirection = FlowDirection.LeftToRight, .Padding = New Padding(16),
            .BackColor = CouleurBarre
        }
        ' Draws a 1-pixel separator along the top edge of the button bar.
        AddHandler pnlBoutons.Paint, Sub(s, e)
                                         Using pen As New Pen(Color.FromArgb(230, 230, 233), 1)
                                             e.Graphics.DrawLine(pen, 0, 0, pnlBoutons.Width, 0)
                                         End Using
                                     End Sub
        root.Controls.Add(pnlBoutons, 0, 2)
    End Sub

    ' ===================== API publique =====================
    Public Sub Reinitialiser()
        pnlMessages.Controls.Clear()
        ViderBoutons()
        _currentRightHost = Nothing
        _log.Clear()
        ' The field is detached before completion, so it no longer points at a finished question;
        ' the awaiting Ask or AskText then receives "" and runs its own cleanup.
        Dim enCours = _questionEnCours
        _questionEnCours = Nothing
        If enCours IsNot Nothing Then enCours.TrySetResult(String.Empty)
    End Sub

    ''' <summary>
    ''' Logs the question and builds a two-column row of equal 50% widths: the bot bubble on the
    ''' left and an empty right-to-left panel on the right, which becomes _currentRightHost and is
    ''' returned for the answer.
    ''' </summary>
    Private Function StartQuestionRow(botTexte As String) As FlowLayoutPanel
        _log.Add(ChatEntry.Bot(botTexte))

        Dim row As New TableLayoutPanel With {
            .AutoSize = True, .ColumnCount = 2, .RowCount = 1, .Margin = New Padding(0, 0, 0, 14)
        }
        row.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 50))
        row.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 50))

        Dim left As New FlowLayoutPanel With {.AutoSize = True, .FlowDirection = FlowDirection.LeftToRight, .WrapContents = True, .Margin = New Padding(0)}
        Dim right As New FlowLayoutPanel With {.AutoSize = True, .FlowDirection = FlowDirection.RightToLeft, .WrapContents = True, .Margin = New Padding(0)}

        left.Controls.Add(CreerBulle(botTexte, estBot:=True))
        row.Controls.Add(left, 0, 0)
        row.Controls.Add(right, 1, 0)

        Dim rowWrap As New Panel With {.AutoSize = True, .Margin = New Padding(0)}
        rowWrap.Controls.Add(row)
        pnlMessages.Controls.Add(rowWrap)

        _currentRightHost = right
        ScrollToBottom()
        Return right
    End Function

    ''' <summary>
    ''' With no open question row this falls back to UserDire, which logs and builds a standalone
    ''' row; otherwise it logs and appends the bubble to the question's right column.
    ''' </summary>
    Private Sub AddUserOnCurrentRow(texte As String)
        If _currentRightHost Is Nothing Then
            UserDire(texte)
        Else
            _log.Add(ChatEntry.User(texte))
            _currentRightHost.Controls.Add(CreerBulle(texte, estBot:=False))
            ScrollToBottom()
        End If
    End Sub

    ' Affichages simples (hors flux question/réponse)
    Public Sub BotDire(texte As String)
        _log.Add(ChatEntry.Bot(texte))
        ' Clearing the host keeps a later answer from attaching to an older question row.
        _currentRightHost = Nothing

        Dim host As New FlowLayoutPanel With {
            .AutoSize = True, .FlowDirection = FlowDirection.LeftToRight,
            .WrapContents = True, .Margin = New Padding(0)
        }
        host.Controls.Add(CreerBulle(texte, estBot:=True))

        Dim wrap As New Panel With {.AutoSize = True}
        wrap.Controls.Add(host)
        pnlMessages.Controls.Add(wrap)

        ScrollToBottom()
    End Sub
    Public Sub UserDire(texte As String)
        _log.Add(ChatEntry.User(texte))
        ' Same reset as BotDire, so a reply after a plain user message gets its own row.
        _currentRightHost = Nothing

        Dim host As New FlowLayoutPanel With {
            .AutoSize = True, .FlowDirection = FlowDirection.RightToLeft,
            .WrapContents = True, .Margin = New Padding(0)
        }
        host.Controls.Add(CreerBulle(texte, estBot:=False))

        Dim wrap As New Panel With {.AutoSize = True}
        wrap.Controls.Add(host)
        pnlMessages.Controls.Add(wrap)

        ScrollToBottom()
    End Sub

    ' ========= Barre inférieure : boutons =========
    Public Sub AfficherChoix(choix As IEnumerable(Of String))
        ViderBoutons()
        For Each c In choix
            ' Copies the loop variable so each click lambda captures its own text.
            Dim v = c
            Dim b = CreerBoutonChoix(v)
            AddHandler b.Click, Sub()
                                    AddUserOnCurrentRow(v)
                                    RaiseEvent ChoixClique(Me, v)
                                End Sub
            pnlBoutons.Controls.Add(b)
        Next
    End Sub
    Public Sub EffacerChoix()
        ViderBoutons()
    End Sub


    ''' <summary>
    ''' Nulls are kept and culture-sensitive values use the invariant culture. Without a name the
    ''' file is export_ plus a UTC timestamp to the second, so two exports in one second share a
    ''' file. A given name loses its folder and extension: "dir\data.txt" becomes "data.json".
    ''' </summary>
    Public Sub ExportJsonToClipboard(obj As Object, Optional fileName As String = Nothing, Optional compact As Boolean = False)
        ' Sérialisation JSON avec Newtonsoft.Json
        Dim fmt = If(compact, Formatting.None, Formatting.Indented)
        Dim json As String = JsonConvert.SerializeObject(obj, fmt, New JsonSerializerSettings With {
            .NullValueHandling = NullValueHandling.Include,
            .Culture = System.Globalization.CultureInfo.InvariantCulture
        })

        ' Nom de fichier par défaut si non fourni
        Dim safeName As String
        If String.IsNullOrWhiteSpace(fileName) Then
            safeName = $"export_{DateTime.UtcNow.ToString("yyyyMMdd_HHmmss", Globalization.CultureInfo.InvariantCulture)}.json"
        Else
            safeName = System.IO.Path.GetFileNameWithoutExtension(fileName) & ".json"
        End If

        ' Écrire le JSON dans un fichier temporaire
        Dim tempDir As String = IO.Path.Combine(IO.Path.GetTempPath(), "DRANERO_JsonClipboard")
        ' No effect when the folder already exists; WriteAllText below overwrites any earlier file
        ' of the same name.
        IO.Directory.CreateDirectory(tempDir)
        Dim tempPath As String = IO.Path.Combine(tempDir, safeName)

        ' UTF-8 sans BOM (certaines apps aiment pas le BOM)
        Dim utf8NoBom As New System.Text.UTF8Encoding(False)
        IO.File.WriteAllText(tempPath, json, utf8NoBom)

        ' Construire un DataObject multi-formats :
        ' 1) Fichier (CF_HDROP) -> colle un “fichier texte” dans Explorer/Outlook/Teams
        Dim drop As New Collections.Specialized.StringCollection()
        drop.Add(tempPath)

        Dim meta As New DataObject()
        meta.SetFileDropList(drop)                               ' FileDrop
        meta.SetText(json, TextDataFormat.UnicodeText)         ' Texte Unicode (Word, Notepad, etc.)
        ' Certains collent comme "Text" via l’API Text (TextDataFormat.Text). UnicodeText suffit généralement.
        meta.SetData("application/json", False, System.Text.Encoding.UTF8.GetBytes(json)) ' Format standard JSON (non imposé par Windows mais utile)

        ' Mettre en presse-papiers
        Clipboard.SetDataObject(meta, True)

        MessageBox.Show(
        Lang.R("Le fichier JSON a été copié dans le presse-papiers comme fichier.") & Environment.NewLine &
        Lang.R("→ Dans l’Explorateur/Teams/Outlook : Ctrl+V pour coller le FICHIER '") & safeName & "'." & Environment.NewLine &
        Lang.R("→ En secours, le JSON est aussi disponible en texte et application/json."),
        Lang.R("Export JSON (fichier dans presse-papiers)"),
        MessageBoxButtons.OK, MessageBoxIcon.Information
    )


    End Sub

    ' ===================== API asynchrone pour IA =====================

    ' Poser une question s'il y a des boutons à afficher
    Public Async Function Ask(question As String, choix As IEnumerable(Of String)) As Task(Of String)
        Dim hostRight = StartQuestionRow(question)

        Dim tcs As New TaskCompletionSource(Of String)()
        _questionEnCours = tcs

        Dim handler As EventHandler(Of String) = Nothing
        handler = Sub(sender, value)
                      RemoveHandler Me.ChoixClique, handler
                      tcs.TrySetResult(value)
                  End Sub
        AddHandler Me.ChoixClique, handler

        AfficherChoix(choix)

        Dim selection As String = Await tcs.Task
        RemoveHandler Me.ChoixClique, handler
        EffacerChoix()
        _currentRightHost = Nothing
        Return selection
    End Function

    ' Poser une question pour recuperer un input utilisateur de type text sans bouton de validation (uniquemnt Entree)
    Public Async Function AskText(question As String, Optional placeholder As String = "", Optional allowEmpty As Boolean = False) As Task(Of String)
        Dim hostRight = StartQuestionRow(question)

        ' champ texte + boutons Valider/Annuler
        ViderBoutons()

        ' At most 520 pixels wide and 220 pixels narrower than the control at the time of the
        ' call.
        Dim tb As New TextBox With {.Width = Math.Min(520, Me.Width - 220), .Font = PoliceUI, .Text = placeholder}
        Dim btnOk As New Button With {.AutoSize = True, .Text = Lang.R("Valider"), .FlatStyle = FlatStyle.Flat, .Margin = New Padding(8, 0, 0, 0)}
        Dim btnCancel As New Button With {.AutoSize = True, .Text = Lang.R("Annuler"), .FlatStyle = FlatStyle.Flat, .Margin = New Padding(8, 0, 0, 0)}
        btnOk.FlatAppearance.BorderSize = 1
        btnCancel.FlatAppearance.BorderSize = 1

        pnlBoutons.Controls.Add(tb)
        pnlBoutons.Controls.Add(btnOk)
        pnlBoutons.Controls.Add(btnCancel)

        Dim tcs As New TaskCompletionSource(Of String)()
        _questionEnCours = tcs

        Dim validate As Action =
        Sub()
            Dim saisie = tb.Text
            If Not allowEmpty AndAlso String.IsNullOrWhiteSpace(saisie) Then Return
            AddUserOnCurrentRow(saisie)
            tcs.TrySetResult(saisie)
        End Sub

        AddHandler btnOk.Click, Sub() validate()

        AddHandler tb.KeyDown, Sub(s, e)
                                   If e.KeyCode = Keys.Enter Then
                                       ' Stops the Enter key from being processed further by the
                                       ' text box before validating.
                                       e.SuppressKeyPress = True
                                       validate()
                                   End If
                               End Sub

        AddHandler btnCancel.Click,
        Sub()
            ' The cancellation is still shown and logged as a user bubble.
            AddUserOnCurrentRow(Lang.R("(Annulé)"))
            tcs.TrySetResult(String.Empty)
        End Sub

        Dim val As String = Await tcs.Task
        EffacerChoix()
        _currentRightHost = Nothing
        Return val
    End Function



    ' ===================== Helpers UI =====================
    Private Function CreerBulle(texte As String, estBot As Boolean) As Control
        Dim bubble As New Panel With {
            .AutoSize = True,
            .MaximumSize = New Size(CInt(Me.Width * 0.42), 0),
            .Padding = New Padding(12),
            .Margin = New Padding(8),
            .BackColor = If(estBot, CouleurBot, CouleurUser)
        }
        Dim lab As New Label With {
            .AutoSize = True,
            .MaximumSize = New Size(CInt(Me.Width * 0.40), 0),
            .Text = texte,
            .Font = PoliceUI,
            .ForeColor = If(estBot, Color.Black, Color.White)
        }
        bubble.Controls.Add(lab)

        ' On every paint, the region is rebuilt from four 14-pixel corner arcs, clipping the
        ' rectangle to rounded corners.
        AddHandler bubble.Paint,
        Sub(s, e)
            Dim r = bubble.ClientRectangle
            Using gp As New GraphicsPath
                Dim rad = 14
                gp.AddArc(r.X, r.Y, rad, rad, 180, 90)
                gp.AddArc(r.Right - rad, r.Y, rad, rad, 270, 90)
                gp.AddArc(r.Right - rad, r.Bottom - rad, rad, rad, 0, 90)
                gp.AddArc(r.X, r.Bottom - rad, rad, rad, 90, 90)
                gp.CloseAllFigures()
                bubble.Region = New Region(gp)
            End Using
        End Sub
        Return bubble
    End Function

    ''' <summary>
    ''' Each button gets its own Font, disposed together with the button.
    ''' </summary>
    Private Function CreerBoutonChoix(texte As String) As Button
        Dim btn As New Button With {
            .AutoSize = True,
            .Text = texte,
            .Font = New Font("Segoe UI", 9.5F, FontStyle.Regular),
            .BackColor = Color.White,
            .FlatStyle = FlatStyle.Flat,
            .Margin = New Padding(6),
            .Padding = New Padding(14, 8, 14, 8)
        }
        btn.FlatAppearance.BorderSize = 1
        btn.FlatAppearance.BorderColor = Color.FromArgb(220, 222, 226)
        AddHandler btn.MouseEnter, Sub() btn.BackColor = Color.FromArgb(245, 247, 250)
        AddHandler btn.MouseLeave, Sub() btn.BackColor = Color.White
        Dim police = btn.Font
        AddHandler btn.Disposed, Sub() police.Dispose()
        Return btn
    End Function

    Private Sub ViderBoutons()
        ' Controls are copied out before Clear so they can still be disposed after being detached;
        ' an empty bar gives a zero-length array.
        Dim anciens(pnlBoutons.Controls.Count - 1) As Control
        pnlBoutons.Controls.CopyTo(anciens, 0)
        pnlBoutons.Controls.Clear()
        ' Disposal waits until the current event has finished, as a control may be removed from
        ' within its own handler.
        Dim liberer As Action = Sub() Array.ForEach(anciens, Sub(c) c.Dispose())
        ' Without a window handle there is no message loop to defer to, so disposal runs at once.
        If IsHandleCreated Then BeginInvoke(liberer) Else liberer()
    End Sub

    ''' <summary>
    ''' Scrolls the last row wrapper into view; does nothing when no message exists yet.
    ''' </summary>
    Private Sub ScrollToBottom()
        If pnlMessages.Controls.Count > 0 Then
            pnlMessages.ScrollControlIntoView(pnlMessages.Controls(pnlMessages.Controls.Count - 1))
        End If
    End Sub

    ''' <summary>
    ''' Only a Yes resets the control, and NewChatStarted is raised after the reset, so its handlers
    ''' see an empty chat.
    ''' </summary>
    Private Sub OnNewChatClick(sender As Object, e As EventArgs)
        If MessageBox.Show(Lang.R("Voulez-vous vraiment démarrer un nouveau chat ? Toutes les réponses seront effacées."), Lang.R("Nouveau chat"), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            Reinitialiser()
            RaiseEvent NewChatStarted(Me, EventArgs.Empty)
        End If
    End Sub


End Class
