' Lets the user enter up to ten drive letters and either analyze or defragment those drives, or
' save a standalone batch file that defragments them. Each run writes a fresh dfg.bat that calls
' the defrag command once per drive, appending its output to log.txt, and starts it through the
' single shared batchProcess. When that process exits, the Exited handler added for the run
' deletes dfg.bat, restores the form, clears busy and removes itself. The letter boxes form a
' chain through txtarray: each box enables the next one only once it holds a single letter. Load
' must build txtarray and set the process's synchronizing object before any handler runs;
' FormClosing kills any run still going and deletes both files.
Imports System.IO

Public Class Frm_main

    ''' <summary>
    ''' Holds the ten letter boxes in order txt_1 to txt_10, so index n is box n+1. It is untyped,
    ''' so every member access on it is late bound, and it is built only in Load.
    ''' </summary>
    Dim txtarray
    ''' <summary>
    ''' Shared loop counter for the For loops in the run and batch handlers. txtboxchange's
    ''' parameter of the same name hides it inside that method.
    ''' </summary>
    Dim n As Integer

    ''' <summary>
    ''' One Process instance is reused for every analysis and defrag run. Its StartInfo is always
    ''' batchStartInfo, so the WindowStyle set before Start carries over until the next run sets it
    ''' again.
    ''' </summary>
    Private batchProcess As New Process()
    ''' <summary>
    ''' The same relative name that the click handlers write and FormClosing deletes, so all of them
    ''' refer to the current working directory.
    ''' </summary>
    Private batchStartInfo As New ProcessStartInfo("dfg.bat")
    ''' <summary>
    ''' True from the start of a run until its completion handler clears it. txt_1's handler reads
    ''' it so that typing during a run does not re-enable the run buttons, and FormClosing reads it
    ''' to decide whether to kill the batch. A defrag that ends in shutdown leaves it True.
    ''' </summary>
    Private busy As Boolean

''' <summary>
''' Tries to open the file for read/write with an exclusive lock. If the open throws, another
''' process holds the file and the result is True. A missing file or a successful open falls through
''' to the default False.
''' </summary>
Function FileInUse(ByVal sFile As String) As Boolean

    If File.Exists(sFile) Then
        Try
            ' FreeFile hands out an unused file number for the legacy FileOpen/FileClose pair.
            Dim F As Short = FreeFile()
            FileOpen(F, sFile, OpenMode.Binary, OpenAccess.ReadWrite, OpenShare.LockReadWrite)
            FileClose(F)
        Catch
            ' Any exception counts as in use, including one raised because access is denied.
            Return True
        End Try
    End If
End Function

''' <summary>
''' Shared TextChanged logic for boxes 2 to 9, where n is the zero-based index of the box that
''' changed. n must stay within 1..8 so that n+1 is still a valid index into the ten-element
''' txtarray. Example: typing "c" into txt_3 gives n=2; the text becomes "C", which matches, so
''' txt_4 is enabled and focused.
''' </summary>
Sub txtboxchange(ByVal n As Integer)

    ' Assigning a different value raises TextChanged again. For a lowercase letter this method
    ' therefore runs once nested with the uppercase text before the outer call continues, and both
    ' passes take the same branch.
    txtarray(n).Text = UCase(txtarray(n).Text)

    ' Matches exactly one character from A to Z. Two letters such as "CD", or a digit, fall
    ' through to the last branch.
    If txtarray(n).Text Like "[A-Z]" Then
        txtarray(n + 1).Enabled = True
        txtarray(n + 1).Focus()
    ElseIf txtarray(n).Text = "" Then
        txtarray(n + 1).Enabled = False
        ' Clearing the next box raises its own TextChanged, which clears the box after it. The
        ' whole tail of the chain empties and is disabled in turn.
        txtarray(n + 1).Text = ""
    Else
        txtarray(n + 1).Enabled = False
        txtarray(n + 1).Text = ""
        ' Clearing this box re-enters the handler through the empty branch. The message then stays
        ' up until Timer1's one-second tick restores the idle status.
        txtarray(n).Text = ""
        Me.Timer1.Interval = 1000
        Me.Timer1.Start()
        If Me.ItalianToolStripMenuItem.Checked = True Then
            Me.Status_1.Text = "Solo caratteri alfabetici"
        Else
            Me.Status_1.Text = "Only alphabetic characters allowed"
        End If
    End If

End Sub

''' <summary>
''' Exited handler for defrag runs. It runs on the UI thread because Load made the form
''' batchProcess's SynchronizingObject. The batch file is deleted and the dot animation stopped
''' before either shutting down or restoring the form.
''' </summary>
Private Sub DefragComplete(ByVal sender As Object, ByVal e As System.EventArgs)

    ' File.Delete does not throw when the file is already gone.
    File.Delete("dfg.bat")
    Me.Cursor = Cursors.Arrow
    Timer2.Stop()

    If Me.ItalianToolStripMenuItem.Checked = True Then
        Status_1.Text = "Pronto"
    Else
        Status_1.Text = "Ready"
    End If

    ' Each run adds its own handler to the shared batchProcess. Removing it here stops the next
    ' run, which may be an analysis, from also running this handler.
    RemoveHandler batchProcess.Exited, AddressOf DefragComplete

    ' When shutdown is requested, "-s -t 00" asks for an immediate shutdown. In that case the form
    ' is not re-enabled and busy stays True.
    If Me.Chk_shutdown.Checked = True Then
        Process.Start("shutdown", "-s -t 00")
    Else
        If Me.ItalianToolStripMenuItem.Checked = True Then
            MsgBox("Deframmentazione completata.", vbOKOnly, "Notifica")
        Else
            MsgBox("Defragmentation completed.", vbOKOnly, "Notification")
        End If
        ' EnableFrmMain re-enables the run buttons only if txt_1 still holds a letter.
        EnableFrmMain()
        Chk_shutdown.Checked = False
        ' The checkbox is usable only while a defrag runs; clearing it here means the next run
        ' starts without shutdown.
        Chk_shutdown.Enabled = False
        busy = False
    End If

