' Reuses getLyrics from the base class and overrides only address building and parsing, for
' another site's printer-friendly page. The parser keeps lines that start with text, or that start
' with "<br>" followed by text. It returns "" as soon as it meets the site's not-found wording.
Imports System.IO
Namespace LyricsFinder
Public Class Mp3Lyrics
    Inherits LyricsFinder.LyricsDirectory

    Public Overrides Function makeString(ByVal strBand As String, ByVal strTitle As String) As String

        Dim strStart As String = "http://www.mp3lyrics.org/"
        Dim strFinal As String

        ' For example, "Red Moon" and "Don't Go" give r/red-moon/don't-go/printerfriendly.html.
        ' Apostrophes are kept here, unlike the other hyphenating sites.
        strBand = strBand.Replace(" ", "-")
        strTitle = strTitle.Replace(" ", "-")

        strFinal = strStart & strBand.Substring(0, 1).ToLower & "/" & strBand.ToLower & "/" & strTitle.ToLower & "/printerfriendly.html"

        Return strFinal
    End Function

    Public Overrides Function processString(ByVal strData As String) As String

        Dim nCount As Integer
        Dim strRead As String
        Dim strText As String = ""
        Dim sRead As New StringReader(strData)
        Dim intPosition As Integer

        Do While True
            strRead = sRead.ReadLine()
            nCount += 1
            If nCount = 15000 Then
                Exit Do
            ElseIf strRead Is Nothing Then
                Exit Do
            ElseIf strRead.IndexOf("or manually browsing our lyrics archive by letter") > -1 Then
                strText = ""
                Exit Do
            ElseIf strRead.Length > 1 Then
                ' A line that starts with "<br>" but isn't exactly "<br>" has at least five
                ' characters, so Substring(0, 5) stays in range. For example, "<br>Hello<br>"
                ' gives "Hello" plus CRLF, while "<br><i>" is skipped.
                If strRead.StartsWith("<br>", StringComparison.Ordinal) And strRead <> "<br>" Then
                    If strRead.Substring(0, 5) <> "<br><" Then
                        strRead = strRead.Substring(4)
                        intPosition = strRead.IndexOf("<br>")
                        If intPosition > -1 Then
                            strRead = strRead.Substring(0, Len(strRead) - 4) & vbCrLf
                        End If
                        strText = strText & strRead
                    End If
                ElseIf strRead.Substring(0, 1) <> "<" Then
                    intPosition = strRead.IndexOf("<br>")
                    If intPosition > -1 Then
                        strRead = strRead.Substring(0, Len(strRead) - 4) & vbCrLf
                    End If
                    strText = strText & strRead
                End If
            End If

        Loop
        processString = strText

    End Function

End Class
End Namespace
