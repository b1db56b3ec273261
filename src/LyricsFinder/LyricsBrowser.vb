' Lets the user pick a folder, shows its subfolders and .mp3 files as a tree, and shows the
' unsynchronized lyrics stored in a selected file's ID3v2.3 tag. loadDirs builds one root node per
' call. ProcessDirectory recurses through the folders and hands each file to ProcessFile, which
' adds only .mp3 leaves and puts their full path in Tag. The selection handler depends on that
' Tag: folder nodes carry none and are skipped, so the tree is the only state shared between
' building and display.
Imports System.IO
Imports HundredMilesSoftware.UltraID3Lib
Namespace LyricsFinder
Public Class LyricsBrowser

    Public Sub loadDirs()

        Dim nDirectory As New FolderBrowserDialog
        Dim nNode As TreeNode

        nDirectory.ShowDialog()
        Dim startPath As String = nDirectory.SelectedPath

        ' An empty SelectedPath, as after cancelling the dialog, adds nothing. Every other call
        ' adds another root, so picking the same folder twice shows it twice.
        If startPath = "" Then

        Else
            nNode = New TreeNode(startPath)
            ' The node is filled before it is added.
            ProcessDirectory(startPath, nNode)
            treeMp3.Nodes.Add(nNode)
            ' Sort orders each level by node text, so files and folders end up alphabetical rather
            ' than in the order they were found.
            treeMp3.Sort()
        End If

    End Sub

    Private Sub ProcessDirectory(ByVal targetDirectory As String, ByVal nNode As TreeNode)

        Dim nSubNode As TreeNode

        Dim fileEntries As String()
        Try
            fileEntries = Directory.GetFiles(targetDirectory)
        Catch ex As UnauthorizedAccessException
            ' A folder the user may not read is left empty.
            Exit Sub
        End Try

        Dim fileName As String
        For Each fileName In fileEntries
            ProcessFile(fileName, nNode)
        Next

        Dim subdirectoryEntries As String() = Directory.GetDirectories(targetDirectory)

        Dim subdirectory As String

        For Each subdirectory In subdirectoryEntries
            ' Subfolder nodes show only the folder name and keep a Nothing Tag; the full path
            ' exists only in the recursion.
            nSubNode = New TreeNode(System.IO.Path.GetFileName(subdirectory))
            ProcessDirectory(subdirectory, nSubNode)
            nNode.Nodes.Add(nSubNode)
        Next

    End Sub

    Private Sub ProcessFile(ByVal strPath As String, ByVal nNode As TreeNode)

        Dim nFile As FileInfo
        Dim nSubNode As TreeNode

        nFile = New FileInfo(strPath)

        ' The comparison ignores case, so "Song.MP3" is kept; other files add no node.
        If nFile.Extension.ToLower = ".mp3" Then
            nSubNode = nNode.Nodes.Add(Path.GetFileName(strPath))
            nSubNode.Tag = strPath
        End If

    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click

        Me.Close()

    End Sub

    Private Sub treeMp3_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles treeMp3.AfterSelect

        Dim strMP3 As String
        Dim nFile As FileInfo

        ' Folder and root nodes have no Tag, so strMP3 is Nothing for them and the first branch
        ' does nothing.
        strMP3 = treeMp3.SelectedNode.Tag
        If strMP3 Is Nothing Then
        ElseIf strMP3 = "" Then
            Exit Sub
        Else

            nFile = New FileInfo(strMP3)

            If nFile.Extension.ToLower = ".mp3" Then
                Dim id3Tag As New UltraID3
                id3Tag.Read(strMP3)

                ' Only the ID3v2.3 tag is searched. A tag with no frames shows "No Lyrics".
                txtLyrics.Text = "No Lyrics"
                For Each nFrame As ID3Frame In id3Tag.ID3v23Tag.Frames

                    ' Frames are matched by their description text. The first match fills the box
                    ' and ends the loop, so no later frame can overwrite it.
                    If nFrame.FrameDescription = "Unsynchronized lyric/text transcription" Then

                        Dim oUnSyn As ID3UnsynchedLyricsFrame = DirectCast(nFrame, ID3UnsynchedLyricsFrame)

                        txtLyrics.Text = oUnSyn.UnsynchedLyrics
                        Exit For
                    Else
                        txtLyrics.Text = "No Lyrics"
                    End If
                Next

            End If
        End If

    End Sub

    Private Sub treeMp3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles treeMp3.Click

    End Sub
End Class
End Namespace