End Sub

''' <summary>
''' Exited handler for analysis runs. It opens log.txt in Notepad, where the batch has appended each
''' drive's analysis output, then restores the form the same way DefragComplete does.
''' </summary>
Private Sub AnalysisComplete(ByVal sender As Object, ByVal e As System.EventArgs)

    Process.Start("notepad.exe", "log.txt")
    File.Delete("dfg.bat")
    Me.Cursor = Cursors.Arrow
    Timer2.Stop()

    If Me.ItalianToolStripMenuItem.Checked = True Then
        Status_1.Text = "Pronto"
    Else
        Status_1.Text = "Ready"
    End If

    ' Same reason as in DefragComplete: the handler must not stay attached for the next run on the
    ' shared process.
    RemoveHandler batchProcess.Exited, AddressOf AnalysisComplete
    EnableFrmMain()

    busy = False
End Sub

''' <summary>
''' Locks every control that could start another run or change the mode while a batch is running.
''' The letter boxes stay enabled; busy keeps txt_1's handler from turning the run buttons back on.
''' </summary>
Public Sub DisableFrmMain()

    Me.CreaBatchToolStripMenuItem.Enabled = False
    Me.ResetToolStripMenuItem.Enabled = False
    Me.ViewConsoleToolStripMenuItem.Enabled = False
    Me.MenuStrip1.Enabled = False
    Me.cmd_defrag.Enabled = False
    Me.cmd_analyze.Enabled = False
    Me.cmd_log.Enabled = False
    Me.rad_normal.Enabled = False
    Me.rad_adv.Enabled = False

End Sub

''' <summary>
''' Reverses DisableFrmMain. Defragment, Analyze and Create Batch come back only when txt_1 is
''' non-empty, matching what txt_1's handler would set.
''' </summary>
Public Sub EnableFrmMain()

    If Me.txt_1.Text <> "" Then
        Me.cmd_defrag.Enabled = True
        Me.cmd_analyze.Enabled = True
        Me.CreaBatchToolStripMenuItem.Enabled = True
    End If

    Me.ResetToolStripMenuItem.Enabled = True
    Me.ViewConsoleToolStripMenuItem.Enabled = True
    Me.MenuStrip1.Enabled = True
    Me.cmd_log.Enabled = True
    Me.rad_normal.Enabled = True
    Me.rad_adv.Enabled = True

End Sub


''' <summary>
''' Sets every English caption and resets the status to its idle text. Runtime messages elsewhere
''' choose their language from ItalianToolStripMenuItem.Checked, not from this method.
''' </summary>
Sub LangEng()
    Me.CreaBatchToolStripMenuItem.Text = "&Create Batch"
    Me.CreaBatchToolStripMenuItem.ToolTipText = "Creates a batch file which will defragment (using normal or in-depth mode) the selected units."
    Me.EsciToolStripMenuItem.Text = "&Exit"
    Me.EsciToolStripMenuItem.ToolTipText = "Quit DefragDrives."
    Me.OptionsToolStripMenuItem.Text = "&Options"
    Me.ResetToolStripMenuItem.ToolTipText = "Resets the program and deletes log file (doesn't delete user settings)."
    Me.ViewConsoleToolStripMenuItem.ToolTipText = "Toggle console on/off."
    Me.ViewConsoleToolStripMenuItem.Text = "&View Console"
    Me.InterfaceToolStripMenuItem.Text = "&Interface"
    Me.ExitTray.Text = "&Exit"

    Me.Grp_units.Text = "Units to defragment"
    Me.grp_mode.Text = "Mode"
    Me.rad_normal.Text = "Normal"
    Me.rad_adv.Text = "In-depth"

    Me.cmd_analyze.Text = "Analyze"
    Me.cmd_defrag.Text = "Defragment"
    Me.cmd_log.Text = "View Log"
    Me.Chk_shutdown.Text = "Shutdown on completion"
    Me.Status_1.Text = "Ready"

End Sub

