<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_main
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_main))
        Me.cmd_defrag = New System.Windows.Forms.Button()
        Me.txt_1 = New System.Windows.Forms.TextBox()
        Me.txt_2 = New System.Windows.Forms.TextBox()
        Me.Grp_units = New System.Windows.Forms.GroupBox()
        Me.txt_10 = New System.Windows.Forms.TextBox()
        Me.txt_9 = New System.Windows.Forms.TextBox()
        Me.txt_8 = New System.Windows.Forms.TextBox()
        Me.txt_7 = New System.Windows.Forms.TextBox()
        Me.txt_6 = New System.Windows.Forms.TextBox()
        Me.txt_5 = New System.Windows.Forms.TextBox()
        Me.txt_4 = New System.Windows.Forms.TextBox()
        Me.txt_3 = New System.Windows.Forms.TextBox()
        Me.grp_mode = New System.Windows.Forms.GroupBox()
        Me.rad_adv = New System.Windows.Forms.RadioButton()
        Me.rad_normal = New System.Windows.Forms.RadioButton()
        Me.cmd_log = New System.Windows.Forms.Button()
        Me.cmd_analyze = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreaBatchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.EsciToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.LanguageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EnglishToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ItalianToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InterfaceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WindowsClassicToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WindowsStandardToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewConsoleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.Status_1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Chk_shutdown = New System.Windows.Forms.CheckBox()
        Me.TrayIcon = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.TrayMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ExitTray = New System.Windows.Forms.ToolStripMenuItem()
        Me.Grp_units.SuspendLayout()
        Me.grp_mode.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.TrayMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmd_defrag
        '
        Me.cmd_defrag.Enabled = False
        Me.cmd_defrag.Location = New System.Drawing.Point(102, 120)
        Me.cmd_defrag.Name = "cmd_defrag"
        Me.cmd_defrag.Size = New System.Drawing.Size(88, 24)
        Me.cmd_defrag.TabIndex = 0
        Me.cmd_defrag.Text = "Deframmenta"
        Me.cmd_defrag.UseVisualStyleBackColor = True
        '
        'txt_1
        '
        Me.txt_1.Location = New System.Drawing.Point(8, 16)
        Me.txt_1.MaxLength = 1
        Me.txt_1.Name = "txt_1"
        Me.txt_1.Size = New System.Drawing.Size(24, 20)
        Me.txt_1.TabIndex = 1
        Me.txt_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_2
        '
        Me.txt_2.Enabled = False
        Me.txt_2.Location = New System.Drawing.Point(40, 16)
        Me.txt_2.MaxLength = 1
        Me.txt_2.Name = "txt_2"
        Me.txt_2.Size = New System.Drawing.Size(24, 20)
        Me.txt_2.TabIndex = 2
        Me.txt_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Grp_units
        '
        Me.Grp_units.Controls.Add(Me.txt_10)
        Me.Grp_units.Controls.Add(Me.txt_9)
        Me.Grp_units.Controls.Add(Me.txt_8)
        Me.Grp_units.Controls.Add(Me.txt_7)
        Me.Grp_units.Controls.Add(Me.txt_6)
        Me.Grp_units.Controls.Add(Me.txt_5)
        Me.Grp_units.Controls.Add(Me.txt_4)
        Me.Grp_units.Controls.Add(Me.txt_3)
        Me.Grp_units.Controls.Add(Me.txt_1)
        Me.Grp_units.Controls.Add(Me.txt_2)
        Me.Grp_units.Location = New System.Drawing.Point(8, 24)
        Me.Grp_units.Name = "Grp_units"
        Me.Grp_units.Size = New System.Drawing.Size(168, 72)
        Me.Grp_units.TabIndex = 3
        Me.Grp_units.TabStop = False
        Me.Grp_units.Text = "Unità da Deframmentare"
        '
        'txt_10
        '
        Me.txt_10.Enabled = False
        Me.txt_10.Location = New System.Drawing.Point(136, 40)
        Me.txt_10.MaxLength = 1
        Me.txt_10.Name = "txt_10"
        Me.txt_10.Size = New System.Drawing.Size(24, 20)
        Me.txt_10.TabIndex = 10
        Me.txt_10.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_9
        '
        Me.txt_9.Enabled = False
        Me.txt_9.Location = New System.Drawing.Point(104, 40)
        Me.txt_9.MaxLength = 1
        Me.txt_9.Name = "txt_9"
        Me.txt_9.Size = New System.Drawing.Size(24, 20)
        Me.txt_9.TabIndex = 9
        Me.txt_9.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_8
        '
        Me.txt_8.Enabled = False
        Me.txt_8.Location = New System.Drawing.Point(72, 40)
        Me.txt_8.MaxLength = 1
        Me.txt_8.Name = "txt_8"
        Me.txt_8.Size = New System.Drawing.Size(24, 20)
        Me.txt_8.TabIndex = 8
        Me.txt_8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_7
        '
        Me.txt_7.Enabled = False
        Me.txt_7.Location = New System.Drawing.Point(40, 40)
        Me.txt_7.MaxLength = 1
        Me.txt_7.Name = "txt_7"
        Me.txt_7.Size = New System.Drawing.Size(24, 20)
        Me.txt_7.TabIndex = 7
        Me.txt_7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_6
        '
        Me.txt_6.Enabled = False
        Me.txt_6.Location = New System.Drawing.Point(8, 40)
        Me.txt_6.MaxLength = 1
        Me.txt_6.Name = "txt_6"
        Me.txt_6.Size = New System.Drawing.Size(24, 20)
        Me.txt_6.TabIndex = 6
        Me.txt_6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_5
        '
        Me.txt_5.Enabled = False
        Me.txt_5.Location = New System.Drawing.Point(136, 16)
        Me.txt_5.MaxLength = 1
        Me.txt_5.Name = "txt_5"
        Me.txt_5.Size = New System.Drawing.Size(24, 20)
        Me.txt_5.TabIndex = 5
        Me.txt_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_4
        '
        Me.txt_4.Enabled = False
        Me.txt_4.Location = New System.Drawing.Point(104, 16)
        Me.txt_4.MaxLength = 1
        Me.txt_4.Name = "txt_4"
        Me.txt_4.Size = New System.Drawing.Size(24, 20)
        Me.txt_4.TabIndex = 4
        Me.txt_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_3
        '
        Me.txt_3.Enabled = False
        Me.txt_3.Location = New System.Drawing.Point(72, 16)
        Me.txt_3.MaxLength = 1
        Me.txt_3.Name = "txt_3"
        Me.txt_3.Size = New System.Drawing.Size(24, 20)
        Me.txt_3.TabIndex = 3
        Me.txt_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'grp_mode
        '
        Me.grp_mode.BackColor = System.Drawing.SystemColors.Control
        Me.grp_mode.Controls.Add(Me.rad_adv)
        Me.grp_mode.Controls.Add(Me.rad_normal)
        Me.grp_mode.Location = New System.Drawing.Point(184, 24)
        Me.grp_mode.Name = "grp_mode"
        Me.grp_mode.Size = New System.Drawing.Size(96, 72)
        Me.grp_mode.TabIndex = 5
        Me.grp_mode.TabStop = False
        Me.grp_mode.Text = "Modalità"
        '
        'rad_adv
        '
        Me.rad_adv.AutoSize = True
        Me.rad_adv.Location = New System.Drawing.Point(8, 40)
        Me.rad_adv.Name = "rad_adv"
        Me.rad_adv.Size = New System.Drawing.Size(85, 17)
        Me.rad_adv.TabIndex = 1
        Me.rad_adv.Text = "Approfondita"
        Me.rad_adv.UseVisualStyleBackColor = True
        '
        'rad_normal
        '
        Me.rad_normal.AutoSize = True
        Me.rad_normal.Checked = True
        Me.rad_normal.Location = New System.Drawing.Point(8, 16)
        Me.rad_normal.Name = "rad_normal"
        Me.rad_normal.Size = New System.Drawing.Size(64, 17)
        Me.rad_normal.TabIndex = 0
        Me.rad_normal.TabStop = True
        Me.rad_normal.Text = "Normale"
        Me.rad_normal.UseVisualStyleBackColor = True
        '
        'cmd_log
        '
        Me.cmd_log.Enabled = False
        Me.cmd_log.Location = New System.Drawing.Point(196, 120)
        Me.cmd_log.Name = "cmd_log"
        Me.cmd_log.Size = New System.Drawing.Size(88, 24)
        Me.cmd_log.TabIndex = 7
        Me.cmd_log.Text = "Vedi Log"
        Me.cmd_log.UseVisualStyleBackColor = True
        '
        'cmd_analyze
        '
        Me.cmd_analyze.Enabled = False
        Me.cmd_analyze.Location = New System.Drawing.Point(8, 120)
        Me.cmd_analyze.Name = "cmd_analyze"
        Me.cmd_analyze.Size = New System.Drawing.Size(88, 24)
        Me.cmd_analyze.TabIndex = 8
        Me.cmd_analyze.Text = "Analizza"
        Me.cmd_analyze.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        Me.Timer1.Interval = 2000
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.SystemColors.Control
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.OptionsToolStripMenuItem, Me.AboutToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(288, 24)
        Me.MenuStrip1.TabIndex = 9
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CreaBatchToolStripMenuItem, Me.ToolStripMenuItem1, Me.EsciToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'CreaBatchToolStripMenuItem
        '
        Me.CreaBatchToolStripMenuItem.Enabled = False
        Me.CreaBatchToolStripMenuItem.Name = "CreaBatchToolStripMenuItem"
        Me.CreaBatchToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.B), System.Windows.Forms.Keys)
        Me.CreaBatchToolStripMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.CreaBatchToolStripMenuItem.Text = "Crea Batch"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(178, 6)
        '
        'EsciToolStripMenuItem
        '
        Me.EsciToolStripMenuItem.Name = "EsciToolStripMenuItem"
        Me.EsciToolStripMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.EsciToolStripMenuItem.Text = "Esci"
        Me.EsciToolStripMenuItem.ToolTipText = "Esci da DefragDrives."
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ResetToolStripMenuItem, Me.ToolStripMenuItem2, Me.LanguageToolStripMenuItem, Me.InterfaceToolStripMenuItem, Me.ViewConsoleToolStripMenuItem})
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(60, 20)
        Me.OptionsToolStripMenuItem.Text = "&Opzioni"
        '
        'ResetToolStripMenuItem
        '
        Me.ResetToolStripMenuItem.Name = "ResetToolStripMenuItem"
        Me.ResetToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.R), System.Windows.Forms.Keys)
        Me.ResetToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.ResetToolStripMenuItem.Text = "&Reset"
        Me.ResetToolStripMenuItem.ToolTipText = "Resetta il programma allo stato iniziale (non cancella le impostazioni dell'utent" & _
            "e)."
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(193, 6)
        '
        'LanguageToolStripMenuItem
        '
        Me.LanguageToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EnglishToolStripMenuItem, Me.ItalianToolStripMenuItem})
        Me.LanguageToolStripMenuItem.Name = "LanguageToolStripMenuItem"
        Me.LanguageToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.LanguageToolStripMenuItem.Text = "&Language"
        '
        'EnglishToolStripMenuItem
        '
        Me.EnglishToolStripMenuItem.Checked = My.MySettings.Default.EngChk
        Me.EnglishToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.EnglishToolStripMenuItem.Name = "EnglishToolStripMenuItem"
        Me.EnglishToolStripMenuItem.Size = New System.Drawing.Size(112, 22)
        Me.EnglishToolStripMenuItem.Text = "English"
        '
        'ItalianToolStripMenuItem
        '
        Me.ItalianToolStripMenuItem.Checked = My.MySettings.Default.ItaChk
        Me.ItalianToolStripMenuItem.Name = "ItalianToolStripMenuItem"
        Me.ItalianToolStripMenuItem.Size = New System.Drawing.Size(112, 22)
        Me.ItalianToolStripMenuItem.Text = "Italian"
        '
        'InterfaceToolStripMenuItem
        '
        Me.InterfaceToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.WindowsClassicToolStripMenuItem, Me.WindowsStandardToolStripMenuItem})
        Me.InterfaceToolStripMenuItem.Name = "InterfaceToolStripMenuItem"
        Me.InterfaceToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.InterfaceToolStripMenuItem.Text = "&Interface"
        '
        'WindowsClassicToolStripMenuItem
        '
        Me.WindowsClassicToolStripMenuItem.Checked = My.MySettings.Default.WinClStyle
        Me.WindowsClassicToolStripMenuItem.Name = "WindowsClassicToolStripMenuItem"
        Me.WindowsClassicToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.WindowsClassicToolStripMenuItem.Text = "Windows &Classic"
        '
        'WindowsStandardToolStripMenuItem
        '
        Me.WindowsStandardToolStripMenuItem.Checked = True
        Me.WindowsStandardToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.WindowsStandardToolStripMenuItem.Name = "WindowsStandardToolStripMenuItem"
        Me.WindowsStandardToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.WindowsStandardToolStripMenuItem.Text = "Windows &Standard"
        '
        'ViewConsoleToolStripMenuItem
        '
        Me.ViewConsoleToolStripMenuItem.Checked = My.MySettings.Default.ConsoleChk
        Me.ViewConsoleToolStripMenuItem.Name = "ViewConsoleToolStripMenuItem"
        Me.ViewConsoleToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.ViewConsoleToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.ViewConsoleToolStripMenuItem.Text = "&View Console"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(52, 20)
        Me.AboutToolStripMenuItem.Text = "&About"
        Me.AboutToolStripMenuItem.ToolTipText = "About DefragDrives..."
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Status_1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 146)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(288, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 10
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'Status_1
        '
        Me.Status_1.Name = "Status_1"
        Me.Status_1.Size = New System.Drawing.Size(43, 17)
        Me.Status_1.Text = "Pronto"
        '
        'Timer2
        '
        Me.Timer2.Interval = 500
        '
        'Chk_shutdown
        '
        Me.Chk_shutdown.AutoSize = True
        Me.Chk_shutdown.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.Chk_shutdown.Enabled = False
        Me.Chk_shutdown.Location = New System.Drawing.Point(12, 100)
        Me.Chk_shutdown.Name = "Chk_shutdown"
        Me.Chk_shutdown.Size = New System.Drawing.Size(161, 17)
        Me.Chk_shutdown.TabIndex = 11
        Me.Chk_shutdown.Text = "Spegni il computer al termine"
        Me.Chk_shutdown.UseVisualStyleBackColor = True
        '
        'TrayIcon
        '
        Me.TrayIcon.ContextMenuStrip = Me.TrayMenu
        Me.TrayIcon.Icon = CType(resources.GetObject("TrayIcon.Icon"), System.Drawing.Icon)
        Me.TrayIcon.Text = "DefragDrives"
        '
        'TrayMenu
        '
        Me.TrayMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExitTray})
        Me.TrayMenu.Name = "TrayMenu"
        Me.TrayMenu.Size = New System.Drawing.Size(93, 26)
        '
        'ExitTray
        '
        Me.ExitTray.Name = "ExitTray"
        Me.ExitTray.Size = New System.Drawing.Size(92, 22)
        Me.ExitTray.Text = "&Exit"
        '
        'Frm_main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(288, 168)
        Me.Controls.Add(Me.Chk_shutdown)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.cmd_analyze)
        Me.Controls.Add(Me.cmd_log)
        Me.Controls.Add(Me.grp_mode)
        Me.Controls.Add(Me.Grp_units)
        Me.Controls.Add(Me.cmd_defrag)
        Me.Controls.Add(Me.MenuStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.Name = "Frm_main"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "DefragDrives XP"
        Me.Grp_units.ResumeLayout(False)
        Me.Grp_units.PerformLayout()
        Me.grp_mode.ResumeLayout(False)
        Me.grp_mode.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.TrayMenu.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmd_defrag As System.Windows.Forms.Button
    Friend WithEvents txt_1 As System.Windows.Forms.TextBox
    Friend WithEvents txt_2 As System.Windows.Forms.TextBox
    Friend WithEvents Grp_units As System.Windows.Forms.GroupBox
    Friend WithEvents txt_10 As System.Windows.Forms.TextBox
    Friend WithEvents txt_9 As System.Windows.Forms.TextBox
    Friend WithEvents txt_8 As System.Windows.Forms.TextBox
    Friend WithEvents txt_7 As System.Windows.Forms.TextBox
    Friend WithEvents txt_6 As System.Windows.Forms.TextBox
    Friend WithEvents txt_5 As System.Windows.Forms.TextBox
    Friend WithEvents txt_4 As System.Windows.Forms.TextBox
    Friend WithEvents txt_3 As System.Windows.Forms.TextBox
    Friend WithEvents grp_mode As System.Windows.Forms.GroupBox
    Friend WithEvents rad_normal As System.Windows.Forms.RadioButton
    Friend WithEvents rad_adv As System.Windows.Forms.RadioButton
    Friend WithEvents cmd_log As System.Windows.Forms.Button
    Friend WithEvents cmd_analyze As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CreaBatchToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents EsciToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ResetToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents LanguageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnglishToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ItalianToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewConsoleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents Status_1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InterfaceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WindowsClassicToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WindowsStandardToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents Chk_shutdown As System.Windows.Forms.CheckBox
    Friend WithEvents TrayIcon As System.Windows.Forms.NotifyIcon
    Friend WithEvents TrayMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ExitTray As System.Windows.Forms.ToolStripMenuItem

End Class
