Imports DefragDrives

''' <summary>The rules and branches that the jobs rest on.</summary>
Public Class RuleTests
    Inherits FormTest

    <Fact>
    Sub NonLetterIsClearedWithItsMessageUntilTimer1RestoresReady()
        Open("c")
        main.txt_2.Text = "1"
        ' A digit in the second box is cleared, the error message is shown, and the third box
        ' stays disabled.
        Assert.Equal({"", "Only alphabetic characters allowed"}, {main.txt_2.Text, main.Status_1.Text})
        Assert.False(main.txt_3.Enabled)
        ' Clearing the first box with a non-letter is expected to disable the runs and the second
        ' box as well.
        main.txt_1.Text = "-"
        Assert.Equal("", main.txt_1.Text)
        Assert.False(main.cmd_analyze.Enabled OrElse main.txt_2.Enabled)
        ' WaitFor pumps messages for up to 30 seconds, so Timer1 gets the chance to restore Ready.
        Ui.WaitFor(Function() main.Status_1.Text = "Ready")
    End Sub

    <Fact>
    Sub ClearingABoxClearsAndDisablesEveryBoxAfterIt()
        Open("c", "d", "e")
        ' Clearing a middle box clears and disables only the boxes after it; C stays, so the runs
        ' remain enabled.
        main.txt_2.Text = ""
        Assert.Equal({"C", "", ""}, {main.txt_1.Text, main.txt_2.Text, main.txt_3.Text})
        Assert.False(main.txt_3.Enabled OrElse main.txt_4.Enabled)
        Assert.True(main.cmd_analyze.Enabled)
    End Sub

    <Fact>
    Sub LastBoxKeepsALetterAndClearsAnythingElseInItalian()
        Open()
        main.ItalianToolStripMenuItem.PerformClick()
        ' The boxes are filled in order, since each letter enables the next box; the ninth letter
        ' enables txt_10.
        For Each box In {main.txt_1, main.txt_2, main.txt_3, main.txt_4, main.txt_5, main.txt_6, main.txt_7, main.txt_8, main.txt_9}
            box.Text = "c"
        Next
        Assert.True(main.txt_10.Enabled)
        main.txt_10.Text = "z"
        Assert.Equal("Z", main.txt_10.Text)
        ' The last box has no box after it, yet a non-letter in it still gets cleared, with the
        ' Italian message.
        main.txt_10.Text = "?"
        Assert.Equal({"", "Solo caratteri alfabetici"}, {main.txt_10.Text, main.Status_1.Text})
    End Sub

    <Fact>
    Sub InDepthAnalysisAsksForTheVerboseReport()
        Open("c")
        main.rad_adv.Checked = True
        main.cmd_analyze.PerformClick()
        ' The batch is read right after the click, and the test then waits so the run can finish
        ' before the test ends.
        Assert.Contains("defrag C: -a -v >> log.txt" & vbCrLf, File.ReadAllText("dfg.bat"))
        Ui.WaitForRun(main)
    End Sub

    <Fact>
    Sub InDepthDefragmentRunsThreePassesPerDrive()
        Open("c")
        main.rad_adv.Checked = True
        main.cmd_defrag.PerformClick()
        Ui.WaitForRun(main)
        ' Split gives one more piece than there are matches: three reports give four pieces, so
        ' the count is 4 − 1 = 3.
        Assert.Equal(3, File.ReadAllText("log.txt").Split({"Defragmentation report for volume C:"}, StringSplitOptions.None).Length - 1)
    End Sub

    <Fact>
    Sub MissingDriveIsNoticedInItalian()
        Open("c", "q")
        main.ItalianToolStripMenuItem.PerformClick()
        main.cmd_defrag.PerformClick()
        ' The Italian status is expected right after the click, while the run is still going.
        Assert.StartsWith("Deframmentazione in corso", main.Status_1.Text)
        Ui.WaitForRun(main)
        ' The missing-drive line is expected in Italian, followed by the dashed separator line.
        Assert.Contains("Unita' Q: inesistente." & vbLf & "----------------------" & vbLf, File.ReadAllText("log.txt"))
        Assert.Equal({"Notifica: Deframmentazione completata."}, Ui.Dialogs)
    End Sub

    <Fact>
    Sub ALetterTypedDuringARunDoesNotEnableTheRuns()
        Open("c")
        main.cmd_analyze.PerformClick()
        ' A letter typed during the run must not re-enable the runs; they are expected back only
        ' once busy clears.
        main.txt_1.Text = "d"
        Assert.False(main.cmd_analyze.Enabled OrElse main.cmd_defrag.Enabled)
        Ui.WaitForRun(main)
        Assert.True(main.cmd_analyze.Enabled AndAlso main.cmd_defrag.Enabled)
    End Sub

    <Fact>
    Sub StatusDotsGrowThenWrap()
        Open()
        ' Starting from two dots, one tick is expected to add a third dot and the next tick to
        ' wrap back to the bare word.
        main.Status_1.Text = "Analyzing . ."
        main.Timer2.Start()
        For Each shown In {"Analyzing . . .", "Analyzing"}
            Dim before = main.Status_1.Text
            ' before is captured on each pass, so each wait ends at the next change made by
            ' Timer2.
            Ui.WaitFor(Function() main.Status_1.Text <> before)
            Assert.Equal(shown, main.Status_1.Text)
        Next
        main.Timer2.Stop()
    End Sub

    <Fact>
    Sub ShutdownOnCompletionShutsDownAndLeavesTheFormDisabled()
        Open("c")
        main.cmd_defrag.PerformClick()
        ' The box is ticked after the click, because it is enabled only while the run is in
        ' progress.
        main.Chk_shutdown.Checked = True
        ' The shutdown call is expected to be the only thing in the screen file, with no
        ' completion dialog and the controls left disabled.
        Ui.WaitFor(Function() Ui.ScreenText() = "shutdown: -s -t 00" & vbLf)
        Assert.Empty(Ui.Dialogs)
        Assert.False(main.cmd_analyze.Enabled OrElse main.MenuStrip1.Enabled)
    End Sub

    <Fact>
    Sub CreateBatchAddsBatWhereMissing()
        Open("c")
        ' a.txt is expected to get .bat added, while x.bat is expected to keep its name with no
        ' second extension.
        For Each name In {"a.txt", "x.bat"}
            Ui.Answers.Enqueue(name)
            main.CreaBatchToolStripMenuItem.PerformClick()
        Next
        Assert.True(File.Exists("a.txt.bat") AndAlso File.Exists("x.bat"))
        Assert.False(File.Exists("x.bat.bat"))
    End Sub

    <Fact>
    Sub CreateBatchInDepthInItalianRunsThreePasses()
        Open("c")
        main.ItalianToolStripMenuItem.PerformClick()
        main.rad_adv.Checked = True
        ' The name "it" has no extension, so the batch is expected at it.bat.
        Ui.Answers.Enqueue("it")
        main.CreaBatchToolStripMenuItem.PerformClick()
        Dim lines = File.ReadAllLines("it.bat")
        Assert.Equal(3, lines.Count(Function(l) l = "defrag C: -f"))
        ' lines(6) is the seventh line, the first one after the lines that the batch tests skip.
        Assert.Equal({"@echo Deframmentazione di C: in corso...", "pause"}, {lines(6), lines.Last()})
        Assert.Equal("Batch generato!", main.Status_1.Text)
    End Sub

    <Fact>
    Sub CreateBatchAsksBeforeReplacing()
        Open("c")
        File.WriteAllText("user.bat", "old")
        Ui.Answers.Enqueue("user.bat")
        ' The first answer fills the InputBox; the second answers the replace prompt with No.
        Ui.Answers.Enqueue(DialogResult.No)
        main.CreaBatchToolStripMenuItem.PerformClick()
        Assert.Equal("Notification: user.bat already exists. Do you want to replace it?", Ui.Dialogs(1))
        Assert.Equal("old", File.ReadAllText("user.bat"))
    End Sub

    <Fact>
    Sub CreateBatchWritesNothingOnCancel()
        Open("c")
        ' Pressing Cancel on the InputBox is expected to write no batch and to leave the status at
        ' Ready.
        Ui.Answers.Enqueue(DialogResult.Cancel)
        main.CreaBatchToolStripMenuItem.PerformClick()
        Assert.Empty(Directory.GetFiles(".", "*.bat"))
        Assert.Equal("Ready", main.Status_1.Text)
    End Sub

    <Fact>
    Sub ViewLogWithNoLogSaysSoAndDisablesTheButton()
        Open()
        ' Show deleted log.txt, so enabling the button by hand reaches the missing-log branch.
        main.cmd_log.Enabled = True
        main.cmd_log.PerformClick()
        Assert.Equal({"Notification: Log File missing."}, Ui.Dialogs)
        Assert.Equal("Log File missing", main.Status_1.Text)
        Assert.False(main.cmd_log.Enabled)
    End Sub

    <Fact>
    Sub ExitWaitsUntilTheLogIsFree()
        Open()
        ' FileShare.None holds log.txt until the timer closes it after 500 ms, so Close has to
        ' wait before it can delete the file.
        Dim held As New FileStream("log.txt", FileMode.Create, FileAccess.ReadWrite, FileShare.None)
        Dim release As New Threading.Timer(Sub() held.Close(), Nothing, 500, Threading.Timeout.Infinite)
        Dim started = Now
        main.Close()
        Assert.True(Now - started > TimeSpan.FromMilliseconds(400))
        Assert.False(File.Exists("log.txt"))
    End Sub

    <Fact>
    Sub TrayMenuExitClosesTheFormAndRemovesTheIcon()
        Open()
        main.WindowState = FormWindowState.Minimized
        Ui.WaitFor(Function() main.TrayIcon.Visible)
        main.ExitTray.PerformClick()
        Assert.True(main.IsDisposed)
        Assert.False(main.TrayIcon.Visible)
    End Sub

    <Fact>
    Sub ClosingDuringARunEndsDefragAndTheRestOfTheBatchWithNoCompletion()
        ' The same drive is typed twice, so the batch still has a second defrag to run when the
        ' first is killed.
        Open("c", "c")
        main.cmd_defrag.PerformClick()
        Ui.WaitFor(Function() Process.GetProcessesByName("defrag").Any())
        Dim running = Process.GetProcessesByName("defrag").Single()
        main.Close()
        ' Runs reads /proc, where a killed but unreaped defrag shows as a zombie, and counts a
        ' zombie as not running.
        Assert.False(Ui.Runs(running))
        Assert.Empty(Process.GetProcessesByName("defrag").Where(AddressOf Ui.Runs))
        ' A completion handler that the kill raised would run while messages are pumped here.
        Dim until = Now.AddSeconds(2)
        Ui.WaitFor(Function() Now > until)
        Assert.Empty(Ui.Dialogs)
        Assert.Empty(Process.GetProcessesByName("defrag").Where(AddressOf Ui.Runs))
        Assert.False(File.Exists("dfg.bat") OrElse File.Exists("log.txt"))
    End Sub

    <Fact>
    Sub OtherSystemsAreRefused()
        ' The old value is kept so Finally can restore it. A non-XP name here becomes the
        ' OSFullName that the program sees.
        Dim xp = Environment.GetEnvironmentVariable("XP_OS_NAME")
        Environment.SetEnvironmentVariable("XP_OS_NAME", "Microsoft Windows 2000 Professional")
        Try
            Open()
            ' Open is expected to show the refusal and then dispose the form.
            Assert.Equal({"Notification: This operative system is not supported"}, Ui.Dialogs)
            Assert.True(main.IsDisposed)
        Finally
            Environment.SetEnvironmentVariable("XP_OS_NAME", xp)
        End Try
    End Sub

End Class