''' <summary>
''' Italian counterpart of LangEng; it sets the same controls in the same order.
''' </summary>
Sub LangIta()
    Me.CreaBatchToolStripMenuItem.Text = "&Crea Batch"
    Me.CreaBatchToolStripMenuItem.ToolTipText = "Crea un file batch per la deframmentazione (normale o approfondita) delle unità selezionate."
    Me.EsciToolStripMenuItem.Text = "&Esci"
    Me.EsciToolStripMenuItem.ToolTipText = "Esci da DefragDrives."
    Me.OptionsToolStripMenuItem.Text = "&Opzioni"
    Me.ResetToolStripMenuItem.ToolTipText = "Resetta il programma allo stato iniziale e cancella il file di log (non cancella le impostazioni dell'utente)."
    Me.ViewConsoleToolStripMenuItem.ToolTipText = "Visualizza console on/off."
    Me.ViewConsoleToolStripMenuItem.Text = "&Visualizza Console"
    Me.InterfaceToolStripMenuItem.Text = "&Interfaccia"
    Me.ExitTray.Text = "&Esci"

    Me.Grp_units.Text = "Unità da deframmentare"
    Me.grp_mode.Text = "Modalità"
    Me.rad_normal.Text = "Normale"
    Me.rad_adv.Text = "Approfondita"

    Me.cmd_analyze.Text = "Analizza"
    Me.cmd_defrag.Text = "Deframmenta"
    Me.cmd_log.Text = "Vedi Log"
    Me.Chk_shutdown.Text = "Spegni computer al termine"
    Me.Status_1.Text = "Pronto"

End Sub

''' <summary>
''' Runs only when the OS name contains "XP"; any other system gets a message and the form closes.
''' Settings are applied in a fixed order: visual style, language checks and captions, then console
''' and style checks.
''' </summary>
Public Sub Frm_main_load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    ' InStr returns the 1-based position, or 0 when the text is not found, and a nonzero result
    ' converts to True.
    If InStr(My.Computer.Info.OSFullName, "XP") Then

        ' With the form as its SynchronizingObject, batchProcess raises Exited on the UI thread, so
        ' DefragComplete and AnalysisComplete can touch controls. txtarray is also built only on
        ' this branch; on any other system the form closes before a handler can index it.
        batchProcess.SynchronizingObject = Me
        txtarray = New Object() {txt_1, txt_2, txt_3, txt_4, txt_5, txt_6, txt_7, txt_8, txt_9, txt_10}

        ' VisualStyleState applies to the whole application and is read only here. The style menu
        ' handlers therefore restart the application after saving.
        If My.Settings.WinClStyle = True Then
            Application.VisualStyleState = Windows.Forms.VisualStyles.VisualStyleState.NoneEnabled
        Else
            Application.VisualStyleState = Windows.Forms.VisualStyles.VisualStyleState.ClientAndNonClientAreasEnabled
        End If

        ' Captions follow EngChk at this point, while messages follow ItaChk. The two language
        ' menu handlers always save these settings as opposites.
        Me.ItalianToolStripMenuItem.Checked = My.Settings.ItaChk
        Me.EnglishToolStripMenuItem.Checked = My.Settings.EngChk

        If Me.EnglishToolStripMenuItem.Checked = True Then
            LangEng()
        Else
            LangIta()
        End If

        Me.ViewConsoleToolStripMenuItem.Checked = My.Settings.ConsoleChk
        Me.WindowsClassicToolStripMenuItem.Checked = My.Settings.WinClStyle

        If Me.WindowsClassicToolStripMenuItem.Checked = True Then
            Me.WindowsStandardToolStripMenuItem.Checked = False
        Else
            Me.WindowsStandardToolStripMenuItem.Checked = True
        End If

        ' Focus starts on txt_1 because it is the only letter box that txt_1's handler can enable
        ' the others from.
        txt_1.Focus()
    Else
        MsgBox("This operative system is not supported", vbCritical, "Notification")
        Me.Close()
    End If

End Sub

''' <summary>
''' Stops the batch first, so it cannot move on to the next drive once the running defrag is killed.
''' It then kills every process named defrag and deletes dfg.bat and log.txt, so the log never
''' outlives the session.
''' </summary>
Private Sub Frm_main_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing

    ' The batch is ended first, so it cannot start the next drive's defrag once the one running
    ' is killed below. The run is stopped, not completed, so its Exited event is turned off first.
    If busy AndAlso Not batchProcess.HasExited Then
        batchProcess.EnableRaisingEvents = False
        batchProcess.Kill()
    End If

    ' GetProcessesByName matches any running process with that name, not only ones started by this
    ' form. Each kill is followed by a 200 ms pause.
    For Each p As Process In Process.GetProcessesByName("defrag")
        p.Kill()
        Threading.Thread.Sleep(200)
    Next p

    File.Delete("dfg.bat")
    ' A just-killed defrag may still hold log.txt through the batch's ">>" redirection. The loop
    ' polls every 200 ms until an exclusive open succeeds; a missing log ends the loop at once.
    While FileInUse("log.txt") = True
        Threading.Thread.Sleep(200)
    End While
    File.Delete("log.txt")

End Sub

''' <summary>
''' Minimizing hides the form and shows the tray icon instead; double-clicking the icon reverses
''' this.
''' </summary>
Private Sub Frm_main_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

    If Me.WindowState = FormWindowState.Minimized Then
        TrayIcon.Visible = True
        Me.Hide()
    End If

End Sub

Private Sub TrayIcon_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TrayIcon.MouseDoubleClick
    Me.Show()
    ' The form is shown before its state is set to Normal, because it was hidden while minimized.
    Me.WindowState = FormWindowState.Normal
    TrayIcon.Visible = False
End Sub

''' <summary>
''' Acts only when English is not already selected, so clicking the active language does nothing. It
''' saves both language settings, relabels the form, and shows a confirmation for two seconds.
''' </summary>
Private Sub EnglishToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles EnglishToolStripMenuItem.Click

    If Me.EnglishToolStripMenuItem.Checked = False Then
        Me.EnglishToolStripMenuItem.Checked = True
        Me.ItalianToolStripMenuItem.Checked = False
        My.Settings.EngChk = True
        My.Settings.ItaChk = False
        My.Settings.Save()
        LangEng()
        Me.Timer1.Interval = 2000
        Me.Timer1.Start()
        ' This overwrites the idle text that LangEng just set; Timer1's tick brings the idle text
        ' back.
        Me.Status_1.Text = "Settings Saved"
    End If

End Sub

''' <summary>
''' Italian mirror of the English handler, with the settings saved the other way round.
''' </summary>
Private Sub ItalianToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ItalianToolStripMenuItem.Click

    If Me.ItalianToolStripMenuItem.Checked = False Then
        Me.ItalianToolStripMenuItem.Checked = True
        Me.EnglishToolStripMenuItem.Checked = False
        My.Settings.EngChk = False
        My.Settings.ItaChk = True
        My.Settings.Save()
        LangIta()
        Me.Timer1.Interval = 2000
        Me.Timer1.Start()
        Me.Status_1.Text = "Impostazioni Salvate"
    End If

End Sub

