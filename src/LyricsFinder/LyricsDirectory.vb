' Fetches a lyrics page for an MP3's artist and title from a web site and pulls the lyric text out
' of the HTML. getLyrics builds the address with makeString, downloads it, and passes the page to
' processString. Both helpers are Overridable, so subclasses reuse getLyrics with another site's
' address and parser. A missing tag field or any download error yields an empty string.
Imports System.Net
Imports System.IO
Imports HundredMilesSoftware.UltraID3Lib

Namespace LyricsFinder
Public Class LyricsDirectory
    Overridable Function getLyrics(ByVal mp3ID As UltraID3) As String
        Dim nClient As New WebClient

        Dim strHTML As String
        ' Either field being empty returns "" before any request is made, which also keeps
        ' makeString's Substring(0, 1) from seeing an empty band.
        If mp3ID.Artist = "" Or mp3ID.Title = "" Then
            getLyrics = ""
            Exit Function
        Else
            Try
                strHTML = nClient.DownloadString(makeString(mp3ID.Artist, mp3ID.Title))
            Catch
                getLyrics = ""
                Exit Function
            End Try
            getLyrics = processString(strHTML)
        End If
    End Function

    Overridable Function makeString(ByVal strBand As String, ByVal strTitle As String) As String

        Dim strStart As String = "http://www.lyricsdirectory.com/index/"
        Dim strURL As String

        ' The first letter of the band is lowercased, then the band name is used twice unchanged.
        ' For example, "Red Moon" and "Don't Go" give index/r/Red Moon/Red Moon - Don't Go
        ' lyrics.htm.
        strURL = strStart & strBand.Substring(0, 1).ToLower & "/" & strBand & "/" & strBand

        strURL = strURL & " - " & strTitle & " lyrics.htm"

        Return strURL

    End Function

    Overridable Function processString(ByVal strData As String) As String

        Dim nCount As Integer
        Dim strRead As String
        Dim strText As String = ""
        Dim sRead As New StringReader(strData)
        Dim intLen As Integer

        Do While True
            strRead = sRead.ReadLine()
            nCount += 1
            ' Reading stops after 15000 lines even if the page goes on.
            If nCount = 15000 Then
                Exit Do
            ElseIf strRead Is Nothing Then
                Exit Do
            ElseIf strRead.Length > 1 Then
                ' Only lines that don't start with "<" count as text, and lines of one character
                ' are dropped.
                If strRead.Substring(0, 1) <> "<" Then
                    intLen = strRead.IndexOf("<BR>")
                    If intLen > -1 Then
                        ' If "<BR>" appears anywhere, the last four characters are cut. For
                        ' example, "Hello<BR>" becomes "Hello" plus CRLF.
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
