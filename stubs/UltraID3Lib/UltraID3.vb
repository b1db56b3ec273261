' Stand-in for HundredMilesSoftware.UltraID3Lib, an outside tag library that no registry serves.
' Only the members that Lyrics Finder calls are here; the ID3 work is handed on to TagLibSharp.
Namespace HundredMilesSoftware.UltraID3Lib

    Public Class ID3Frame
        Private ReadOnly strDescription As String

        Public Sub New(ByVal description As String)
            strDescription = description
        End Sub

        Public ReadOnly Property FrameDescription() As String
            Get
                Return strDescription
            End Get
        End Property
    End Class

    Public Class ID3UnsynchedLyricsFrame
        Inherits ID3Frame

        Public UnsynchedLyrics As String = ""

        Public Sub New()
            MyBase.New("Unsynchronized lyric/text transcription")
        End Sub
    End Class

    Public Class ID3v23Tag
        Public ReadOnly Frames As New List(Of ID3Frame)
        Public WriteFlag As Boolean
    End Class

    Public Class UltraID3
        Private strPath As String
        Private intFramesRead As Integer

        Public Artist As String = ""
        Public Title As String = ""
        Public Album As String = ""
        Public ReadOnly ID3v23Tag As New ID3v23Tag

        ' Loads the tag of the file at path; frames that are not lyrics keep their frame ID as description.
        Public Sub Read(ByVal path As String)
            Using objFile As TagLib.File = TagLib.File.Create(path, "audio/mpeg", TagLib.ReadStyle.None)
                strPath = path
                Artist = If(objFile.Tag.FirstPerformer, "")
                Title = If(objFile.Tag.Title, "")
                Album = If(objFile.Tag.Album, "")
                ID3v23Tag.Frames.Clear()
                Dim objTag As TagLib.Id3v2.Tag = CType(objFile.GetTag(TagLib.TagTypes.Id3v2), TagLib.Id3v2.Tag)
                If objTag IsNot Nothing Then
                    For Each objFrame As TagLib.Id3v2.Frame In objTag
                        Dim objLyrics As TagLib.Id3v2.UnsynchronisedLyricsFrame = TryCast(objFrame, TagLib.Id3v2.UnsynchronisedLyricsFrame)
                        If objLyrics Is Nothing Then
                            ID3v23Tag.Frames.Add(New ID3Frame(objFrame.FrameId.ToString()))
                        Else
                            ID3v23Tag.Frames.Add(New ID3UnsynchedLyricsFrame With {.UnsynchedLyrics = objLyrics.Text})
                        End If
                    Next
                End If
                intFramesRead = ID3v23Tag.Frames.Count
            End Using
        End Sub

        ' Saves the lyrics frames added since Read into the file last read, as an ID3v2.3 tag.
        Public Sub Write()
            If Not ID3v23Tag.WriteFlag Then Exit Sub
            Using objFile As TagLib.File = TagLib.File.Create(strPath, "audio/mpeg", TagLib.ReadStyle.None)
                Dim objTag As TagLib.Id3v2.Tag = CType(objFile.GetTag(TagLib.TagTypes.Id3v2, True), TagLib.Id3v2.Tag)
                objTag.Version = 3
                ' Only frames appended since the last Read or Write reach the file, and Artist,
                ' Title and Album are never saved here, whereas UltraID3Lib's own Write saves the
                ' whole tag, so edited fields are written there but dropped by this stub.
                For i As Integer = intFramesRead To ID3v23Tag.Frames.Count - 1
                    Dim objAdded As ID3UnsynchedLyricsFrame = TryCast(ID3v23Tag.Frames(i), ID3UnsynchedLyricsFrame)
                    If objAdded IsNot Nothing Then
                        Dim objLyrics As New TagLib.Id3v2.UnsynchronisedLyricsFrame("", "eng", TagLib.StringType.UTF16)
                        objLyrics.Text = objAdded.UnsynchedLyrics
                        objTag.AddFrame(objLyrics)
                    End If
                Next
                objFile.Save()
            End Using
            intFramesRead = ID3v23Tag.Frames.Count
        End Sub
    End Class

End Namespace
