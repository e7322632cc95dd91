' Stand-in for the licence server (the *.example licence addresses and the maintenance-contract
' query of CDatosLicencia). A small HTTP server on the loopback address that the programs reach as
' their proxy (http_proxy, or the program's own proxy setting); no address in the code changes.
' It refuses every licence request, in the reply format that each caller parses.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Public Class CServidorLicencias
    Private ReadOnly m_Escucha As TcpListener
    Private ReadOnly m_Peticiones As New List(Of String)

    Public Sub New(ByVal puerto As Integer)
        m_Escucha = New TcpListener(IPAddress.Loopback, puerto)
    End Sub

    ''' <summary>Si escribe cada petición y su respuesta en la consola.</summary>
    Public Property Eco() As Boolean

    Public ReadOnly Property Puerto() As Integer
        Get
            Return CType(m_Escucha.LocalEndpoint, IPEndPoint).Port
        End Get
    End Property

    ''' <summary>Las direcciones pedidas hasta ahora, en orden.</summary>
    Public Function Peticiones() As String()
        SyncLock m_Peticiones
            Return m_Peticiones.ToArray()
        End SyncLock
    End Function

    Public Sub Iniciar()
        m_Escucha.Start()
        Dim hilo As New Thread(AddressOf Escuchar)
        hilo.IsBackground = True
        hilo.Start()
    End Sub

    Public Sub Detener()
        m_Escucha.Stop()
    End Sub

    ''' <summary>
    ''' La negativa para una petición, en el formato de quien la hace; Nothing si no es del servidor de licencias.
    ''' </summary>
    Public Shared Function Respuesta(ByVal destino As String) As String
        Dim ruta As String = destino.Split("?"c)(0)
        If ruta.Contains("://") Then ruta = ruta.Substring(ruta.IndexOf("/"c, ruta.IndexOf("://") + 3) + 1)
        Dim partes() As String = Uri.UnescapeDataString(ruta).Split("/"c)
        Select Case partes(partes.Length - 1).ToLowerInvariant()
            Case "index3.php", "borrarlicencia.php", "enviarmail.php"
                Return "[0,0]" 'error 0: el código no existe
            Case "datoslicencia2.php", "datoslicencia.php", "retornafechaactualparche.php"
                Return "[0]" 'no hay datos de licencia
            Case "fechalimitepruebas.php"
                Return "[1]" 'código de prueba no válido
            Case "numeroejecucionesprueba.php"
                Return "[1]" & vbCrLf & "0" 'no quedan ejecuciones de prueba
            Case "quedandiasprueba.php", "fechasaas.php"
                Return "NO"
            Case "retornafechasaas.php"
                Return "-1"
            Case ""
                If partes.Length > 1 AndAlso partes(partes.Length - 2).EndsWith("ContratoMantenimiento") Then Return "NO"
        End Select
        Return Nothing
    End Function

    Private Sub Escuchar()
        Try
            Do
                Dim cliente As TcpClient = m_Escucha.AcceptTcpClient()
                ThreadPool.QueueUserWorkItem(AddressOf Atender, cliente)
            Loop
        Catch ex As SocketException
        Catch ex As ObjectDisposedException
        End Try
    End Sub

    Private Sub Atender(ByVal estado As Object)
        Using cliente As TcpClient = CType(estado, TcpClient)
            Try
                cliente.ReceiveTimeout = 10000
                Dim flujo As NetworkStream = cliente.GetStream()
                Dim lector As New StreamReader(flujo, Encoding.ASCII)
                Dim linea As String = lector.ReadLine()
                If String.IsNullOrEmpty(linea) Then Return
                Do
                    Dim cabecera As String = lector.ReadLine()
                    If String.IsNullOrEmpty(cabecera) Then Exit Do
                Loop
                Dim partes() As String = linea.Split(" "c)
                Dim destino As String = If(partes.Length > 1, partes(1), "/")
                Dim cuerpo As String = Nothing
                If partes(0) <> "CONNECT" Then cuerpo = Respuesta(destino)
                SyncLock m_Peticiones
                    m_Peticiones.Add(destino)
                End SyncLock
                If Eco Then Console.WriteLine(partes(0) & " " & destino & " -> " & If(cuerpo, "404").Replace(vbCrLf, "|"))
                Dim datos() As Byte = Encoding.UTF8.GetBytes(If(cuerpo, ""))
                Dim texto As String = "HTTP/1.1 " & If(cuerpo Is Nothing, "404 Not Found", "200 OK") & vbCrLf & _
                    "Content-Type: text/plain; charset=utf-8" & vbCrLf & "Content-Length: " & datos.Length & vbCrLf & _
                    "Connection: close" & vbCrLf & vbCrLf
                Dim cabeceras() As Byte = Encoding.ASCII.GetBytes(texto)
                flujo.Write(cabeceras, 0, cabeceras.Length)
                flujo.Write(datos, 0, datos.Length)
                flujo.Flush()
            Catch ex As IOException
            Catch ex As SocketException
            End Try
        End Using
    End Sub
End Class
