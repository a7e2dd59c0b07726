''' <summary>
''' Models one scoring category whose sub-items are read from the "sub" children of an XML node,
''' each starting unmarked. Add_But styles the item's button and wires its click to butSub, and
''' Dis_But places the button in a panel. A click lists the sub-items in the shared commList and
''' moves the highlight from the shared select_item to this item. Get_Mark stores the marked total
''' in current_mark, and Get_Comm writes that value into the shared comm_style template, so Get_Mark
''' must run first.
''' </summary>
Public Class Item
    ''' <summary>
    ''' Read once when the type is first used, so every item writes to the same list.
    ''' </summary>
    Private Shared commList As ListBox = Welcome.Mark.commList

    Public Shared comm_style As String
    Public sub_items As New List(Of Sub_item)
    Public mark As Integer
    Public name As String
    Private xmlp As New xmlprocess
    Public but As New Button
    Public current_mark As Integer
    Public xnode As Xml.XmlNode
    ''' <summary>
    ''' Starts as a blank item whose button is in no panel, so the first click only recolors an
    ''' unplaced button.
    ''' </summary>
    Public Shared select_item As New Item
    Public Sub butSub() ' Click
        commList.Items.Clear()

        For i = 0 To sub_items.Count - 1
            If sub_items(i).ismarked = True Then
                commList.Items.Add("■ (" + sub_items(i).mark.ToString() + ") " + sub_items(i).name)
            Else
                commList.Items.Add("□ (" + sub_items(i).mark.ToString() + ") " + sub_items(i).name)
            End If
        Next
        ' Resets the previously selected button to the default gray before highlighting this one.
        select_item.but.BackColor = Color.FromArgb(255, 64, 64, 64)
        select_item.but.ForeColor = Color.White
        select_item = Me
        select_item.but.BackColor = Color.DarkRed
        select_item.but.ForeColor = Color.White

    End Sub
    Public Sub Add_But(ByVal left As Integer, ByVal top As Integer, ByVal width As Integer, ByVal height As Integer)
        With but
            .Top = top
            .Width = width
            .Left = left
            .Text = name
            .FlatStyle = FlatStyle.Flat
            .Visible = True
            .Height = height
            .ForeColor = Color.White
            .BackColor = Color.FromArgb(255, 64, 64, 64)
        End With

        ' Each call attaches one more handler, so a second call would run butSub twice per click.
        AddHandler but.Click, AddressOf butSub
    End Sub
    Public Sub Dis_But(ByRef item_space As Panel)
        item_space.Controls.Add(but)
    End Sub
    Public Sub Add(ByVal sub_item As Sub_item)
        sub_items.Add(sub_item)
    End Sub
    Sub New(ByRef node As Xml.XmlNode)
        Dim subs As Xml.XmlNodeList = node.SelectNodes("sub")

        For Each n As Xml.XmlNode In subs
            Dim sub_t As New Sub_item
            sub_t.name = xmlp.getAttr(n, "name")
            ' CInt throws if the attribute text is not numeric.
            sub_t.mark = CInt(xmlp.getAttr(n, "mark"))
            sub_t.comments = xmlp.getText(n)
            sub_t.ismarked = False

            sub_items.Add(sub_t)
        Next
        xnode = node
    End Sub
    Sub New()

    End Sub
    Sub Display()
        For i = 0 To sub_items.Count - 1
            xmlp.disp(sub_items(i).name + ", " + sub_items(i).mark.ToString() + ", " + sub_items(i).comments)
        Next
    End Sub
    ''' <summary>
    ''' When isClear is true, all ticks are removed and nothing is summed, so current_mark stays 0.
    ''' </summary>
    Public Function Get_Mark(ByRef isClear As Boolean) As Integer
        current_mark = 0
        For i = 0 To sub_items.Count - 1
            If Not isClear Then
                If sub_items(i).ismarked Then
                    current_mark += sub_items(i).mark
                End If
            Else
                sub_items(i).ismarked = False
            End If
        Next
        ' Keeps the total from going below zero. For example, with mark 5 and ticked sub-items of
        ' -3 and -4, the sum is -7, so current_mark becomes -5.
        If Me.mark + current_mark >= 0 Then
            Return current_mark
        End If
        current_mark = -mark
        Return current_mark
    End Function
    Public Function Get_Comm() As String
        Dim returnstr As String = ""
        Dim template As String = comm_style
        For i = 0 To sub_items.Count - 1
            returnstr += sub_items(i).Get_Comm()
        Next
        ' An item whose sub-items yield no text produces no comment at all.
        If returnstr <> "" Then

            template = template.Replace("[sub]", returnstr)
            template = template.Replace("[mark]", current_mark.ToString)
            template = template.Replace("[name]", name)
            template = template.Replace("[br]", vbCrLf)
            Return template
        Else
            Return ""
        End If

    End Function
    Public Function Check_Mark() As Integer
        Return mark
    End Function
End Class
