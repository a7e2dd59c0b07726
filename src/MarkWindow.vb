' Runs the grading window for one task. Start loads the task's XML through Task, builds the
' problem buttons and fills the mark and comment displays. Each comment of the selected item is
' kept twice: as a child element of its XML node and as an entry in its sub_items list, in the
' same order. The add, edit and delete paths change both copies and save the XML file straight
' away. Dropping C/C++ sources copies them into a new folder, writes compile and run scripts for
' the toolchain found by Start, and starts the build. Worker threads fetch a notice and an
' announcement link over HTTP, or send the notice text, and pass every UI update through
' BeginInvoke.
Imports System.Xml
Imports System.Runtime.InteropServices
Imports System.Net
Imports System.IO
Imports System.Text

Public Class MarkWindow

    Dim fromClose As Boolean = True
    Public xmlAdd As String
    ''' <summary>
    ''' Set only by Start; its path is the XML file that every comment change is saved back to.
    ''' </summary>
    Private Task_info As Task_item '保存这个子任务的信息

    ''' <summary>
    ''' Built by Start from the task's XML path; its xmlDoc is the document that the comment edits
    ''' change and save.
    ''' </summary>
    Public thisTask As Task

    ''' <summary>
    ''' Folder shared by all the drops so far. The first drop sets it, and each later drop from a
    ''' different folder cuts it back to the common leading folders.
    ''' </summary>
    Private g_path As String = "" '工程主目录
    ''' <summary>
    ''' Folder of the most recent drop's build, always ending in "\". It holds compile.bat and
    ''' run.bat for caCompile, caRun and Button4, and stays empty until a drop succeeds.
    ''' </summary>
    Private g_ex_path As String = "" '任务xx 目录
    Private vs_path As String '记录vs目录
    ''' <summary>
    ''' Set by Start only when vcvars32.bat is found. DragDrop does nothing while it is False.
    ''' </summary>
    Private is_vs As Boolean = False '是否有vs，无的话不开编译面板
    ''' <summary>
    ''' Written by the href_info worker thread and read by dinfo_Click.
    ''' </summary>
    Private href_link As String = ""

    Public rate As Single = 1.0 '控件大小
    ''' <summary>
    ''' Compared with the first field of a three-field reply in href_info.
    ''' </summary>
    Private ver_id As String = "3.2" '版本号

    ''' <summary>
    ''' Win32 key-state query. commList_Click uses it to read whether Delete or Ctrl is held at the
    ''' moment of the click.
    ''' </summary>
    Private Declare Function GetKeyState Lib "user32" (ByVal nVirtKey As Integer) As Integer

    ''' <summary>
    ''' Returns the text after the last backslash, for example "c:\w\main.cpp" gives "main.cpp". A
    ''' name without a backslash comes back whole.
    ''' </summary>
    Public Function Find_File_Name(ByVal file_name As String) As String
        Dim file_name_split() As String = file_name.Split("\")
        Return file_name_split(file_name_split.Length - 1)
    End Function

    ''' <summary>
    ''' Joins every part but the last with a leading backslash, then Mid drops that first backslash.
    ''' Example: "c:\w\t1\a.cpp" builds "\c:\w\t1" and returns "c:\w\t1". A name with no backslash
    ''' gives "".
    ''' </summary>
    Public Function Find_File_Dir(ByVal file_name As String) As String
        Dim file_dir As String = ""
        Dim file_dir_split() As String = file_name.Split("\")
        For i = 0 To file_dir_split.Length - 2
            file_dir = file_dir & "\" & file_dir_split(i)
        Next
        Return Mid(file_dir, 2)
    End Function

    ''' <summary>
    ''' Scores a file name by how many of the listed substrings it contains, counting each substring
    ''' at most once. Example: "main2.cpp" contains "2" and "main", so it scores 2.
    ''' </summary>
    Public Function File_Interest_Word(ByVal file_name As String) As Integer
        Dim word() As String = "1,2,3,4,5,6,7,8,9,0,ass,ex,home,main".Split(",")
        Dim count As Integer = 0
        For i = 0 To word.Length - 1
            If file_name.Contains(word(i)) Then
                count += 1
            End If
        Next
        Return count
    End Function

    ''' <summary>
    ''' Picks the build name from the dropped .c/.cpp file with the highest File_Interest_Word
    ''' score. The comparison is strictly greater, so on a tie the earlier file wins. Because
    ''' best_num starts at -1, the first source file is always taken.
    ''' </summary>
    Private Sub MarkWindow_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop
        If is_vs Then
            Try
                ListFile.Items.Clear()
                Dim A As Array = e.Data.GetData(DataFormats.FileDrop)
                Dim ex_path As String = ""
                Dim ex_name As String = ""
                Dim best_num As Integer = -1
                For Each path As String In A
                    If path IsNot Nothing Then
                        ' Lower-casing here affects the list entries, the folder name and the copy
                        ' paths. The cl command line later uses the original names from A.
                        path = path.ToLower
                        Dim f_name As String = Find_File_Name(path)
                        ListFile.Items.Add(f_name)
                        ' Overwritten on every pass, so the folder of the last dropped entry is
                        ' used as the source of all the copies.
                        ex_path = Find_File_Dir(path)
                        If (f_name.EndsWith(".cpp") Or f_name.EndsWith(".c")) AndAlso File_Interest_Word(f_name) > best_num Then
                            ex_name = f_name
                            best_num = File_Interest_Word(f_name)
                        End If
                    End If
                Next
                ' Keeps the text before the first dot, so "main.test.cpp" becomes "main". If no
                ' source file was dropped, the name stays "" and the build folder is ex_path
                ' itself.
                ex_name = ex_name.Split(".")(0)

                If Not ex_path.EndsWith("\") Then
                    ex_path = ex_path & "\"
                End If

                If Not My.Computer.FileSystem.DirectoryExists(ex_path & ex_name) Then
                    MkDir(ex_path & ex_name)
                End If

                Dim i As Integer
                For i = 0 To ListFile.Items.Count - 1
                    ' Copies each listed name from ex_path into the build folder, overwriting any
                    ' earlier copy.
                    My.Computer.FileSystem.CopyFile(ex_path + ListFile.Items(i), (ex_path & ex_name & "\") + ListFile.Items(i), True)
                Next

                ' The script moves to the toolchain folder and calls vcvars32.bat to set up the
                ' compiler environment. It then changes to the build folder, compiles every
                ' dropped .c/.cpp file into "<name>.exe", runs the program and pauses.
                Dim bat_name As String = ex_path & ex_name & "\compile.bat"
                Dim bat_p As New StreamWriter(bat_name, False, Encoding.Default)
                bat_p.WriteLine("cd /d """ + vs_path + """")
                bat_p.WriteLine("@call vcvars32.bat")
                bat_p.WriteLine("cls")
                bat_p.WriteLine("@echo ==Grade 3 Compiling assistant==")
                bat_p.WriteLine("@echo ------------")
                bat_p.WriteLine("@echo Compiling...")
                bat_p.WriteLine("@echo ------------")
                bat_p.WriteLine("@cd /d """ & ex_path & ex_name & """")
                bat_p.Write("@cl ")
                ' Tests the extension case-insensitively but writes the names with their original
                ' case, each quoted and followed by a space.
                For Each path As String In A
                    Dim f_name As String = Find_File_Name(path)
                    If f_name.ToLower.EndsWith(".cpp") Or f_name.ToLower.EndsWith(".c") Then
                        bat_p.Write("""" & f_name & """")
                        bat_p.Write(" ")
                    End If
                Next
                bat_p.WriteLine("/EHsc /Fe""" & ex_name & ".exe""")
                bat_p.WriteLine("@echo ----------")
                bat_p.WriteLine("@echo Running...")
                bat_p.WriteLine("@echo ----------")
                bat_p.WriteLine("@""" & ex_name & ".exe""")
                bat_p.WriteLine("@pause")
                bat_p.Dispose()
                bat_p.Close()
                ' run.bat only changes to the build folder and runs the existing executable, so
                ' caRun can rerun it without compiling again.
                Dim run_p As New StreamWriter((ex_path & ex_name) & "\run.bat", False, Encoding.Default)
                run_p.WriteLine("@cd /d """ & ex_path & ex_name & """")
                run_p.WriteLine("cls")
                run_p.WriteLine("@""" + ex_name & ".exe""")
                run_p.WriteLine("@pause")
                run_p.Dispose()
                run_p.Close()
                ' Starts the build at once. The scripts stay in the folder for caCompile and
                ' caRun.
                Shell(bat_name, AppWinStyle.NormalFocus)

                g_ex_path = (ex_path & ex_name) & "\"
                If g_path = "" Then
                    g_path = ex_path
                ElseIf g_path <> ex_path Then
                    ' Cuts g_path back to the leading folders it shares with ex_path. Example:
                    ' "c:\w\t1\" and "c:\w\t2\" split into {"c:","w","t1",""} and
                    ' {"c:","w","t2",""}; they first differ at index 2, so same = 2 and g_path
                    ' becomes "c:\w\".
                    Dim g_path_split() As String = g_path.Split("\")
                    Dim ex_path_split() As String = ex_path.Split("\")
                    Dim x As Integer = g_path_split.Length
                    Dim x2 As Integer = ex_path_split.Length
                    Dim same As Integer
                    If x > x2 Then
                        x = x2
                    End If
                    For i = 0 To x - 1
                        same = i
                        If Not (g_path_split(i) = ex_path_split(i)) Then
                            Exit For
                        End If
                    Next
                    g_path = ""
                    For i = 0 To same - 1
                        g_path = g_path & g_path_split(i) & "\"
                    Next
                End If
                If Not g_path.EndsWith("\") Then
                    g_path = g_path & "\"
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Only file drops are accepted, shown with the Move effect. Anything else gets None, so
    ''' DragDrop is not raised for it.
    ''' </summary>
    Private Sub MarkWindow_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter
        Try
            If e.Data.GetDataPresent(DataFormats.FileDrop) = True Then
                e.Effect = DragDropEffects.Move
            Else
                e.Effect = DragDropEffects.None
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' End ends the whole process, including the worker threads and any other open form such as
    ''' Welcome.
    ''' </summary>
    Private Sub MarkWindow_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        End
    End Sub

    Public Sub Start(ByVal task As Task_item)
        ' The thread started by pushMsg_Click reads Msg.Text directly, and with this off WinForms
        ' does not throw on that call; the threads' writes to Msg and dinfo go through BeginInvoke.
        Control.CheckForIllegalCrossThreadCalls = False
        Task_info = task
        ' The title colour follows the days left: more than 10 is black, 6 to 10 is blue, and 5 or
        ' fewer is red. For example, 7 days shows blue.
        taskName.Text = Task_info.name & " | Deadline:" & Task_info.ddl.ToString("yyyy-MM-dd") & " | Remaining:" & Task_info.days.ToString & " days"
        If Task_info.days > 10 Then
            taskName.ForeColor = Color.Black
        ElseIf Task_info.days > 5 Then
            taskName.ForeColor = Color.Blue
        Else
            taskName.ForeColor = Color.Red
        End If

        ' Clears what an earlier task left behind before the new task's buttons are added to
        ' ex_space.
        ex_space.Controls.Clear()
        item_space.Controls.Clear()
        commList.Items.Clear()

        thisTask = New Task(Task_info.path)
        thisTask.Add_Button(ex_space)
        get_i()


        ' Looks for vcvars32.bat first at the fixed install path, then in the folder named on the
        ' first line of vs_path.txt. The If(…, "") handles an empty file, and a trailing backslash
        ' is added so the file name can be appended.
        If System.IO.File.Exists("C:\Program Files (x86)\Microsoft Visual Studio 10.0\VC\bin\vcvars32.bat") = True Then
            vs_path = "C:\Program Files (x86)\Microsoft Visual Studio 10.0\VC\bin\"
            is_vs = True
        ElseIf System.IO.File.Exists("vs_path.txt") = True Then
            Dim vs_path_reader As New StreamReader("vs_path.txt", System.Text.Encoding.Default)
            vs_path = If(vs_path_reader.ReadLine(), "")
            If Not vs_path.EndsWith("\") Then
                vs_path = vs_path & "\"
            End If
            vs_path_reader.Close()
            If Not System.IO.File.Exists(vs_path & "vcvars32.bat") Then
                MsgBox("The visual studio path is not incorrect. The compiling assistant is unavailable. Please modify the vs_path.txt.")
            Else
                is_vs = True
            End If
        Else
            MsgBox("Did not find the visual studio path and no vs_path.txt. The compiling assistant is unavailable.")
        End If

        ' The mark is shown before Check_Mark runs.
        txtMark.Text = thisTask.Get_Mark(False).ToString
        thisTask.Check_Mark()
    End Sub

    Private Sub taskName_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles taskName.DoubleClick
        Welcome.Show()
        fromClose = False

        Me.Hide()
    End Sub

    Private Sub mark_space_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mark_space.Resize
        commList.Height = mark_space.Height - commList.Top - 10
        plug_in.Top = mark_space.Height + mark_space.Top + 6
        Me.Height = plug_in.Top + plug_in.Height + 32 + Me.Height - Me.ClientRectangle.Size.Height
    End Sub



    ''' <summary>
    ''' Deleting and editing reach the XML child and the sub_items entry by the list's
    ''' SelectedIndex. This depends on commList, the node's children and sub_items all being in the
    ''' same order, which add_comm keeps by appending to each.
    ''' </summary>
    Private Sub commList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles commList.Click
        If commList.SelectedIndex >= 0 Then
            Dim isScK As Boolean = False

            ' The high bit of GetKeyState is set while the key is held down. Holding Delete
            ' while clicking removes the comment, holding Ctrl opens it for editing, and a
            ' plain click only toggles it.
            If GetKeyState(Keys.Delete) And &H8000 Then
                isScK = True
                Dim ma_xnode As XmlNode = Item.select_item.xnode

                Dim xnode As XmlNode = ma_xnode.ChildNodes(commList.SelectedIndex)

                ' The node is removed from the XML and saved first, and only then is the in-memory
                ' entry removed, so the file and the list change together.
                ma_xnode.RemoveChild(xnode)
                thisTask.xmlDoc.Save(Task_info.path)
                Item.select_item.sub_items.RemoveAt(commList.SelectedIndex)
            End If

            If GetKeyState(Keys.ControlKey) And &H8000 Then
                isScK = True
                Dim ma_xnode As XmlNode = Item.select_item.xnode

                Dim this_xelement As XmlElement = ma_xnode.ChildNodes(commList.SelectedIndex)
                Dim ad As New AddComm
                Dim xmlprcs As New xmlprocess
                ad.Left = Me.Left + (Me.Width - ad.Width) / 2
                ad.Top = Me.Top + (Me.Height - ad.Height) / 2
                ad.Button1.Text = "Modify"
                ad.Text = "Modify a comment"
                ad.comm_mark.Text = xmlprcs.getAttr(ma_xnode.ChildNodes(commList.SelectedIndex), "mark")
                ad.comm.Text = ma_xnode.ChildNodes(commList.SelectedIndex).InnerText
                ad.comm_name.Text = xmlprcs.getAttr(ma_xnode.ChildNodes(commList.SelectedIndex), "name")

                If ad.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    this_xelement.InnerText = ad.comm.Text
                    this_xelement.SetAttribute("mark", ad.comm_mark.Text)
                    this_xelement.SetAttribute("name", ad.comm_name.Text)
                    thisTask.xmlDoc.Save(Task_info.path)
                    ' Val reads the leading number of the text, so "12pts" gives 12 and text with
                    ' no number gives 0. The XML attribute keeps the text as typed.
                    Item.select_item.sub_items(commList.SelectedIndex).mark = Val(ad.comm_mark.Text)
                    Item.select_item.sub_items(commList.SelectedIndex).comments = ad.comm.Text
                    Item.select_item.sub_items(commList.SelectedIndex).name = ad.comm_name.Text
                    Item.select_item.butSub()
                End If
            End If

            ' A plain click flips whether this comment counts. Edits and deletes leave the flag
            ' alone.
            If Not isScK Then
                Item.select_item.sub_items(commList.SelectedIndex).ismarked = Not Item.select_item.sub_items(commList.SelectedIndex).ismarked
            End If

            Item.select_item.butSub()
            txtDisplay.Text = thisTask.Get_Comm()
            txtMark.Text = thisTask.Get_Mark(False).ToString()

            txtDisplay.Text = thisTask.Get_Comm()
            ' The grey button and yellow box show that the summary changed since it was last
            ' copied; Nextone_Click turns them green again.
            Nextone.BackColor = Color.LightGray
            Nextone.ForeColor = Color.Black
            txtDisplay.BackColor = Color.LightYellow
        End If
    End Sub

    Private Sub commList_ClientSizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles commList.ClientSizeChanged

    End Sub

    ''' <summary>
    ''' The list is drawn by this handler. Each entry's text is moved 3 px right and 4 px down
    ''' inside its bounds. An Index of -1 draws nothing.
    ''' </summary>
    Private Sub commList_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles commList.DrawItem
        If e.Index >= 0 Then
            e.DrawBackground()
            e.DrawFocusRectangle()
            Dim r As Rectangle = e.Bounds
            r.Location = New Point(3, 4) + CType(r.Location, Size)
            e.Graphics.DrawString(commList.Items(e.Index).ToString(), e.Font, _
                Brushes.Black, r)
        End If
    End Sub

    ''' <summary>
    ''' Changing mark_space's height raises mark_space_Resize, which then moves plug_in and resizes
    ''' the form.
    ''' </summary>
    Private Sub item_space_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles item_space.Resize
        mark_space.Height = item_space.Height + item_space.Top + 10
    End Sub

    Private Sub MarkWindow_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim intValue As Integer = (e.KeyCode)
        ' Keys.D1 is 49, so the top-row 1 opens problems(0) and 3 opens problems(2). A key past
        ' the last problem is ignored.
        If (intValue >= 49 And intValue <= 58) Then
            If intValue - 49 < thisTask.problems.Count Then
                thisTask.problems(intValue - 49).butSub()
            End If
        End If
    End Sub

    Private Sub MarkWindow_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

    End Sub

    Private Sub MarkWindow_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Reads problems(0), so the task must have at least one problem. The copy is skipped when the
    ''' summary is empty, because Clipboard.SetText rejects an empty string.
    ''' </summary>
    Private Sub Nextone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Nextone.Click
        thisTask.Get_Mark(True)
        thisTask.problems(0).butSub()
        If txtDisplay.Text <> "" Then
            txtDisplay.BackColor = Color.LightGreen
            Nextone.BackColor = Color.DarkGreen
            Nextone.ForeColor = Color.White
            My.Computer.Clipboard.SetText(txtDisplay.Text)
        End If
    End Sub

    Private Sub getMsg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles getMsg.Click

        get_i()
    End Sub

    Private Sub get_i()
        ' BeginInvoke needs the window handle; Start runs before the first Show, so it is made here.
        If Not IsHandleCreated Then CreateHandle()
        ' Red marks the fetch as running; get_info sets lime on success and orange on failure.
        Msg.ForeColor = Color.Red
        Dim th_i As New System.Threading.Thread(AddressOf get_info)
        th_i.Start()
        Dim th_i_href As New System.Threading.Thread(AddressOf href_info)
        th_i_href.Start()
    End Sub

    Private Sub get_info()
        Try
            Dim Msg_get0 As String

            '================================导入信息==========================================

            Dim getReq_info As HttpWebRequest = CType(WebRequest.Create("http://www.grade-notes.example/cst.htm"), HttpWebRequest)
            getReq_info.Method = "GET"

            ' The whole body is read as UTF-8 and shown as the notice. Any failure, including no
            ' connection, shows "No Internet" in orange.
            Using respStream As Stream = getReq_info.GetResponse.GetResponseStream
                Dim respReader As New StreamReader(respStream, Encoding.UTF8)

                Msg_get0 = respReader.ReadToEnd()
                BeginInvoke(Sub() Msg.Text = Msg_get0)
                BeginInvoke(Sub() Msg.ForeColor = Color.Lime)
            End Using

        Catch ex As Exception
            BeginInvoke(Sub() Msg.Text = "No Internet")
            BeginInvoke(Sub() Msg.ForeColor = Color.Orange)
        End Try
    End Sub

    Private Sub href_info()
        Try
            Dim Msg_get0 As String

            '================================导入信息==========================================

            Dim getReq_info As HttpWebRequest = CType(WebRequest.Create("http://www.grade-notes.example/href.htm"), HttpWebRequest)
            getReq_info.Method = "GET"

            Using respStream As Stream = getReq_info.GetResponse.GetResponseStream
                Dim respReader As New StreamReader(respStream, Encoding.UTF8)

                Msg_get0 = respReader.ReadToEnd()

                ' The reply is comma-separated. Two fields give the text and the link, which are
                ' always shown. Three fields give a version, the text and the link, shown only
                ' when the version differs from ver_id; for example, a reply beginning "3.2,"
                ' shows nothing.
                If (Msg_get0.Split(",").Count = 2) Then
                    BeginInvoke(Sub() dinfo.Text = Msg_get0.Split(",")(0))
                    href_link = Msg_get0.Split(",")(1)
                    BeginInvoke(Sub() dinfo.Visible = True)
                ElseIf Msg_get0.Split(",").Count = 3 Then
                    If ver_id <> Msg_get0.Split(",")(0) Then
                        BeginInvoke(Sub() dinfo.Text = Msg_get0.Split(",")(1))
                        href_link = Msg_get0.Split(",")(2)
                        BeginInvoke(Sub() dinfo.Visible = True)
                    End If
                ElseIf Msg_get0.Split(",").Count = 4 Then
                    If Msg_get0.Split(",")(0) = "kill" Then
                        MsgBox(Msg_get0.Split(",")(1))
                    End If
                    End
                End If
            End Using

        Catch ex As Exception

        End Try
    End Sub

    Private Sub push_info()

        Try
            ' The whole text is escaped, so "+", "&", "#", "%" and non-ASCII text reach the server as
            ' typed.
            If Msg.Text.Length < 1024 Then
                Dim pushReq_info As HttpWebRequest
                Dim respReader As StreamReader
                Dim Msg_get_push As String

                Dim puText As String = Uri.EscapeDataString(Msg.Text)
                pushReq_info = CType(WebRequest.Create("http://www.grade-notes.example/cst.asp?txt=" & puText), HttpWebRequest)
                pushReq_info.Method = "GET"

                '================================导入信息==========================================
                Using respStream As Stream = pushReq_info.GetResponse.GetResponseStream
                    respReader = New StreamReader(respStream, Encoding.UTF8)

                    Msg_get_push = respReader.ReadToEnd()
                    BeginInvoke(Sub() Msg.ForeColor = Color.Lime)
                End Using
            Else
                MsgBox("Too many words!")
            End If
        Catch ex As Exception
            BeginInvoke(Sub() Msg.Text = "No Internet")
            BeginInvoke(Sub() Msg.ForeColor = Color.Orange)
        End Try
    End Sub

    ''' <summary>
    ''' Sends a fixed txt value as a UTF-8 url-encoded POST body and ignores the returned bytes.
    ''' </summary>
    Private Sub push_form()
        Dim pushReq_form As New System.Net.WebClient()
        pushReq_form.Headers.Add("Content-Type", "application/x-www-form-urlencoded")
        Dim postData As Byte()
        Dim retBytes As Byte()
        postData = System.Text.Encoding.UTF8.GetBytes("txt=" & "还是不太对。。。c++")
        retBytes = pushReq_form.UploadData("http://www.grade-notes.example/cst_f.asp", "POST", postData)
    End Sub

    Private Sub pushMsg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pushMsg.Click

        ' Red marks the send as running until push_info sets lime or orange.
        Msg.ForeColor = Color.Red
        Dim th_p As New System.Threading.Thread(AddressOf push_info)
        th_p.Start()

    End Sub

    ''' <summary>
    ''' Reruns the compile.bat of the latest drop. Nothing happens before a drop, and errors are
    ''' ignored.
    ''' </summary>
    Private Sub caCompile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles caCompile.Click
        Try
            If Not (g_ex_path = "") Then
                Shell(g_ex_path & "compile.bat", AppWinStyle.NormalFocus)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub caRun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles caRun.Click
        Try
            If Not (g_ex_path = "") Then
                Shell(g_ex_path & "run.bat", AppWinStyle.NormalFocus)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Shell("explorer " & g_ex_path, AppWinStyle.NormalFocus)
    End Sub

    ''' <summary>
    ''' A middle click opens the add dialog centred on this window. Val turns the mark text into a
    ''' number, so text with no number gives 0.
    ''' </summary>
    Private Sub commList_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles commList.MouseDown
        If (e.Button = MouseButtons.Middle) Then
            Dim ad As New AddComm
            ad.Left = Me.Left + (Me.Width - ad.Width) / 2
            ad.Top = Me.Top + (Me.Height - ad.Height) / 2
            If (ad.ShowDialog(Me) = Windows.Forms.DialogResult.OK) Then
                add_comm(ad.comm_name.Text, Val(ad.comm_mark.Text), ad.comm.Text)

            End If
        End If
    End Sub


    ''' <summary>
    ''' An empty name adds nothing. The new &lt;sub&gt; element goes last under the selected item's
    ''' node, and an unmarked Sub_item goes last in sub_items, so both stay at the same index for
    ''' commList_Click.
    ''' </summary>
    Public Sub add_comm(ByVal name As String, ByVal mark As Integer, ByVal comm As String)
        If name <> "" Then
            Dim ma_xnode As XmlNode = Item.select_item.xnode
            Dim this_xelement As XmlElement = thisTask.xmlDoc.CreateElement("sub")
            this_xelement.SetAttribute("mark", mark.ToString)
            this_xelement.SetAttribute("name", name)
            this_xelement.InnerText = comm
            ma_xnode.AppendChild(this_xelement)
            thisTask.xmlDoc.Save(Task_info.path)
            Dim sub_t As New Sub_item
            sub_t.ismarked = False
            sub_t.mark = mark
            sub_t.comments = comm
            sub_t.name = name
            Item.select_item.sub_items.Add(sub_t)
            Item.select_item.butSub()

        End If
    End Sub

    ''' <summary>
    ''' Writes the same values into the given element and Sub_item and saves. Unlike the Ctrl-click
    ''' edit, it also clears ismarked. An empty name changes nothing.
    ''' </summary>
    Public Sub modify_comm(ByVal name As String, ByVal mark As Integer, ByVal comm As String, ByRef elem As XmlElement, ByRef sub_t As Sub_item)
        If name <> "" Then
            elem.SetAttribute("mark", mark.ToString)
            elem.SetAttribute("name", name)
            elem.InnerText = comm
            thisTask.xmlDoc.Save(Task_info.path)
            sub_t.ismarked = False
            sub_t.mark = mark
            sub_t.comments = comm
            sub_t.name = name
            Item.select_item.butSub()

        End If
    End Sub

    Private Sub plug_in_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles plug_in.Paint

    End Sub

    Private Sub txtMark_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMark.Click

        txtMark.Text = thisTask.Get_Mark(False).ToString()
        txtDisplay.Text = thisTask.Get_Comm()
    End Sub

    Private Sub commList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles commList.SelectedIndexChanged

    End Sub

    Private Sub divline_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles divline.Click

    End Sub

    ''' <summary>
    ''' Static locals keep the saved bounds between calls. The first double-click stretches the box
    ''' over the form's outer size from the top-left corner, and the next one puts it back.
    ''' </summary>
    Private Sub txtDisplay_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDisplay.DoubleClick
        Static Height_o As Integer
        Static Left_o As Integer
        Static Width_o As Integer
        Static Top_o As Integer
        Static isMax As Boolean = False
        If Not isMax Then
            Top_o = txtDisplay.Top
            Left_o = txtDisplay.Left
            Width_o = txtDisplay.Width
            Height_o = txtDisplay.Height
            txtDisplay.Top = 0
            txtDisplay.Left = 0
            txtDisplay.Width = Me.Width
            txtDisplay.Height = Me.Height
            isMax = True
        Else
            txtDisplay.Top = Top_o
            txtDisplay.Left = Left_o
            txtDisplay.Width = Width_o
            txtDisplay.Height = Height_o
            isMax = False
        End If
    End Sub

    Private Sub txtDisplay_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDisplay.TextChanged

    End Sub

    Private Sub ToolStripStatusLabel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripStatusLabel1.Click
        Process.Start("http://www.grade-help.example/doku.php?id=ideas:grade")
    End Sub

    ''' <summary>
    ''' The announcement link is opened only when, after trimming, it parses as an absolute http or
    ''' https address; anything else does nothing.
    ''' </summary>
    Private Sub dinfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dinfo.Click
        Dim link As Uri = Nothing
        If Uri.TryCreate(href_link.Trim(), UriKind.Absolute, link) AndAlso _
            (link.Scheme = Uri.UriSchemeHttp OrElse link.Scheme = Uri.UriSchemeHttps) Then
            Process.Start(link.AbsoluteUri)
        End If
    End Sub
End Class
