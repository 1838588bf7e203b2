' Strips accents from text and can then reduce it to ASCII letters and digits.
' STRING_OdstranDiakritiku trims the input and passes each character through
' Get_ZnakBezDiakritiky, which swaps each listed accented letter for its base letter.
' STRING_UnicodeFormat runs that step first, then keeps only ASCII letters, digits and, if
' LeaveSpace is set, spaces. The methods are shared and keep no state, so they can be called in
' any order.
Option Explicit On


Namespace Core
Public Class [Shared]

    ''' <summary>
    ''' Convert the string returned to a Unicode format
    ''' </summary>
    ''' <param name="Retezec">The string information convert</param>
    ''' <returns>String</returns>
    Public Shared Function STRING_UnicodeFormat(ByVal Retezec As String,
                                                Optional ByVal LeaveSpace As Boolean = False) As String
        ' If removing accents throws, the caller gets an empty string rather than the original
        ' input.
        Try
            Retezec = STRING_OdstranDiakritiku(Retezec)
        Catch ex As Exception
            Return ""
        End Try
        Try
            Dim i As Integer
            Dim Vysledek As String = ""
            Select Case LeaveSpace
                Case True
                    ' Retezec was already trimmed by STRING_OdstranDiakritiku, so this bound
                    ' covers the whole string. For example, "Šťáva č. 5" becomes "Stava c. 5", and
                    ' this branch returns "Stava c 5".
                    For i = 1 To Len(Trim(Retezec))
                        ' The three tests are the ASCII ranges 0-9, A-Z and a-z. They never
                        ' overlap, so each character is appended at most once.
                        If (Asc(Mid(Retezec, i, 1)) >= 48 And Asc(Mid(Retezec, i, 1)) <= 57) Then Vysledek = Vysledek & Mid(Retezec, i, 1)
                        If (Asc(Mid(Retezec, i, 1)) >= 65 And Asc(Mid(Retezec, i, 1)) <= 90) Then Vysledek = Vysledek & Mid(Retezec, i, 1)
                        If (Asc(Mid(Retezec, i, 1)) >= 97 And Asc(Mid(Retezec, i, 1)) <= 122) Then Vysledek = Vysledek & Mid(Retezec, i, 1)
                        ' Only spaces inside the text can survive, because leading and trailing
                        ' spaces were trimmed away before this loop.
                        If Mid(Retezec, i, 1) = " " Then Vysledek = Vysledek & Mid(Retezec, i, 1)
                    Next i
                Case Else
                    ' Without LeaveSpace, the same "Stava c. 5" gives "Stavac5", since spaces and
                    ' punctuation are dropped.
                    For i = 1 To Len(Trim(Retezec))
                        If (Asc(Mid(Retezec, i, 1)) >= 48 And Asc(Mid(Retezec, i, 1)) <= 57) Then Vysledek = Vysledek & Mid(Retezec, i, 1)
                        If (Asc(Mid(Retezec, i, 1)) >= 65 And Asc(Mid(Retezec, i, 1)) <= 90) Then Vysledek = Vysledek & Mid(Retezec, i, 1)
                        If (Asc(Mid(Retezec, i, 1)) >= 97 And Asc(Mid(Retezec, i, 1)) <= 122) Then Vysledek = Vysledek & Mid(Retezec, i, 1)
                    Next i
            End Select
            Return Vysledek
        Catch ex As Exception
            ' If filtering fails, the de-accented but unfiltered text is returned instead.
            Return Retezec
        End Try

    End Function

    ''' <summary>
    ''' Remove the accents from the text
    ''' </summary>
    ''' <param name="text">The string information</param>
    ''' <returns>String</returns>
    Public Shared Function STRING_OdstranDiakritiku(ByVal text As String) As String
        Dim i As Integer
        Dim delka As Integer
        Dim vysledek As String = ""
        Dim znakText As String = ""

        ' Because of this trim, STRING_UnicodeFormat never returns leading or trailing spaces,
        ' even with LeaveSpace set.
        text = Trim(text)

        delka = Len(text)

        ' For an empty or all-space string the loop does not run and the result is an empty
        ' string.
        For i = 1 To delka
            znakText = Mid(text, i, 1)
            ' Each character maps to exactly one character, so the output keeps the length of the
            ' trimmed input.
            vysledek = vysledek + Get_ZnakBezDiakritiky(znakText)
        Next i

        Return vysledek
    End Function

    ''' <summary>
    ''' Get the character without accents
    ''' </summary>
    ''' <param name="znak">string</param>
    Private Shared Function Get_ZnakBezDiakritiky(ByVal znak As String) As String
        Dim ret As String = ""

        ' Only the first character is looked at. An empty string falls through to Case Else and
        ' comes back empty.
        znak = Mid(znak, 1, 1)

        ' Entries that map a plain letter to itself give the same result as Case Else.
        Select Case znak
            Case "á" : ret = "a"
            Case "č" : ret = "c"
            Case "ď" : ret = "d"
            Case "ě" : ret = "e"
            Case "é" : ret = "e"
            Case "í" : ret = "i"
            Case "ľ" : ret = "l"
            Case "ň" : ret = "n"
            Case "ó" : ret = "o"
            Case "ř" : ret = "r"
            Case "š" : ret = "s"
            Case "ť" : ret = "t"
            Case "ú" : ret = "u"
            Case "ů" : ret = "u"
            Case "ý" : ret = "y"
            Case "ž" : ret = "z"
            Case "Á" : ret = "A"
            Case "Č" : ret = "C"
            Case "Ď" : ret = "D"
            Case "Ě" : ret = "E"
            Case "É" : ret = "E"
            Case "Í" : ret = "I"
            Case "Ľ" : ret = "L"
            Case "Ň" : ret = "N"
            Case "Ó" : ret = "O"
            Case "Ř" : ret = "R"
            Case "Š" : ret = "S"
            Case "Ť" : ret = "T"
            Case "Ú" : ret = "U"
            Case "Ů" : ret = "U"
            Case "Ý" : ret = "Y"
            Case "Ž" : ret = "Z"
            Case "A" : ret = "A"
            Case "Â" : ret = "A"
            Case "Ä" : ret = "A"
            Case "E" : ret = "E"
            Case "Ë" : ret = "E"
            Case "Î" : ret = "I"
            Case "I" : ret = "I"
            Case "Ô" : ret = "O"
            Case "O" : ret = "O"
            Case "Ö" : ret = "O"
            Case "U" : ret = "U"
            Case "Ü" : ret = "U"
            Case "â" : ret = "a"
            Case "a" : ret = "a"
            Case "ä" : ret = "a"
            Case "e" : ret = "e"
            Case "ë" : ret = "e"
            Case "î" : ret = "i"
            Case "i" : ret = "i"
            Case "n" : ret = "n"
            Case "ô" : ret = "o"
            Case "o" : ret = "o"
            Case "ö" : ret = "o"
            Case "u" : ret = "u"
            Case "ü" : ret = "u"
            Case "y" : ret = "y"
            Case "C" : ret = "C"
            Case "c" : ret = "c"
            Case "G" : ret = "G"
            Case "g" : ret = "g"
            Case "H" : ret = "H"
            Case "h" : ret = "h"
            Case "J" : ret = "J"
            Case "j" : ret = "j"
            Case "Ő" : ret = "O"
            Case "ő" : ret = "o"
            Case "S" : ret = "S"
            Case "s" : ret = "s"
            Case "Ű" : ret = "U"
            Case "ű" : ret = "u"
            Case "Y" : ret = "Y"
            ' Any character not listed, such as other accented letters or punctuation, is returned
            ' unchanged. STRING_UnicodeFormat later drops it unless it is an ASCII letter, digit
            ' or kept space.
            Case Else : ret = znak
        End Select

        Return ret
    End Function

End Class
End Namespace
