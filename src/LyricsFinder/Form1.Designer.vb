Namespace LyricsFinder
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
   Inherits System.Windows.Forms.Form

   'Form overrides dispose to clean up the component list.
   <System.Diagnostics.DebuggerNonUserCode()> _
   Protected Overrides Sub Dispose(ByVal disposing As Boolean)
      If disposing AndAlso components IsNot Nothing Then
         components.Dispose()
      End If
      MyBase.Dispose(disposing)
   End Sub

   'Required by the Windows Form Designer
   Private components As System.ComponentModel.IContainer

   'NOTE: The following procedure is required by the Windows Form Designer
   'It can be modified using the Windows Form Designer.  
   'Do not modify it using the code editor.
   <System.Diagnostics.DebuggerStepThrough()> _
   Private Sub InitializeComponent()
      Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
      Me.cmdGetLyrics = New System.Windows.Forms.Button
      Me.cmdExit = New System.Windows.Forms.Button
      Me.txtLyrics = New System.Windows.Forms.TextBox
      Me.Label1 = New System.Windows.Forms.Label
      Me.txtWithoutLyrics = New System.Windows.Forms.TextBox
      Me.Label2 = New System.Windows.Forms.Label
      Me.Label3 = New System.Windows.Forms.Label
      Me.txtLyricsNotFound = New System.Windows.Forms.TextBox
      Me.lblRead = New System.Windows.Forms.Label
      Me.lblWithout = New System.Windows.Forms.Label
      Me.lblNotFound = New System.Windows.Forms.Label
      Me.cmdEvilLyrics = New System.Windows.Forms.Button
      Me.LyricsBrowser = New System.Windows.Forms.Button
      Me.cmdPreferences = New System.Windows.Forms.Button
      Me.SuspendLayout()
      '
      'cmdGetLyrics
      '
      Me.cmdGetLyrics.Location = New System.Drawing.Point(282, 293)
      Me.cmdGetLyrics.Name = "cmdGetLyrics"
      Me.cmdGetLyrics.Size = New System.Drawing.Size(98, 34)
      Me.cmdGetLyrics.TabIndex = 0
      Me.cmdGetLyrics.Text = "Get Lyrics From Internet"
      '
      'cmdExit
      '
      Me.cmdExit.Location = New System.Drawing.Point(450, 415)
      Me.cmdExit.Name = "cmdExit"
      Me.cmdExit.Size = New System.Drawing.Size(75, 23)
      Me.cmdExit.TabIndex = 1
      Me.cmdExit.Text = "Exit"
      '
      'txtLyrics
      '
      Me.txtLyrics.Location = New System.Drawing.Point(13, 33)
      Me.txtLyrics.Multiline = True
      Me.txtLyrics.Name = "txtLyrics"
      Me.txtLyrics.ScrollBars = System.Windows.Forms.ScrollBars.Both
      Me.txtLyrics.Size = New System.Drawing.Size(245, 189)
      Me.txtLyrics.TabIndex = 2
      Me.txtLyrics.WordWrap = False
      '
      'Label1
      '
      Me.Label1.AutoSize = True
      Me.Label1.Location = New System.Drawing.Point(19, 18)
      Me.Label1.Name = "Label1"
      Me.Label1.Size = New System.Drawing.Size(60, 13)
      Me.Label1.TabIndex = 3
      Me.Label1.Text = "Files Read:"
      '
      'txtWithoutLyrics
      '
      Me.txtWithoutLyrics.Location = New System.Drawing.Point(280, 33)
      Me.txtWithoutLyrics.Multiline = True
      Me.txtWithoutLyrics.Name = "txtWithoutLyrics"
      Me.txtWithoutLyrics.ScrollBars = System.Windows.Forms.ScrollBars.Both
      Me.txtWithoutLyrics.Size = New System.Drawing.Size(245, 189)
      Me.txtWithoutLyrics.TabIndex = 4
      Me.txtWithoutLyrics.WordWrap = False
      '
      'Label2
      '
      Me.Label2.AutoSize = True
      Me.Label2.Location = New System.Drawing.Point(279, 17)
      Me.Label2.Name = "Label2"
      Me.Label2.Size = New System.Drawing.Size(101, 13)
      Me.Label2.TabIndex = 5
      Me.Label2.Text = "Files Without Lyrics:"
      '
      'Label3
      '
      Me.Label3.AutoSize = True
      Me.Label3.Location = New System.Drawing.Point(19, 233)
      Me.Label3.Name = "Label3"
      Me.Label3.Size = New System.Drawing.Size(170, 13)
      Me.Label3.TabIndex = 7
      Me.Label3.Text = "File Whose Lyrics were not Found:"
      '
      'txtLyricsNotFound
      '
      Me.txtLyricsNotFound.Location = New System.Drawing.Point(20, 249)
      Me.txtLyricsNotFound.Multiline = True
      Me.txtLyricsNotFound.Name = "txtLyricsNotFound"
      Me.txtLyricsNotFound.ScrollBars = System.Windows.Forms.ScrollBars.Both
      Me.txtLyricsNotFound.Size = New System.Drawing.Size(245, 189)
      Me.txtLyricsNotFound.TabIndex = 6
      Me.txtLyricsNotFound.WordWrap = False
      '
      'lblRead
      '
      Me.lblRead.AutoSize = True
      Me.lblRead.Location = New System.Drawing.Point(81, 17)
      Me.lblRead.Name = "lblRead"
      Me.lblRead.Size = New System.Drawing.Size(0, 13)
      Me.lblRead.TabIndex = 8
      '
      'lblWithout
      '
      Me.lblWithout.AutoSize = True
      Me.lblWithout.Location = New System.Drawing.Point(382, 17)
      Me.lblWithout.Name = "lblWithout"
      Me.lblWithout.Size = New System.Drawing.Size(0, 13)
      Me.lblWithout.TabIndex = 9
      '
      'lblNotFound
      '
      Me.lblNotFound.AutoSize = True
      Me.lblNotFound.Location = New System.Drawing.Point(188, 233)
      Me.lblNotFound.Name = "lblNotFound"
      Me.lblNotFound.Size = New System.Drawing.Size(0, 13)
      Me.lblNotFound.TabIndex = 10
      '
      'cmdEvilLyrics
      '
      Me.cmdEvilLyrics.Location = New System.Drawing.Point(280, 249)
      Me.cmdEvilLyrics.Name = "cmdEvilLyrics"
      Me.cmdEvilLyrics.Size = New System.Drawing.Size(98, 38)
      Me.cmdEvilLyrics.TabIndex = 11
      Me.cmdEvilLyrics.Text = "Get Lyrics From Evil Lyrics"
      '
      'LyricsBrowser
      '
      Me.LyricsBrowser.Location = New System.Drawing.Point(282, 333)
      Me.LyricsBrowser.Name = "LyricsBrowser"
      Me.LyricsBrowser.Size = New System.Drawing.Size(98, 34)
      Me.LyricsBrowser.TabIndex = 12
      Me.LyricsBrowser.Text = "Lyrics Browser"
      '
      'cmdPreferences
      '
      Me.cmdPreferences.Location = New System.Drawing.Point(284, 373)
      Me.cmdPreferences.Name = "cmdPreferences"
      Me.cmdPreferences.Size = New System.Drawing.Size(98, 34)
      Me.cmdPreferences.TabIndex = 13
      Me.cmdPreferences.Text = "Preferences"
      '
      'Form1
      '
      Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
      Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
      Me.ClientSize = New System.Drawing.Size(544, 481)
      Me.Controls.Add(Me.cmdPreferences)
      Me.Controls.Add(Me.LyricsBrowser)
      Me.Controls.Add(Me.cmdEvilLyrics)
      Me.Controls.Add(Me.lblNotFound)
      Me.Controls.Add(Me.lblWithout)
      Me.Controls.Add(Me.lblRead)
      Me.Controls.Add(Me.Label3)
      Me.Controls.Add(Me.txtLyricsNotFound)
      Me.Controls.Add(Me.Label2)
      Me.Controls.Add(Me.txtWithoutLyrics)
      Me.Controls.Add(Me.Label1)
      Me.Controls.Add(Me.txtLyrics)
      Me.Controls.Add(Me.cmdExit)
      Me.Controls.Add(Me.cmdGetLyrics)
      Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
      Me.Name = "Form1"
      Me.Text = "Mp3 Lyrics Finder v.2"
      Me.ResumeLayout(False)
      Me.PerformLayout()

   End Sub
   Friend WithEvents cmdGetLyrics As System.Windows.Forms.Button
   Friend WithEvents cmdExit As System.Windows.Forms.Button
   Friend WithEvents txtLyrics As System.Windows.Forms.TextBox
   Friend WithEvents Label1 As System.Windows.Forms.Label
   Friend WithEvents txtWithoutLyrics As System.Windows.Forms.TextBox
   Friend WithEvents Label2 As System.Windows.Forms.Label
   Friend WithEvents Label3 As System.Windows.Forms.Label
   Friend WithEvents txtLyricsNotFound As System.Windows.Forms.TextBox
   Friend WithEvents lblRead As System.Windows.Forms.Label
   Friend WithEvents lblWithout As System.Windows.Forms.Label
   Friend WithEvents lblNotFound As System.Windows.Forms.Label
   Friend WithEvents cmdEvilLyrics As System.Windows.Forms.Button
   Friend WithEvents LyricsBrowser As System.Windows.Forms.Button
   Friend WithEvents cmdPreferences As System.Windows.Forms.Button

End Class
End Namespace
