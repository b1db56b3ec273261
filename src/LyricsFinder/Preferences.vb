' Lets the user choose a start folder, by typing it or browsing for it. On OK it saves the box's
' text as the whole content of pref.txt in the application's startup folder, replacing any earlier
' file.
Imports System.IO

Namespace LyricsFinder
Public Class Preferences

    Private Sub cmdBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowse.Click

        Dim nDirectory As New FolderBrowserDialog

        ' Cancelling keeps the box as it was.
        If nDirectory.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
            txtStart.Text = nDirectory.SelectedPath
        End If
        nDirectory.Dispose()

    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click

        ' The text is written exactly as typed, and an empty box writes an empty file.
        Dim strPath As String = Application.StartupPath & "\pref.txt"

        File.WriteAllText(strPath, txtStart.Text)

        Me.Close()

    End Sub
End Class
End Namespace
