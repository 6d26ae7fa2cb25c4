<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Explanation
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TextBox_FAQ = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'TextBox_FAQ
        '
        Me.TextBox_FAQ.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox_FAQ.Multiline = True
        Me.TextBox_FAQ.Name = "TextBox_FAQ"
        Me.TextBox_FAQ.ReadOnly = True
        Me.TextBox_FAQ.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox_FAQ.TabIndex = 0
        Me.TextBox_FAQ.TabStop = False
        Me.TextBox_FAQ.Text = "What does this utility do?" & vbCrLf & _
            "It sets the NTFS file permissions that Eltelix version 7 products need. It checks the system for the products you select, writes a SubInACL playfile for them and runs subinacl.exe (from the folder the utility is started in) on that file." & vbCrLf & vbCrLf & _
            "What does the system check look at?" & vbCrLf & _
            "The registry, the operating system (32-bit or 64-bit, and its version), the system folders from the environment (Program Files, Common Files, Windows, Temp, computer name), whether each selected product is installed, and where each product is installed. Each line of the log is tagged with where its answer came from:" & vbCrLf & _
            "[REG] the registry" & vbCrLf & _
            "[ENV] the environment variables" & vbCrLf & _
            "[WMI] IIS, queried through WMI" & vbCrLf & _
            "[MET] the IIS MetaBase.xml file" & vbCrLf & _
            "[MAN] a folder you selected yourself" & vbCrLf & vbCrLf & _
            "What if the system check fails?" & vbCrLf & _
            "Read the lines marked Fatal Error. Go back to Step 2 to force the operating system to be 64-bit or Windows Server 2008 or later, or to force the web products' folders to be selected by hand. When a web product's folder cannot be found, you are asked to browse to it. Use Copy to Clipboard to copy the whole log." & vbCrLf & vbCrLf & _
            "What do the log files hold?" & vbCrLf & _
            "The change log lists every permission that was set. The error log lists every file or folder whose permissions could not be set; those need to be set by hand. A blank error log means no errors were found."
        '
        'Form_Explanation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(480, 360)
        Me.Controls.Add(Me.TextBox_FAQ)
        Me.Name = "Form_Explanation"
        Me.Text = "PermFlash NTFS :: Frequently Asked Questions"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TextBox_FAQ As System.Windows.Forms.TextBox
End Class
