' Stand-in for the time server that the trial check in clsMain asks (http://timecheck.example/).
' It listens on 127.0.0.1 at the port given as its argument and answers every HTTP GET, the
' absolute-URI form that a proxy receives included, with 200 and a Date header holding this
' machine's current time. Point http_proxy at it. It runs until stopped.
Public Module TimeServer

    Public Sub Main(ByVal args As String())

        Dim listener As New System.Net.Sockets.TcpListener(System.Net.IPAddress.Loopback, Integer.Parse(args(0)))
        listener.Start()
        Do
            Using client As System.Net.Sockets.TcpClient = listener.AcceptTcpClient()
                Dim stream As System.Net.Sockets.NetworkStream = client.GetStream()
                Dim reader As New System.IO.StreamReader(stream, System.Text.Encoding.ASCII)
                ' 要求ヘッダーを空行まで読み捨てる
                Do
                    Dim line As String = reader.ReadLine()
                    If String.IsNullOrEmpty(line) Then Exit Do
                Loop
                Dim response As String = "HTTP/1.1 200 OK" & vbCrLf & _
                    "Date: " & DateTime.UtcNow.ToString("r") & vbCrLf & _
                    "Content-Length: 0" & vbCrLf & _
                    "Connection: close" & vbCrLf & vbCrLf
                Dim bytes As Byte() = System.Text.Encoding.ASCII.GetBytes(response)
                stream.Write(bytes, 0, bytes.Length)
            End Using
        Loop

    End Sub

End Module
