Imports System.IO
Imports System.Xml

''' <summary>The grading jobs, each through the handlers that the program joins them with.</summary>
Public Class GradingTests

    <Fact>
    Public Sub TaskListKeepsTheHigherUpdateAndSortsByDaysLeft()
        ' Two files are named Lab; only the one with update 2 is kept, so 40 days is listed, and
        ' Quiz with 5 days comes first as the list runs from fewest days left.
        NewFolder(TaskXml("Lab", 1, 30), TaskXml("Lab", 2, 40), TaskXml("Quiz", 0, 5))
        Handler(Welcome, "refresh_Click")
        Assert.Equal({"Quiz (5 Days)", "Lab (40 Days)"}, Welcome.taskList.Items.Cast(Of String)())
        ' Row 1 is now Lab, so the title it opens shows that the kept entry points at the update-2
        ' file.
        Welcome.taskList.SelectedIndex = 1
        Handler(Welcome, "startgrade_Click")
        Assert.EndsWith("Remaining:40 days", Welcome.Mark.taskName.Text)
        ' An owner-drawn list with no row to draw is painted with index -1.
        Using canvas As New Bitmap(100, 20), g As Graphics = Graphics.FromImage(canvas)
            ' Painting index -1 must return without an exception; nothing else is checked.
            Handler(Welcome, "taskList_DrawItem", New DrawItemEventArgs(g, Welcome.taskList.Font, New Rectangle(0, 0, 100, 20), -1, DrawItemState.None))
        End Using
    End Sub

    <Fact>
    Public Sub OpeningATaskShowsItsProblemsItemsCommentsAndMark()
        NewFolder()
        Dim mark As MarkWindow = OpenTask()
        ' The expected days use the same DateDiff from today, so the check holds whenever it runs;
        ' with the deadline far off the title is black.
        Assert.Equal("Example | Deadline:2027-06-30 | Remaining:" & DateDiff("d", Date.Today, #2027-06-30#) & " days", mark.taskName.Text)
        Assert.Equal(Color.Black, mark.taskName.ForeColor)
        ' The items placed are the first problem's, and the comment list holds its first item's
        ' comments, each as an empty box, its mark and its name.
        Assert.Equal({"Problem 1", "Problem 2"}, mark.ex_space.Controls.Cast(Of Control).Select(Function(c) c.Text))
        Assert.Equal({"Code", "Style"}, mark.item_space.Controls.Cast(Of Control).Select(Function(c) c.Text))
        Assert.Equal({"□ (-2) Wrong output", "□ (-4) Does not compile"}, mark.commList.Items.Cast(Of String)())
        Assert.Equal("10", mark.txtMark.Text)
    End Sub

    <Fact>
    Public Sub TitleColourFollowsTheDaysLeft()
        NewFolder()
        ' Seven days left colours the title blue and a past deadline red; Start can be called
        ' again on the same window and recolours it.
        Welcome.Mark.Start(New Task_item("Soon", Path.GetFullPath("task/t0.ta"), 10, Date.Today.AddDays(7), "1"))
        Assert.Equal(Color.Blue, Welcome.Mark.taskName.ForeColor)
        Welcome.Mark.Start(New Task_item("Late", Path.GetFullPath("task/t0.ta"), 10, Date.Today.AddDays(-1), "1"))
        Assert.Equal(Color.Red, Welcome.Mark.taskName.ForeColor)
    End Sub

    <Fact>
    Public Sub KeysAndItemButtonsMoveAround()
        NewFolder()
        Dim mark As MarkWindow = OpenTask()
        ' Key 2 switches to the second problem, whose only item Code lists its own comment.
        Handler(mark, "MarkWindow_KeyDown", New KeyEventArgs(Keys.D2))
        Assert.Equal({"Code"}, mark.item_space.Controls.Cast(Of Control).Select(Function(c) c.Text))
        Assert.Equal({"□ (-1) Missing case"}, mark.commList.Items.Cast(Of String)())
        Handler(mark, "MarkWindow_KeyDown", New KeyEventArgs(Keys.D3))
        Assert.Equal({"□ (-1) Missing case"}, mark.commList.Items.Cast(Of String)())
        Handler(mark, "MarkWindow_KeyDown", New KeyEventArgs(Keys.D1))
        ' Back on problem 1, the second item's button shows that item's comments.
        mark.thisTask.problems(0).items(1).but.PerformClick()
        Assert.Equal({"□ (-1) No comments"}, mark.commList.Items.Cast(Of String)())
    End Sub

    <Fact>
    Public Sub ClickTicksACommentAndRecomputesFeedbackAndMark()
        NewFolder()
        Dim mark As MarkWindow = OpenTask()
        mark.commList.SelectedIndex = 0
        ' A click ticks the row: the box fills, 2 is taken off 10 to give 8, and the comment's
        ' text with its mark joins the feedback.
        Handler(mark, "commList_Click")
        Assert.Equal("■ (-2) Wrong output", mark.commList.Items(0))
        Assert.Equal("8", mark.txtMark.Text)
        Assert.Contains("The output does not match the task. (-2)", mark.txtDisplay.Text)
        mark.commList.SelectedIndex = 0
        ' Clicking the row again unticks it, giving back 10 and empty feedback.
        Handler(mark, "commList_Click")
        Assert.Equal("10", mark.txtMark.Text)
        Assert.Equal("", mark.txtDisplay.Text)
    End Sub

    <Fact>
    Public Sub AddedCommentIsSavedAndListedButAnEmptyNameAddsNothing()
        Dim folder As String = NewFolder()
        Dim mark As MarkWindow = OpenTask()
        ' The new comment joins the current item, becoming the third row; the call with no name
        ' must change neither the list nor the file.
        mark.add_comm("Late", -1, "Handed in late.")
        mark.add_comm("", -1, "No name.")
        Assert.Equal("□ (-1) Late", mark.commList.Items(2))
        Assert.Equal(3, mark.commList.Items.Count)
        Dim saved As New XmlDocument
        saved.Load(Path.Combine(folder, "task", "t0.ta"))
        Dim added As XmlElement = saved.SelectSingleNode("task/problem/item/sub[@name='Late']")
        Assert.Equal("-1", added.GetAttribute("mark"))
        Assert.Equal("Handed in late.", added.InnerText)
        Assert.Null(saved.SelectSingleNode("//sub[.='No name.']"))
    End Sub

    <Fact>
    Public Sub CtrlClickModifiesTheCommentInTheFile()
        Dim folder As String = NewFolder()
        Dim mark As MarkWindow = OpenTask()
        Dim shown As String = ""
        ' The dialog is modal, so its answer is armed first; the timer ticks inside the dialog's
        ' loop while the click handler waits.
        AnswerNextWindow(
            Sub(window)
                Dim dialog As AddComm = window
                shown = dialog.Text & "|" & dialog.comm_name.Text & "|" & dialog.comm_mark.Text & "|" & dialog.comm.Text
                dialog.comm_name.Text = "Crashes"
                dialog.comm_mark.Text = "-3"
                dialog.comm.Text = "The program crashes."
                dialog.Button1.PerformClick()
            End Sub)
        mark.commList.SelectedIndex = 1
        ' Handler passes no key data, so Ctrl is held on the display itself.
        WithKeyHeld("ctrl", Sub() Handler(mark, "commList_Click"))
        Assert.Equal("Modify a comment|Does not compile|-4|The program does not compile.", shown)
        Assert.Equal("□ (-3) Crashes", mark.commList.Items(1))
        Dim saved As New XmlDocument
        saved.Load(Path.Combine(folder, "task", "t0.ta"))
        ' XPath counts from 1, so sub[2] is the row selected at index 1, now holding the new
        ' values.
        Dim changed As XmlElement = saved.SelectSingleNode("task/problem/item/sub[2]")
        Assert.Equal({"Crashes", "-3", "The program crashes."}, {changed.GetAttribute("name"), changed.GetAttribute("mark"), changed.InnerText})
    End Sub

    <Fact>
    Public Sub DeleteClickRemovesTheCommentFromTheFile()
        Dim folder As String = NewFolder()
        Dim mark As MarkWindow = OpenTask()
        mark.commList.SelectedIndex = 0
        WithKeyHeld("Delete", Sub() Handler(mark, "commList_Click"))
        Assert.Equal({"□ (-4) Does not compile"}, mark.commList.Items.Cast(Of String)())
        Assert.DoesNotContain("Wrong output", File.ReadAllText(Path.Combine(folder, "task", "t0.ta")))
    End Sub

    <Fact>
    Public Sub NextClearsTicksAndCopiesTheFeedback()
        NewFolder()
        Dim mark As MarkWindow = OpenTask()
        mark.commList.SelectedIndex = 0
        Handler(mark, "commList_Click")
        Dim feedback As String = mark.txtDisplay.Text
        ' Next clears the ticks of every problem, not only the shown one, and copies the earlier
        ' feedback to the clipboard.
        Handler(mark, "Nextone_Click")
        Assert.All(mark.thisTask.problems.SelectMany(Function(p) p.items).SelectMany(Function(i) i.sub_items), Sub(s) Assert.False(s.ismarked))
        Assert.Equal("□ (-2) Wrong output", mark.commList.Items(0))
        Assert.Equal(Color.LightGreen, mark.txtDisplay.BackColor)
        Assert.Equal(feedback, Clipboard.GetText())
    End Sub

    ''' <summary>
    ''' The drop writes compile.bat before it runs it. Backslashes are plain characters on Linux, so
    ''' "hw\x" names a file of the working folder; on Windows it is a file of the folder hw. The drop
    ''' copies by the lowercased name, which Windows finds whatever the case on disk.
    ''' </summary>
    <Fact>
    Public Sub DroppedSourcesAreCompiledAfterTheMainFile()
        NewFolder()
        Dim mark As MarkWindow = OpenTask()
        ' Empty files suffice as only the names matter; the .doc is dropped too, and the cl line
        ' below leaves it out.
        For Each name In {"hw\ex12.doc", "hw\main.c", "hw\util.cpp"}
            File.WriteAllText(name, "")
        Next
        Dim drop As New DataObject(DataFormats.FileDrop, New String() {"hw\ex12.doc", "hw\main.c", "hw\Util.Cpp"})
        ' Mono's Shell cannot start compile.bat, so the drop ends with a message.
        ClosesAWindow(Sub() Handler(mark, "MarkWindow_DragDrop", New DragEventArgs(drop, 0, 0, 0, DragDropEffects.All, DragDropEffects.Move)))
        ' The batch file goes into a folder named after main.c; main.c comes first, then the other
        ' source as it was dropped, and the program is main.exe.
        Assert.Contains("@cl ""main.c"" ""Util.Cpp"" /EHsc /Fe""main.exe""", File.ReadAllText("hw\main\compile.bat"))
    End Sub

    <Fact>
    Public Sub MarkClickRecomputesAndFeedbackDoubleClickFillsTheForm()
        NewFolder()
        Dim mark As MarkWindow = OpenTask()
        ' The tick is set on the model, so only txtMark_Click recomputes: 10 less the 4 of Does
        ' not compile is 6.
        mark.thisTask.problems(0).items(0).sub_items(1).ismarked = True
        Handler(mark, "txtMark_Click")
        Assert.Equal("6", mark.txtMark.Text)
        Dim before As Rectangle = mark.txtDisplay.Bounds
        ' A double-click spreads the feedback box over the whole form; a second one restores its
        ' old bounds.
        Handler(mark, "txtDisplay_DoubleClick")
        Assert.Equal(New Rectangle(0, 0, mark.Width, mark.Height), mark.txtDisplay.Bounds)
        Handler(mark, "txtDisplay_DoubleClick")
        Assert.Equal(before, mark.txtDisplay.Bounds)
    End Sub
End Class
