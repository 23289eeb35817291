<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class opsi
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(opsi))
        Me.Notif = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.DualHotkeyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ActivateDeactiveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KeystrikeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ActivateDeactivateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Notif
        '
        Me.Notif.ContextMenuStrip = Me.ContextMenuStrip1
        Me.Notif.Icon = CType(resources.GetObject("Notif.Icon"), System.Drawing.Icon)
        Me.Notif.Text = "Dual Hotkey and Keystrike"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem2, Me.ToolStripMenuItem3, Me.ExitToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(200, 70)
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(199, 22)
        Me.ToolStripMenuItem2.Text = "Activate Dual Hotkey"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(199, 22)
        Me.ToolStripMenuItem3.Text = "Activate Keystrike"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DualHotkeyToolStripMenuItem, Me.KeystrikeToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(284, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'DualHotkeyToolStripMenuItem
        '
        Me.DualHotkeyToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ActivateDeactiveToolStripMenuItem})
        Me.DualHotkeyToolStripMenuItem.Name = "DualHotkeyToolStripMenuItem"
        Me.DualHotkeyToolStripMenuItem.Size = New System.Drawing.Size(83, 20)
        Me.DualHotkeyToolStripMenuItem.Text = "Dual Hotkey"
        '
        'ActivateDeactiveToolStripMenuItem
        '
        Me.ActivateDeactiveToolStripMenuItem.Name = "ActivateDeactiveToolStripMenuItem"
        Me.ActivateDeactiveToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.ActivateDeactiveToolStripMenuItem.Text = "Activate"
        '
        'KeystrikeToolStripMenuItem
        '
        Me.KeystrikeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ActivateDeactivateToolStripMenuItem})
        Me.KeystrikeToolStripMenuItem.Name = "KeystrikeToolStripMenuItem"
        Me.KeystrikeToolStripMenuItem.Size = New System.Drawing.Size(68, 20)
        Me.KeystrikeToolStripMenuItem.Text = "Keystrike"
        '
        'ActivateDeactivateToolStripMenuItem
        '
        Me.ActivateDeactivateToolStripMenuItem.Name = "ActivateDeactivateToolStripMenuItem"
        Me.ActivateDeactivateToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.ActivateDeactivateToolStripMenuItem.Text = "Activate"
        '
        'Timer2
        '
        Me.Timer2.Interval = 1
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(260, 18)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Loaded Dual Hotkeys"
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Location = New System.Drawing.Point(12, 53)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(260, 199)
        Me.ListBox1.TabIndex = 2
        '
        'opsi
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 261)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "opsi"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Options"
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Notif As System.Windows.Forms.NotifyIcon
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents DualHotkeyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ActivateDeactiveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KeystrikeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ActivateDeactivateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
End Class
