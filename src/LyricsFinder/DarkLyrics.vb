' Overrides two LyricsDirectory hooks: one turns a band and title into a lowercase, space-free
' page address, and the other keeps only the plain text lines of the fetched HTML.
Imports System.IO

Namespace LyricsFinder
Public Class DarkLyrics
    Inherits LyricsDirectory

    Public Overrides Function makeString(ByVal strBand As String, ByVal strTitle As String) As String
        Dim strFinal As String = "http://www.azlyrics.com/lyrics/"
        ' Spaces are removed, not replaced, so "Iron Maiden" and "Fear" give
        ' ".../ironmaiden/fear.html".
        strBand = strBand.Replace(" ", "")
        strTitle = strTitle.Replace(" ", "")
        strFinal = strFinal & strBand.ToLower & "/" & strTitle.ToLower & ".html"

        Return strFinal
    End Function

    Public Overrides Function processString(ByVal strData As String) As String
        Dim strFinal As String = ""
        Dim reader As New StringReader(strData)
        Dim i As Integer
        While True
            Dim line As String = reader.ReadLine()
            i += 1

            ' The counter rises before the end check, so at most 14,999 lines are read.
            If i = 15000 Then
                Exit While
            End If

            If line Is Nothing Then
                Exit While
            End If
            If line.Length > 1 Then
                ' Lines of one character and lines starting with a tag are skipped.
                If line.Substring(0, 1) <> "<" Then
                    Dim iPos As Integer = line.IndexOf("<br>")
                    If iPos > -1 Then
                        ' This assumes "<br>" ends the line: "Hello<br>" becomes "Hello" plus a
                        ' newline. Text lines without it are joined to the next line with no
                        ' break.
                        line = line.Substring(0, Len(line) - 4) & vbNewLine
                    End If
                    strFinal += line
                End If
            End If
        End While

        Return strFinal
    End Function

End Class
End Namespace
