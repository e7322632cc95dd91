' Keeps a per-code count of remaining offline runs in a hidden, encrypted file under the common
' application data folder, in a subfolder named after the company and product title. The file name
' is the telephone code from CActivacionTelefonica plus ".dll2", so each code and version pair has
' its own counter on a given disk. IniciarContador writes the starting value, Restar reads,
' decrements and rewrites it, and PonerACero marks it exhausted; -1 means exhausted, missing or
' unreadable. Every method logs exceptions and returns -1 or does nothing rather than throwing.
Imports System.IO

Public Class CContador
    ''' <summary>
    ''' Default for the two-argument IniciarContador: after it, 30 calls to Restar bring the count
    ''' to 0 and the 31st returns -1.
    ''' </summary>
    Private Const MAX_EJECUCIONES_OFFLINE As Integer = 30
    Private Const EXTENSION_FICTICIA As String = ".dll2"
    Private Shared pathFichero As String

    ''' <summary>
    ''' pathFichero is set once per process, before any shared member of the class runs.
    ''' </summary>
    Shared Sub New()
        pathFichero = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) _
               + Path.DirectorySeparatorChar _
               + My.Application.Info.CompanyName _
               + Path.DirectorySeparatorChar _
               + My.Application.Info.Title
    End Sub

    ''' <summary>
    ''' Creates the folder on demand, since File.Open in EscribirFichero needs it to exist.
    ''' </summary>
    Private Shared Function ObtenerRutaFichero(ByVal codigo As String, ByVal version As String) As String
        Try
            If Directory.Exists(pathFichero) = False Then
                Directory.CreateDirectory(pathFichero)
            End If

            Dim path As String = IO.Path.Combine(pathFichero, CActivacionTelefonica.CalcularCodigoTelefonico(codigo, version) + EXTENSION_FICTICIA)

            Return path
        Catch ex As System.Exception
            Call LogFile.CLogFile.addError(ex)
            Return ""
        End Try
    End Function

    Private Shared Sub EscribirFichero(ByVal codigo As String, ByVal version As String, ByVal contenido As String)
        Try
            Dim path As String = ObtenerRutaFichero(codigo, version)
            Dim contenidoEncriptado As String = CEncriptacion.Encrypt(contenido)
            Dim fileStream As FileStream = File.Open(path, FileMode.OpenOrCreate)
            Dim encoding As New System.Text.UTF8Encoding
            ' The file holds the UTF-8 bytes of the encrypted string, which ObtenerNumEjecuciones
            ' reads back with File.ReadAllText before decrypting.
            Dim ContenidoAEscribir As Byte() = encoding.GetBytes(contenidoEncriptado)
            fileStream.Write(ContenidoAEscribir, 0, ContenidoAEscribir.Length)
            fileStream.Close()
            Dim info As New IO.FileInfo(path)
            ' Assigning Hidden replaces all other attributes of the file.
            info.Attributes = FileAttributes.Hidden
        Catch ex As System.Exception
            Call LogFile.CLogFile.addError(ex)
        End Try

    End Sub

    'Devuelve el numero de ejecuciones que le quedan al producto
    Public Shared Function ObtenerNumEjecuciones(ByVal codigo As String, ByVal version As String) As Integer
        Try
            Dim path As String = ObtenerRutaFichero(codigo, version)
            Dim integerEjecuciones As Integer = -1
            ' A missing file, a failed decrypt or non-numeric text all give -1, the same value as
            ' an exhausted counter.
            If File.Exists(path) Then
                Dim contenidoEncriptado As String = File.ReadAllText(path)
                Dim ejecucionesAsString As String = CEncriptacion.Decrypt(contenidoEncriptado)
                Try
                    integerEjecuciones = CInt(ejecucionesAsString)
                Catch ex As System.Exception
                    Call LogFile.CLogFile.addError(ex)
                    integerEjecuciones = -1
                End Try
                Return integerEjecuciones
            End If

            Return -1
        Catch ex As System.Exception
            Call LogFile.CLogFile.addError(ex)
            Return -1
        End Try
    End Function

    Public Shared Function Restar(ByVal codigo As String, ByVal version As String) As Integer
        Try
            'Funcion que devuelve -1 si ha sobrepasado el limite de ejecuciones
            Dim numEjecuciones As Integer = ObtenerNumEjecuciones(codigo, version)

            ' A stored 1 becomes 0; a stored 0, a negative value or a missing file becomes -1. The
            ' result is always written back, so a missing file gets created holding -1.
            If numEjecuciones > 0 Then
                numEjecuciones -= 1
            Else
                numEjecuciones = -1
            End If

            EscribirFichero(codigo, version, numEjecuciones.ToString)

            Return numEjecuciones
        Catch ex As System.Exception
            Call LogFile.CLogFile.addError(ex)
            Return -1
        End Try

    End Function

    Public Shared Sub PonerACero(ByVal codigo As String, ByVal version As String)
        Try
            'Funcion que pone el contador de ejecuciones a -1
            Dim numEjecuciones As Integer = ObtenerNumEjecuciones(codigo, version)

            numEjecuciones = -1

            ' Writing -1 makes every later Restar call return -1 until IniciarContador writes a
            ' new count.
            EscribirFichero(codigo, version, numEjecuciones.ToString)
        Catch ex As System.Exception
            Call LogFile.CLogFile.addError(ex)
        End Try
    End Sub

    Public Shared Sub IniciarContador(ByVal codigo As String, ByVal version As String)
        Try
            EscribirFichero(codigo, version, MAX_EJECUCIONES_OFFLINE.ToString)
        Catch ex As Exception
            Call LogFile.CLogFile.addError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Lets the caller choose the starting count instead of MAX_EJECUCIONES_OFFLINE.
    ''' </summary>
    Public Shared Sub IniciarContador(ByVal codigo As String, ByVal version As String, ByVal ejecuciones As Integer)
        Try
            EscribirFichero(codigo, version, ejecuciones.ToString)
        Catch ex As System.Exception
            Call LogFile.CLogFile.addError(ex)
        End Try
    End Sub
End Class 'CContador
