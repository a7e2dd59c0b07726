Imports System.IO

''' <summary>The rules that grading rests on: marks, feedback templates, the list, and loading.</summary>
Public Class RuleTests

    Private Shared Function LoadTask(xml As XElement) As Task
        NewFolder()
        File.WriteAllText("task/rules.ta", xml.ToString())
        Return New Task(Path.GetFullPath("task/rules.ta"))
    End Function

    ''' <summary>
    ''' Problem A's items add up to 6 and B's to 4, so the problems give the task's 10; each style
    ''' names its fields in brackets, and list counts items by name in braces.
    ''' </summary>
    Private Shared ReadOnly Templates As XElement =
        <task name="T" mark="10" ddl="2030-01-01">
            <style name="task">{[name] [mark]}[br][problem][sum][list]</style>
            <style name="problem">P([name] [mark])[item]</style>
            <style name="item">I([name] [mark])[sub]</style>
            <style name="sub">S([text] [mark])</style>
            <style name="list">Code={Code} Style={Style}</style>
            <problem name="A" mark="6">
                <item name="Code" mark="4"><sub name="x" mark="-1">x</sub><sub name="y" mark="-2">y</sub></item>
                <item name="Style" mark="2"><sub name="z" mark="-1">z</sub></item>
            </problem>
            <problem name="B" mark="4">
                <item name="Code" mark="4"><sub name="w" mark="-5">w</sub></item>
            </problem>
        </task>

    <Fact>
    Public Sub ItemMarkIsClampedAtItsFullMarkAndClearUnticks()
        Dim item As New Item With {.mark = 4}
        item.Add(New Sub_item With {.mark = -3, .ismarked = True})
        item.Add(New Sub_item With {.mark = -2, .ismarked = True})
        ' The ticks take off 5 but the item has only 4, so the deduction is held at -4; untick the
        ' -3 and -2 is left.
        Assert.Equal(-4, item.Get_Mark(False))
        item.sub_items(0).ismarked = False
        Assert.Equal(-2, item.Get_Mark(False))
        ' Get_Mark(True) clears every tick and reports no deduction.
        Assert.Equal(0, item.Get_Mark(True))
        Assert.False(item.sub_items(1).ismarked)
    End Sub

    <Fact>
    Public Sub FeedbackFillsEveryTemplateLevelAndLeavesOutWhatIsNotTicked()
        Dim task As Task = LoadTask(Templates)
        For Each s In {task.problems(0).items(0).sub_items(0), task.problems(0).items(0).sub_items(1), task.problems(1).items(0).sub_items(0)}
            s.ismarked = True
        Next
        ' A keeps 1 of Code and 2 of Style, 3 in all; B's -5 is held at its 4, leaving 0; so 3 is
        ' left and the heading shows -7. Unticked z puts no Style line into the feedback.
        Assert.Equal(3, task.Get_Mark(False))
        Assert.Equal("{T -7}" & vbCrLf & "P(A -3)I(Code -3)S(x -1)S(y -2)P(B -4)I(Code -4)S(w -5)" &
                     "A : 3" & vbCrLf & "B : 0" & vbCrLf & "Code=1 Style=2", task.Get_Comm())
        Assert.Equal(10, task.Get_Mark(True))
        Assert.Equal("", task.Get_Comm())
    End Sub

    <Fact>
    Public Sub ListCountsEveryItemOfAKeyAcrossProblems()
        Dim task As Task = LoadTask(Templates)
        task.problems(1).items(0).sub_items(0).ismarked = True
        task.Get_Mark(False)
        ' B's Code loses all 4, so Code is A's 4 plus B's 0, and the total is 10 less 4.
        Assert.Equal("Code=4 Style=2", task.Get_List())
        Assert.Equal(6, task.total)
    End Sub

    <Fact>
    Public Sub TaskThatFailsToLoadOrIsNotATaFileStaysEmpty()
        NewFolder()
        File.WriteAllText("task/broken.ta", "<task name=""Broken"" mark=""10""><problem")
        File.WriteAllText("task/other.xml", Templates.ToString())
        Dim broken As Task = Nothing
        ' A file that does not parse shows a message and gives a task with no problems; a file not
        ' ending in .ta gives none either.
        Assert.True(ClosesAWindow(Sub() broken = New Task(Path.GetFullPath("task/broken.ta"))))
        Assert.Empty(broken.problems)
        Assert.Empty(New Task(Path.GetFullPath("task/other.xml")).problems)
    End Sub

    <Fact>
    Public Sub TaskListShowsAMessageAndSkipsAnUnreadableFile()
        NewFolder(TaskXml("Lab", 1, 3), "not xml")
        ' The unreadable file costs a message, and the list still holds the one that loads.
        Assert.True(ClosesAWindow(Sub() Handler(Welcome, "refresh_Click")))
        Assert.Equal({"Lab (3 Days)"}, Welcome.taskList.Items.Cast(Of String)())
    End Sub

    <Fact>
    Public Sub MarksThatDoNotAddUpAreWarnedOf()
        Dim xml As XElement = New XElement(Templates)
        ' Raising the task's mark to 12 while the problems still add up to 10 should bring up the
        ' warning.
        xml.@mark = "12"
        Dim task As Task = LoadTask(xml)
        Assert.True(ClosesAWindow(AddressOf task.Check_Mark))
    End Sub

    <Fact>
    Public Sub OpeningWithoutVisualStudioSaysSo()
        NewFolder()
        File.Delete("vs_path.txt")
        Assert.True(ClosesAWindow(Sub() OpenTask()))
    End Sub
End Class
