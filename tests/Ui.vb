Imports DefragDrives

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Shows Frm_main as the program does and answers its modal dialogs (MsgBox, InputBox, About):
''' each is answered with the next queued answer (a DialogResult, or a String typed into the
''' InputBox before OK), else OK, and its title and message are kept in Dialogs.
''' </summary>
Module Ui

    Public Dialogs As New List(Of String)
    Public Answers As New Queue(Of Object)
    Public Screen As String = Path.GetFullPath("screen.txt")
    Private answered As New HashSet(Of Form)
    Private WithEvents answerer As New Timer With {.Interval = 50}

    Sub New()
        ' Each run saves its settings in a folder of its own (Mono keeps them there), so no earlier run's settings leak in.
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName)
    End Sub

    ''' <summary>Shows a new Frm_main with the saved settings, after removing what a run leaves.</summary>
    Function Show() As Frm_main
        For Each f In Directory.GetFiles(".", "*.bat").Concat({"log.txt", Screen})
            File.Delete(f)
        Next
        Environment.SetEnvironmentVariable("XP_SCREEN", Screen)
        Dialogs.Clear()
        Answers.Clear()
        answerer.Start()
        Dim main As New Frm_main
        main.Show()
        Application.DoEvents()
        Return main
    End Function

    Sub WaitFor(done As Func(Of Boolean))
        Dim until = Now.AddSeconds(30)
        Do Until done()
            If Now > until Then Throw New TimeoutException()
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    ''' <summary>Waits until the run's completion handler has ended.</summary>
    Sub WaitForRun(main As Frm_main)
        WaitFor(Function() Not CBool(GetType(Frm_main).GetField("busy", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(main)))
    End Sub

    ''' <summary>Whether a process still runs: a defrag killed after its batch is left a zombie until this host reaps it.</summary>
    Function Runs(p As Process) As Boolean
        Dim stat = "/proc/" & p.Id & "/stat"
        Return File.Exists(stat) AndAlso Not File.ReadAllText(stat).Split(")"c).Last().TrimStart().StartsWith("Z")
    End Function

    ''' <summary>Saves the default settings (Reset and Reload fail under Mono once a value is saved).</summary>
    Sub FreshSettings()
        With Global.DefragDrives.My.MySettings.Default
            .EngChk = True
            .ItaChk = False
            .ConsoleChk = False
            .WinClStyle = False
            .Save()
        End With
    End Sub

    ''' <summary>The value of a setting as saved in the user's settings file.</summary>
    Function Saved(name As String) As String
        Dim config = Directory.GetFiles(Environment.GetEnvironmentVariable("XDG_DATA_HOME"), "user.config", SearchOption.AllDirectories).Single()
        Return XElement.Load(config).Descendants("setting").Single(Function(e) e.@name = name).Value
    End Function

    Function ScreenText() As String
        Return If(File.Exists(Screen), File.ReadAllText(Screen), "")
    End Function

    Private Sub answerer_Tick(sender As Object, e As EventArgs) Handles answerer.Tick
        For Each d In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal AndAlso answered.Add(f)).ToArray()
            Dim message = d.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            Dialogs.Add(d.Text & ": " & If(message?.GetValue(d), String.Join(" ", d.Controls.OfType(Of Label).Select(Function(l) l.Text))))
            Dim answer = If(Answers.Count > 0, Answers.Dequeue(), DialogResult.OK)
            If TypeOf answer Is String Then
                d.Controls.OfType(Of TextBox).First().Text = answer
                answer = DialogResult.OK
            End If
            d.DialogResult = answer
        Next
    End Sub

End Module

''' <summary>A test on a Frm_main with fresh settings, closed after the test.</summary>
Public MustInherit Class FormTest
    Implements IDisposable

    Protected main As Frm_main

    Protected Sub Open(ParamArray letters() As String)
        Ui.FreshSettings()
        main = Ui.Show()
        Dim boxes = {main.txt_1, main.txt_2, main.txt_3}
        For i = 0 To letters.Length - 1
            boxes(i).Text = letters(i)
        Next
    End Sub

    Sub Dispose() Implements IDisposable.Dispose
        If main IsNot Nothing AndAlso Not main.IsDisposed Then main.Close()
        Application.VisualStyleState = VisualStyles.VisualStyleState.ClientAndNonClientAreasEnabled
    End Sub

End Class
