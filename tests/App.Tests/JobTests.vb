Imports HundredMilesSoftware.UltraID3Lib
Imports LyricsFinder

''' <summary>
''' Runs whole jobs of Form1, LyricsBrowser and Preferences on fresh temp folders of MP3 files,
''' calling their private methods through CallPrivate. The tests change the process-wide default
''' proxy and current directory, so the assembly turns off parallel runs.
''' </summary>
Public Class JobTests

    <Fact>
    Public Sub GetLyricsFromInternetFillsFilesWithoutLyrics()
        ' Every request that uses the default proxy now goes to the local server, and its Requests
        ' list keeps each full address asked for.
        Dim objServer As LyricsServer.Server = StartSites()
        Dim strDir As String = NewFolder()
        Dim strOwn As String = MakeMp3(Path.Combine(strDir, "own.mp3"), "Glass Harbor", "Paper Lanterns", "Low Tide", "Our own words")
        Dim strStatic As String = MakeMp3(Path.Combine(strDir, "static.mp3"), "Glass Harbor", "Salt and Static")
        ' The upper-case RAIN.MP3 and sub/orchard.mp3 check that the scan takes .MP3 in any case
        ' and goes into sub-folders, while notes.txt is passed over.
        Dim strRain As String = MakeMp3(Path.Combine(strDir, "RAIN.MP3"), "Velvet Engine", "Copper Rain", "Brass Hearts")
        Dim strOrchard As String = MakeMp3(Path.Combine(strDir, "sub", "orchard.mp3"), "Marlow Finch", "Quiet Orchard", "Seasons Apart")
        Dim strMissing As String = MakeMp3(Path.Combine(strDir, "missing.mp3"), "Nobody Known", "No Such Song")
        File.WriteAllText(Path.Combine(strDir, "notes.txt"), "not an mp3")

        Dim objForm As New Form1
        ' With 0 the lyrics come from the web sites; the next test passes 1 and expects no request
        ' at all.
        CallPrivate(objForm, "ProcessDirectory", strDir, 0)
        objServer.Stop()

        ' Each list ends with a line break, so Lines has an empty last entry: five MP3s give five
        ' lines, and all but own.mp3 lack lyrics, giving four.
        Assert.Equal(5, objForm.txtLyrics.Lines.Length - 1)
        Assert.Equal(4, objForm.txtWithoutLyrics.Lines.Length - 1)
        Assert.Equal(strMissing & vbCrLf, objForm.txtLyricsNotFound.Text)
        Assert.Equal("Our own words", ReadLyrics(strOwn))
        ' Lyrics from a page keep a break after every line, while the lyrics own.mp3 already had
        ' stay as written.
        Assert.Equal("Salt and static on the radio" & vbCrLf & "Tuning in to nights we used to know" & vbCrLf, ReadLyrics(strStatic))
        Assert.StartsWith("Copper rain is falling on the town", ReadLyrics(strRain))
        Assert.StartsWith("Apples in the quiet orchard grow", ReadLyrics(strOrchard))
        ' The first site that has a song ends the search; a song that none has is asked of all five.
        Assert.Equal(2, objServer.Requests.FindAll(Function(s) s.ToLower().Contains("salt")).Count)
        Assert.Equal(5, objServer.Requests.FindAll(Function(s) s.ToLower().Contains("such")).Count)
    End Sub

    <Fact>
    Public Sub GetLyricsFromEvilLyricsReadsItsFolderOnly()
        Dim objServer As LyricsServer.Server = StartSites()
        Dim strDir As String = NewFolder()
        ' The EvilLyrics folder is looked for under the current directory, so a fresh one is made
        ' and the script lays the folder out there.
        Directory.SetCurrentDirectory(NewFolder())
        LayOutEvilLyrics()
        Dim strClock As String = MakeMp3(Path.Combine(strDir, "clock.mp3"), "Velvet Engine", "Don't Stop the Clockwork")
        Dim strRain As String = MakeMp3(Path.Combine(strDir, "rain.mp3"), "Velvet Engine", "Copper Rain")
        Dim strNoArtist As String = MakeMp3(Path.Combine(strDir, "sub", "static.mp3"), "", "Salt and Static")

        Dim objForm As New Form1
        CallPrivate(objForm, "ProcessDirectory", strDir, 1)
        objServer.Stop()

        Assert.Equal("Brass and springs beneath the floor" & vbCrLf & "Don't stop the clockwork anymore" & vbCrLf, ReadLyrics(strClock))
        ' Copper Rain, found on the web sites in the first test, is not in this folder, and the
        ' file without an artist is listed too; the folder's own files come before its
        ' sub-folder's.
        Assert.Equal(strRain & vbCrLf & strNoArtist & vbCrLf, objForm.txtLyricsNotFound.Text)
        ' This mode makes no web request, even for the songs it could not find.
        Assert.Empty(objServer.Requests)
    End Sub

    <Fact>
    Public Sub LyricsBrowserShowsTheTreeAndEachFilesLyrics()
        Dim strDir As String = NewFolder()
        Dim strWith As String = MakeMp3(Path.Combine(strDir, "with.mp3"), "Glass Harbor", "Paper Lanterns", "", "Lantern words")
        Dim strWithout As String = MakeMp3(Path.Combine(strDir, "sub", "WITHOUT.MP3"), "Glass Harbor", "Salt and Static")
        MakeMp3(Path.Combine(strDir, "sub", "deeper", "no-frames.mp3"), "", "")
        File.WriteAllText(Path.Combine(strDir, "cover.jpg"), "")

        Dim objBrowser As New LyricsBrowser
        Dim objRoot As New TreeNode(strDir)
        CallPrivate(objBrowser, "ProcessDirectory", strDir, objRoot)
        objBrowser.treeMp3.Nodes.Add(objRoot)
        ' Show gives the tree a window; without one, setting SelectedNode raises no selection
        ' event.
        objBrowser.Show()

        ' cover.jpg gets no node, and with.mp3 comes before the folder sub even though sub sorts
        ' first by name.
        Assert.Equal(2, objRoot.Nodes.Count)
        Dim objSub As TreeNode = objRoot.Nodes(1)
        Assert.Equal("sub", objSub.Text)
        objBrowser.treeMp3.SelectedNode = objRoot.Nodes(0)
        Assert.Equal("Lantern words", objBrowser.txtLyrics.Text)
        objBrowser.treeMp3.SelectedNode = objSub.Nodes(0)
        Assert.Equal("No Lyrics", objBrowser.txtLyrics.Text)
        ' Selecting a file with lyrics in between makes sure the No Lyrics checked next comes from
        ' the new selection.
        objBrowser.treeMp3.SelectedNode = objRoot.Nodes(0)
        objBrowser.treeMp3.SelectedNode = objSub.Nodes(1).Nodes(0)
        Assert.Equal("No Lyrics", objBrowser.txtLyrics.Text)
        objBrowser.Close()
    End Sub

    <Fact>
    Public Sub PreferencesKeepTheStartFolderForTheNextStart()
        Dim strDir As String = NewFolder()
        Dim strPref As String = Path.Combine(Application.StartupPath, "pref.txt")
        Dim objPreferences As New Preferences
        objPreferences.txtStart.Text = strDir
        CallPrivate(objPreferences, "cmdOK_Click", objPreferences, EventArgs.Empty)

        Assert.Equal(strDir, File.ReadAllText(strPref))
        Dim objForm As New Form1
        ' The constructor has already read pref.txt, so it is deleted before the check to keep
        ' later Form1 instances from starting in this temp folder.
        File.Delete(strPref)
        Assert.Equal(strDir, GetType(Form1).GetField("strStartPath", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(objForm))
    End Sub

End Class
