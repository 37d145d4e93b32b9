' Stands in for the FIRMS download site (the zips of hotspot shapefiles): serves the files of a folder over HTTP on
' this machine, so the FIRMS source's DayLink/WeekLink point at http://127.0.0.1:<port>/<path inside the folder>.
' Run: mono FirmsServer.exe <folder> [port, 8000]; tests create the class in-process.
Imports System.Net

Public Class FirmsServer
    Implements IDisposable
    Private ReadOnly listener As New HttpListener, root As String

    Public Sub New(folder As String, port As Integer)
        root = IO.Path.GetFullPath(folder)
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
        listener.Start()
        listener.BeginGetContext(AddressOf Serve, Nothing)
    End Sub

    Private Sub Serve(ar As IAsyncResult)
        Dim c As HttpListenerContext
        Try
            c = listener.EndGetContext(ar)
            listener.BeginGetContext(AddressOf Serve, Nothing)
        Catch ' closed
            Return
        End Try
        Dim f = IO.Path.GetFullPath(IO.Path.Combine(root, Uri.UnescapeDataString(c.Request.Url.AbsolutePath).TrimStart("/"c)))
        If f.StartsWith(root) AndAlso IO.File.Exists(f) Then
            Dim b = IO.File.ReadAllBytes(f)
            c.Response.ContentType = "application/zip"
            c.Response.ContentLength64 = b.Length
            c.Response.OutputStream.Write(b, 0, b.Length)
        Else
            c.Response.StatusCode = 404
        End If
        c.Response.Close()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        listener.Close()
    End Sub

    Public Shared Sub Main(args As String())
        Dim port = If(args.Length > 1, CInt(args(1)), 8000)
        Using New FirmsServer(args(0), port)
            Console.WriteLine("http://127.0.0.1:" & port & "/ serves " & IO.Path.GetFullPath(args(0)) & " (Ctrl+C stops)")
            Threading.Thread.Sleep(Threading.Timeout.Infinite)
        End Using
    End Sub
End Class
