Option Strict On
Option Explicit On

''' <summary>
''' Garde la trace des clés de traduction introuvables (appelé par Lang.R). Chaque clé n'est notée
''' qu'une fois, sans fenêtre ni exception : une ligne Trace et une liste en mémoire.
''' </summary>
Friend Module MissingKeysLogger

    Private ReadOnly _cles As New HashSet(Of String)(StringComparer.Ordinal)
    Private ReadOnly _verrou As New Object()

    ''' <summary>Clés manquantes déjà notées, dans l'ordre de leur premier passage.</summary>
    Friend ReadOnly Property Cles_manquantes As New List(Of String)

    Public Sub Log(key As String, text As String)
        Try
            SyncLock _verrou
                If Not _cles.Add(If(key, String.Empty)) Then Exit Sub
                Cles_manquantes.Add(If(key, String.Empty))
            End SyncLock
            Trace.WriteLine("Clé de traduction manquante : " & key & " = " & text)
        Catch
        End Try
    End Sub

End Module
