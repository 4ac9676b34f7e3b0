' Stand-in for the update server that the program's InternetUpdate (Mod_StartUp.vb) and
' frm_NewVersion download from: http://www.update-server.example/maj/Update_A3C_<edition>.txt and
' http://www.update-server.example/maj/DataBases/AM_HRProfiles.bdb, AM_HRSteels.bdb.
' A static HTTP server (System.Net.HttpListener) serving the folder www/ on port 80 of 127.0.0.1.
' At start the two databases are copied from the program's data folder (src/Data) into
' www/maj/DataBases, so git holds no second copy of them, with the versions that
' www/maj/Update_A3C_PriroNor.txt announces (newer than the shipped ones) written in their headers.
'
' The program's address is not changed: point its host name at this machine in /etc/hosts
' (as root), one line:
'     127.0.0.1   www.update-server.example
' then, from stubs/UpdateServer (port 80 needs root):
'     dotnet build && mono bin/Debug/net48/UpdateServer.exe [www folder] [data folder]
' Remove the /etc/hosts line afterwards; without it the program's start goes on as without network.
Imports System.IO
Imports System.Net

Module UpdateServer

    Private Const HOSTNAME As String = "www.update-server.example"
    Private DataBases() As String = {"AM_HRProfiles.bdb", "AM_HRSteels.bdb"}

    Function Main(ByVal args() As String) As Integer
        Dim Here As String = AppDomain.CurrentDomain.BaseDirectory
        Dim Root As String = Path.GetFullPath(If(args.Length > 0, args(0), Path.Combine(Here, "..", "..", "..", "www")))
        Dim Data As String = Path.GetFullPath(If(args.Length > 1, args(1), Path.Combine(Here, "..", "..", "..", "..", "..", "src", "Data")))

        ' Copies of the databases, made at each start, carrying in their header (7 characters
        ' "Year_Indice") the version that the update file announces (BASEPRO, BASESTE)
        Dim DirDataBases As String = Path.Combine(Root, "maj", "DataBases")
        Directory.CreateDirectory(DirDataBases)
        Dim Announced As New Dictionary(Of String, String)
        For Each Line As String In File.ReadAllLines(Path.Combine(Root, "maj", "Update_A3C_PriroNor.txt"))
            If Line.Contains("=") Then Announced(Line.Split("="c)(0).Trim) = Line.Split("="c)(1).Trim
        Next
        For i As Integer = 0 To DataBases.Length - 1
            Dim Name As String = DataBases(i)
            If File.Exists(Path.Combine(Data, Name)) Then
                Dim Bytes() As Byte = File.ReadAllBytes(Path.Combine(Data, Name))
                Text.Encoding.ASCII.GetBytes(Announced({"BASEPRO", "BASESTE"}(i)).PadRight(7), 0, 7, Bytes, 0)
                File.WriteAllBytes(Path.Combine(DirDataBases, Name), Bytes)
            Else
                Console.WriteLine("Not found: " & Path.Combine(Data, Name))
            End If
        Next

        ' The host name must lead to this machine (/etc/hosts), else the program would not reach us
        Dim lLocal As Boolean = False
        Try
            For Each Adr As IPAddress In Dns.GetHostAddresses(HOSTNAME)
                If IPAddress.IsLoopback(Adr) Then lLocal = True
            Next
        Catch ex As Exception
        End Try
        If Not lLocal Then
            Console.WriteLine(HOSTNAME & " does not lead to 127.0.0.1: add the line '127.0.0.1   " & HOSTNAME & "' to /etc/hosts")
            Return 1
        End If

        Dim Listener As New HttpListener
        Listener.Prefixes.Add("http://127.0.0.1:80/")
        Listener.Prefixes.Add("http://" & HOSTNAME & ":80/")
        Listener.Start()
        Console.WriteLine("Serving " & Root & " on http://" & HOSTNAME & "/ (127.0.0.1:80); Ctrl+C stops")

        Do
            Dim Context As HttpListenerContext = Listener.GetContext()
            Try
                Serve(Context, Root)
            Catch ex As Exception
                Console.WriteLine(ex.Message)
            Finally
                Context.Response.Close()
            End Try
        Loop
    End Function

    Private Sub Serve(ByVal Context As HttpListenerContext, ByVal Root As String)
        Dim Response As HttpListenerResponse = Context.Response
        Dim UrlPath As String = Uri.UnescapeDataString(Context.Request.Url.AbsolutePath).TrimStart("/"c)
        Dim Target As String = Path.GetFullPath(Path.Combine(Root, UrlPath.Replace("/"c, Path.DirectorySeparatorChar)))

        Dim Body() As Byte = Nothing
        If Not Target.StartsWith(Root) Then
            Response.StatusCode = 403
        ElseIf File.Exists(Target) Then
            Body = File.ReadAllBytes(Target)
            Response.ContentType = If(Target.EndsWith(".txt", StringComparison.OrdinalIgnoreCase), "text/plain", "application/octet-stream")
        ElseIf Directory.Exists(Target) Then
            ' A folder: list of its files
            Dim Html As New Text.StringBuilder("<html><body><ul>")
            For Each Entry As String In Directory.GetFileSystemEntries(Target)
                Dim Name As String = Path.GetFileName(Entry)
                Html.Append("<li><a href=""" & Name & If(Directory.Exists(Entry), "/", "") & """>" & Name & "</a></li>")
            Next
            Html.Append("</ul></body></html>")
            Body = Text.Encoding.UTF8.GetBytes(Html.ToString)
            Response.ContentType = "text/html"
        Else
            Response.StatusCode = 404
        End If

        Console.WriteLine(Context.Request.HttpMethod & " " & Context.Request.Url.AbsolutePath & " " & Response.StatusCode)
        If Body IsNot Nothing Then
            Response.ContentLength64 = Body.Length
            If Context.Request.HttpMethod <> "HEAD" Then Response.OutputStream.Write(Body, 0, Body.Length)
        End If
    End Sub

End Module
