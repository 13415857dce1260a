' Stand-in for the program's web servers (weburl's icons and pages, the update server), which
' can't be had here: a plain static file server on this machine. The host names in the code are
' pointed at 127.0.0.1 in /etc/hosts (see the README); this serves the files under its root
' folder (www/ beside this file by default) for any host name.
Imports System.IO
Imports System.Net

Public Module WebServer

    ''' <summary>
    ''' WebServer.exe [root folder] [prefix]: serves until the process ends.
    ''' </summary>
    Public Sub Main(ByVal args As String())
        Dim root As String = If(args.Length > 0, args(0), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "www"))
        Dim prefix As String = If(args.Length > 1, args(1), "http://+:80/")
        Start(root, prefix).Join()
    End Sub

    ''' <summary>
    ''' Starts serving root at prefix on a background thread and returns that thread.
    ''' </summary>
    Public Function Start(ByVal root As String, ByVal prefix As String) As Threading.Thread
        Dim listener As New HttpListener
        listener.Prefixes.Add(prefix)
        listener.Start()
        Dim worker As New Threading.Thread(Sub() Serve(listener, Path.GetFullPath(root))) With {.IsBackground = True}
        worker.Start()
        Return worker
    End Function

    Private Sub Serve(ByVal listener As HttpListener, ByVal root As String)
        Do
            Dim context As HttpListenerContext = listener.GetContext()
            Try
                Dim file As String = Path.GetFullPath(Path.Combine(root, Uri.UnescapeDataString(context.Request.Url.AbsolutePath).TrimStart("/"c)))
                If file.StartsWith(root) AndAlso IO.File.Exists(file) Then
                    Dim data As Byte() = IO.File.ReadAllBytes(file)
                    context.Response.ContentLength64 = data.Length
                    context.Response.OutputStream.Write(data, 0, data.Length)
                Else
                    context.Response.StatusCode = 404
                End If
            Catch ex As Exception
                context.Response.StatusCode = 500
            Finally
                context.Response.Close()
            End Try
        Loop
    End Sub

End Module
