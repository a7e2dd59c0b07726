' Stand-in for the notice server that MarkWindow (get_info, href_info, push_info) and Welcome
' (GradeInfo_Check) reach at www.grade-notes.example and tasks.example, which is not on these
' machines. The program reaches it through the proxy named in http_proxy. It answers by the
' URL's path, whatever the host: a GET serves the file of that path from its folder (404 when
' there is none), and /cst.asp stores its txt value as the new cst.htm.
Imports System.IO
Imports System.Net
Imports System.Text

Public Module NoticeServer

    ''' <summary>
    ''' Arguments: the port (8790 when left out) and the folder to serve (www beside the exe).
    ''' </summary>
    Sub Main(args As String())
        Dim port As Integer = If(args.Length > 0, CInt(args(0)), 8790)
        Dim folder As String = If(args.Length > 1, args(1), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "www"))
        Start(port, folder)
        Console.WriteLine("Notice stand-in on port " & port & ", serving " & folder)
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

    ''' <summary>
    ''' Answers on the port from a background thread until the returned listener is stopped. The
    ''' prefix takes any host, as a proxy's requests name the server's host, not this one.
    ''' </summary>
    Public Function Start(port As Integer, folder As String) As HttpListener
        Dim listener As New HttpListener
        listener.Prefixes.Add("http://*:" & port & "/")
        listener.Start()
        Dim serving As New Threading.Thread(Sub() Serve(listener, folder))
        serving.IsBackground = True
        serving.Start()
        Return listener
    End Function

    Private Sub Serve(listener As HttpListener, folder As String)
        Do While listener.IsListening
            Try
                Answer(listener.GetContext(), folder)
            Catch ex As HttpListenerException
                Exit Do
            Catch ex As ObjectDisposedException
                Exit Do
            End Try
        Loop
    End Sub

    Private Sub Answer(context As HttpListenerContext, folder As String)
        Dim path_name As String = context.Request.Url.AbsolutePath
        Dim file_name As String = Path.Combine(folder, path_name.TrimStart("/"c))
        Dim body() As Byte
        If path_name = "/cst.asp" Then
            File.WriteAllText(Path.Combine(folder, "cst.htm"), context.Request.QueryString("txt"), New UTF8Encoding(False))
            body = Encoding.UTF8.GetBytes("OK")
        ElseIf File.Exists(file_name) Then
            body = File.ReadAllBytes(file_name)
        Else
            context.Response.StatusCode = 404
            body = Encoding.UTF8.GetBytes("Not found")
        End If
        context.Response.OutputStream.Write(body, 0, body.Length)
        context.Response.Close()
    End Sub
End Module
