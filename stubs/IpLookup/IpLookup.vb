' Stand-in for the address look-up service that basMyIP asks (http://ip-lookup.example/lookup.php?Tna=<number>),
' which cannot be had here. The program reaches it as its HTTP proxy (http_proxy=http://127.0.0.1:<port>), so it
' takes the absolute-URI requests a proxy gets. It answers from table.txt beside it, one "number address" a line:
' a known number gets the line "~>address", an unknown one a body without it; EUC-KR text with CRLF line breaks.
' Usage: IpLookup.exe [port]   (8931 if none)
Imports System.IO
Imports System.Net

Module IpLookup

    Sub Main(ByVal Args As String())
        Dim Table As New Dictionary(Of String, String)
        For Each Line As String In File.ReadAllLines(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "table.txt"))
            Dim Parts As String() = Line.Split({" "c, vbTab(0)}, StringSplitOptions.RemoveEmptyEntries)
            If Parts.Length = 2 Then Table(Parts(0)) = Parts(1)
        Next

        Dim Listener As New HttpListener
        Listener.Prefixes.Add("http://+:" & If(Args.Length > 0, Args(0), "8931") & "/")
        Listener.Start()
        Do
            Dim Context As HttpListenerContext = Listener.GetContext()
            Dim Number As String = "" & Context.Request.QueryString("Tna")
            Dim Body As String = "<HTML><BODY>" & vbCrLf
            If Table.ContainsKey(Number) Then
                Body &= "~>" & Table(Number) & vbCrLf
            Else
                Body &= "등록되지 않은 번호입니다" & vbCrLf
            End If
            Body &= "</BODY></HTML>" & vbCrLf
            Dim Bytes As Byte() = Text.Encoding.GetEncoding("euc-kr").GetBytes(Body)
            Context.Response.ContentType = "text/html; charset=euc-kr"
            Context.Response.ContentLength64 = Bytes.Length
            Context.Response.OutputStream.Write(Bytes, 0, Bytes.Length)
            Context.Response.Close()
        Loop
    End Sub

End Module
