' Another site variant of the base class. makeString builds a hyphenated, lowercase address, and
' processString keeps text lines outside script blocks. It works like the album-based site's
' parser, but it detects script tags only at the start of a line.
Namespace LyricsFinder
Public Class TwoFamousLyrics
    Inherits LyricsFinder.LyricsDirectory

    Public Overrides Function makeString(ByVal strBand As String, ByVal strTitle As String) As String

        ' http://www.2famouslyrics.com/abba/ring-ring.html
        Dim strStart As String = "http://www.2famouslyrics.com/"
        Dim strFinal As String

        ' For example, "Red Moon" and "Don't Go" give r/red-moon/dont-go.html.
        strBand = strBand.Replace(" ", "-")
        strTitle = strTitle.Replace(" ", "-")
        strTitle = strTitle.Replace("'", "")

        strFinal = strStart & strBand.Substring(0, 1).ToLower & "/" & strBand.ToLower & "/" & strTitle.ToLower & ".html"

        Return strFinal

    End Function

    Public Overrides Function processString(ByVal strData As String) As String

        Dim nCount As Integer
        Dim strRead As String
        Dim strText As String = ""
        Dim sRead As New System.IO.StringReader(strData)
        Dim intPosition As Integer
        Dim intScript As Integer

        Do While True
            strRead = sRead.ReadLine()
            nCount += 1
            If nCount = 15000 Then
                Exit Do
            ElseIf strRead Is Nothing Then
                Exit Do
            ElseIf strRead.Length > 1 Then
                ' Script tags are looked for only in lines longer than seven characters, because
                ' Substring(0, 7) needs seven.
                If strRead.Length > 7 Then
                    ' Only matches at the very start of a line. A tag further in does not change
                    ' the flag, nor does a script closed on the line it opens.
                    If strRead.Substring(0, 7) = "<script" And strRead.IndexOf("</script") = -1 Then
                        intScript = 1
                    ElseIf strRead.Substring(0, 7) = "</scrip" Then
                        intScript = 0
                    End If
                End If
                ' This test runs for every line longer than one character, so short lyric lines
                ' such as "Oh yeah" are kept here, unlike in LyricsFind.
                If strRead.Substring(0, 1) <> "<" And intScript < 1 And strRead.Substring(0, 1) <> " " Then
                    intPosition = strRead.IndexOf("<br />")
                    If intPosition > -1 Then
                        ' Six characters are cut for "<br />". For example, "Hello<br />" becomes
                        ' "Hello" plus CRLF.
                        strRead = strRead.Substring(0, Len(strRead) - 6) & vbCrLf
                    End If
                    strText = strText & strRead
                End If
            End If
        Loop
        processString = strText


    End Function

End Class
End Namespace
