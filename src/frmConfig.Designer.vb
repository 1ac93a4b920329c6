<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfig
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtODOTcadd As System.Windows.Forms.TextBox
    Friend WithEvents txtODOTstd As System.Windows.Forms.TextBox
    Friend WithEvents btnWriteConfig As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtNORVERIO_USER As System.Windows.Forms.TextBox
    Friend WithEvents txtHOMEV8i As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtPCF As System.Windows.Forms.TextBox
    Friend WithEvents btnGetODOTcadd As System.Windows.Forms.Button
    Friend WithEvents btnODOTUSER As System.Windows.Forms.Button
    Friend WithEvents btnPCF As System.Windows.Forms.Button
    Friend WithEvents btnODOTstd As System.Windows.Forms.Button
    Friend WithEvents btnHOMEv8i As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblInstalled As System.Windows.Forms.Label
    Friend WithEvents lblSoftware1 As System.Windows.Forms.Label
    Friend WithEvents radLocal As System.Windows.Forms.RadioButton
    Friend WithEvents radNetwork As System.Windows.Forms.RadioButton
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InformationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chkV8istd As System.Windows.Forms.CheckBox
    Friend WithEvents lblSoftware2 As System.Windows.Forms.Label
    Friend WithEvents chkShortcuts As System.Windows.Forms.CheckBox

    Public Sub New()
        InitializeComponent()
    End Sub
End Class
