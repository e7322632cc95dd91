' Stand-in for the mail server of the report window (Octopus.exe, Help > Send report): a small SMTP
' receiver on 127.0.0.1 that takes every message and writes it, as sent (headers, body and
' attachments), to a .eml file in a folder.
' Usage: mono MailServer.exe [port] [folder]   (default 2525 and ./mail; port 0 picks a free port)
' It prints "listening on 127.0.0.1:<port>" once it accepts connections.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Module Main

    Private m_Carpeta As String
    Private m_Contador As Integer

    Public Sub Main(ByVal args() As String)
        Dim puerto As Integer = If(args.Length > 0, CInt(args(0)), 2525)
        m_Carpeta = Path.GetFullPath(If(args.Length > 1, args(1), "mail"))
        Directory.CreateDirectory(m_Carpeta)
        Dim oyente As New TcpListener(IPAddress.Loopback, puerto)
        oyente.Start()
        Console.WriteLine("Mail server stand-in listening on 127.0.0.1:" & CType(oyente.LocalEndpoint, IPEndPoint).Port & ", writing to " & m_Carpeta)
        Do
            Dim cliente As TcpClient = oyente.AcceptTcpClient()
            Dim hilo As New Thread(Sub() Atender(cliente))
            hilo.IsBackground = True
            hilo.Start()
        Loop
    End Sub

    ''' <summary>One SMTP session: HELO/EHLO, MAIL, RCPT, DATA (ends with a lone "."), RSET, NOOP, QUIT.</summary>
    Private Sub Atender(ByVal cliente As TcpClient)
        Try
            Using cliente
                Dim flujo As NetworkStream = cliente.GetStream()
                Dim lector As New StreamReader(flujo, Encoding.ASCII)
                Dim escritor As New StreamWriter(flujo, Encoding.ASCII) With {.NewLine = vbCrLf, .AutoFlush = True}
                Dim de As String = Nothing
                Dim para As New List(Of String)
                escritor.WriteLine("220 localhost SMTP stand-in ready")
                Do
                    Dim linea As String = lector.ReadLine()
                    If linea Is Nothing Then Exit Do
                    Dim orden As String = linea.ToUpperInvariant()
                    If orden.StartsWith("EHLO") Then
                        escritor.WriteLine("250-localhost")
                        escritor.WriteLine("250 8BITMIME")
                    ElseIf orden.StartsWith("HELO") Then
                        escritor.WriteLine("250 localhost")
                    ElseIf orden.StartsWith("MAIL FROM:") Then
                        de = linea.Substring(10).Trim()
                        para.Clear()
                        escritor.WriteLine("250 OK")
                    ElseIf orden.StartsWith("RCPT TO:") Then
                        If de Is Nothing Then
                            escritor.WriteLine("503 MAIL first")
                        Else
                            para.Add(linea.Substring(8).Trim())
                            escritor.WriteLine("250 OK")
                        End If
                    ElseIf orden = "DATA" Then
                        If para.Count = 0 Then
                            escritor.WriteLine("503 RCPT first")
                            Continue Do
                        End If
                        escritor.WriteLine("354 End data with <CR><LF>.<CR><LF>")
                        Dim mensaje As New StringBuilder
                        Do
                            Dim l As String = lector.ReadLine()
                            If l Is Nothing OrElse l = "." Then Exit Do
                            If l.StartsWith("..") Then l = l.Substring(1)
                            mensaje.Append(l).Append(vbCrLf)
                        Loop
                        Guardar(de, para, mensaje.ToString())
                        de = Nothing
                        para.Clear()
                        escritor.WriteLine("250 OK queued")
                    ElseIf orden = "RSET" Then
                        de = Nothing
                        para.Clear()
                        escritor.WriteLine("250 OK")
                    ElseIf orden = "NOOP" Then
                        escritor.WriteLine("250 OK")
                    ElseIf orden = "QUIT" Then
                        escritor.WriteLine("221 Bye")
                        Exit Do
                    Else
                        escritor.WriteLine("502 Command not implemented")
                    End If
                Loop
            End Using
        Catch ex As Exception
            Console.Error.WriteLine("Mail server stand-in: " & ex.Message)
        End Try
    End Sub

    Private Sub Guardar(ByVal de As String, ByVal para As List(Of String), ByVal mensaje As String)
        Dim numero As Integer = Interlocked.Increment(m_Contador)
        Dim nombre As String = Path.Combine(m_Carpeta, DateTime.Now.ToString("yyyyMMdd-HHmmss") & "-" & numero & ".eml")
        File.WriteAllText(nombre, "X-Envelope-From: " & de & vbCrLf & "X-Envelope-To: " & String.Join(", ", para) & vbCrLf & mensaje, Encoding.ASCII)
        Console.WriteLine("Mail received: " & nombre)
    End Sub

End Module
