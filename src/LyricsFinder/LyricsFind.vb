' Follows the same flow as the base directory class, but on its own. getLyrics builds an address
' from artist, album and title, downloads the page, and processString keeps text lines outside
' script blocks. Only artist and title are checked before the request; the album goes into the
' address as it is. Any download error returns "".
Imports System.Net
Imports System.IO
Imports HundredMilesSoftware.UltraID3Lib
Namespace LyricsFinder
Public Class LyricsFind

    Public Function getLyrics(ByVal mp3ID As UltraID3) As String

        Dim nClient As New WebClient

        Dim strHTML As String
        If mp3ID.Artist = "" Or mp3ID.Title = "" Then
            getLyrics = ""
            Exit Function
        Else
            Try
                strHTML = nClient.DownloadString(makeString(mp3ID.Artist, mp3ID.Title, mp3ID.Album))
            Catch
                getLyrics = ""
                Exit Function
            End Try
            getLyrics = processString(strHTML)
        End If

    End Function

    Private Function makeString(ByVal strBand As String, ByVal strTitle As String, ByVal strAlbum As String) As String
        Dim strStart As String = "http://www.lyricsfind.com/"
        Dim strFinal As String

        ' Spaces become hyphens and everything is lowercased, and apostrophes are removed from the
        ' title only. For example, "Red Moon", "Night Songs" and "Don't Go" give
        ' r/red-moon/night-songs/dont-go.php.
        strBand = strBand.Replace(" ", "-")
        strTitle = strTitle.Replace(" ", "-")
        strTitle = strTitle.Replace("'", "")
        strAlbum = strAlbum.Replace(" ", "-")

        strFinal = strStart & strBand.Substring(0, 1).ToLower & "/" & strBand.ToLower & "/" & strAlbum.ToLower & "/" & strTitle.ToLower & ".php"

        Return strFinal

    End Function

    Private Function processString(ByVal strData As String) As String

        Dim nCount As Integer
        Dim strRead As String
        Dim strText As String = ""
        Dim sRead As New StringReader(strData)
        Dim intPosition As Integer
        Dim intScript As Integer

        Do While True
            strRead = sRead.ReadLine()
            nCount += 1
            ' The same 15000-line cap as the other parsers applies.
            If nCount = 15000 Then
                Exit Do
            ElseIf strRead Is Nothing Then
                Exit Do
            ElseIf strRead.Length > 1 Then
                ' Lines of two to seven characters are ignored entirely here, including short
                ' lyric lines.
                If strRead.Length > 7 Then
                    ' A line holding both an opening and a closing script tag clears the flag.
                    If strRead.IndexOf("<script") > -1 And strRead.IndexOf("</script") = -1 Then
                        intScript = 1
                    ElseIf strRead.IndexOf("</script") > -1 Then
                        intScript = 0
                    ElseIf strRead.Substring(0, 1) <> "<" And intScript < 1 And strRead.Substring(0, 1) <> " " Then
                        intPosition = strRead.IndexOf("<br />")
                        If intPosition > -1 Then
                            ' Six characters are cut for "<br />". For example, "Hello<br />"
                            ' becomes "Hello" plus CRLF.
                            strRead = strRead.Substring(0, Len(strRead) - 6) & vbCrLf
                        End If
                        strText = strText & strRead
                    End If
                End If
            End If

        Loop
        processString = strText


    End Function


End Class
End Namespace
