''' <summary>
''' Reads every file ending in "ta" from the relative "task" folder as XML, turns each root "task"
''' element into a Task_item, and appends it to the shared tasks list. The list method runs add,
''' keeps one item per name (the highest version), orders the survivors by days left, and redraws
''' the given ListBox. Task_item works out its version and days left once, when it is constructed.
''' </summary>
Public Class Tasks
    Public tasks As New List(Of Task_item)
    Dim xmlp As New xmlprocess
    Sub clear()
        tasks.Clear()
    End Sub
    Sub add(ByVal xmlpath As String)
        Dim DI As New IO.DirectoryInfo("task")
        Dim task_file As IO.FileInfo
        For Each task_file In DI.GetFiles
            ' Compares only the text after the last dot, so "a.b.ta" matches.
            If task_file.Name.Split(".")(task_file.Name.Split(".").Count - 1) = "ta" Then
                Dim readerXml As New System.Xml.XmlDocument
                Try
                    readerXml.Load(task_file.FullName)
                    Dim task_node As Xml.XmlNode = readerXml.SelectSingleNode("task")
                    ' A non-numeric mark becomes 0 through Val, while an unreadable ddl makes
                    ' CDate throw and lands in the Catch.
                    Dim task As New Task_item(xmlp.getAttr(task_node, "name"), task_file.FullName, Val(xmlp.getAttr(task_node, "mark")), CDate(xmlp.getAttr(task_node, "ddl")), xmlp.getAttr(task_node, "update"))
                    If task.days >= 0 Then
                        tasks.Add(task)
                    Else
                        tasks.Add(task)
                    End If
                Catch ex As Exception
                    ' A bad file is reported and skipped, and loading continues.
                    MsgBox(task_file.Name & ": " & ex.Message)
                End Try
            End If
        Next
    End Sub
    Sub list(ByVal xmlpath As String, ByRef tsklst As ListBox)
        Dim i, m, n, a As Integer
        add(xmlpath)

        For i = 0 To tasks.Count - 1
            For j = i + 1 To tasks.Count - 1
                ' The lower version is marked -1, and on equal versions the earlier item is
                ' marked; for versions 2 and 5, the 2 goes.
                If tasks(i).name = tasks(j).name Then
                    If tasks(i).ver > tasks(j).ver Then
                        tasks(j).ver = -1
                    Else
                        tasks(i).ver = -1
                    End If
                End If
            Next
        Next
        ' Removing from the end keeps the indices still to be checked valid.
        For m = tasks.Count - 1 To 0 Step -1
            If tasks(m).ver = -1 Then
                tasks.RemoveAt(m)
            End If
        Next

        ' sort by days left
        For m = 0 To tasks.Count - 1
            ' A bubble pass with a strict > keeps items with equal days in their current order.
            For n = 0 To tasks.Count - m - 2
                If tasks(n).days > tasks(n + 1).days Then
                    Dim t As Task_item
                    t = tasks(n)
                    tasks(n) = tasks(n + 1)
                    tasks(n + 1) = t
                End If
            Next
        Next

        tsklst.Items.Clear()
        For a = 0 To tasks.Count - 1
            tsklst.Items.Add(tasks(a).name + " (" + tasks(a).days.ToString + " Days)")
        Next
    End Sub
End Class

Public Class Task_item
    Public name As String
    Public path As String
    Public mark As Integer
    Public ddl As Date
    Public days As Integer
    Public ver As Integer
    Public Sub New(name_t As String, path_t As String, mark_t As Integer, ddl_t As Date, ver_t As String)
        name = name_t
        path = path_t
        mark = mark_t
        ddl = ddl_t
        If ver_t <> "" Then
            ver = Val(ver_t)
        Else
            ver = 0
        End If
        ' A past deadline gives a negative count, so yesterday gives -1.
        days = DateDiff("d", DateTime.Today, ddl)
    End Sub
End Class