''' <summary>
''' Flips the console setting and saves it. Each run reads the check only at start to pick the batch
''' window style.
''' </summary>
Private Sub ViewConsoleToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ViewConsoleToolStripMenuItem.Click

    If Me.ViewConsoleToolStripMenuItem.Checked = False Then
        Me.ViewConsoleToolStripMenuItem.Checked = True
        My.Settings.ConsoleChk = True
        My.Settings.Save()
    Else
        Me.ViewConsoleToolStripMenuItem.Checked = False
        My.Settings.ConsoleChk = False
        My.Settings.Save()
    End If

    Me.Timer1.Interval = 2000
    Me.Timer1.Start()

    If Me.ItalianToolStripMenuItem.Checked = True Then
        Me.Status_1.Text = "Impostazioni Salvate"
    Else
        Me.Status_1.Text = "Settings Saved"
    End If

End Sub

''' <summary>
''' Timer1 is used as a one-shot: the first tick stops it and restores the idle status. Callers set
''' Interval to 1000, 2000 or 5000 before Start.
''' </summary>
Private Sub Timer1_tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick

    Timer1.Stop()
    If Me.ItalianToolStripMenuItem.Checked = True Then
        Status_1.Text = "Pronto"
    Else
        Status_1.Text = "Ready"
    End If

End Sub

''' <summary>
''' Animates the status during a run by appending " ." on each tick and resetting after three.
''' Example: "Analyzing" → "Analyzing ." → "Analyzing . ." → "Analyzing . . ." → "Analyzing". The
''' Case texts must match the base texts set by the run handlers exactly, spaces included; any other
''' text just keeps growing.
''' </summary>
Private Sub Timer2_tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer2.Tick

    Select Case Status_1.Text
        Case "Deframmentazione in corso . . ."
            Status_1.Text = "Deframmentazione in corso"
        Case "Defragmenting . . ."
            Status_1.Text = "Defragmenting"
        Case "Analisi in corso . . ."
            Status_1.Text = "Analisi in corso"
        Case "Analyzing . . ."
            Status_1.Text = "Analyzing"
        Case Else
            Status_1.Text = Status_1.Text + " ."
    End Select

End Sub

