Imports System.Net
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Makes the MP3 files the tests scan, and reaches the forms' private members as Form1 does.
Module Mp3Files

    ' A few silent MPEG-1 Layer III frames under an ID3v2.3 tag with the given fields.
    Public Function MakeMp3(ByVal strPath As String, ByVal strArtist As String, ByVal strTitle As String,
                            Optional ByVal strAlbum As String = "", Optional ByVal strLyrics As String = Nothing) As String
        Directory.CreateDirectory(Path.GetDirectoryName(strPath))
        Dim audio(417 * 4 - 1) As Byte
        For i As Integer = 0 To 3
            audio(i * 417) = &HFF : audio(i * 417 + 1) = &HFB : audio(i * 417 + 2) = &H90
        Next
        File.WriteAllBytes(strPath, audio)
        Using objFile As TagLib.File = TagLib.File.Create(strPath)
            Dim objTag As TagLib.Id3v2.Tag = CType(objFile.GetTag(TagLib.TagTypes.Id3v2, True), TagLib.Id3v2.Tag)
            objTag.Version = 3
            objTag.Performers = New String() {strArtist}
            objTag.Title = strTitle
            objTag.Album = strAlbum
            If strLyrics IsNot Nothing Then
                Dim objLyrics As New TagLib.Id3v2.UnsynchronisedLyricsFrame("", "eng", TagLib.StringType.UTF16)
                objLyrics.Text = strLyrics
                objTag.AddFrame(objLyrics)
            End If
            objFile.Save()
        End Using
        Return strPath
    End Function

    Public Function ReadLyrics(ByVal strPath As String) As String
        Using objFile As TagLib.File = TagLib.File.Create(strPath)
            Return objFile.Tag.Lyrics
        End Using
    End Function

    Public Function NewFolder() As String
        Dim strPath As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(strPath)
        Return strPath
    End Function

    ' The stand-in EvilLyrics folder, laid out by its script in the current directory.
    Public Sub LayOutEvilLyrics()
        Process.Start("sh", "'" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "evillyrics.sh") & "'").WaitForExit()
    End Sub

    Public Function CallPrivate(ByVal obj As Object, ByVal strName As String, ByVal ParamArray args As Object()) As Object
        Return obj.GetType().GetMethod(strName, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(obj, args)
    End Function

    ' The stand-in sites, reached through a proxy as the program reaches them with http_proxy.
    Public Function StartSites() As LyricsServer.Server
        Dim objServer As New LyricsServer.Server(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "songs.txt"))
        objServer.Start(0)
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:" & objServer.Port)
        Return objServer
    End Function

End Module
