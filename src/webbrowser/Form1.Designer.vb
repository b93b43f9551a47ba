Namespace webbrowser
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.browser = New System.Windows.Forms.WebBrowser()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.txtlocation = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.cmdprevious = New System.Windows.Forms.ToolStripButton()
        Me.cmdnext = New System.Windows.Forms.ToolStripButton()
        Me.cmdrefresh = New System.Windows.Forms.ToolStripButton()
        Me.cmdstop = New System.Windows.Forms.ToolStripButton()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PadFileToUseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GOTOToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnnextpad = New System.Windows.Forms.PictureBox()
        Me.buttoncount = New System.Windows.Forms.Label()
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.progresslabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.statuslabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStrip1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.btnnextpad, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'browser
        '
        Me.browser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.browser.Location = New System.Drawing.Point(0, 72)
        Me.browser.MinimumSize = New System.Drawing.Size(20, 20)
        Me.browser.Name = "browser"
        Me.browser.Size = New System.Drawing.Size(1279, 306)
        Me.browser.TabIndex = 0
        Me.browser.TabStop = False
        Me.browser.Url = New System.Uri("http://www.submitsite.example/submit.php", System.UriKind.Absolute)
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.txtlocation, Me.ToolStripButton1, Me.cmdprevious, Me.cmdnext, Me.cmdrefresh, Me.cmdstop})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1279, 38)
        Me.ToolStrip1.TabIndex = 48
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'txtlocation
        '
        Me.txtlocation.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtlocation.Name = "txtlocation"
        Me.txtlocation.Size = New System.Drawing.Size(700, 38)
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(27, 35)
        Me.ToolStripButton1.Text = "GO"
        Me.ToolStripButton1.Visible = False
        '
        'cmdprevious
        '
        Me.cmdprevious.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdprevious.Image = CType(resources.GetObject("cmdprevious.Image"), System.Drawing.Image)
        Me.cmdprevious.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.cmdprevious.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdprevious.Name = "cmdprevious"
        Me.cmdprevious.Size = New System.Drawing.Size(54, 35)
        Me.cmdprevious.Text = "previous"
        '
        'cmdnext
        '
        Me.cmdnext.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdnext.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdnext.Image = CType(resources.GetObject("cmdnext.Image"), System.Drawing.Image)
        Me.cmdnext.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.cmdnext.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdnext.Name = "cmdnext"
        Me.cmdnext.Size = New System.Drawing.Size(54, 35)
        Me.cmdnext.Text = "next"
        '
        'cmdrefresh
        '
        Me.cmdrefresh.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdrefresh.Image = CType(resources.GetObject("cmdrefresh.Image"), System.Drawing.Image)
        Me.cmdrefresh.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.cmdrefresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdrefresh.Name = "cmdrefresh"
        Me.cmdrefresh.Size = New System.Drawing.Size(54, 35)
        Me.cmdrefresh.Text = "refresh"
        '
        'cmdstop
        '
        Me.cmdstop.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdstop.Image = CType(resources.GetObject("cmdstop.Image"), System.Drawing.Image)
        Me.cmdstop.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.cmdstop.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdstop.Name = "cmdstop"
        Me.cmdstop.Size = New System.Drawing.Size(54, 35)
        Me.cmdstop.Text = "stop"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.ToolStripMenuItem1, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1279, 24)
        Me.MenuStrip1.TabIndex = 49
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(92, 22)
        Me.ExitToolStripMenuItem.Text = "E&xit"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PadFileToUseToolStripMenuItem, Me.GOTOToolStripMenuItem})
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(39, 20)
        Me.ToolStripMenuItem1.Text = "&Edit"
        '
        'PadFileToUseToolStripMenuItem
        '
        Me.PadFileToUseToolStripMenuItem.Name = "PadFileToUseToolStripMenuItem"
        Me.PadFileToUseToolStripMenuItem.Size = New System.Drawing.Size(109, 22)
        Me.PadFileToUseToolStripMenuItem.Text = "Details"
        '
        'GOTOToolStripMenuItem
        '
        Me.GOTOToolStripMenuItem.Name = "GOTOToolStripMenuItem"
        Me.GOTOToolStripMenuItem.Size = New System.Drawing.Size(109, 22)
        Me.GOTOToolStripMenuItem.Text = "GOTO"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "&Help"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(107, 22)
        Me.AboutToolStripMenuItem.Text = "&About"
        '
        'btnnextpad
        '
        Me.btnnextpad.BackColor = System.Drawing.SystemColors.Control
        Me.btnnextpad.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnnextpad.Image = CType(resources.GetObject("btnnextpad.Image"), System.Drawing.Image)
        Me.btnnextpad.Location = New System.Drawing.Point(1120, 2)
        Me.btnnextpad.Name = "btnnextpad"
        Me.btnnextpad.Size = New System.Drawing.Size(159, 66)
        Me.btnnextpad.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.btnnextpad.TabIndex = 59
        Me.btnnextpad.TabStop = False
        '
        'buttoncount
        '
        Me.buttoncount.AutoSize = True
        Me.buttoncount.BackColor = System.Drawing.SystemColors.Control
        Me.buttoncount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.buttoncount.ForeColor = System.Drawing.SystemColors.ControlText
        Me.buttoncount.Location = New System.Drawing.Point(987, 36)
        Me.buttoncount.Name = "buttoncount"
        Me.buttoncount.Size = New System.Drawing.Size(46, 13)
        Me.buttoncount.TabIndex = 54
        Me.buttoncount.Text = "1 of 459"
        Me.buttoncount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ToolStrip2
        '
        Me.ToolStrip2.AutoSize = False
        Me.ToolStrip2.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStrip2.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStrip2.Location = New System.Drawing.Point(0, 62)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Size = New System.Drawing.Size(1279, 10)
        Me.ToolStrip2.TabIndex = 57
        Me.ToolStrip2.Text = "ToolStrip2"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.progresslabel, Me.statuslabel})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 356)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1279, 22)
        Me.StatusStrip1.TabIndex = 61
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'progresslabel
        '
        Me.progresslabel.Name = "progresslabel"
        Me.progresslabel.Size = New System.Drawing.Size(121, 17)
        Me.progresslabel.Text = "ToolStripStatusLabel1"
        '
        'statuslabel
        '
        Me.statuslabel.Name = "statuslabel"
        Me.statuslabel.Size = New System.Drawing.Size(121, 17)
        Me.statuslabel.Text = "ToolStripStatusLabel1"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(806, 395)
        Me.ControlBox = False
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.browser)
        Me.Controls.Add(Me.btnnextpad)
        Me.Controls.Add(Me.buttoncount)
        Me.Controls.Add(Me.ToolStrip2)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Form1"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Turbo Software Submitter 4.8"
        Me.TransparencyKey = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.btnnextpad, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents browser As System.Windows.Forms.WebBrowser
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents txtlocation As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdprevious As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdnext As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdrefresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdstop As System.Windows.Forms.ToolStripButton
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PadFileToUseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GOTOToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnnextpad As System.Windows.Forms.PictureBox
    Friend WithEvents buttoncount As System.Windows.Forms.Label
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents progresslabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents statuslabel As System.Windows.Forms.ToolStripStatusLabel

End Class
End Namespace
