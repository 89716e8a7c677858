' Holds text accessors for dictionary entries in nested class aw, enums tagging material by trade
' and text by colour, and RichTextBox helpers. Edits go between BeginUpdate and EndUpdate so
' repainting is suspended, and TrimHead drops old text while keeping a tail.
Partial Public Class Form_25904
    Inherits System.Windows.Forms.Form

    Partial Friend NotInheritable Class aw

        ''' <summary>
        ''' Each accessor returns Item1, the text stored first in the entry's tuple value; the key
        ''' is ignored.
        ''' </summary>
        Private Function GetTexteMateriel(p As KeyValuePair(Of String, (String, MetierClass, Dictionary(Of String, (String, Dictionary(Of String, (String, Integer))))))) As String
            Return p.Value.Item1
        End Function

        Friend Function GetTexteInstallation(p As KeyValuePair(Of String, (String, Dictionary(Of String, (String, Integer))))) As String
            Return p.Value.Item1
        End Function

        Friend Function GetTexteAtt(p As KeyValuePair(Of String, (String, Integer))) As String
            Return p.Value.Item1
        End Function

        Private Function GetTexteConn(p As KeyValuePair(Of String, (String, MetierClass, Dictionary(Of String, (String, Double, Boolean))))) As String
            Return p.Value.Item1
        End Function

        Friend Function GetTexteCableComp(p As KeyValuePair(Of String, (String, Double, Boolean))) As String
            Return p.Value.Item1
        End Function

    End Class

    'Données propres à chaque type de matériel
    Private Enum MetierClass
        Inconnu
        Video
        CA
        Intrusion
    End Enum

    Public Enum Type_Couleur_texte
        Rouge
        Vert
        Noir
        A_DEFINIR
    End Enum

End Class

Public Module RichTextBoxExtensions
    ''' <summary>
    ''' With WM_SETREDRAW, a wParam of 0 suspends redrawing and a nonzero one resumes it.
    ''' </summary>
    Private Const WM_SETREDRAW As Integer = &HB
    Private Declare Auto Function SendMessage Lib "user32.dll" (
        ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr

    Public Sub BeginUpdate(ByVal rtb As RichTextBox)
        If rtb Is Nothing Then Exit Sub
        SendMessage(rtb.Handle, WM_SETREDRAW, IntPtr.Zero, IntPtr.Zero)
    End Sub

    Public Sub EndUpdate(ByVal rtb As RichTextBox)
        If rtb Is Nothing Then Exit Sub
        SendMessage(rtb.Handle, WM_SETREDRAW, New IntPtr(1), IntPtr.Zero)
        ' Re-enabling redraw does not repaint changes made while it was off, so the control is
        ' invalidated.
        rtb.Invalidate()
    End Sub

    Public Function IsScrolledToBottom(ByVal rtb As RichTextBox) As Boolean
        If rtb Is Nothing Then Return False
        Dim index As Integer = rtb.GetCharIndexFromPosition(New Point(1, rtb.ClientSize.Height - 2))
        Dim lineNumber As Integer = rtb.GetLineFromCharIndex(index)
        Return lineNumber >= rtb.GetLineFromCharIndex(rtb.TextLength) - 1
    End Function

    Public Sub TrimHead(ByVal rtb As RichTextBox, ByVal maxChars As Integer, ByVal keepTailChars As Integer)
        If rtb Is Nothing Then Exit Sub
        If rtb.TextLength <= maxChars Then Exit Sub
        ' With 1000 chars, maxChars 800 and keepTailChars 500, limit is 500 and 500 chars remain;
        ' a tail longer than the text gives 0.
        Dim limit As Integer = Math.Max(0, rtb.TextLength - keepTailChars)
        rtb.Select(0, limit)
        rtb.SelectedText = String.Empty
        rtb.SelectionStart = rtb.TextLength
        rtb.SelectionLength = 0
    End Sub
End Module
