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

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally ensures the base form is disposed even if disposing a component throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConfig))
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtODOTcadd = New System.Windows.Forms.TextBox()
        Me.txtODOTstd = New System.Windows.Forms.TextBox()
        Me.btnWriteConfig = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtNORVERIO_USER = New System.Windows.Forms.TextBox()
        Me.txtHOMEV8i = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtPCF = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnPCF = New System.Windows.Forms.Button()
        Me.btnODOTUSER = New System.Windows.Forms.Button()
        Me.btnGetODOTcadd = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnHOMEv8i = New System.Windows.Forms.Button()
        Me.btnODOTstd = New System.Windows.Forms.Button()
        Me.lblInstalled = New System.Windows.Forms.Label()
        Me.lblSoftware1 = New System.Windows.Forms.Label()
        Me.radLocal = New System.Windows.Forms.RadioButton()
        Me.radNetwork = New System.Windows.Forms.RadioButton()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InformationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.chkV8istd = New System.Windows.Forms.CheckBox()
        Me.lblSoftware2 = New System.Windows.Forms.Label()
        Me.chkShortcuts = New System.Windows.Forms.CheckBox()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(109, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "ODOTcadd Location:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(14, 31)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(99, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "ODOTstd Location:"
        '
        'txtODOTcadd
        '
        Me.txtODOTcadd.Enabled = False
        Me.txtODOTcadd.Location = New System.Drawing.Point(127, 23)
        Me.txtODOTcadd.Name = "txtODOTcadd"
        Me.txtODOTcadd.Size = New System.Drawing.Size(281, 20)
        Me.txtODOTcadd.TabIndex = 2
        '
        'txtODOTstd
        '
        Me.txtODOTstd.Enabled = False
        Me.txtODOTstd.Location = New System.Drawing.Point(129, 28)
        Me.txtODOTstd.Name = "txtODOTstd"
        Me.txtODOTstd.Size = New System.Drawing.Size(281, 20)
        Me.txtODOTstd.TabIndex = 3
        '
        'btnWriteConfig
        '
        Me.btnWriteConfig.Location = New System.Drawing.Point(232, 382)
        Me.btnWriteConfig.Name = "btnWriteConfig"
        Me.btnWriteConfig.Size = New System.Drawing.Size(221, 23)
        Me.btnWriteConfig.TabIndex = 4
        Me.btnWriteConfig.Text = "Configure Client for NORVERIO Configuration"
        Me.btnWriteConfig.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 52)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(92, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "User Preferences:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(14, 57)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(92, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "User Preferences:"
        '
        'txtNORVERIO_USER
        '
        Me.txtNORVERIO_USER.Enabled = False
        Me.txtNORVERIO_USER.Location = New System.Drawing.Point(127, 49)
        Me.txtNORVERIO_USER.Name = "txtNORVERIO_USER"
        Me.txtNORVERIO_USER.Size = New System.Drawing.Size(281, 20)
        Me.txtNORVERIO_USER.TabIndex = 7
        '
        'txtHOMEV8i
        '
        Me.txtHOMEV8i.Enabled = False
        Me.txtHOMEV8i.Location = New System.Drawing.Point(129, 54)
        Me.txtHOMEV8i.Name = "txtHOMEV8i"
        Me.txtHOMEV8i.Size = New System.Drawing.Size(281, 20)
        Me.txtHOMEV8i.TabIndex = 8
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 78)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(62, 13)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "PCF Folder:"
        '
        'txtPCF
        '
        Me.txtPCF.Enabled = False
        Me.txtPCF.Location = New System.Drawing.Point(127, 75)
        Me.txtPCF.Name = "txtPCF"
        Me.txtPCF.Size = New System.Drawing.Size(281, 20)
        Me.txtPCF.TabIndex = 10
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtODOTcadd)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtNORVERIO_USER)
        Me.GroupBox1.Controls.Add(Me.btnPCF)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.btnODOTUSER)
        Me.GroupBox1.Controls.Add(Me.txtPCF)
        Me.GroupBox1.Controls.Add(Me.btnGetODOTcadd)
        Me.GroupBox1.Enabled = False
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(5, 131)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(448, 106)
        Me.GroupBox1.TabIndex = 17
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "ODOTcadd Configuration Information"
        '
        'btnPCF
        '
        Me.btnPCF.Image = My.Resources.Resources.btn_search_over_BIDI
        Me.btnPCF.Location = New System.Drawing.Point(414, 72)
        Me.btnPCF.Name = "btnPCF"
        Me.btnPCF.Size = New System.Drawing.Size(25, 25)
        Me.btnPCF.TabIndex = 13
        Me.btnPCF.UseVisualStyleBackColor = True
        '
        'btnODOTUSER
        '
        Me.btnODOTUSER.Image = My.Resources.Resources.btn_search_over_BIDI
        Me.btnODOTUSER.Location = New System.Drawing.Point(414, 46)
        Me.btnODOTUSER.Name = "btnODOTUSER"
        Me.btnODOTUSER.Size = New System.Drawing.Size(25, 25)
        Me.btnODOTUSER.TabIndex = 12
        Me.btnODOTUSER.UseVisualStyleBackColor = True
        '
        'btnGetODOTcadd
        '
        Me.btnGetODOTcadd.Image = My.Resources.Resources.btn_search_over_BIDI
        Me.btnGetODOTcadd.Location = New System.Drawing.Point(414, 19)
        Me.btnGetODOTcadd.Name = "btnGetODOTcadd"
        Me.btnGetODOTcadd.Size = New System.Drawing.Size(25, 25)
        Me.btnGetODOTcadd.TabIndex = 11
        Me.btnGetODOTcadd.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtODOTstd)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.btnHOMEv8i)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.btnODOTstd)
        Me.GroupBox2.Controls.Add(Me.txtHOMEV8i)
        Me.GroupBox2.Enabled = False
        Me.GroupBox2.Location = New System.Drawing.Point(5, 288)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(448, 88)
        Me.GroupBox2.TabIndex = 18
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "V8iSTD Configuration Information"
        '
        'btnHOMEv8i
        '
        Me.btnHOMEv8i.Image = My.Resources.Resources.btn_search_over_BIDI
        Me.btnHOMEv8i.Location = New System.Drawing.Point(416, 51)
        Me.btnHOMEv8i.Name = "btnHOMEv8i"
        Me.btnHOMEv8i.Size = New System.Drawing.Size(25, 25)
        Me.btnHOMEv8i.TabIndex = 16
        Me.btnHOMEv8i.UseVisualStyleBackColor = True
        '
        'btnODOTstd
        '
        Me.btnODOTstd.Image = My.Resources.Resources.btn_search_over_BIDI
        Me.btnODOTstd.Location = New System.Drawing.Point(416, 25)
        Me.btnODOTstd.Name = "btnODOTstd"
        Me.btnODOTstd.Size = New System.Drawing.Size(25, 25)
        Me.btnODOTstd.TabIndex = 15
        Me.btnODOTstd.UseVisualStyleBackColor = True
        '
        'lblInstalled
        '
        Me.lblInstalled.AutoSize = True
        Me.lblInstalled.Location = New System.Drawing.Point(11, 35)
        Me.lblInstalled.Name = "lblInstalled"
        Me.lblInstalled.Size = New System.Drawing.Size(94, 13)
        Me.lblInstalled.TabIndex = 21
        Me.lblInstalled.Text = "Installed Software:"
        '
        'lblSoftware1
        '
        Me.lblSoftware1.AutoSize = True
        Me.lblSoftware1.Location = New System.Drawing.Point(111, 35)
        Me.lblSoftware1.Name = "lblSoftware1"
        Me.lblSoftware1.Size = New System.Drawing.Size(65, 13)
        Me.lblSoftware1.TabIndex = 22
        Me.lblSoftware1.Text = "lblSoftware1"
        '
        'radLocal
        '
        Me.radLocal.AutoSize = True
        Me.radLocal.Location = New System.Drawing.Point(150, 90)
        Me.radLocal.Name = "radLocal"
        Me.radLocal.Size = New System.Drawing.Size(116, 17)
        Me.radLocal.TabIndex = 23
        Me.radLocal.Text = "Local Configuration"
        Me.radLocal.UseVisualStyleBackColor = True
        '
        'radNetwork
        '
        Me.radNetwork.AutoSize = True
        Me.radNetwork.Location = New System.Drawing.Point(14, 90)
        Me.radNetwork.Name = "radNetwork"
        Me.radNetwork.Size = New System.Drawing.Size(130, 17)
        Me.radNetwork.TabIndex = 24
        Me.radNetwork.Text = "Network Configuration"
        Me.radNetwork.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(465, 24)
        Me.MenuStrip1.TabIndex = 25
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InformationToolStripMenuItem, Me.AboutToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'InformationToolStripMenuItem
        '
        Me.InformationToolStripMenuItem.Name = "InformationToolStripMenuItem"
        Me.InformationToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.InformationToolStripMenuItem.Text = "Instructions"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.AboutToolStripMenuItem.Text = "About"
        '
        'chkV8istd
        '
        Me.chkV8istd.AutoSize = True
        Me.chkV8istd.Checked = True
        Me.chkV8istd.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkV8istd.Location = New System.Drawing.Point(14, 265)
        Me.chkV8istd.Name = "chkV8istd"
        Me.chkV8istd.Size = New System.Drawing.Size(233, 17)
        Me.chkV8istd.TabIndex = 26
        Me.chkV8istd.Text = "Also Configure the Legacy V8istd Standards"
        Me.chkV8istd.UseVisualStyleBackColor = True
        '
        'lblSoftware2
        '
        Me.lblSoftware2.AutoSize = True
        Me.lblSoftware2.Location = New System.Drawing.Point(111, 58)
        Me.lblSoftware2.Name = "lblSoftware2"
        Me.lblSoftware2.Size = New System.Drawing.Size(65, 13)
        Me.lblSoftware2.TabIndex = 27
        Me.lblSoftware2.Text = "lblSoftware2"
        '
        'chkShortcuts
        '
        Me.chkShortcuts.AutoSize = True
        Me.chkShortcuts.Location = New System.Drawing.Point(14, 386)
        Me.chkShortcuts.Name = "chkShortcuts"
        Me.chkShortcuts.Size = New System.Drawing.Size(148, 17)
        Me.chkShortcuts.TabIndex = 28
        Me.chkShortcuts.Text = "Create Desktop Shortcuts"
        Me.chkShortcuts.UseVisualStyleBackColor = True
        '
        'frmConfig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(465, 416)
        Me.Controls.Add(Me.chkShortcuts)
        Me.Controls.Add(Me.lblSoftware2)
        Me.Controls.Add(Me.chkV8istd)
        Me.Controls.Add(Me.radNetwork)
        Me.Controls.Add(Me.radLocal)
        Me.Controls.Add(Me.lblSoftware1)
        Me.Controls.Add(Me.lblInstalled)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnWriteConfig)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmConfig"
        Me.Text = "DraleLio"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
