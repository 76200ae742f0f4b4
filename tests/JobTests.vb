Imports DefragDrives

''' <summary>One test for each job of the program, driven through Frm_main.</summary>
Public Class JobTests
    Inherits FormTest

    <Fact>
    Sub StartShowsFrmMainThroughTheApplicationFramework()
        ' This test builds the application itself instead of calling Open, so it saves the default
        ' settings directly first.
        Ui.FreshSettings()
        Dim seen As Form = Nothing
        Dim focused As Boolean
        ' Run blocks inside its own message loop, so a timer on that loop has to inspect and close
        ' the first form; the 200 ms delay gives the form time to show and take focus.
        Dim closer As New Timer With {.Interval = 200}
        AddHandler closer.Tick, Sub()
                                    closer.Stop()
                                    ' OpenForms(0) is the first form the application framework
                                    ' opened, which the test expects to be Frm_main.
                                    seen = Application.OpenForms(0)
                                    focused = DirectCast(seen, Frm_main).txt_1.Focused
                                    ' Closing this form ends Run, so the assertions below can run.
                                    seen.Close()
                                End Sub
        closer.Start()
        Dim app As New DefragDrives.My.MyApplication
        ' An empty argument array starts the program as a plain launch with no command-line
        ' arguments.
        app.Run({})
        Assert.IsType(Of Frm_main)(seen)
        Assert.True(focused)
        Assert.Equal("Ready", DirectCast(seen, Frm_main).Status_1.Text)
    End Sub

    <Fact>
    Sub LetterInFirstBoxEnablesTheRuns()
        Open("c")
        ' The typed lowercase letter is expected back in upper case. The next box and every run
        ' action are expected to become available.
        Assert.Equal("C", main.txt_1.Text)
        Assert.True(main.txt_2.Enabled)
        Assert.True(main.cmd_analyze.Enabled AndAlso main.cmd_defrag.Enabled AndAlso main.CreaBatchToolStripMenuItem.Enabled)
    End Sub

    <Fact>
    Sub AnalyzeReportsEachDriveInTheLogAndOpensIt()
        
        ' C is expected to get a real report and Q a missing-drive line, so one run covers both
        ' branches.
        Open("c", "q")
        main.cmd_analyze.PerformClick()
        ' These two checks run right after the click, while the run is still in progress.
        Assert.False(main.cmd_analyze.Enabled)
        Assert.StartsWith("Analyzing", main.Status_1.Text)
        ' WaitForRun reads the form's private busy field through reflection and pumps messages
        ' until it is false.
        Ui.WaitForRun(main)
        ' The notepad call appears in the screen file only after the run ends, so the test waits
        ' for the missing-drive text before reading it.
        Ui.WaitFor(Function() Ui.ScreenText().Contains("missing"))
        Assert.Equal("Ready", main.Status_1.Text)
        Assert.False(File.Exists("dfg.bat"))
        Dim screen = Ui.ScreenText()
        Assert.StartsWith("notepad: log.txt", screen)
        ' Line ends in the screen text are vbLf, so the expected report joins its lines with vbLf.
        Assert.Contains("Analysis report for volume C:" & vbLf & "    Files      = 0" & vbLf & "    Used space = 0 bytes", screen)
        Assert.Contains("Unit Q: missing.", screen)
    End Sub

    <Fact>
    Sub DefragmentRunsAndTellsItIsCompleted()
        Open("c")
        Dim readyOn As Threading.Thread = Nothing
        ' Records which thread last changed the status, so the test can check that the final Ready
        ' is set on the test's UI thread.
        AddHandler main.Status_1.TextChanged, Sub() readyOn = Threading.Thread.CurrentThread
        main.cmd_defrag.PerformClick()
        ' The shutdown box is expected to be enabled only while a run is in progress.
        Assert.True(main.Chk_shutdown.Enabled)
        Ui.WaitForRun(main)
        Assert.Same(Threading.Thread.CurrentThread, readyOn)
        ' Each entry is "title: message" for a modal that Ui's answerer closed, so exactly one
        ' completion notice is expected.
        Assert.Equal({"Notification: Defragmentation completed."}, Ui.Dialogs)
        Assert.False(main.Chk_shutdown.Enabled)
        Assert.Contains("Defragmentation of C: complete.", File.ReadAllText("log.txt"))
    End Sub

    <Fact>
    Sub ViewLogOpensTheLogBesideTheProgram()
        Open()
        File.WriteAllText("log.txt", "a log")
        ' No run has produced a log, so the button is enabled by hand.
        main.cmd_log.Enabled = True
        main.cmd_log.PerformClick()
        Assert.Equal("Log File opened", main.Status_1.Text)
        Ui.WaitFor(Function() Ui.ScreenText().Contains("a log"))
    End Sub

    <Fact>
    Sub CreateBatchWritesAStandaloneBatch()
        Open("c")
        ' The answerer types a queued string into the InputBox and then presses OK.
        Ui.Answers.Enqueue("user.bat")
        main.CreaBatchToolStripMenuItem.PerformClick()
        ' Only the seventh and later lines are compared, and they are joined with vbCrLf to match
        ' the batch's own line ends.
        Assert.Equal("@echo Defragmenting C: ..." & vbCrLf & "echo;" & vbCrLf & "defrag C: -f" & vbCrLf & "echo;" & vbCrLf & "@echo Defragmentation Completed!" & vbCrLf & "echo;" & vbCrLf & "pause",
                     String.Join(vbCrLf, File.ReadAllLines("user.bat").Skip(6)))
        Assert.Equal("Batch generated!", main.Status_1.Text)
        ' Dialogs(0) is the InputBox prompt, so the notice that the file was written is the second
        ' entry.
        Assert.Equal("Notification: user.bat generated in folder:" & vbNewLine & Application.StartupPath, Ui.Dialogs(1))
        Ui.WaitFor(Function() Ui.ScreenText().Contains("explorer: " & Application.StartupPath & vbLf))
    End Sub

    <Fact>
    Sub ResetClearsTheFormAndDeletesTheLog()
        Open("c", "d")
        ' The in-depth option is chosen so the test can check that Reset returns it to normal.
        main.rad_adv.Checked = True
        ' An empty log is created so the test can check that Reset deletes it.
        File.WriteAllText("log.txt", "")
        main.ResetToolStripMenuItem.PerformClick()
        Assert.Equal({"", ""}, {main.txt_1.Text, main.txt_2.Text})
        Assert.False(main.cmd_analyze.Enabled OrElse main.cmd_defrag.Enabled OrElse main.cmd_log.Enabled OrElse main.txt_2.Enabled)
        Assert.True(main.rad_normal.Checked)
        Assert.False(File.Exists("log.txt"))
        Assert.Equal("Ready", main.Status_1.Text)
    End Sub

    <Fact>
    Sub LanguageSwitchesTextsAndIsSaved()
        Open()
        main.ItalianToolStripMenuItem.PerformClick()
        Assert.Equal({"Analizza", "Impostazioni Salvate"}, {main.cmd_analyze.Text, main.Status_1.Text})
        main.Status_1.Text = ""
        ' A second click on the already-checked language is expected to leave the cleared status
        ' untouched.
        main.ItalianToolStripMenuItem.PerformClick()
        Assert.Equal("", main.Status_1.Text)
        ' Saved reads the value from the user.config file under this run's XDG_DATA_HOME.
        Assert.Equal({"True", "False"}, {Ui.Saved("ItaChk"), Ui.Saved("EngChk")})
    End Sub

    <Fact>
    Sub InterfaceIsSavedAndAppliedAtTheNextLoad()
        Open()
        ' The restart needs the program's own process, which the test runner's is not.
        Assert.Throws(Of NotSupportedException)(Sub() main.WindowsClassicToolStripMenuItem.PerformClick())
        main.Close()
        ' The choice is expected to be saved even though the restart threw.
        Assert.Equal("True", Ui.Saved("WinClStyle"))
        main = Ui.Show()
        Assert.True(main.WindowsClassicToolStripMenuItem.Checked AndAlso Not main.WindowsStandardToolStripMenuItem.Checked)
        ' NoneEnabled means visual styles are off. Dispose turns them back on for later tests.
        Assert.Equal(VisualStyles.VisualStyleState.NoneEnabled, Application.VisualStyleState)
    End Sub

    <Fact>
    Sub ViewConsoleTogglesAndIsSaved()
        Open()
        main.ViewConsoleToolStripMenuItem.PerformClick()
        Assert.True(main.ViewConsoleToolStripMenuItem.Checked)
        Assert.Equal("Settings Saved", main.Status_1.Text)
        Assert.Equal("True", Ui.Saved("ConsoleChk"))
    End Sub

    <Fact>
    Sub AboutShowsTheVersion()
        Open()
        main.AboutToolStripMenuItem.PerformClick()
        ' The About form has no message field, so its labels' texts, joined by spaces, make up the
        ' entry.
        Assert.Equal({"About DefragDrives: v 1.0.0 DefragDrives XP"}, Ui.Dialogs)
    End Sub

    <Fact>
    Sub ExitCleansUpTheBatchAndTheLog()
        Open()
        File.WriteAllText("dfg.bat", "")
        ' Both files are created so that Exit's cleanup of each one can be seen.
        File.WriteAllText("log.txt", "")
        main.EsciToolStripMenuItem.PerformClick()
        Assert.True(main.IsDisposed)
        Assert.False(File.Exists("dfg.bat") OrElse File.Exists("log.txt"))
    End Sub

    <Fact>
    Sub MinimisingGoesToTheTrayAndDoubleClickRestores()
        Open()
        main.WindowState = FormWindowState.Minimized
        ' The tray icon appears only after the resize is handled, so the test waits for it.
        Ui.WaitFor(Function() main.TrayIcon.Visible)
        Assert.False(main.Visible)
        ' The double-click handler is private, so reflection invokes it with Nothing for both the
        ' sender and the event arguments.
        main.GetType().GetMethod("TrayIcon_MouseDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(main, {Nothing, Nothing})
        Assert.False(main.TrayIcon.Visible)
        Ui.WaitFor(Function() main.WindowState = FormWindowState.Normal)
    End Sub

    <Fact>
    Sub SettingsAreKeptAcrossRuns()
        Open()
        main.ItalianToolStripMenuItem.PerformClick()
        main.ViewConsoleToolStripMenuItem.PerformClick()
        main.Close()
        Assert.Equal({"True", "True"}, {Ui.Saved("ItaChk"), Ui.Saved("ConsoleChk")})
        ' A new form reads the saved settings, so the Italian texts and the checked menu items
        ' should return.
        main = Ui.Show()
        Assert.Equal({"Pronto", "Vedi Log"}, {main.Status_1.Text, main.cmd_log.Text})
        Assert.True(main.ItalianToolStripMenuItem.Checked AndAlso main.ViewConsoleToolStripMenuItem.Checked)
    End Sub

End Class
