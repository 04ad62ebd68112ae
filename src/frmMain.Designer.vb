<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Me.components = New System.ComponentModel.Container
        Dim resources As New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.lblFreeRAM = New System.Windows.Forms.Label
        Me.AvailableRAMBar = New System.Windows.Forms.ProgressBar
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ShowMainWindowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.UsedRAMBar = New System.Windows.Forms.ProgressBar
        Me.UsedRAM = New System.Windows.Forms.Label
        Me.lblUsedRAM = New System.Windows.Forms.Label
        Me.RAM = New System.Windows.Forms.Label
        Me.AvailableRAM = New System.Windows.Forms.Label
        Me.lblTotalRAM = New System.Windows.Forms.Label
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.chkTop = New System.Windows.Forms.CheckBox
        Me.chkShow = New System.Windows.Forms.CheckBox
        Me.chkWarn = New System.Windows.Forms.CheckBox
        Me.chkAutoStart = New System.Windows.Forms.CheckBox
        Me.cmdAbout = New System.Windows.Forms.Button
        Me.cmdExit = New System.Windows.Forms.Button
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.ContextMenuStrip1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblFreeRAM
        '
        Me.lblFreeRAM.AutoSize = True
        Me.lblFreeRAM.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lblFreeRAM.Location = New System.Drawing.Point(6, 80)
        Me.lblFreeRAM.Name = "lblFreeRAM"
        Me.lblFreeRAM.Size = New System.Drawing.Size(164, 15)
        Me.lblFreeRAM.TabIndex = 0
        Me.lblFreeRAM.Text = "Available Physical RAM: "
        '
        'AvailableRAMBar
        '
        Me.AvailableRAMBar.Location = New System.Drawing.Point(176, 77)
        Me.AvailableRAMBar.Name = "AvailableRAMBar"
        Me.AvailableRAMBar.Size = New System.Drawing.Size(219, 23)
        Me.AvailableRAMBar.TabIndex = 1
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.NotifyIcon1.Visible = True
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ShowMainWindowToolStripMenuItem, Me.ToolStripMenuItem2, Me.ExitToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(181, 54)
        '
        'ShowMainWindowToolStripMenuItem
        '
        Me.ShowMainWindowToolStripMenuItem.Image = CType(resources.GetObject("ShowMainWindowToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ShowMainWindowToolStripMenuItem.Name = "ShowMainWindowToolStripMenuItem"
        Me.ShowMainWindowToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.ShowMainWindowToolStripMenuItem.Text = "Show Main Window"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(177, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Image = CType(resources.GetObject("ExitToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.UsedRAMBar)
        Me.GroupBox2.Controls.Add(Me.UsedRAM)
        Me.GroupBox2.Controls.Add(Me.lblUsedRAM)
        Me.GroupBox2.Controls.Add(Me.RAM)
        Me.GroupBox2.Controls.Add(Me.AvailableRAM)
        Me.GroupBox2.Controls.Add(Me.lblTotalRAM)
        Me.GroupBox2.Controls.Add(Me.lblFreeRAM)
        Me.GroupBox2.Controls.Add(Me.AvailableRAMBar)
        Me.GroupBox2.Location = New System.Drawing.Point(13, 11)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(517, 112)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "RAM Information"
        '
        'UsedRAMBar
        '
        Me.UsedRAMBar.Location = New System.Drawing.Point(176, 48)
        Me.UsedRAMBar.Name = "UsedRAMBar"
        Me.UsedRAMBar.Size = New System.Drawing.Size(219, 23)
        Me.UsedRAMBar.TabIndex = 9
        '
        'UsedRAM
        '
        Me.UsedRAM.AutoSize = True
        Me.UsedRAM.Location = New System.Drawing.Point(400, 53)
        Me.UsedRAM.Name = "UsedRAM"
        Me.UsedRAM.Size = New System.Drawing.Size(39, 13)
        Me.UsedRAM.TabIndex = 8
        Me.UsedRAM.Text = "Label2"
        '
        'lblUsedRAM
        '
        Me.lblUsedRAM.AutoSize = True
        Me.lblUsedRAM.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lblUsedRAM.Location = New System.Drawing.Point(6, 52)
        Me.lblUsedRAM.Name = "lblUsedRAM"
        Me.lblUsedRAM.Size = New System.Drawing.Size(78, 15)
        Me.lblUsedRAM.TabIndex = 7
        Me.lblUsedRAM.Text = "Used RAM:"
        '
        'RAM
        '
        Me.RAM.AutoSize = True
        Me.RAM.Location = New System.Drawing.Point(173, 23)
        Me.RAM.Name = "RAM"
        Me.RAM.Size = New System.Drawing.Size(39, 13)
        Me.RAM.TabIndex = 5
        Me.RAM.Text = "Label1"
        '
        'AvailableRAM
        '
        Me.AvailableRAM.AutoSize = True
        Me.AvailableRAM.Location = New System.Drawing.Point(400, 81)
        Me.AvailableRAM.Name = "AvailableRAM"
        Me.AvailableRAM.Size = New System.Drawing.Size(39, 13)
        Me.AvailableRAM.TabIndex = 6
        Me.AvailableRAM.Text = "Label3"
        '
        'lblTotalRAM
        '
        Me.lblTotalRAM.AutoSize = True
        Me.lblTotalRAM.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lblTotalRAM.Location = New System.Drawing.Point(6, 23)
        Me.lblTotalRAM.Name = "lblTotalRAM"
        Me.lblTotalRAM.Size = New System.Drawing.Size(126, 13)
        Me.lblTotalRAM.TabIndex = 0
        Me.lblTotalRAM.Text = "Total Physical RAM: "
        '
        'Timer2
        '
        Me.Timer2.Enabled = True
        Me.Timer2.Interval = 360000
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkTop)
        Me.GroupBox1.Controls.Add(Me.chkShow)
        Me.GroupBox1.Controls.Add(Me.chkWarn)
        Me.GroupBox1.Controls.Add(Me.chkAutoStart)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 129)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(518, 74)
        Me.GroupBox1.TabIndex = 5
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Options"
        '
        'chkTop
        '
        Me.chkTop.AutoSize = True
        Me.chkTop.Location = New System.Drawing.Point(342, 44)
        Me.chkTop.Name = "chkTop"
        Me.chkTop.Size = New System.Drawing.Size(172, 17)
        Me.chkTop.TabIndex = 3
        Me.chkTop.Text = "Stay on Top of Other Windows"
        Me.chkTop.UseVisualStyleBackColor = True
        '
        'chkShow
        '
        Me.chkShow.AutoSize = True
        Me.chkShow.Location = New System.Drawing.Point(342, 20)
        Me.chkShow.Name = "chkShow"
        Me.chkShow.Size = New System.Drawing.Size(170, 17)
        Me.chkShow.TabIndex = 2
        Me.chkShow.Text = "Show Main Window at Startup"
        Me.chkShow.UseVisualStyleBackColor = True
        '
        'chkWarn
        '
        Me.chkWarn.AutoSize = True
        Me.chkWarn.Checked = True
        Me.chkWarn.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkWarn.Location = New System.Drawing.Point(10, 44)
        Me.chkWarn.Name = "chkWarn"
        Me.chkWarn.Size = New System.Drawing.Size(208, 17)
        Me.chkWarn.TabIndex = 1
        Me.chkWarn.Text = "Warn Me if Available RAM is Very Low"
        Me.chkWarn.UseVisualStyleBackColor = True
        '
        'chkAutoStart
        '
        Me.chkAutoStart.AutoSize = True
        Me.chkAutoStart.Checked = True
        Me.chkAutoStart.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAutoStart.Location = New System.Drawing.Point(10, 20)
        Me.chkAutoStart.Name = "chkAutoStart"
        Me.chkAutoStart.Size = New System.Drawing.Size(120, 17)
        Me.chkAutoStart.TabIndex = 0
        Me.chkAutoStart.Text = "Start With Windows"
        Me.chkAutoStart.UseVisualStyleBackColor = True
        '
        'cmdAbout
        '
        Me.cmdAbout.Location = New System.Drawing.Point(374, 209)
        Me.cmdAbout.Name = "cmdAbout"
        Me.cmdAbout.Size = New System.Drawing.Size(75, 23)
        Me.cmdAbout.TabIndex = 6
        Me.cmdAbout.Text = "&About"
        Me.cmdAbout.UseVisualStyleBackColor = True
        '
        'cmdExit
        '
        Me.cmdExit.Location = New System.Drawing.Point(455, 209)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(75, 23)
        Me.cmdExit.TabIndex = 7
        Me.cmdExit.Text = "E&xit"
        Me.cmdExit.UseVisualStyleBackColor = True
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(12, 214)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(139, 13)
        Me.LinkLabel1.TabIndex = 8
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "http://tools.example"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(542, 240)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.cmdAbout)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "RAM Monitor"
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblFreeRAM As System.Windows.Forms.Label
    Friend WithEvents AvailableRAMBar As System.Windows.Forms.ProgressBar
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblTotalRAM As System.Windows.Forms.Label
    Friend WithEvents AvailableRAM As System.Windows.Forms.Label
    Friend WithEvents RAM As System.Windows.Forms.Label
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkAutoStart As System.Windows.Forms.CheckBox
    Friend WithEvents cmdAbout As System.Windows.Forms.Button
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents lblUsedRAM As System.Windows.Forms.Label
    Friend WithEvents UsedRAM As System.Windows.Forms.Label
    Friend WithEvents UsedRAMBar As System.Windows.Forms.ProgressBar
    Friend WithEvents chkWarn As System.Windows.Forms.CheckBox
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ShowMainWindowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chkShow As System.Windows.Forms.CheckBox
    Friend WithEvents chkTop As System.Windows.Forms.CheckBox
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel

End Class
