Imports System.IO
Imports System.Reflection

''' <summary>
''' Starts the program's parts as it joins them, behind the expiry check: a working folder holding
''' task/ and vs_path.txt, then Welcome's own handlers on its default instance.
''' </summary>
Friend Module Support

    Public ReadOnly Property Welcome As Global.Grade3.Welcome
        Get
            Return Global.Grade3.My.MyProject.Forms.Welcome
        End Get
    End Property

    ''' <summary>
    ''' A new working folder with the given .ta files in task/ (the shipped example when none are
    ''' given) and a vs_path.txt, so that Start finds a vcvars32.bat and shows no message box.
    ''' Start appends a backslash to the folder, which stays part of the file name here.
    ''' </summary>
    Public Function NewFolder(ParamArray tasks() As String) As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "grade3-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(folder, "task"))
        If tasks.Length = 0 Then
            tasks = {File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "task", "example.ta"))}
        End If
        For i = 0 To tasks.Length - 1
            File.WriteAllText(Path.Combine(folder, "task", "t" & i & ".ta"), tasks(i))
        Next
        File.WriteAllText(Path.Combine(folder, "vs_path.txt"), "vs")
        File.WriteAllText(Path.Combine(folder, "vs\vcvars32.bat"), "")
        Environment.CurrentDirectory = folder
        Return folder
    End Function

    ''' <summary>A task file with one problem, one item and one comment, and every style.</summary>
    Public Function TaskXml(name As String, update As Integer, days As Integer) As String
        Return <task name=<%= name %> mark="4" ddl=<%= Date.Today.AddDays(days).ToString("yyyy-MM-dd") %> update=<%= update %>>
                   <style name="task">[name] [mark][br][problem]</style>
                   <style name="problem">[name] [mark]: [item]</style>
                   <style name="item">[name] [mark] [sub]</style>
                   <style name="sub">[text] [mark] </style>
                   <style name="list">{Code}</style>
                   <problem name="P1" mark="4">
                       <item name="Code" mark="4"><sub name="Late" mark="-1">Late.</sub></item>
                   </problem>
               </task>.ToString()
    End Function

    ''' <summary>Opens the first task of the list in the working folder, as the Start button does.</summary>
    Public Function OpenTask() As MarkWindow
        Handler(Welcome, "refresh_Click")
        Welcome.taskList.SelectedIndex = 0
        Handler(Welcome, "startgrade_Click")
        Return Welcome.Mark
    End Function

    ''' <summary>Runs a form's private event handler as its control would.</summary>
    Public Sub Handler(form As Form, name As String, Optional e As EventArgs = Nothing)
        form.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, {form, If(e, EventArgs.Empty)})
    End Sub

    ''' <summary>Holds a key down on the X display (xdotool, through XTEST) while the action runs.</summary>
    Public Sub WithKeyHeld(key As String, action As Action)
        Process.Start("xdotool", "keydown " & key).WaitForExit()
        Try
            action()
        Finally
            Process.Start("xdotool", "keyup " & key).WaitForExit()
        End Try
    End Sub

    ''' <summary>
    ''' Answers the next window that opens, such as a modal dialog or message box, from a timer
    ''' that ticks in its message loop.
    ''' </summary>
    Public Sub AnswerNextWindow(answer As Action(Of Form))
        Dim open As List(Of Form) = Application.OpenForms.Cast(Of Form).ToList()
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick,
            Sub()
                Dim opened As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) Not open.Contains(f))
                If opened IsNot Nothing Then
                    timer.Stop()
                    answer(opened)
                End If
            End Sub
        timer.Start()
    End Sub

    ''' <summary>
    ''' Runs the action and tells whether a window, such as a message box, opened meanwhile; it is
    ''' closed.
    ''' </summary>
    Public Function ClosesAWindow(action As Action) As Boolean
        Dim opened As Boolean = False
        AnswerNextWindow(Sub(window)
                             opened = True
                             window.Close()
                         End Sub)
        action()
        Return opened
    End Function

    ''' <summary>Pumps the message loop until the condition holds, for at most the seconds given.</summary>
    Public Function WaitFor(condition As Func(Of Boolean), Optional seconds As Integer = 15) As Boolean
        Dim until As Date = Date.Now.AddSeconds(seconds)
        Do Until condition() OrElse Date.Now > until
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        Loop
        Return condition()
    End Function
End Module
