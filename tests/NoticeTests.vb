Imports System.IO
Imports System.Net

''' <summary>Notices from the stand-in server in stubs/, reached through the proxy, as with http_proxy.</summary>
Public Class NoticeTests
    Implements IDisposable

    Private ReadOnly www As String
    Private ReadOnly server As HttpListener

    Public Sub New()
        www = Path.Combine(NewFolder(), "www")
        Directory.CreateDirectory(Path.Combine(www, "grade"))
        Dim free As New Sockets.TcpListener(IPAddress.Loopback, 0)
        free.Start()
        Dim port As Integer = CType(free.LocalEndpoint, IPEndPoint).Port
        free.Stop()
        server = NoticeServer.Start(port, www)
        WebRequest.DefaultWebProxy = New WebProxy("127.0.0.1", port)
        ' The default window is shared by the tests, so the status link is hidden first; its
        ' turning available later shows that a notice set it.
        Welcome.Mark.dinfo.Visible = False
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        server.Close()
    End Sub

    Private Function Serve(cst As String, href As String) As MarkWindow
        File.WriteAllText(Path.Combine(www, "cst.htm"), cst)
        File.WriteAllText(Path.Combine(www, "href.htm"), href)
        Dim mark As MarkWindow = OpenTask()
        ' Opening a task fetches the notices by itself; WaitFor pumps messages until the served
        ' text shows in lime.
        Assert.True(WaitFor(Function() mark.Msg.Text = cst AndAlso mark.Msg.ForeColor = Color.Lime))
        Return mark
    End Function

    <Fact>
    Public Sub ServedNoticeFillsThePostBoxAndTheStatusLink()
        Dim mark As MarkWindow = Serve("Exam on Friday.", "Read this,http://www.grade-notes.example/read.htm")
        Assert.True(WaitFor(Function() mark.dinfo.Available))
        Assert.Equal("Read this", mark.dinfo.Text)
    End Sub

    <Fact>
    Public Sub VersionedNoticeShowsOnlyForAnotherVersion()
        Dim mark As MarkWindow = Serve("Hello.", "3.2,Same version,http://www.grade-notes.example/")
        ' Nothing is awaited here; the second of pumping gives a late answer time to show the
        ' link.
        WaitFor(Function() False, 1)
        Assert.False(mark.dinfo.Available)
        File.WriteAllText(Path.Combine(www, "href.htm"), "3.1,Update to 3.3,http://www.grade-notes.example/")
        Handler(mark, "getMsg_Click")
        Assert.True(WaitFor(Function() mark.dinfo.Available))
        Assert.Equal("Update to 3.3", mark.dinfo.Text)
    End Sub

    <Fact>
    Public Sub WithoutTheServerThePostBoxSaysNoInternet()
        ' With the listener closed the proxy cannot be reached, and the post box turns orange.
        server.Close()
        Dim mark As MarkWindow = OpenTask()
        Assert.True(WaitFor(Function() mark.Msg.ForeColor = Color.Orange))
        Assert.Equal("No Internet", mark.Msg.Text)
    End Sub

    <Fact>
    Public Sub PushedTextBecomesTheNextNotice()
        Dim mark As MarkWindow = Serve("Old notice.", "Read this,http://www.grade-notes.example/")
        ' The plus sign, equals sign and comma come back unchanged only if they are encoded in the
        ' query string sent to /cst.asp.
        mark.Msg.Text = "1 + 1 = 2, see you"
        Handler(mark, "pushMsg_Click")
        Assert.True(WaitFor(Function() File.ReadAllText(Path.Combine(www, "cst.htm")) = "1 + 1 = 2, see you"))
        mark.Msg.Text = ""
        Handler(mark, "getMsg_Click")
        Assert.True(WaitFor(Function() mark.Msg.Text = "1 + 1 = 2, see you"))
    End Sub

    <Fact>
    Public Sub HiddenButtonSavesTheServedTaskList()
        File.WriteAllText(Path.Combine(www, "grade", "grade_task.asp"), "<tasklist><item name=""Lab"" /></tasklist>")
        Handler(Welcome, "Button1_Click_1")
        ' The hidden button fetches grade/grade_task.asp and saves the answer as c.ta in the
        ' working folder.
        Assert.True(WaitFor(Function() File.Exists("c.ta")))
        Dim saved As New Xml.XmlDocument
        saved.Load("c.ta")
        Assert.Equal("Lab", saved.SelectSingleNode("tasklist/item/@name").Value)
    End Sub
End Class
