' Stand-in for the five lyrics web sites and the lyrics server that Lyrics Finder asks. It listens
' on 127.0.0.1 only and is reached through the http_proxy setting, so it sees each full address.
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Namespace LyricsServer

    Public Class Song
        Public Artist, Title, Album As String
        Public Sites As String()
        Public Lyrics As New List(Of String)
    End Class

    Public Class Server
        Public ReadOnly Songs As New List(Of Song)
        Public ReadOnly Requests As New List(Of String)
        Public Port As Integer
        Private objListener As TcpListener

        Public Shared Sub Main(ByVal args As String())
            Dim objServer As New Server(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "songs.txt"))
            objServer.Start(If(args.Length > 0, CInt(args(0)), 8080))
            Console.WriteLine("Stand-in lyrics server on 127.0.0.1:" & objServer.Port)
            Thread.Sleep(Timeout.Infinite)
        End Sub

        Public Sub New(ByVal strCatalogue As String)
            Dim objSong As Song = Nothing
            For Each strLine As String In File.ReadAllLines(strCatalogue)
                If strLine.StartsWith("#") Then Continue For
                If objSong Is Nothing Then
                    If strLine = "" Then Continue For
                    Dim parts As String() = strLine.Split("|"c)
                    objSong = New Song With {.Artist = parts(0), .Title = parts(1), .Album = parts(2), .Sites = parts(3).Split(" "c)}
                    Songs.Add(objSong)
                ElseIf strLine = "" Then
                    objSong = Nothing
                Else
                    objSong.Lyrics.Add(strLine)
                End If
            Next
        End Sub

        Public Sub Start(ByVal intPort As Integer)
            objListener = New TcpListener(IPAddress.Loopback, intPort)
            objListener.Start()
            Port = CType(objListener.LocalEndpoint, IPEndPoint).Port
            Dim objThread As New Thread(AddressOf Listen)
            objThread.IsBackground = True
            objThread.Start()
        End Sub

        Public Sub [Stop]()
            objListener.Stop()
        End Sub

        Private Sub Listen()
            While True
                Dim objClient As TcpClient
                Try
                    objClient = objListener.AcceptTcpClient()
                Catch ex As Exception
                    Exit Sub ' The listener was stopped.
                End Try
                Try
                    Serve(objClient.GetStream())
                Catch ex As IOException
                    ' The client went away.
                End Try
                objClient.Close()
            End While
        End Sub

        Private Sub Serve(ByVal objStream As NetworkStream)
            Dim objReader As New StreamReader(objStream, Encoding.ASCII)
            Dim strRequest As String = objReader.ReadLine()
            While objReader.ReadLine() <> ""
            End While
            Dim strUrl As String = strRequest.Split(" "c)(1)
            SyncLock Requests
                Requests.Add(strUrl)
            End SyncLock
            Dim strBody As String = Answer(strUrl)
            Dim strStatus As String = If(strBody Is Nothing, "404 Not Found", "200 OK")
            Dim body As Byte() = Encoding.UTF8.GetBytes(If(strBody, "Not found"))
            Dim head As Byte() = Encoding.ASCII.GetBytes("HTTP/1.0 " & strStatus & vbCrLf & "Content-Type: text/html; charset=utf-8" & vbCrLf &
                "Content-Length: " & body.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
            objStream.Write(head, 0, head.Length)
            objStream.Write(body, 0, body.Length)
        End Sub

        ' The page for a full address, or Nothing where no page is there.
        Public Function Answer(ByVal strUrl As String) As String
            Dim objUri As New Uri(strUrl)
            If objUri.Host = "www.lyricsserver.example" And objUri.AbsolutePath = "/remote/lyrics-finder/" Then
                Return ServerAnswer(objUri.Query)
            End If
            Dim strAddress As String = objUri.Host & Uri.UnescapeDataString(objUri.AbsolutePath)
            For Each objSong As Song In Songs
                For Each strSite As String In objSong.Sites
                    If Address(strSite, objSong) = strAddress Then Return Page(strSite, objSong)
                Next
            Next
            Return Nothing
        End Function

        Private Shared Function Dashed(ByVal str As String) As String
            Return str.Replace(" ", "-").ToLower()
        End Function

        Private Shared Function Address(ByVal strSite As String, ByVal objSong As Song) As String
            Dim strLetter As String = objSong.Artist.Substring(0, 1).ToLower()
            Select Case strSite
                Case "lyricsdirectory"
                    Return "www.lyricsdirectory.com/index/" & strLetter & "/" & objSong.Artist & "/" & objSong.Artist & " - " & objSong.Title & " lyrics.htm"
                Case "azlyrics"
                    Return "www.azlyrics.com/lyrics/" & objSong.Artist.Replace(" ", "").ToLower() & "/" & objSong.Title.Replace(" ", "").ToLower() & ".html"
                Case "mp3lyrics"
                    Return "www.mp3lyrics.org/" & strLetter & "/" & Dashed(objSong.Artist) & "/" & Dashed(objSong.Title) & "/printerfriendly.html"
                Case "2famouslyrics"
                    Return "www.2famouslyrics.com/" & strLetter & "/" & Dashed(objSong.Artist) & "/" & Dashed(objSong.Title).Replace("'", "") & ".html"
                Case Else
                    Return "www.lyricsfind.com/" & strLetter & "/" & Dashed(objSong.Artist) & "/" & Dashed(objSong.Album) & "/" & Dashed(objSong.Title).Replace("'", "") & ".php"
            End Select
        End Function

        ' Each site's own markup: its line-break tag, markup lines that start with "<", and a script
        ' block and a script on one line on the sites whose reader skips them.
        Private Shared Function Page(ByVal strSite As String, ByVal objSong As Song) As String
            Dim objPage As New StringBuilder("<html>" & vbCrLf & "<head><title>" & objSong.Artist & " - " & objSong.Title & "</title>" & vbCrLf)
            If strSite = "2famouslyrics" Or strSite = "lyricsfind" Then
                objPage.Append("<script type=""text/javascript"">" & vbCrLf & "var adSlot = 'top banner';" & vbCrLf & "</script>" & vbCrLf)
                objPage.Append("<script type=""text/javascript"" src=""/ads.js""></script>" & vbCrLf)
            End If
            objPage.Append("</head>" & vbCrLf & "<body>" & vbCrLf)
            If strSite = "mp3lyrics" Then objPage.Append("<br><b>" & objSong.Title & "</b><br>" & vbCrLf)
            For Each strLine As String In objSong.Lyrics
                Select Case strSite
                    Case "lyricsdirectory"
                        objPage.Append(strLine & "<BR>")
                    Case "azlyrics"
                        objPage.Append(strLine & "<br>")
                    Case "mp3lyrics"
                        objPage.Append("<br>" & strLine & "<br>")
                    Case Else
                        objPage.Append(strLine & "<br />")
                End Select
                objPage.Append(vbCrLf)
            Next
            objPage.Append("</body>" & vbCrLf & "</html>" & vbCrLf)
            Return objPage.ToString()
        End Function

        Private Shared Function Slug(ByVal objSong As Song) As String
            Return Dashed(objSong.Artist & "/" & objSong.Title)
        End Function

        ' The lyrics server's answers. It treats every device as unpaid and refuses every code.
        Private Function ServerAnswer(ByVal strQuery As String) As String
            Dim query As New Dictionary(Of String, String)
            For Each strPair As String In strQuery.TrimStart("?"c).Split("&"c)
                Dim parts As String() = strPair.Split(New Char() {"="c}, 2)
                query(parts(0)) = If(parts.Length > 1, Uri.UnescapeDataString(parts(1)), "")
            Next
            If query.ContainsKey("message") Then
                Return "<message>" & vbCrLf & "<title>Stand-in lyrics server</title>" & vbCrLf & "<text>Made-up songs to try the program with.</text>" & vbCrLf & "</message>"
            ElseIf query.ContainsKey("code") Then
                Return "false"
            ElseIf query.ContainsKey("registered") AndAlso query("registered") = "1" Then
                Return "denied"
            ElseIf query.ContainsKey("url") Then
                For Each objSong As Song In Songs
                    If Slug(objSong) = query("url") Then Return String.Join(vbCrLf, objSong.Lyrics)
                Next
                Return ""
            ElseIf query.ContainsKey("q") Then
                Dim found As New List(Of Song)
                For Each objSong As Song In Songs
                    Dim strField As String = objSong.Title
                    If query("mode") = "artist" Then strField = objSong.Artist
                    If query("mode") = "text" Then strField = String.Join(vbCrLf, objSong.Lyrics)
                    If strField.IndexOf(query("q"), StringComparison.OrdinalIgnoreCase) > -1 Then found.Add(objSong)
                Next
                Dim objAnswer As New StringBuilder("<count>" & found.Count & "</count>" & vbCrLf)
                Dim intOffset As Integer = CInt(query("offset"))
                For i As Integer = intOffset To Math.Min(found.Count, intOffset + CInt(query("step"))) - 1
                    objAnswer.Append("<song artist=""" & found(i).Artist & """ title=""" & found(i).Title & """ url=""" & Slug(found(i)) & """ />" & vbCrLf)
                Next
                Return objAnswer.ToString()
            End If
            Return Nothing
        End Function
    End Class

End Namespace
