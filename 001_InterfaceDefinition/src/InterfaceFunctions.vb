''' <summary>
''' Helpers shared by the library's classes.
''' </summary>
Public Class InterfaceFunctions

    ''' <summary>
    ''' SEO address of a catalog page: "/" type "/" name "-" id, with the name in lower case,
    ''' accents removed and every run of other characters than letters and digits turned into one
    ''' "-". Example: ("prod", "Brzdové destičky 12V", 345) gives "/prod/brzdove-desticky-12v-345".
    ''' An empty name gives "/prod/345".
    ''' </summary>
    Public Shared Function GenerateSeoUrl(type As String, name As String, id As Integer) As String
        Dim decomposed As String = If(name, "").ToLowerInvariant().Normalize(Text.NormalizationForm.FormD)
        Dim sb As New Text.StringBuilder
        For Each c As Char In decomposed
            If Globalization.CharUnicodeInfo.GetUnicodeCategory(c) = Globalization.UnicodeCategory.NonSpacingMark Then Continue For
            If (c >= "a"c AndAlso c <= "z"c) OrElse (c >= "0"c AndAlso c <= "9"c) Then
                sb.Append(c)
            ElseIf sb.Length > 0 AndAlso sb(sb.Length - 1) <> "-"c Then
                sb.Append("-"c)
            End If
        Next
        Dim slug As String = sb.ToString().Trim("-"c)
        If slug.Length = 0 Then Return "/" & type & "/" & id
        Return "/" & type & "/" & slug & "-" & id
    End Function

    ''' <summary>
    ''' Removes "]]>" until none is left, so the value cannot end a CDATA section early: "a]]]>>b"
    ''' gives "ab". value must not be Nothing.
    ''' </summary>
    Public Shared Function RemoveCDataEnd(ByVal value As String) As String
        Do While value.Contains("]]>")
            value = value.Replace("]]>", "")
        Loop
        Return value
    End Function

End Class
