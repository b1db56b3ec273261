Namespace LyricsFinder
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LyricsBrowser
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
        Me.treeMp3 = New System.Windows.Forms.TreeView()
        Me.txtLyrics = New System.Windows.Forms.TextBox()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'treeMp3
        '
        Me.treeMp3.Location = New System.Drawing.Point(9, 9)
        Me.treeMp3.Name = "treeMp3"
        Me.treeMp3.Size = New System.Drawing.Size(247, 350)
        Me.treeMp3.TabIndex = 0
        '
        'txtLyrics
        '
        Me.txtLyrics.Location = New System.Drawing.Point(262, 11)
        Me.txtLyrics.Multiline = True
        Me.txtLyrics.Name = "txtLyrics"
        Me.txtLyrics.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtLyrics.Size = New System.Drawing.Size(315, 327)
        Me.txtLyrics.TabIndex = 1
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(497, 344)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(80, 21)
        Me.cmdClose.TabIndex = 2
        Me.cmdClose.Text = "Close"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'LyricsBrowser
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(589, 371)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.txtLyrics)
        Me.Controls.Add(Me.treeMp3)
        Me.Name = "LyricsBrowser"
        Me.Text = "LyricsBrowser"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents treeMp3 As System.Windows.Forms.TreeView
    Friend WithEvents txtLyrics As System.Windows.Forms.TextBox
    Friend WithEvents cmdClose As System.Windows.Forms.Button
End Class
End Namespace