''' <summary>
''' Order matters here: lock the form, rewrite dfg.bat and log.txt from scratch, append one block
''' per entered drive, attach DefragComplete, and only then start the process. The handler is
''' attached before Start so that even a batch that exits at once is reported.
''' </summary>
Private Sub cmd_Defrag_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmd_defrag.Click

    ' The same StartInfo object is assigned every run, so the WindowStyle set below is what the
    ' next Start uses until it is set again.
    batchProcess.StartInfo = batchStartInfo
    ' Without this, Exited is never raised. FormClosing clears it before killing a run.
    batchProcess.EnableRaisingEvents = True
    DisableFrmMain()
    Chk_shutdown.Enabled = True
    busy = True
    Me.Cursor = Cursors.WaitCursor

    'Write .bat file
    File.WriteAllText("dfg.bat", "@echo off" & vbNewLine & "color 3F" & vbNewLine & "@echo  /.-.-.-.-.-.-.-.-.-.-.\" & vbNewLine & "@echo ( DefragDrives v" & Application.ProductVersion & " )" & vbNewLine & "@echo  \.-.-.-.-.-.-.-.-.-.-./" & vbNewLine & "echo;" & vbNewLine)
    'Write log.txt file
    File.WriteAllText("log.txt", "DefragDrives " & Application.ProductVersion & " Log File" & vbNewLine & "-----------------------------" & vbNewLine & vbNewLine)
    ' Stopping Timer1 keeps a pending one-shot tick from overwriting the animated status.
    Timer1.Stop()
    Timer2.Start()

    If Me.ItalianToolStripMenuItem.Checked = True Then
        Status_1.Text = "Deframmentazione in corso"
        'Italian normal mode
        If Me.rad_normal.Checked = True Then
            ' Checks all ten boxes and skips the empty ones, so the result does not depend on the
            ' boxes being filled in order.
            For n = 0 To 9
                If txtarray(n).Text <> "" Then
                    ' Tests the drive root, for example "D:\". A letter with no drive gets message
                    ' lines in the batch and the log instead of a defrag command, such as "Unit Q:
                    ' missing." for Q.
                    If Directory.Exists(txtarray(n).Text & ":\") = True Then
                        ' Each command ends with ">> log.txt", so its output is appended after the
                        ' header written above. "echo;" writes a blank line.
                        File.AppendAllText("dfg.bat", "@echo Deframmentazione di " & txtarray(n).Text & ": in corso..." & vbNewLine & "echo;" & vbNewLine & "@echo Deframmentazione di " & txtarray(n).Text & ": >> log.txt" & vbNewLine & "@echo ---------------------- >> log.txt" & vbNewLine & "echo; >> log.txt" & vbNewLine & "defrag " & txtarray(n).Text & ": -f >> log.txt" & vbNewLine & "echo; >> log.txt" & vbNewLine)
                    Else
                        File.AppendAllText("dfg.bat", "@echo Unita' " & txtarray(n).Text & ": inesistente." & vbNewLine & "echo;" & vbNewLine & "@echo Unita' " & txtarray(n).Text & ": inesistente. >> log.txt" & vbNewLine & "@echo ---------------------- >> log.txt" & vbNewLine & "echo; >> log.txt" & vbNewLine)
                    End If
                End If
            Next
        Else
            'Italian adv mode
            For n = 0 To 9
                If txtarray(n).Text <> "" Then
                    If Directory.Exists(txtarray(n).Text & ":\") = True Then
                        ' In-depth mode runs "defrag X: -f" three times in a row for each drive.
                        File.AppendAllText("dfg.bat", "@echo Deframmentazione di " & txtarray(n).Text & ": in corso..." & vbNewLine & "echo;" & vbNewLine & "@echo Deframmentazione di " & txtarray(n).Text & ": >> log.txt" & vbNewLine & "@echo ---------------------- >> log.txt" & vbNewLine & "echo; >> log.txt" & vbNewLine & "defrag " & txtarray(n).Text & ": -f >> log.txt" & vbNewLine & "echo; >> log.txt" & vbNewLine & "defrag " & txtarray(n).Text & ": -f >> log.txt" & vbNewLine & "echo; >> log.txt" & vbNewLine & "defrag " & txtarray(n).Text & ": -f >> log.txt" & vbNewLine & "echo; >> log.txt" & vbNewLine)
                    Else
                        File.AppendAllText("dfg.bat", "@echo Unita' " & txtarray(n).Text & ": inesistente." & vbNewLine & "echo;" & vbNewLine & "@echo Unita' " & txtarray(n).Text & ": inesistente. >> log.txt" & vbNewLine & "@echo ---------------------- >> log.txt" & vbNewLine & "echo; >> log.txt" & vbNewLine)
                    End If
                End If
            Next
        End If

    Else    'English defrag
        Status_1.Text = "Defragmenting"
        'English normal mode
        If Me.rad_normal.Checked = True Then
            For n = 0 To 9
                If txtarray(n).Text <> "" Then
                    If Directory.Exists(txtarray(n).Text & ":\") = True Then
                        File.AppendAllText("dfg.bat", "@echo Defragmenting " & txtarray(n).Text & ": ..." & vbNewLine & "echo;" & vbNewLine & "@echo Defragmenting " & txtarray(n).Text & ": >> log.txt" & vbNewLine & "@echo ---------------- >> log.txt" & vbNewLine & "echo; >> log.txt" & vbNewLine & "defrag " & txtarray(n).Text & ": -f >> log.txt" & vbNewLine & "echo; >> log.txt" & vbNewLine)
                    Else
                        File.AppendAllText("dfg.bat", "@echo Unit " & txtarray(n).Text & ": missing." & vbNewLine & "echo;" & vbNewLine & "@echo Unit " & txtarray(n).Text & ": missing. >> log.txt" & vbNewLine & "@echo ---------------- >> log.txt" & vbNewLine & "echo; >> log.txt" & vbNewLine)
                    End If
                End If
            Next
        Else
            'English adv mode
            For n = 0 To 9
                If txtarray(n).Text <> "" Then
                    If Directory.Exists(txtarray(n).Text & ":\") = True Then
                        File.AppendAllText("dfg.bat", "@echo Defragmenting " & txtarray(n).Text & ": ..." & vbNewLine & "echo;" & vbNewLine & "@echo Defragmenting " & txtarray(n).Text & ": >> log.txt" & vbNewLine & "@echo ---------------- >> log.txt" & vbNewLine & "echo; >> log.txt" & vbNewLine & "defrag " & txtarray(n).Text & ": -f >> log.txt" & vbNewLine & "echo; >> log.txt" & vbNewLine & "defrag " & txtarray(n).Text & ": -f >> log.txt" & vbNewLine & "echo; >> log.txt" & vbNewLine & "defrag " & txtarray(n).Text & ": -f >> log.txt" & vbNewLine & "echo; >> log.txt" & vbNewLine)
                    Else
                        File.AppendAllText("dfg.bat", "@echo Unit " & txtarray(n).Text & ": missing." & vbNewLine & "echo;" & vbNewLine & "@echo Unit " & txtarray(n).Text & ": missing. >> log.txt" & vbNewLine & "@echo ---------------- >> log.txt" & vbNewLine & "echo; >> log.txt" & vbNewLine)
                    End If
                End If
            Next
        End If
    End If

    ' DefragComplete removes this handler again when it runs.
    AddHandler batchProcess.Exited, AddressOf DefragComplete

    ' Whether the console window is visible depends on the menu check at the moment Start is
    ' called.
    If ViewConsoleToolStripMenuItem.Checked = True Then
        'visualize console
        batchProcess.StartInfo.WindowStyle = ProcessWindowStyle.Normal
        batchProcess.Start()
    Else
        'hide console
        batchProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
        batchProcess.Start()
    End If

End Sub

''' <summary>
''' Same flow as cmd_Defrag_Click, but each drive runs "defrag X: -a", with "-v" added in in-depth
''' mode, and AnalysisComplete handles the exit. The shutdown checkbox is not enabled, and the
''' analysis handler never reads it.
''' </summary>
Private Sub cmd_analyze_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmd_analyze.Click

    batchProcess.StartInfo = batchStartInfo
    batchProcess.EnableRaisingEvents = True
    DisableFrmMain()
    busy = True
    Me.Cursor = Cursors.WaitCursor

    'Write .bat file
    File.WriteAllText("dfg.bat", "@echo off" & vbNewLine & "color 3F" & vbNewLine & "@echo  /.-.-.-.-.-.-.-.-.-.-.\" & vbNewLine & "@echo ( DefragDrives v" & Application.ProductVersion & " )" & vbNewLine & "@echo  \.-.-.-.-.-.-.-.-.-.-./" & vbNewLine & "echo;" & vbNewLine)
    'Write log.txt file
    File.WriteAllText("log.txt", "DefragDrives " & Application.ProductVersion & " Log File" & vbNewLine & "-----------------------------" & vbNewLine & vbNewLine)
    Timer1.Stop()
    ' Timer2 drives the dot animation until AnalysisComplete stops it.
    Timer2.Start()

    If Me.ItalianToolStripMenuItem.Checked = True Then
        Status_1.Text = "Analisi in corso"
        'Italian normal mode
        If Me.rad_normal.Checked = True Then
            For n = 0 To 9
                If txtarray(n).Text <> "" Then
                    If Directory.Exists(txtarray(n).Text & ":\") = True Then
                        File.AppendAllText("dfg.bat", "@echo Analisi di " & txtarray(n).Text & ": in corso..." & vbNewLine & "echo;" & vbNewLine & "@echo Analisi di " & txtarray(n).Text & ": >> log.txt" & vbNewLine & "@echo ------------- >> log.txt" & vbNewLine & "echo; >> log.txt" & vbNewLine & "defrag " & txtarray(n).Text & ": -a >> log.txt" & vbNewLine & "echo; >> log.txt" & vbNewLine)
                    Else
                        File.AppendAllText("dfg.bat", "@echo Unita' " & txtarray(n).Text & ": inesistente." & vbNewLine & "echo;" & vbNewLine & "@echo Unita' " & txtarray(n).Text & ": inesistente. >> log.txt" & vbNewLine & "@echo ---------------------- >> log.txt" & vbNewLine & "echo; >> log.txt" & vbNewLine)
                    End If
                End If
            Next
        Else
            'Italian adv mode
            For n = 0 To 9
                If txtarray(n).Text <> "" Then
                    If Directory.Exists(txtarray(n).Text & ":\") = True Then
                        ' In-depth analysis runs once with -v rather than repeating the command as
                        ' the defrag mode does.
                        File.AppendAllText("dfg.bat", "@echo Analisi di " & txtarray(n).Text & ": in corso..." & vbNewLine & "echo;" & vbNewLine & "@echo Analisi di " & txtarray(n).Text & ": >> log.txt" & vbNewLine & "@echo ------------- >> log.txt" & vbNewLine & "echo; >> log.txt" & vbNewLine & "defrag " & txtarray(n).Text & ": -a -v >> log.txt" & vbNewLine & "echo; >> log.txt" & vbNewLine)
                    Else
                        File.AppendAllText("dfg.bat", "@echo Unita' " & txtarray(n).Text & ": inesistente." & vbNewLine & "echo;" & vbNewLine & "@echo Unita' " & txtarray(n).Text & ": inesistente. >> log.txt" & vbNewLine & "@echo ---------------------- >> log.txt" & vbNewLine & "echo; >> log.txt" & vbNewLine)
                    End If
                End If
            Next
        End If

    Else    'English analyze
        Status_1.Text = "Analyzing"
        'English normal mode
        If Me.rad_normal.Checked = True Then
            For n = 0 To 9
                If txtarray(n).Text <> "" Then
                    If Directory.Exists(txtarray(n).Text & ":\") = True Then
                        File.AppendAllText("dfg.bat", "@echo Analyzing " & txtarray(n).Text & ": ..." & vbNewLine & "echo;" & vbNewLine & "@echo Analyzing " & txtarray(n).Text & ": >> log.txt" & vbNewLine & "@echo ------------ >> log.txt" & vbNewLine & "echo; >> log.txt" & vbNewLine & "defrag " & txtarray(n).Text & ": -a >> log.txt" & vbNewLine & "echo; >> log.txt" & vbNewLine)
                    Else
                        File.AppendAllText("dfg.bat", "@echo Unit " & txtarray(n).Text & ": missing." & vbNewLine & "echo;" & vbNewLine & "@echo Unit " & txtarray(n).Text & ": missing. >> log.txt" & vbNewLine & "@echo ---------------- >> log.txt" & vbNewLine & "echo; >> log.txt" & vbNewLine)
                    End If
                End If
            Next
        Else
            'English adv mode
            For n = 0 To 9
                If txtarray(n).Text <> "" Then
                    If Directory.Exists(txtarray(n).Text & ":\") = True Then
                        File.AppendAllText("dfg.bat", "@echo Analyzing " & txtarray(n).Text & ": ..." & vbNewLine & "echo;" & vbNewLine & "@echo Analyzing " & txtarray(n).Text & ": >> log.txt" & vbNewLine & "@echo ------------ >> log.txt" & vbNewLine & "echo; >> log.txt" & vbNewLine & "defrag " & txtarray(n).Text & ": -a -v >> log.txt" & vbNewLine & "echo; >> log.txt" & vbNewLine)
                    Else
                        File.AppendAllText("dfg.bat", "@echo Unit " & txtarray(n).Text & ": missing." & vbNewLine & "echo;" & vbNewLine & "@echo Unit " & txtarray(n).Text & ": missing. >> log.txt" & vbNewLine & "@echo ---------------- >> log.txt" & vbNewLine & "echo; >> log.txt" & vbNewLine)
                    End If
                End If
            Next
        End If
    End If

    ' AnalysisComplete detaches this handler after showing the log.
    AddHandler batchProcess.Exited, AddressOf AnalysisComplete

    If ViewConsoleToolStripMenuItem.Checked = True Then
        'visualize console
        batchProcess.StartInfo.WindowStyle = ProcessWindowStyle.Normal
        batchProcess.Start()
    Else
        'hide console
        batchProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
        batchProcess.Start()
    End If

End Sub

''' <summary>
''' Asks for a file name and adds ".bat" unless the text after the last dot is "bat", then confirms
''' any overwrite. It writes a standalone batch with no log redirection and no drive-existence
''' check, ending in "pause". Explorer opens on the current directory whatever the outcome.
''' </summary>
Private Sub CreaBatchToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CreaBatchToolStripMenuItem.Click

    Dim extension As String
    Dim check As String = "yes"
    Dim value As String = ""

    If Me.ItalianToolStripMenuItem.Checked = True Then
        value = InputBox("Inserire il nome del file da generare", "Notifica", "user.bat")
        ' InputBox returns an empty string when cancelled, so an empty answer means nothing is
        ' written.
        If value = "" Then
            check = "no"
        Else
            ' InStrRev returns 0 when there is no dot, so Mid starts at 1 and returns the whole
            ' name. Example: "user" → extension "user" → "user.bat"; "x.cmd" → "cmd" →
            ' "x.cmd.bat".
            extension = Mid(value, InStrRev(value, ".") + 1)
            If extension <> "bat" Then
                value = value & ".bat"
            End If
        End If

        ' An empty name reaches here too; File.Exists("") is False, so check stays "no".
        If File.Exists(value) Then
            If MsgBox(value & " già esistente. Sostituirlo?", vbYesNo, "Notifica") = vbYes Then
                check = "yes"
            Else
                check = "no"
            End If
        End If

        If check = "yes" Then
            File.WriteAllText(value, "@echo off" & vbNewLine & "color 3F" & vbNewLine & "@echo  /.-.-.-.-.-.-.-.-.-.-.\" & vbNewLine & "@echo ( DefragDrives v" & Application.ProductVersion & " )  - Program Generated Batch" & vbNewLine & "@echo  \.-.-.-.-.-.-.-.-.-.-./" & vbNewLine & "echo;" & vbNewLine)
            If Me.rad_normal.Checked = True Then
                For n = 0 To 9
                    If txtarray(n).text <> "" Then
                        File.AppendAllText(value, "@echo Deframmentazione di " & txtarray(n).Text & ": in corso..." & vbNewLine & "echo;" & vbNewLine & "defrag " & txtarray(n).Text & ": -f" & vbNewLine & "echo;" & vbNewLine)
                    End If
                Next
            Else
                For n = 0 To 9
                    If txtarray(n).text <> "" Then
                        File.AppendAllText(value, "@echo Deframmentazione di " & txtarray(n).Text & ": in corso..." & vbNewLine & "echo;" & vbNewLine & "defrag " & txtarray(n).Text & ": -f" & vbNewLine & "echo;" & vbNewLine & "defrag " & txtarray(n).Text & ": -f" & vbNewLine & "echo;" & vbNewLine & "defrag " & txtarray(n).Text & ": -f" & vbNewLine & "echo;" & vbNewLine)
                    End If
                Next
            End If

            ' "pause" keeps the console open after the last drive has finished.
            File.AppendAllText(value, "@echo Deframmentazione Completata!" & vbNewLine & "echo;" & vbNewLine & "pause")
            Me.Timer1.Interval = 5000
            Me.Timer1.Start()
            Me.Status_1.Text = "Batch generato!"
            ' The relative file name is resolved against CurDir, which is why that folder is
            ' reported.
            MsgBox(value & " generato nella cartella:" & vbNewLine & CurDir(), vbOKOnly, "Notifica")
        End If
    Else
        'English
        value = InputBox("Name of the file to generate:", "Notification", "user.bat")
        If value = "" Then
            check = "no"
        Else
            extension = Mid(value, InStrRev(value, ".") + 1)
            If extension <> "bat" Then
                value = value & ".bat"
            End If
        End If

        If File.Exists(value) Then
            If MsgBox(value & " already exists. Do you want to replace it?", vbYesNo, "Notification") = vbYes Then
                check = "yes"
            Else
                check = "no"
            End If
        End If

        If check = "yes" Then
            File.WriteAllText(value, "@echo off" & vbNewLine & "color 3F" & vbNewLine & "@echo  /.-.-.-.-.-.-.-.-.-.-.\" & vbNewLine & "@echo ( DefragDrives v" & Application.ProductVersion & " )  - Program Generated Batch" & vbNewLine & "@echo  \.-.-.-.-.-.-.-.-.-.-./" & vbNewLine & "echo;" & vbNewLine)
            If Me.rad_normal.Checked = True Then
                For n = 0 To 9
                    If txtarray(n).text <> "" Then
                        File.AppendAllText(value, "@echo Defragmenting " & txtarray(n).Text & ": ..." & vbNewLine & "echo;" & vbNewLine & "defrag " & txtarray(n).Text & ": -f" & vbNewLine & "echo;" & vbNewLine)
                    End If
                Next
            Else
                For n = 0 To 9
                    If txtarray(n).text <> "" Then
                        File.AppendAllText(value, "@echo Defragmenting " & txtarray(n).Text & ": ..." & vbNewLine & "echo;" & vbNewLine & "defrag " & txtarray(n).Text & ": -f" & vbNewLine & "echo;" & vbNewLine & "defrag " & txtarray(n).Text & ": -f" & vbNewLine & "echo;" & vbNewLine & "defrag " & txtarray(n).Text & ": -f" & vbNewLine & "echo;" & vbNewLine)
                    End If
                Next
            End If

            File.AppendAllText(value, "@echo Defragmentation Completed!" & vbNewLine & "echo;" & vbNewLine & "pause")
            Me.Timer1.Interval = 5000
            Me.Timer1.Start()
            Me.Status_1.Text = "Batch generated!"
            MsgBox(value & " generated in folder:" & vbNewLine & CurDir(), vbOKOnly, "Notification")
        End If
    End If

    'open explorer in working directory
    Process.Start("explorer.exe", CurDir())

End Sub

''' <summary>
''' Like txtboxchange, but it also controls Create Batch and the run buttons, because txt_1 is the
''' only box whose content decides whether anything can be run.
''' </summary>
Private Sub txt_1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_1.TextChanged

    txt_1.Text = UCase(txt_1.Text)

    If txt_1.Text Like "[A-Z]" Then
        Me.CreaBatchToolStripMenuItem.Enabled = True
        ' During a run the buttons stay disabled even after a valid letter is typed; EnableFrmMain
        ' restores them at the end.
        If busy = False Then
            Me.cmd_analyze.Enabled = True
            Me.cmd_defrag.Enabled = True
        End If
        txt_2.Enabled = True
        txt_2.Focus()
    ElseIf txt_1.Text = "" Then
        Me.CreaBatchToolStripMenuItem.Enabled = False
        Me.cmd_analyze.Enabled = False
        Me.cmd_defrag.Enabled = False
        txt_2.Enabled = False
        ' Clearing txt_2 starts the cascade that empties and disables boxes 3 to 10.
        txt_2.Text = ""
    Else
        Me.CreaBatchToolStripMenuItem.Enabled = False
        Me.cmd_analyze.Enabled = False
        Me.cmd_defrag.Enabled = False
        txt_2.Enabled = False
        txt_2.Text = ""
        txt_1.Text = ""
        Me.Timer1.Interval = 1000
        Me.Timer1.Start()
        If Me.ItalianToolStripMenuItem.Checked = True Then
            Me.Status_1.Text = "Solo caratteri alfabetici"
        Else
            Me.Status_1.Text = "Only alphabetic characters allowed"
        End If
    End If

End Sub

''' <summary>
''' Boxes 2 to 9 pass their zero-based index into txtarray.
''' </summary>
Private Sub txt_2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_2.TextChanged
    txtboxchange(1)
End Sub

Private Sub txt_3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_3.TextChanged
    txtboxchange(2)
End Sub

Private Sub txt_4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_4.TextChanged
    txtboxchange(3)
End Sub

Private Sub txt_5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_5.TextChanged
    txtboxchange(4)
End Sub

Private Sub txt_6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_6.TextChanged
    txtboxchange(5)
End Sub

Private Sub txt_7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_7.TextChanged
    txtboxchange(6)
End Sub

Private Sub txt_8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_8.TextChanged
    txtboxchange(7)
End Sub

Private Sub txt_9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_9.TextChanged
    txtboxchange(8)
End Sub

''' <summary>
''' The last box has no next box, so it cannot use txtboxchange, where n+1 would be out of range. A
''' valid letter needs no action, and an empty box just keeps focus.
''' </summary>
Private Sub txt_10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_10.TextChanged

    txt_10.Text = UCase(txt_10.Text)

    If txt_10.Text = "" Then
        txt_10.Focus()
    ElseIf txt_10.Text Like "[A-Z]" Then
    Else
        txt_10.Text = ""
        Me.Timer1.Interval = 1000
        Me.Timer1.Start()
        If Me.ItalianToolStripMenuItem.Checked = True Then
            Me.Status_1.Text = "Solo caratteri alfabetici"
        Else
            Me.Status_1.Text = "Only alphabetic characters allowed"
        End If
    End If

End Sub

Private Sub AboutToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AboutToolStripMenuItem.Click

    ' The version label is set before the dialog is shown modally over this form.
    Dim appinfo As New frm_about
    appinfo.lbl_version.Text = "v " & Application.ProductVersion
    appinfo.ShowDialog(Me)
    appinfo.Focus()

End Sub

''' <summary>
''' Opens the log in Notepad if it exists. Otherwise it disables this button until EnableFrmMain
''' turns it back on after the next run; the status text reverts after five seconds.
''' </summary>
Private Sub cmd_log_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmd_log.Click

    Me.Timer1.Interval = 5000
    Me.Timer1.Start()

    'open log file with notepad
    If File.Exists("log.txt") Then
        Process.Start("notepad.exe", "log.txt")
        If Me.ItalianToolStripMenuItem.Checked = True Then
            Me.Status_1.Text = "File di Log aperto"
        Else
            Me.Status_1.Text = "Log File opened"
        End If
    Else
        Me.cmd_log.Enabled = False
        If Me.ItalianToolStripMenuItem.Checked = True Then
            Me.Status_1.Text = "File di Log non trovato"
            MsgBox("File di Log inesistente.", MsgBoxStyle.OkOnly, "Notifica")
        Else
            Me.Status_1.Text = "Log File missing"
            MsgBox("Log File missing.", MsgBoxStyle.OkOnly, "Notification")
        End If
    End If

End Sub

Private Sub EsciToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles EsciToolStripMenuItem.Click

    ' Application.Exit raises FormClosing, so the cleanup in Frm_main_FormClosing still runs.
    Application.Exit()

End Sub

''' <summary>
''' Clearing txt_1 cascades through the chain, emptying and disabling boxes 2 to 10, and also
''' disables the run buttons. The log file is deleted, but saved settings are left as they are.
''' </summary>
Private Sub ResetToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ResetToolStripMenuItem.Click

    txt_1.Text = ""
    txt_1.Focus()

    Me.cmd_analyze.Enabled = False
    Me.cmd_defrag.Enabled = False
    Me.cmd_log.Enabled = False

    Me.rad_normal.Checked = True
    Me.rad_adv.Checked = False

    File.Delete("log.txt")
    If Me.ItalianToolStripMenuItem.Checked = True Then
        Me.Status_1.Text = "Pronto"
    Else
        Me.Status_1.Text = "Ready"
    End If

End Sub

''' <summary>
''' Acts only when switching style. It saves the setting and restarts, because Load is the only
''' place VisualStyleState is applied; the restart also runs FormClosing, which deletes log.txt.
''' </summary>
Private Sub WindowsClassicToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles WindowsClassicToolStripMenuItem.Click

    If Me.WindowsClassicToolStripMenuItem.Checked = False Then
        Me.WindowsClassicToolStripMenuItem.Checked = True
        Me.WindowsStandardToolStripMenuItem.Checked = False
        My.Settings.WinClStyle = True
        My.Settings.Save()
        Application.Restart()
    End If

End Sub

''' <summary>
''' Standard-style counterpart of the Classic handler.
''' </summary>
Private Sub WindowsStandardToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles WindowsStandardToolStripMenuItem.Click

    If Me.WindowsStandardToolStripMenuItem.Checked = False Then
        Me.WindowsStandardToolStripMenuItem.Checked = True
        Me.WindowsClassicToolStripMenuItem.Checked = False
        My.Settings.WinClStyle = False
        My.Settings.Save()
        Application.Restart()
    End If

End Sub

Private Sub ExitTray_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ExitTray.Click

    ' The tray icon is hidden before exiting so it does not stay in the notification area.
    TrayIcon.Visible = False
    Application.Exit()

End Sub

End Class
