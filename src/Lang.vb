' Translates interface text by using the fallback text itself as the lookup source for a resource
' key. R trims off surrounding whitespace, turns the core into a key with MakeKey, and looks it up
' for the current UI culture. It then puts the original whitespace back around the result. Blank
' text and missing translations are logged, and the unchanged fallback is returned. Rf translates
' a format template first and only then fills in its arguments.
Option Strict On
Option Explicit On

Imports System.Globalization
Imports System.Resources
Imports System.Text
Imports System.Text.RegularExpressions

Friend Module Lang

    Public ReadOnly Property RM As ResourceManager
        Get
            Return My.Resources.Resources.ResourceManager
        End Get
    End Property

    Public Function R(fallback As String) As String

        If fallback Is Nothing Then Return String.Empty

        ' The lazy core and Singleline option let multi-line text keep its leading and trailing
        ' whitespace apart from the core.
        Dim m = Regex.Match(fallback, "^(?<pre>\s*)(?<core>.*?)(?<suf>\s*)$", RegexOptions.Singleline)

        Dim pre = m.Groups("pre").Value
        Dim core = m.Groups("core").Value
        Dim suf = m.Groups("suf").Value

        If String.IsNullOrWhiteSpace(core) Then
            MissingKeysLogger.Log("Text_Empty", fallback)
            Return fallback
        End If

        Dim key = MakeKey(core)
        Dim traduit = RM.GetString(key, CultureInfo.CurrentUICulture)

        If String.IsNullOrEmpty(traduit) Then
            MissingKeysLogger.Log(key, core)
            Return fallback

        End If

        Return pre & traduit & suf

    End Function

    Public Function Rf(formatFallback As String, ParamArray args() As Object) As String
        Dim template As String = R(formatFallback)
        ' Placeholders must survive translation, or String.Format throws.
        Return String.Format(CultureInfo.CurrentCulture, template, args)
    End Function

    Public Function MakeKey(text As String) As String

        If text Is Nothing Then Return "Text_Empty"

        Dim s = text.Trim()

        If s.Length = 0 Then Return "Text_Empty"

        ' Example: "Café d’été" becomes "Café_d'été", then "Cafe_d'ete", and finally "Cafe_d_ete".
        s = s.Replace("’", "'").Replace(" ", "_")
        s = RemoveDiacritics(s)
        s = Regex.Replace(s, "[^A-Za-z0-9_]", "_")
        ' A leading digit gets an underscore, so "3 items" becomes "_3_items".
        If Char.IsDigit(s(0)) Then s = "_" & s
        Return s
    End Function

    Private Function RemoveDiacritics(s As String) As String

        ' FormD splits each accented letter into a base letter and a combining mark, and the loop
        ' drops that mark.
        Dim normalized = s.Normalize(NormalizationForm.FormD)
        Dim sb As New StringBuilder()

        For Each c In normalized
            Dim uc = CharUnicodeInfo.GetUnicodeCategory(c)

            If uc <> UnicodeCategory.NonSpacingMark Then sb.Append(c)

        Next

        Return sb.ToString().Normalize(NormalizationForm.FormC)

    End Function

End Module
