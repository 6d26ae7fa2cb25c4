Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Main
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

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

    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents StatusStripLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Button_Cancel1 As System.Windows.Forms.Button
    Friend WithEvents Button_Next1 As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Button_Cancel2 As System.Windows.Forms.Button
    Friend WithEvents Button_Previous2 As System.Windows.Forms.Button
    Friend WithEvents Button_Next2 As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox_REWeb As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_eReq As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_NC As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_FAWeb As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_TRE As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_RE As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_FE As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_BBNC As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_WP As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_PE As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Button_Previous3 As System.Windows.Forms.Button
    Friend WithEvents Button_Next3 As System.Windows.Forms.Button
    Friend WithEvents Button_Cancel3 As System.Windows.Forms.Button
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox_W2K8 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_x64 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox_LogErr As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_LogAll As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox_LogAll As System.Windows.Forms.TextBox
    Friend WithEvents SaveFileDialog_LogAll As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Button_LogAll As System.Windows.Forms.Button
    Friend WithEvents Button_LogErr As System.Windows.Forms.Button
    Friend WithEvents TextBox_LogErr As System.Windows.Forms.TextBox
    Friend WithEvents SaveFileDialog_LogErr As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents TextBox_SysCheckStatus As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents Button_Previous4 As System.Windows.Forms.Button
    Friend WithEvents Button_Next4 As System.Windows.Forms.Button
    Friend WithEvents Button_Cancel4 As System.Windows.Forms.Button
    Friend WithEvents TextBox_SysCheckDetails As System.Windows.Forms.TextBox
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Button_SetPerms As System.Windows.Forms.Button
    Friend WithEvents TextBox_NTFSStatus As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_Final As System.Windows.Forms.TextBox
    Friend WithEvents Button_Previous5 As System.Windows.Forms.Button
    Friend WithEvents Button_Finish As System.Windows.Forms.Button
    Friend WithEvents Button_Cancel5 As System.Windows.Forms.Button
    Friend WithEvents Process_SetPerms As System.Diagnostics.Process
    Friend WithEvents Button_ViewLogErrFile As System.Windows.Forms.Button
    Friend WithEvents Button_ViewLogAllFile As System.Windows.Forms.Button
    Friend WithEvents BackgroundWorker_SetPerms As System.ComponentModel.BackgroundWorker
    Friend WithEvents BackgroundWorker_CheckSystem As System.ComponentModel.BackgroundWorker
    Friend WithEvents ToolStripProgressBar_CheckSys As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TextBox_SetPermStatus As System.Windows.Forms.TextBox
    Friend WithEvents ProgressBar_SettingPerms As System.Windows.Forms.ProgressBar
    Friend WithEvents LinkLabel_Explain1 As System.Windows.Forms.LinkLabel
    Friend WithEvents FolderBrowserDialog_WebProducts As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents LinkLabel_ClipboardCopy As System.Windows.Forms.LinkLabel
    Friend WithEvents CheckBox_PermUserName As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_PermUserName As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip_userPerms As System.Windows.Forms.ToolTip
    Friend WithEvents LinkLabel_userPerms As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel_logErr As System.Windows.Forms.LinkLabel
    Friend WithEvents ToolTip_logErr As System.Windows.Forms.ToolTip
    Friend WithEvents CheckBox_IISOverride As System.Windows.Forms.CheckBox
    Friend WithEvents LinkLabel_IISDetection As System.Windows.Forms.LinkLabel
    Friend WithEvents ToolTip_IISDetection As System.Windows.Forms.ToolTip
    Friend WithEvents Timer1 As System.Windows.Forms.Timer

End Class
