''' <summary>
''' Builds a grading tree from a task XML file, in which a Task holds Problems and each Problem
''' holds Items. Marks and comment text are gathered bottom-up by summing child results and filling
''' template strings. Task.New loads the file and reads the problem and item elements first, then
''' the style elements, which set shared templates on every class. Task.Add_Button lays out one
''' button per problem, and clicking a problem shows its items in a shared panel and opens the first
''' item. Get_Mark must run before Get_Comm, because the comment templates read the current_mark it
''' sets.
''' </summary>
Public Class Problem
    Public items As New List(Of Item)

    Public current_mark As Integer
    Public name As String
    Public mark As Integer
    Dim xmlp As New xmlprocess
    Dim but As New Button
    ''' <summary>
    ''' Shared by all problems, this is the currently highlighted problem. It starts as a blank
    ''' Problem whose button is never placed on a panel, so the first butSub only recolours that
    ''' unseen button.
    ''' </summary>
    Public Shared select_item As New Problem
    Public Shared comm_style As String
    Public Shared comm_txt As String
    ''' <summary>
    ''' Captured once, from the marking window's item panel, when the class's shared fields are
    ''' first initialised; every problem shows its items in this panel.
    ''' </summary>
    Shared item_spc As Panel = Welcome.Mark.item_space


    ''' <summary>
    ''' Places this problem's button in the given panel and wires its click. It then lays out each
    ''' item in a column 46 pixels apart with height 40, leaving a 6-pixel gap, so item 2 sits at
    ''' top 92.
    ''' </summary>
    Sub Add_But(ByRef ex_space As Panel, left As Integer, top As Integer, width As Integer, height As Integer)

        With but
            .Top = top
            .Width = width
            .Left = left
            .Text = name
            .FlatStyle = FlatStyle.Flat
            .Visible = True
            .Height = height
            .Font = Welcome.Mark.commList.Font
        End With
        ex_space.Controls.Add(but)
        AddHandler but.Click, AddressOf butSub

        For i = 0 To items.Count - 1
            items(i).Add_But(0, i * 46, item_spc.Width - 3, 40)
        Next
    End Sub

    Public Sub butSub()
        item_spc.Controls.Clear()
        For i = 0 To items.Count - 1
            items(i).Dis_But(item_spc)
        Next
        ' The panel grows to fit the items but never drops below 194 pixels: 5 items give 5*46-4 =
        ' 226, while 3 items give 134, so 194 is used.
        If items.Count * 46 - 4 > 194 Then
            item_spc.Height = items.Count * 46 - 4
        Else
            item_spc.Height = 194
        End If
        ' The previously selected button gets this button's current unhighlighted colours before
        ' the selection moves here and is painted dark green; when the previous selection is this
        ' problem, the copy changes nothing.
        select_item.but.BackColor = but.BackColor
        select_item.but.ForeColor = but.ForeColor
        select_item = Me
        select_item.but.BackColor = Drawing.Color.DarkGreen
        select_item.but.ForeColor = Drawing.Color.White

        ' Opens the first item at once, so a problem must have at least one item.
        items(0).butSub()

    End Sub
    ''' <summary>
    ''' Each item child element becomes an Item with its name and mark attributes. A missing mark
    ''' gives an empty string, on which CInt throws, and Task.New shows that error in a message box.
    ''' </summary>
    Sub New(ByRef node As Xml.XmlNode)
        Dim xmll = node.SelectNodes("item")
        For Each x As Xml.XmlNode In xmll
            Dim i As New Item(x)
            i.name = xmlp.getAttr(x, "name")
            i.mark = CInt(xmlp.getAttr(x, "mark"))
            items.Add(i)
        Next

    End Sub

    Sub New()

    End Sub


    Sub Display()
        For i = 0 To items.Count - 1
            xmlp.disp(items(i).name + ", " + items(i).mark.ToString)
            items(i).Display()
        Next

    End Sub

    Function Get_Mark(isClear As Boolean) As Integer
        current_mark = 0
        For i = 0 To items.Count - 1
            current_mark = current_mark + items(i).Get_Mark(isClear)
        Next
        Return current_mark
    End Function

    Function Get_Comm() As String
        Dim res As String
        Dim comm As String = comm_style
        res = ""
        For i = 0 To items.Count - 1
            res = res + items(i).Get_Comm()
        Next
        ' When no item contributes text, the whole problem comment is empty, so problems with no
        ' marked text drop out of the task comment.
        If res <> "" Then
            ' The replacements after this one also act on the inserted item text, so any [br] or
            ' [name] left in an item's comment is filled here too.
            comm = comm.Replace("[item]", res)
            ' Uses current_mark from the last Get_Mark, the deduction, as the item and task templates do.
            comm = comm.Replace("[mark]", current_mark.ToString)
            comm = comm.Replace("[name]", name)
            comm = comm.Replace("[br]", vbNewLine)
        Else
            comm = ""
        End If

        Return comm

    End Function

    Function Check_Mark() As Integer
        Dim m As Integer = 0
        For i = 0 To items.Count - 1
            m += items(i).Check_Mark()
        Next
        If mark <> m Then
            MsgBox("题目与小题分数累加得分不一致！如不是故意为之，请注意修改，以免出现任何不利的后果！")
        End If
        ' Returns the declared mark, not the item sum, so the task compares its total against the
        ' problems' declared marks even after a mismatch warning.
        Return mark
    End Function
End Class
Public Class Sub_item
    Public mark As Integer
    Public name As String
    Public comments As String
    Public Shared comm_style As String
    Public ismarked As Boolean

    Function Get_Comm() As String
        Dim comm As String = comm_style
        ' Only marked sub-items produce text; otherwise the empty result lets the enclosing
        ' templates leave this entry out.
        If ismarked Then
            comm = comm.Replace("[text]", comments)
            comm = comm.Replace("[mark]", mark.ToString)
            comm = comm.Replace("[br]", vbNewLine)
        Else
            comm = ""
        End If

        Return comm
    End Function
End Class
Public Class Task
    Public problems As New List(Of Problem)
    Public name As String
    Public mark As Integer
    Public current_mark As Integer
    Dim xmlp As New xmlprocess
    Public Shared comm_style As String
    Public Shared list_style As String
    Public Shared comm_txt As String
    Public root As Xml.XmlNode
    Public xmlDoc As New Xml.XmlDocument
    Public total As Integer

    ''' <summary>
    ''' Reads the root's name and mark, then turns each problem child into a Problem, which reads
    ''' its own items.
    ''' </summary>
    Sub Add(ByRef node As Xml.XmlNode)
        name = xmlp.getAttr(node, "name")
        mark = CInt(xmlp.getAttr(node, "mark"))
        Dim xmll = node.SelectNodes("problem")
        For Each x As Xml.XmlNode In xmll
            Dim p As New Problem(x)
            p.name = xmlp.getAttr(x, "name")
            p.mark = CInt(xmlp.getAttr(x, "mark"))
            problems.Add(p)
        Next
    End Sub

    ''' <summary>
    ''' Each style element's text becomes the template for the level given by its name attribute.
    ''' Unknown names are ignored, and a later style with the same name overwrites an earlier one.
    ''' The templates are shared, so loading another task replaces them for every instance.
    ''' </summary>
    Sub Get_Style(node As Xml.XmlNode)
        Dim xmll = node.SelectNodes("style")
        Dim name As String
        Dim style As String
        For Each x As Xml.XmlNode In xmll
            style = xmlp.getText(x)
            name = xmlp.getAttr(x, "name")
            Select Case name
                Case "task"
                    comm_style = style
                Case "problem"
                    Problem.comm_style = style
                Case "item"
                    Item.comm_style = style
                Case "sub"
                    Sub_item.comm_style = style
                Case "list"
                    list_style = style
            End Select
        Next
    End Sub

    Sub New(xmlAdd As String)
        ' Only paths whose text after the last dot is exactly "ta", case included, are loaded; any
        ' other path leaves the task empty.
        If xmlAdd.Split(".")(xmlAdd.Split(".").Count - 1) = "ta" Then
            Try
                ' With no resolver set, loading fetches no external DTDs or entities that the file
                ' refers to.
                xmlDoc.XmlResolver = Nothing
                xmlDoc.Load(xmlAdd)
                root = xmlDoc.DocumentElement
                Add(root)
                ' Styles are read after the tree. Any load or parse error is shown in a message
                ' box and leaves the task partly filled.
                Get_Style(root)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If

    End Sub

    Sub Display()
        For i = 0 To problems.Count - 1
            xmlp.disp(problems(i).name + ", " + problems(i).mark.ToString)
            problems(i).Display()
        Next
    End Sub

    Sub Add_Button(ByRef ex_space As Panel)
        Dim width As Integer = ex_space.Width
        ' Splits the panel width into equal buttons with 6-pixel gaps. Width 600 with 3 problems
        ' gives (600-12)/3 = 196, so the buttons start at 0, 202 and 404. The division is floating
        ' point and is rounded when stored in the Integer.
        Dim len As Integer = (width - (problems.Count - 1) * 6) / problems.Count
        Dim left As Integer
        For i = 0 To problems.Count - 1
            left = i * (len + 6)
            problems(i).Add_But(ex_space, left, 0, len, 40)
        Next
        ' Selecting the first problem here makes its butSub highlight it and fill the item panel.
        Problem.select_item = problems(0)
        Problem.select_item.butSub()

    End Sub

    Function Get_Mark(isClear As Boolean) As Integer
        current_mark = 0
        For i = 0 To problems.Count - 1
            current_mark = current_mark + problems(i).Get_Mark(isClear)
        Next
        ' Get_Comm is called for its side effect and its text is dropped. When any problem has
        ' comment text, building [list] runs Get_List, which refreshes total.
        Get_Comm()
        Return mark + current_mark
    End Function

    Sub Check_Mark()
        Dim m As Integer = 0
        For i = 0 To problems.Count - 1
            m += problems(i).Check_Mark()
        Next
        If mark <> m Then
            MsgBox("总分和每个题目分数累加得分不一致！如不是故意为之，请注意修改，以免出现任何不利的后果！")
        End If
    End Sub

    Function Get_Comm() As String
        Dim res As String
        Dim comm As String = comm_style
        res = ""
        For i = 0 To problems.Count - 1
            res = res + problems(i).Get_Comm()
        Next
        If res <> "" Then
            comm = comm.Replace("[problem]", res)
            ' Here [mark] is current_mark itself, as in the problem template.
            comm = comm.Replace("[mark]", current_mark.ToString)
            comm = comm.Replace("[name]", name)
            comm = comm.Replace("[br]", vbNewLine)
            ' Get_Summary and Get_List are evaluated whenever this branch runs, even if the
            ' template has no [sum] or [list].
            comm = comm.Replace("[sum]", Get_Summary())
            comm = comm.Replace("[list]", Get_List())
        Else
            comm = ""
        End If

        Return comm

    End Function

    Function Get_Summary() As String
        Dim res As String
        res = ""
        For i = 0 To problems.Count - 1
            ' Each line pairs a problem name with its declared mark plus its current_mark from the
            ' last Get_Mark, so mark 10 with current_mark -3 gives "name : 7".
            res = res + problems(i).name + " : " + (problems(i).mark + problems(i).current_mark).ToString + vbNewLine
        Next

        Return res
    End Function

    Function Get_List() As String
        Dim res As String = list_style
        Dim pattern As String
        Dim regex As System.Text.RegularExpressions.Regex
        Dim match As System.Text.RegularExpressions.Match
        Dim key As String
        Dim word_list As New List(Of String)
        Dim score_count As New List(Of Integer)

        ' Placeholders are braces around letters and spaces only. Mid drops the braces, so
        ' {Reading} becomes Reading, while {Part2} is not matched because of the digit.
        pattern = "\{[a-zA-Z ]*\}"

        regex = New System.Text.RegularExpressions.Regex(pattern)
        For Each match In regex.Matches(list_style)
            key = match.Value
            key = Mid(key, 2, key.Length - 2)
            Debug.Print(key)
            word_list.Add(key)
            score_count.Add(0)
        Next

        ' Every item in every problem whose name equals a placeholder adds its mark plus
        ' current_mark to that placeholder's score, so items with the same name in different
        ' problems are pooled.
        For i = 0 To problems.Count - 1
            For j = 0 To problems(i).items.Count - 1
                For k = 0 To word_list.Count - 1
                    If problems(i).items(j).name = word_list(k) Then
                        score_count(k) = score_count(k) + problems(i).items(j).mark + problems(i).items(j).current_mark
                    End If
                Next
            Next
        Next
        ' total becomes the sum of the placeholder scores and stays on the task for callers after
        ' the list is built.
        total = 0
        For i = 0 To word_list.Count - 1
            res = res.Replace("{" + word_list(i) + "}", Math.Round(score_count(i)).ToString)
            total += Math.Round(score_count(i))
        Next

        res = res.Replace("[br]", vbNewLine)
        Return res
    End Function
End Class
