' Looks up a lyrics text file in a fixed local EvilLyrics folder, using the tag's artist and
' title, and returns the file's text, or an empty string if there is none.
Imports System.IO

Namespace LyricsFinder
Public Class EvilLyrics

    Public Function getLyric(ByVal mp3ID As HundredMilesSoftware.UltraID3Lib.UltraID3) As String
        Dim strReturn As String = ""
        Dim letter As String = Nothing

        If Directory.Exists("C:\Program Files\EvilLyrics") = True And mp3ID.Artist <> "" Then
            ' The subfolder is the artist's first letter in upper case.
            letter = mp3ID.Artist.Substring(0, 1).ToUpper
        Else
            strReturn = ""
        End If

        ' If the check above fails, letter stays Nothing and joins as empty, so this test falls
        ' back to the Lyrics folder itself.
        If Directory.Exists("C:\Program Files\EvilLyrics\Lyrics\" & letter) Then
            ' The file name is "Artist - Title.txt" with apostrophes in the title swapped for
            ' underscores, so "Don't" is looked up as "Don_t".
            If File.Exists("C:\Program Files\EvilLyrics\Lyrics\" & letter & "\" & mp3ID.Artist & " - " & mp3ID.Title.Replace("'", "_") & ".txt") = True Then
                strReturn = File.ReadAllText("C:\Program Files\EvilLyrics\Lyrics\" & letter & "\" & mp3ID.Artist & " - " & mp3ID.Title.Replace("'", "_") & ".txt")
            Else
                strReturn = ""
            End If
        Else
            strReturn = ""
        End If

        Return strReturn
    End Function

End Class
End Namespace
