Imports LyricsFinder
Imports HundredMilesSoftware.UltraID3Lib
Namespace LyricsFinder
Public Class Form1

   ''' <summary>
   ''' Holds the tag of the file most recently read; writeLyrics both passes it to the lookups and
   ''' writes it back.
   ''' </summary>
   Dim mp3ID As UltraID3
   Dim colMp3Path As Collection
   Dim intRead As Integer
   Dim intNotFound As Integer
   Dim intWithout As Integer
   ''' <summary>
   ''' Stays Nothing when pref.txt is absent; Directory.Exists then returns False and the dialog
   ''' opens at its default folder.
   ''' </summary>
   Dim strStartPath As String

   Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
      Me.Close()
   End Sub

   Public Sub New()

      InitializeComponent()
      mp3ID = New UltraID3
      colMp3Path = New Collection
      lblRead.Text = "0"
      lblNotFound.Text = "0"
      lblWithout.Text = "0"

      If System.IO.File.Exists(Application.StartupPath + "\pref.txt") Then
         strStartPath = System.IO.File.ReadAllText(Application.StartupPath + "\pref.txt")
      End If

   End Sub

   Private Sub cmdGetLyrics_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGetLyrics.Click

      Dim objFolder As New FolderBrowserDialog
      Dim strPath As String

      txtLyrics.Text = ""
      txtWithoutLyrics.Text = ""
      txtLyricsNotFound.Text = ""
      intNotFound = 0
      intRead = 0
      intWithout = 0

      lblRead.Text = "0"
      lblWithout.Text = "0"
      lblNotFound.Text = "0"

      If System.IO.Directory.Exists(strStartPath) Then
         objFolder.SelectedPath = strStartPath
      End If

      ' The labels show the counts only after the whole walk returns, so they stay at 0 while it
      ' runs.
      If objFolder.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
         strPath = objFolder.SelectedPath
         If strPath = "" Then Exit Sub
         ProcessDirectory(strPath, 0)
         lblRead.Text = CType(intRead, String)
         lblNotFound.Text = CType(intNotFound, String)
         lblWithout.Text = CType(intWithout, String)
         MsgBox("Completed", MsgBoxStyle.OkOnly, "MP3 Lyrics Finder")
      End If

   End Sub

   ''' <summary>
   ''' writeLyrics treats 0 as the lookup chain and any other value as EvilLyrics.
   ''' </summary>
   Private Sub ProcessDirectory(ByVal targetDirectory As String, ByVal intEvil As Integer)
      Dim fileEntries As String()
      Try
         fileEntries = IO.Directory.GetFiles(targetDirectory)
      Catch ex As UnauthorizedAccessException
         ' A folder the user may not read is skipped.
         Exit Sub
      End Try

      ' Process the list of files found in the directory. 
      Dim fileName As String
      ' Files of a folder are handled before its subfolders, giving a depth-first walk.
      For Each fileName In fileEntries
         ProcessFile(fileName, intEvil)
      Next fileName

      ' Recurse into subdirectories of this directory. 
      Dim subdirectoryEntries As String() = IO.Directory.GetDirectories(targetDirectory)
      Dim subdirectory As String
      For Each subdirectory In subdirectoryEntries
         ProcessDirectory(subdirectory, intEvil)
      Next subdirectory
   End Sub ' ProcessDirectory 


   Private Sub ProcessFile(ByVal path As String, ByVal intEvil As Integer)

      Dim ioFile As New IO.FileInfo(path)
      ' Lowercasing the extension lets ".MP3" match as well.
      If ioFile.Extension.ToLower = ".mp3" Then
         txtLyrics.Text = txtLyrics.Text + path + vbCrLf
         intRead = intRead + 1
         mp3ID.Read(path)
         ' Starts at 0 on each call; only the last matching frame decides, so a tag whose first
         ' lyrics frame is filled but whose second is empty counts as without lyrics.
         Dim hasLyrics As Integer
         For Each Frame As ID3Frame In mp3ID.ID3v23Tag.Frames
            ' Lyrics frames are recognised by their description text, and the frame is then cast
            ' to the lyrics frame type.
            If Frame.FrameDescription = "Unsynchronized lyric/text transcription" Then
               Dim unSyncedFrame As ID3UnsynchedLyricsFrame = Frame
               If unSyncedFrame.UnsynchedLyrics = "" Then hasLyrics = 0 Else hasLyrics = 1
            End If
         Next
         If hasLyrics = 0 Then
            txtWithoutLyrics.Text = txtWithoutLyrics.Text + path + vbCrLf
            intWithout = intWithout + 1
            writeLyrics(path, intEvil)
         End If
      End If

   End Sub

   Private Sub writeLyrics(ByVal strPath As String, ByVal intEvil As Integer)
      Dim strLyric As String = ""
      Dim unSyncedFrame As ID3UnsynchedLyricsFrame
      unSyncedFrame = New ID3UnsynchedLyricsFrame

      Dim objLyricsDirectory As LyricsDirectory

      objLyricsDirectory = New LyricsDirectory

      ' Sources are tried in this order and the first non-empty result stops the chain.
      If intEvil = 0 Then
         strLyric = objLyricsDirectory.getLyrics(mp3ID)

         If strLyric = "" Then

            Dim objDarkLyrics As New DarkLyrics
            strLyric = objDarkLyrics.getLyrics(mp3ID)

         End If

         If strLyric = "" Then

            Dim objMp3lyrics As New Mp3Lyrics
            strLyric = objMp3lyrics.getLyrics(mp3ID)
            Debug.Print(strLyric)

         End If
         If strLyric = "" Then

            Dim objTwoFamousLyrics As New TwoFamousLyrics
            strLyric = objTwoFamousLyrics.getLyrics(mp3ID)

         End If
         If strLyric = "" Then

            Dim objLyricsFind As New LyricsFind
            strLyric = objLyricsFind.getLyrics(mp3ID)

         End If
         ' When every source returns empty, the file is counted as not found and its tag is left
         ' unwritten.
         If strLyric = "" Then
            txtLyricsNotFound.Text = txtLyricsNotFound.Text + strPath + vbCrLf
            intNotFound = intNotFound + 1
            Exit Sub
         End If
      Else
         Dim objEvil As New EvilLyrics
         strLyric = objEvil.getLyric(mp3ID)

         If strLyric = "" Then
            txtLyricsNotFound.Text = txtLyricsNotFound.Text + strPath + vbCrLf
            intNotFound = intNotFound + 1
            Exit Sub
         End If

      End If

      ' A new frame is added; any empty lyrics frame already in the tag stays beside it.
      unSyncedFrame.UnsynchedLyrics = strLyric
      mp3ID.ID3v23Tag.Frames.Add(unSyncedFrame)
      ' WriteFlag is raised just for this Write and lowered again before the shared object reads
      ' the next file.
      mp3ID.ID3v23Tag.WriteFlag = True
      mp3ID.Write()
      mp3ID.ID3v23Tag.WriteFlag = False

   End Sub

   ''' <summary>
   ''' Same flow as cmdGetLyrics_Click but passes 1, so only EvilLyrics is queried.
   ''' </summary>
   Private Sub cmdEvilLyrics_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEvilLyrics.Click

      Dim objFolder As New FolderBrowserDialog
      Dim strPath As String

      txtLyrics.Text = ""
      txtWithoutLyrics.Text = ""
      txtLyricsNotFound.Text = ""
      intNotFound = 0
      intRead = 0
      intWithout = 0

      lblRead.Text = "0"
      lblWithout.Text = "0"
      lblNotFound.Text = "0"

      If System.IO.Directory.Exists(strStartPath) Then
         objFolder.SelectedPath = strStartPath
      End If

      If objFolder.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
         strPath = objFolder.SelectedPath
         If strPath = "" Then Exit Sub
         ProcessDirectory(strPath, 1)
         lblRead.Text = CType(intRead, String)
         lblNotFound.Text = CType(intNotFound, String)
         lblWithout.Text = CType(intWithout, String)
         MsgBox("Completed", MsgBoxStyle.OkOnly, "MP3 Lyrics Finder")
      End If

   End Sub

   Private Sub LyricsBrowser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LyricsBrowser.Click

      ' loadDirs is called before Show so the browser has its content when it appears.
      Dim objLyrics As New LyricsBrowser
      objLyrics.loadDirs()
      objLyrics.Show()

   End Sub

   
   Private Sub cmdPreferences_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPreferences.Click

      ' strStartPath is read only in New, so a folder saved through this form takes effect after
      ' the main form is created again.
      Dim frmPreferences As New Preferences
      frmPreferences.Show()

   End Sub

End Class
End Namespace
