' Starts the application: the load handler shows a Yes/No disclaimer, may end the program, and
' then fills the task list through the Tasks helper. Choosing a task by button or double-click
' hands the matching entry to the marking window and hides this form. A separate thread can
' download a task list and save it as c.ta.
Imports System.Threading

Public Class Welcome
    Dim task As New Tasks
    Public Mark As New MarkWindow
    Dim xmlp As New xmlprocess
    Private Sub Welcome_Load(sender As Object, e As EventArgs) Handles MyBase.Load


        Dim res As Integer
        ' MsgBox returns the button pressed, and only No ends the program here.
        res = MsgBox("欢迎使用Grade 3，该软件为免费测试版，作者不对任何该软件造成的任何不利的后果负责，接受请点击（是）继续使用，否则请点击（否）关闭，谢谢！ Welcome to Grade 3. This app is a free version for testing. The developer has no responsibility for any bad result. Click (Yes) to use it or (No) to close it. Thanks.", MsgBoxStyle.YesNo, "欢迎和免责声明")
        ' End stops the application at once.
        If res = MsgBoxResult.No Then
            End
        End If

        ' DateDiff counts days from today to the fixed day and turns negative once that day has
        ' passed; the program then stops after a message.
        If DateDiff("d", Date.Today, "2019-12-11") < 0 Then
            MsgBox("该软件已过期，无法启动，请联系contact@mail.example！")
            End
        End If

        refresh_Click(sender, e)

    End Sub
    Private Sub Button1_Click_1(sender As Object, e As EventArgs) Handles Button1.Click
        Dim myThread As System.Threading.Thread
        myThread = New System.Threading.Thread(AddressOf GradeInfo_Check)
        myThread.Start()
    End Sub

    Private Sub GradeInfo_Check()
        Dim xmlDoc As New Xml.XmlDocument
        Dim root As Xml.XmlNode
        Dim node1 As Xml.XmlNode
        Try
            xmlDoc.XmlResolver = Nothing
            ' Runs off the UI thread, and any download or parse failure is swallowed silently. The
            ' save happens only when the root element is tasklist, because otherwise root is
            ' Nothing and the next line throws into the Catch.
            xmlDoc.Load("http://tasks.example/grade/grade_task.asp")
            root = xmlDoc.SelectSingleNode("tasklist")
            node1 = root.SelectSingleNode("item")
            ' c.ta is written to the current working folder, with the extension that Task.New
            ' accepts.
            xmlDoc.Save("c.ta")
        Catch ex As Exception
            Exit Sub
        End Try

    End Sub


    Private Sub refresh_Click(sender As Object, e As EventArgs) Handles refresh.Click
        task.clear()
        task.list("task", taskList)

    End Sub

    Private Sub startgrade_Click(sender As Object, e As EventArgs) Handles startgrade.Click
        If taskList.SelectedIndex >= 0 Then
            ' The list index goes straight into task.tasks, so the list rows must stay in the same
            ' order as that collection.
            Mark.Start(task.tasks(taskList.SelectedIndex))
            Mark.Show()
            Me.Hide()
        End If
    End Sub

    Private Sub taskList_Click(sender As Object, e As EventArgs) Handles taskList.Click

    End Sub

    Private Sub taskList_DoubleClick(sender As Object, e As EventArgs) Handles taskList.DoubleClick
        startgrade_Click(sender, e)
    End Sub

    Private Sub taskList_DrawItem(sender As Object, e As DrawItemEventArgs) Handles taskList.DrawItem
        e.DrawBackground()
        e.DrawFocusRectangle()
        Dim txtRectBounds As Rectangle = e.Bounds
        ' Text is drawn 3 pixels in from the item's corner after a circle marker, and index -1 is
        ' skipped because an empty list can still raise DrawItem.
        txtRectBounds.Location += New Size(3, 3)
        If e.Index >= 0 Then
            e.Graphics.DrawString(" ○ " + taskList.Items(e.Index).ToString, e.Font, Brushes.Black, txtRectBounds)
        End If
    End Sub

    Private Sub taskList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles taskList.SelectedIndexChanged

    End Sub
End Class
