Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtMod As System.Windows.Forms.TextBox
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents btnInstall As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents radTrial As System.Windows.Forms.RadioButton
    Friend WithEvents radPC As System.Windows.Forms.RadioButton
    Friend WithEvents btnUninstall As System.Windows.Forms.Button
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuExit As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAbout As System.Windows.Forms.MenuItem

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtMod = New System.Windows.Forms.TextBox
        Me.btnBrowse = New System.Windows.Forms.Button
        Me.btnInstall = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.radPC = New System.Windows.Forms.RadioButton
        Me.radTrial = New System.Windows.Forms.RadioButton
        Me.btnUninstall = New System.Windows.Forms.Button
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.mnuExit = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.mnuAbout = New System.Windows.Forms.MenuItem
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(89, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(104, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Mod to be Installed:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtMod
        '
        Me.txtMod.Location = New System.Drawing.Point(17, 29)
        Me.txtMod.Name = "txtMod"
        Me.txtMod.ReadOnly = True
        Me.txtMod.Size = New System.Drawing.Size(248, 20)
        Me.txtMod.TabIndex = 1
        Me.txtMod.TabStop = False
        Me.txtMod.Text = ""
        '
        'btnBrowse
        '
        Me.btnBrowse.Location = New System.Drawing.Point(16, 61)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.TabIndex = 2
        Me.btnBrowse.Text = "Browse..."
        '
        'btnInstall
        '
        Me.btnInstall.Location = New System.Drawing.Point(104, 61)
        Me.btnInstall.Name = "btnInstall"
        Me.btnInstall.TabIndex = 3
        Me.btnInstall.Text = "Install Mod"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.radPC)
        Me.GroupBox1.Controls.Add(Me.radTrial)
        Me.GroupBox1.Location = New System.Drawing.Point(49, 92)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(184, 48)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Game to be Modified"
        '
        'radPC
        '
        Me.radPC.Location = New System.Drawing.Point(100, 16)
        Me.radPC.Name = "radPC"
        Me.radPC.Size = New System.Drawing.Size(72, 24)
        Me.radPC.TabIndex = 1
        Me.radPC.Text = "Halo PC"
        '
        'radTrial
        '
        Me.radTrial.Checked = True
        Me.radTrial.Location = New System.Drawing.Point(12, 16)
        Me.radTrial.Name = "radTrial"
        Me.radTrial.Size = New System.Drawing.Size(72, 24)
        Me.radTrial.TabIndex = 0
        Me.radTrial.TabStop = True
        Me.radTrial.Text = "Halo Trial"
        '
        'btnUninstall
        '
        Me.btnUninstall.Location = New System.Drawing.Point(192, 61)
        Me.btnUninstall.Name = "btnUninstall"
        Me.btnUninstall.TabIndex = 5
        Me.btnUninstall.Text = "Uninstall"
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem2})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuExit})
        Me.MenuItem1.Text = "File"
        '
        'mnuExit
        '
        Me.mnuExit.Index = 0
        Me.mnuExit.Text = "Exit"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 1
        Me.MenuItem2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuAbout})
        Me.MenuItem2.Text = "Help"
        '
        'mnuAbout
        '
        Me.mnuAbout.Index = 0
        Me.mnuAbout.Text = "About"
        '
        'Form1
        '
        Me.AcceptButton = Me.btnBrowse
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(282, 152)
        Me.Controls.Add(Me.btnUninstall)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnInstall)
        Me.Controls.Add(Me.btnBrowse)
        Me.Controls.Add(Me.txtMod)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu1
        Me.MinimizeBox = False
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Halo Mod Installer"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
