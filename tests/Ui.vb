Imports DefragDrives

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

    Function Open(Optional freshSettings As Boolean = True) As Frm_main
        If freshSettings Then Global.DefragDrives.My.MySettings.Default.Reset()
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
