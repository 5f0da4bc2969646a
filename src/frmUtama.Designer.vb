<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUtama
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUtama))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lstMenus = New System.Windows.Forms.ListBox()
        Me.mnuUtama = New System.Windows.Forms.MenuStrip()
        Me.mnuMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRefreshList = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRemoveItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRegistry = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBackupRegistry = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRestoreRegistry = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAlert = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmdRemove = New System.Windows.Forms.Button()
        Me.sfd = New System.Windows.Forms.SaveFileDialog()
        Me.ofd = New System.Windows.Forms.OpenFileDialog()
        Me.mnuUtama.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 33)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(133, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Currently available menus :"
        '
        'lstMenus
        '
        Me.lstMenus.FormattingEnabled = True
        Me.lstMenus.Location = New System.Drawing.Point(12, 49)
        Me.lstMenus.Name = "lstMenus"
        Me.lstMenus.Size = New System.Drawing.Size(285, 108)
        Me.lstMenus.TabIndex = 2
        '
        'mnuUtama
        '
        Me.mnuUtama.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuMenu, Me.mnuRegistry, Me.mnuAbout})
        Me.mnuUtama.Location = New System.Drawing.Point(0, 0)
        Me.mnuUtama.Name = "mnuUtama"
        Me.mnuUtama.Size = New System.Drawing.Size(309, 24)
        Me.mnuUtama.TabIndex = 3
        Me.mnuUtama.Text = "MenuStrip1"
        '
        'mnuMenu
        '
        Me.mnuMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRefreshList, Me.mnuRemoveItem})
        Me.mnuMenu.Name = "mnuMenu"
        Me.mnuMenu.Size = New System.Drawing.Size(50, 20)
        Me.mnuMenu.Text = "&Menu"
        '
        'mnuRefreshList
        '
        Me.mnuRefreshList.Name = "mnuRefreshList"
        Me.mnuRefreshList.Size = New System.Drawing.Size(197, 22)
        Me.mnuRefreshList.Text = "&Refresh list"
        '
        'mnuRemoveItem
        '
        Me.mnuRemoveItem.Name = "mnuRemoveItem"
        Me.mnuRemoveItem.Size = New System.Drawing.Size(197, 22)
        Me.mnuRemoveItem.Text = "R&emove selected menu"
        '
        'mnuRegistry
        '
        Me.mnuRegistry.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuBackupRegistry, Me.mnuRestoreRegistry, Me.ToolStripSeparator1, Me.mnuAlert})
        Me.mnuRegistry.Name = "mnuRegistry"
        Me.mnuRegistry.Size = New System.Drawing.Size(61, 20)
        Me.mnuRegistry.Text = "R&egistry"
        '
        'mnuBackupRegistry
        '
        Me.mnuBackupRegistry.Name = "mnuBackupRegistry"
        Me.mnuBackupRegistry.Size = New System.Drawing.Size(237, 22)
        Me.mnuBackupRegistry.Text = "&Backup registry"
        '
        'mnuRestoreRegistry
        '
        Me.mnuRestoreRegistry.Name = "mnuRestoreRegistry"
        Me.mnuRestoreRegistry.Size = New System.Drawing.Size(237, 22)
        Me.mnuRestoreRegistry.Text = "&Restore registry"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(234, 6)
        '
        'mnuAlert
        '
        Me.mnuAlert.Checked = True
        Me.mnuAlert.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuAlert.Name = "mnuAlert"
        Me.mnuAlert.Size = New System.Drawing.Size(237, 22)
        Me.mnuAlert.Text = "&Alert me about registry backup"
        '
        'mnuAbout
        '
        Me.mnuAbout.Name = "mnuAbout"
        Me.mnuAbout.Size = New System.Drawing.Size(52, 20)
        Me.mnuAbout.Text = "&About"
        '
        'cmdRemove
        '
        Me.cmdRemove.Location = New System.Drawing.Point(12, 163)
        Me.cmdRemove.Name = "cmdRemove"
        Me.cmdRemove.Size = New System.Drawing.Size(285, 23)
        Me.cmdRemove.TabIndex = 4
        Me.cmdRemove.Text = "&Remove this menu"
        Me.cmdRemove.UseVisualStyleBackColor = True
        '
        'sfd
        '
        Me.sfd.DefaultExt = "*.reg"
        Me.sfd.FileName = "Registry Backup.reg"
        Me.sfd.Filter = "Registry File (*.reg)|*.reg"
        Me.sfd.Title = "Save registry backup."
        '
        'ofd
        '
        Me.ofd.DefaultExt = "*.reg"
        Me.ofd.Filter = "Registry File (*.reg)|*.reg"
        Me.ofd.Title = "Restore registry."
        '
        'frmUtama
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(309, 199)
        Me.Controls.Add(Me.cmdRemove)
        Me.Controls.Add(Me.lstMenus)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.mnuUtama)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.mnuUtama
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmUtama"
        Me.Text = "IE Context Menu Manager (IEMenuMan)"
        Me.mnuUtama.ResumeLayout(False)
        Me.mnuUtama.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lstMenus As System.Windows.Forms.ListBox
    Friend WithEvents mnuUtama As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRefreshList As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRemoveItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRegistry As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuBackupRegistry As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdRemove As System.Windows.Forms.Button
    Friend WithEvents sfd As System.Windows.Forms.SaveFileDialog
    Friend WithEvents mnuRestoreRegistry As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ofd As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuAlert As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAbout As System.Windows.Forms.ToolStripMenuItem

End Class
