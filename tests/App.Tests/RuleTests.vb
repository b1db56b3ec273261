Imports HundredMilesSoftware.UltraID3Lib
Imports LyricsFinder

''' <summary>
''' Checks each site class's address building and page reading on fixed strings, then getLyrics
''' against the local server and EvilLyrics against a laid-out folder.
''' </summary>
Public Class RuleTests

    ''' <summary>
    ''' LyricsFind's makeString and processString are not public, so they are reached by reflection;
    ''' its makeString also takes the album.
    ''' </summary>
    Private Shared Function LyricsFindCall(ByVal strName As String, ByVal ParamArray args As Object()) As String
        Return CStr(CallPrivate(New LyricsFind, strName, args))
    End Function

    <Fact>
    Public Sub EachSiteBuildsItsOwnAddress()
        ' These are the forms the local server's Address builds: lyricsdirectory keeps case and
        ' spaces, azlyrics drops spaces but keeps the apostrophe, and the dashed sites lower-case,
        ' with 2famouslyrics and lyricsfind also dropping the apostrophe.
        Assert.Equal("http://www.lyricsdirectory.com/index/t/The Band/The Band - Don't Stop lyrics.htm", New LyricsDirectory().makeString("The Band", "Don't Stop"))
        Assert.Equal("http://www.azlyrics.com/lyrics/theband/don'tstop.html", New DarkLyrics().makeString("The Band", "Don't Stop"))
        Assert.Equal("http://www.mp3lyrics.org/t/the-band/don't-stop/printerfriendly.html", New Mp3Lyrics().makeString("The Band", "Don't Stop"))
        Assert.Equal("http://www.2famouslyrics.com/t/the-band/dont-stop.html", New TwoFamousLyrics().makeString("The Band", "Don't Stop"))
        Assert.Equal("http://www.lyricsfind.com/t/the-band/best-of/dont-stop.php", LyricsFindCall("makeString", "The Band", "Don't Stop", "Best Of"))
    End Sub

    <Fact>
    Public Sub LyricsDirectoryKeepsTextLinesAndBreaksAtBR()
        Dim strPage As String = "<html>" & vbCrLf & "One<BR>" & vbCrLf & "x" & vbCrLf & "Two " & vbCrLf & "three<br>" & vbCrLf & "</html>"
        ' Only upper-case <BR> ends a line: <html> and x are dropped, and Two runs on into
        ' three<br>, which stays as text.
        Assert.Equal("One" & vbCrLf & "Two three<br>", New LyricsDirectory().processString(strPage))
    End Sub

    <Fact>
    Public Sub DarkLyricsBreaksAtLowerCaseBr()
        Dim strPage As String = "<div>" & vbCrLf & "One<br>" & vbCrLf & "Two<BR>" & vbCrLf & "Three<br>"
        ' The reverse of LyricsDirectory: <br> ends a line and <BR> stays inside the text.
        Assert.Equal("One" & vbCrLf & "Two<BR>Three" & vbCrLf, New DarkLyrics().processString(strPage))
    End Sub

    <Fact>
    Public Sub Mp3LyricsReadsBrLinesAndEmptiesTheArchivePage()
        Dim strPage As String = "<br><b>Title</b><br>" & vbCrLf & "<br>" & vbCrLf & "<br>One<br>" & vbCrLf & "Two<br>" & vbCrLf & "<p>x</p>"
        ' The bold title line, the bare <br> and the <p> line give nothing, and <br>One<br> gives
        ' One.
        Assert.Equal("One" & vbCrLf & "Two" & vbCrLf, New Mp3Lyrics().processString(strPage))
        ' The archive-search sentence empties the whole result, including the Words line before
        ' it.
        Assert.Equal("", New Mp3Lyrics().processString("Words<br>" & vbCrLf & "Try searching or manually browsing our lyrics archive by letter"))
    End Sub

    <Fact>
    Public Sub TwoFamousLyricsSkipsScriptBlocksAndIndentedLines()
        Dim strPage As String = "<script type=""text/javascript"">" & vbCrLf & "var ad = 1;" & vbCrLf & "</script>" & vbCrLf & "<script src=""ad.js""></script>" & vbCrLf &
            "One<br />" & vbCrLf & " indented line" & vbCrLf & "Two<br />" & vbCrLf & "ab" & vbCrLf & "<div><script>" & vbCrLf & "Three<br />"
        ' The script block and the one-line script are skipped and the indented line is dropped;
        ' ab, having no break, joins Three, and <div><script> is dropped as markup without opening
        ' a block.
        Assert.Equal("One" & vbCrLf & "Two" & vbCrLf & "abThree" & vbCrLf, New TwoFamousLyrics().processString(strPage))
    End Sub

    <Fact>
    Public Sub LyricsFindDropsShortLinesAndScriptsAnywhereInALine()
        Dim strPage As String = "Long enough<br />" & vbCrLf & "Oh yeah" & vbCrLf & "<div><script>" & vbCrLf & "hidden line<br />" & vbCrLf &
            "x</script>" & vbCrLf & " indented line" & vbCrLf & "Shown again<br />"
        ' Unlike TwoFamousLyrics, a <script> anywhere in a line skips lines up to the one holding
        ' </script>, and the seven-character Oh yeah is dropped as short.
        Assert.Equal("Long enough" & vbCrLf & "Shown again" & vbCrLf, LyricsFindCall("processString", strPage))
    End Sub

    <Fact>
    Public Sub EveryParserStopsAtLine15000()
        Dim objPage As New Text.StringBuilder
        For i As Integer = 1 To 14999
            objPage.Append("abcdefgh" & vbCrLf)
        Next
        objPage.Append("LASTLINE" & vbCrLf)
        Dim strPage As String = objPage.ToString()
        ' Lines without a break tag run together, so the expected text is the first 14999 lines
        ' joined, 119992 characters, with the 15000th line never read.
        Dim strExpected As String = strPage.Replace(vbCrLf, "").Replace("LASTLINE", "")
        Assert.Equal(strExpected, New LyricsDirectory().processString(strPage))
        Assert.Equal(strExpected, New DarkLyrics().processString(strPage))
        Assert.Equal(strExpected, New Mp3Lyrics().processString(strPage))
        Assert.Equal(strExpected, New TwoFamousLyrics().processString(strPage))
        Assert.Equal(strExpected, LyricsFindCall("processString", strPage))
    End Sub

    <Fact>
    Public Sub GetLyricsIsEmptyWithoutArtistOrTitleAndWhenTheSiteHasNoPage()
        Dim objServer As LyricsServer.Server = StartSites()
        Dim objTag As New UltraID3 With {.Artist = "", .Title = "Paper Lanterns"}
        Assert.Equal("", New LyricsDirectory().getLyrics(objTag))
        objTag.Artist = "Glass Harbor" : objTag.Title = ""
        Assert.Equal("", New LyricsFind().getLyrics(objTag))
        ' Without an artist or a title the result is empty before any request reaches the server.
        Assert.Empty(objServer.Requests)
        objTag.Title = "Paper Lanterns"
        ' An address the server has no page for gets a 404, which the test expects to come back as
        ' an empty string.
        Assert.Equal("", New Mp3Lyrics().getLyrics(New UltraID3 With {.Artist = "Glass Harbor", .Title = "Northbound Letters"}))
        Assert.StartsWith("Paper lanterns drifting", New Mp3Lyrics().getLyrics(objTag))
        objServer.Stop()
    End Sub

    <Fact>
    Public Sub EvilLyricsFileIsNamedByArtistAndTitleWithUnderscores()
        ' A fresh current directory holds no EvilLyrics folder yet, so the first lookup finds
        ' nothing.
        Directory.SetCurrentDirectory(NewFolder())
        Dim objClockwork As New UltraID3 With {.Artist = "Velvet Engine", .Title = "Don't Stop the Clockwork"}
        Assert.Equal("", New EvilLyrics().getLyric(objClockwork))
        LayOutEvilLyrics()
        Assert.StartsWith("Brass and springs", New EvilLyrics().getLyric(objClockwork))
        Assert.Equal("", New EvilLyrics().getLyric(New UltraID3 With {.Artist = "Velvet Engine", .Title = "Copper Rain"}))
        Assert.Equal("", New EvilLyrics().getLyric(New UltraID3 With {.Artist = "Nobody", .Title = "Winter Kettle"}))
    End Sub

End Class
