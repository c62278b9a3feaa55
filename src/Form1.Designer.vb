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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer. 
    'Do not modify it using the code editor.
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents btnLaunchv5 As System.Windows.Forms.Button
    Friend WithEvents lblWUWebDLLDesc As System.Windows.Forms.Label
    Friend WithEvents lblWUWebDLLVer As System.Windows.Forms.Label
    Friend WithEvents lblWSUSRegistry As System.Windows.Forms.Label
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents mnuHelp As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSupportCenter As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAbout As System.Windows.Forms.MenuItem
    Friend WithEvents btnDownloadPatcher As System.Windows.Forms.Button
    Friend WithEvents lnklblWebsite As System.Windows.Forms.LinkLabel
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Me.lnklblWebsite = New System.Windows.Forms.LinkLabel()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.btnLaunchv5 = New System.Windows.Forms.Button()
        Me.lblWUWebDLLDesc = New System.Windows.Forms.Label()
        Me.lblWUWebDLLVer = New System.Windows.Forms.Label()
        Me.lblWSUSRegistry = New System.Windows.Forms.Label()
        Me.MainMenu1 = New System.Windows.Forms.MainMenu()
        Me.mnuHelp = New System.Windows.Forms.MenuItem()
        Me.mnuSupportCenter = New System.Windows.Forms.MenuItem()
        Me.mnuAbout = New System.Windows.Forms.MenuItem()
        Me.btnDownloadPatcher = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lnklblWebsite
        '
        Me.lnklblWebsite.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnklblWebsite.Location = New System.Drawing.Point(8, 104)
        Me.lnklblWebsite.Name = "lnklblWebsite"
        Me.lnklblWebsite.Size = New System.Drawing.Size(184, 16)
        Me.lnklblWebsite.TabIndex = 0
        Me.lnklblWebsite.TabStop = True
        Me.lnklblWebsite.Text = "Windows Update Restored website"
        Me.lnklblWebsite.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblStatus
        '
        Me.lblStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.Location = New System.Drawing.Point(8, 80)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(128, 16)
        Me.lblStatus.TabIndex = 1
        Me.lblStatus.Text = "Status: STATUS"
        '
        'btnLaunchv5
        '
        Me.btnLaunchv5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLaunchv5.Enabled = False
        Me.btnLaunchv5.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLaunchv5.Location = New System.Drawing.Point(352, 101)
        Me.btnLaunchv5.Name = "btnLaunchv5"
        Me.btnLaunchv5.Size = New System.Drawing.Size(88, 24)
        Me.btnLaunchv5.TabIndex = 2
        Me.btnLaunchv5.Text = "Launch v5"
        '
        'lblWUWebDLLDesc
        '
        Me.lblWUWebDLLDesc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWUWebDLLDesc.Location = New System.Drawing.Point(8, 32)
        Me.lblWUWebDLLDesc.Name = "lblWUWebDLLDesc"
        Me.lblWUWebDLLDesc.Size = New System.Drawing.Size(392, 16)
        Me.lblWUWebDLLDesc.TabIndex = 3
        Me.lblWUWebDLLDesc.Text = "Current WUWeb DLL Description: "
        '
        'lblWUWebDLLVer
        '
        Me.lblWUWebDLLVer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWUWebDLLVer.Location = New System.Drawing.Point(8, 56)
        Me.lblWUWebDLLVer.Name = "lblWUWebDLLVer"
        Me.lblWUWebDLLVer.Size = New System.Drawing.Size(344, 16)
        Me.lblWUWebDLLVer.TabIndex = 4
        Me.lblWUWebDLLVer.Text = "Current WUWeb DLL Version: "
        '
        'lblWSUSRegistry
        '
        Me.lblWSUSRegistry.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWSUSRegistry.Location = New System.Drawing.Point(8, 8)
        Me.lblWSUSRegistry.Name = "lblWSUSRegistry"
        Me.lblWSUSRegistry.Size = New System.Drawing.Size(312, 16)
        Me.lblWSUSRegistry.TabIndex = 5
        Me.lblWSUSRegistry.Text = "WSUS Registry Applied: "
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuHelp})
        '
        'mnuHelp
        '
        Me.mnuHelp.Index = 0
        Me.mnuHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuSupportCenter, Me.mnuAbout})
        Me.mnuHelp.Text = "Help"
        '
        'mnuSupportCenter
        '
        Me.mnuSupportCenter.Index = 0
        Me.mnuSupportCenter.Text = "Support Center"
        '
        'mnuAbout
        '
        Me.mnuAbout.Index = 1
        Me.mnuAbout.Text = "About"
        '
        'btnDownloadPatcher
        '
        Me.btnDownloadPatcher.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDownloadPatcher.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDownloadPatcher.Location = New System.Drawing.Point(200, 101)
        Me.btnDownloadPatcher.Name = "btnDownloadPatcher"
        Me.btnDownloadPatcher.Size = New System.Drawing.Size(144, 24)
        Me.btnDownloadPatcher.TabIndex = 6
        Me.btnDownloadPatcher.Text = "Download Patcher"
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(454, 137)
        Me.Controls.Add(Me.btnDownloadPatcher)
        Me.Controls.Add(Me.lblWSUSRegistry)
        Me.Controls.Add(Me.lblWUWebDLLVer)
        Me.Controls.Add(Me.lblWUWebDLLDesc)
        Me.Controls.Add(Me.btnLaunchv5)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.lnklblWebsite)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu1
        Me.MinimumSize = New System.Drawing.Size(460, 180)
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Windows Update Restored v5 Checker"
        Me.ResumeLayout(False)

    End Sub

End Class
