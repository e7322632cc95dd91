' Manages a product's licence: it reads the activation code, telephone code, administration code
' and the disk and volume serials stored under a per-application registry key, and compares them
' with the serials of the current disk. The first constructor loads everything from the registry
' and decides once, through EsClaveValida, whether the licence is valid. The second constructor
' builds an instance around a code supplied by the caller. registrarNuevoCodigo derives the
' dependent codes from a new activation code and writes all values back.
' TieneContratoMantenimiento asks a remote service about the maintenance contract. Registry values
' are read into the m_...Reg fields, while m_diskSerial and m_volSerial hold the live serials.
Imports System.Net
Imports Utilidades
Imports LogFile
Imports DiscoDuro
Imports System.IO

''' <summary>
''' Datos para la activación
''' </summary>
Public Class CDatosLicencia
    'Rutas del registro de windows
    Private Const RUTA_REGISTRO As String = "HKEY_LOCAL_MACHINE\Software\SyreRa\"
    ''' <summary>
    ''' On a 64-bit system every read and write goes explicitly under the Wow6432Node branch, which
    ''' is the 32-bit registry view. The application name is appended to either path, so each
    ''' product gets its own key.
    ''' </summary>
    Private Const RUTA_REGISTRO_64 As String = "HKEY_LOCAL_MACHINE\Software\Wow6432Node\SyreRa\"
    Private Const CODIGO_REG As String = "CodigoActivacion"
    Private Const CODIGO_TELEFONICO_REG As String = "CodigoTelefonico"
    Private Const CODIGO_ADMINISTRACION_REG As String = "CodigoAdministracion"
    Private Const DISK_SERIAL_REG As String = "DiskSerial"
    Private Const VOLUMEN_SERIAL_REG As String = "VolumenSerial"
    Private Const DISK_SERIAL = "diskSerial"
    Private Const VOL_SERIAL = "volSerial"
    'Ruta de petición por la aplicación
    Private Const URL_PETICION_APLICACION As String = "http://syrera.be/OctopusContratoMantenimiento/"
    ''' <summary>
    ''' Helper executable looked for in the application's own folder; EsClaveValida runs it when the
    ''' stored disk serial differs from the current one.
    ''' </summary>
    Private Const COMPROBAR_SERIAL As String = "SerialChecker.exe"
    ''' <summary>
    ''' The live serials come from CDiscoDuro at construction and are never refreshed afterwards.
    ''' </summary>
    Private m_diskSerial As String
    Private m_volSerial As String
    Private m_Version As String
    Private m_CodigoTelefonico As String
    ''' <summary>
    ''' The fields ending in Reg hold values read from the registry, or supplied to the second
    ''' constructor; they are what the live values are checked against.
    ''' </summary>
    Private m_CodigoActivacionReg As String
    Private m_diskSerialReg As String
    Private m_volSerialReg As String
    Private m_CodigoTelefonicoReg As String
    Private m_CodigoAdministracionReg As String
    Private m_Proxy As CProxy
    Private m_NombreAplicacion As String
    ''' <summary>
    ''' Computed once in the first constructor; later calls to registrarNuevoCodigo do not recompute
    ''' it.
    ''' </summary>
    Private m_TieneLicencia As Boolean

    ''' <summary>
    ''' Contructor
    ''' </summary>
    Public Sub New(ByVal nombreAplicacion As String, Optional ByVal proxy As CProxy = Nothing)
        ' The parts are concatenated with no separators, so version 3.2.15 gives "3215". The
        ' validation loops use only its first character.
        m_Version = My.Application.Info.Version.Major & My.Application.Info.Version.Minor & My.Application.Info.Version.Build
        m_NombreAplicacion = nombreAplicacion
        ' m_NombreAplicacion must be assigned before these reads, because each registry path is
        ' built from it.
        m_CodigoActivacionReg = ObtenerCodigoReg()
        m_CodigoTelefonicoReg = ObtenerCodigoTelefonicoReg()
        m_CodigoAdministracionReg = ObtenerCodigoAdministracionReg()
        m_diskSerialReg = ObtenerDiskSerialReg()
        m_volSerialReg = ObtenerVolSerialReg()
        m_CodigoTelefonico = ""
        ' The live serials and m_Version must be set before EsClaveValida runs, since it compares
        ' against them.
        m_diskSerial = CDiscoDuro.Serial
        m_volSerial = CDiscoDuro.VolSerial
        m_Proxy = proxy
        m_TieneLicencia = EsClaveValida()
    End Sub

    ''' <summary>
    ''' Constructor
    ''' </summary>
    Public Sub New(ByVal nombreAplicacion As String, ByVal codigo As String, Optional ByVal proxy As CProxy = Nothing)
        ' m_TieneLicencia is not computed in this constructor, so TieneLicencia and
        ' TieneLicenciaOffline keep the default False.
        m_Version = My.Application.Info.Version.Major & My.Application.Info.Version.Minor & My.Application.Info.Version.Build
        'Obtenemos los datos de la licencia previa
        Try
            m_NombreAplicacion = nombreAplicacion
            ' The supplied code stands in for the registry value. The stored serials are blanked,
            ' so a later EsClaveValida call would stop at its stored-disk-serial check and return
            ' False.
            m_CodigoActivacionReg = codigo
            m_diskSerialReg = ""
            m_volSerialReg = ""
            m_diskSerial = CDiscoDuro.Serial
            m_volSerial = CDiscoDuro.VolSerial
            m_CodigoTelefonicoReg = CalcularCodigoActivacionTelefonica()
            m_CodigoAdministracionReg = ObtenerCodigoAdministracionReg()
            m_CodigoTelefonico = ""
            m_Proxy = proxy
        Catch ex As Exception
            'La clave no es válida
        End Try
    End Sub

    Public ReadOnly Property CodigoActivacionReg() As String
        Get
            Return m_CodigoActivacionReg
        End Get
    End Property

    ''' <summary>
    ''' A case-sensitive check for an upper-case "X" prefix. It has no Try block, so a code of
    ''' Nothing makes it throw.
    ''' </summary>
    Public ReadOnly Property TieneLicenciaAbrirDragon() As Boolean
        Get
            Return m_CodigoActivacionReg.StartsWith("X")
        End Get
    End Property

    Public Property Proxy() As CProxy
        Get
            Return m_Proxy
        End Get
        Set(ByVal Value As CProxy)
            m_Proxy = Value
        End Set
    End Property

    Public ReadOnly Property NombreAplicacion() As String
        Get
            Return m_NombreAplicacion
        End Get
    End Property

    Public ReadOnly Property DiskSerial() As String
        Get
            Return m_diskSerial
        End Get
    End Property

    Public ReadOnly Property TieneLicencia() As Boolean
        Get
            Return m_TieneLicencia
        End Get
    End Property

    ''' <summary>
    ''' Cambia el codigo de activación existente por uno nuevo introducido por parámetro
    ''' </summary>
    Public Sub registrarNuevoCodigo(ByVal nuevoCodigo As String)
        ' The new code must be stored first, because both Calcular methods read
        ' m_CodigoActivacionReg.
        m_CodigoActivacionReg = nuevoCodigo
        m_CodigoTelefonico = CalcularCodigoActivacionTelefonica()
        m_CodigoAdministracionReg = CalcularCodigoAdministracion()
        'Guardamos los datos en el registro
        MeterCodigoRegistro()
        ' Writes the freshly computed telephone code. m_CodigoTelefonicoReg, which the validation
        ' uses, is left unchanged in memory.
        MeterCodigoTelefonicoRegistro()
        ' The administration code is persisted only for codes starting with "A" or "a". Every
        ' other value is written unconditionally.
        If esLicenciaAdministracion() Then
            MeterCodigoAdministracionRegistro()
        End If
        MeterDiskSerialRegistro()
        MeterVolumenSerialRegistro()
    End Sub

    ''' <summary>
    ''' Indica si el código de activación corresponde a una licencia de administración
    ''' </summary>
    Public Function esLicenciaAdministracion() As Boolean
        Try
            ' Indexing an empty string throws; the exception is passed to addError and the result
            ' is False.
            If Char.ToUpper(m_CodigoActivacionReg(0)) = "A" Then
                Return True
            End If
            Return False
        Catch ex As Exception
            addError(ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Tiene licnecia de administración?
    ''' </summary>
    Public Function TieneLicenciaAdministracion() As Boolean
        Try
            ' The operator is And, not AndAlso, so EsLicenciaAdministracionValida and its registry
            ' reads run even when m_TieneLicencia is False.
            If (m_TieneLicencia And EsLicenciaAdministracionValida()) Then
                Return True
            End If
            Return False
        Catch ex As Exception
            addError(ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Tiene contrato de mantenimiento
    ''' </summary>
    Public Function TieneContratoMantenimiento() As Boolean
        Dim peticion As HttpWebRequest
        Dim respuesta As HttpWebResponse
        Dim dataStream As StreamReader
        Dim mantenimiento As String = ""
        Dim tieneContratoMant As Boolean = False
        Try
            'Montamos la petición
            peticion = HttpWebRequest.Create(URL_PETICION_APLICACION & "?cod_Prod=" & m_CodigoActivacionReg)
            If (Not m_Proxy Is Nothing) Then
                ' ObtenerProxy returns the request to use, so its result replaces the original
                ' request.
                peticion = m_Proxy.ObtenerProxy(peticion)
            End If
            'Obtenemos la respuesta
            Try
                respuesta = peticion.GetResponse()
                dataStream = New StreamReader(respuesta.GetResponseStream(), System.Text.Encoding.UTF8)
            Catch ex As Exception
                ' A network or HTTP failure becomes a plain Exception carrying the same message.
                ' It lands in the outer Catch, which logs it and throws it again.
                Throw New Exception(ex.Message)
            End Try

            ' Only the first line of the response body is read; the accepted answers are exactly
            ' "SI" and "NO".
            mantenimiento = dataStream.ReadLine()

            If mantenimiento = "NO" Then
                Return False
            ElseIf mantenimiento = "SI" Then
                Return True
            Else
                ' Any other answer, including Nothing for an empty body, is treated as an error.
                ' The caller therefore gets an exception, never False, when the server cannot be
                ' understood.
                Throw New Exception("")
            End If
        Catch ex As Exception
            addError(ex)
            'Ha habido algún error al tratar de hablar con el servidor
            Throw New Exception(ex.Message)
        End Try
    End Function

    Public Function CalcularCodigoActivacionTelefonica() As String
        Try
            ' The helper is built from the full concatenated version string, unlike the validation
            ' loops, which pass a single digit. Any failure is logged and yields "".
            Dim activacion As New CActivacionTelefonica(m_CodigoActivacionReg, m_Version, m_diskSerial)
            Return activacion.CalcularCodigoTelefonico()
        Catch ex As Exception
            addError(ex)
            Return ""
        End Try
    End Function

    Public Function CalcularCodigoAdministracion() As String
        Try
            ' Uses the same inputs as the telephone calculation, but asks the helper for the
            ' administration code.
            Dim activacion As New CActivacionTelefonica(m_CodigoActivacionReg, m_Version, m_diskSerial)
            Return activacion.CalcularCodigoAdministracion()
        Catch ex As Exception
            addError(ex)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Mete el codigo de activación en el registro
    ''' </summary>
    Public Sub MeterCodigoRegistro()
        'Guardamos los datos en el registro
        Try
            ' Registry.SetValue creates the key if it is missing. Errors, such as lacking rights
            ' on HKEY_LOCAL_MACHINE, are logged and swallowed, so callers get no signal that the
            ' write failed.
            If CUtilidades.sistemaOperativo64Bits Then
                My.Computer.Registry.SetValue(RUTA_REGISTRO_64 & m_NombreAplicacion, CODIGO_REG, m_CodigoActivacionReg)
            Else
                My.Computer.Registry.SetValue(RUTA_REGISTRO & m_NombreAplicacion, CODIGO_REG, m_CodigoActivacionReg)
            End If
        Catch ex As Exception
            addError(ex)
        End Try
    End Sub

    Public Shared Function SacarCodigoRegistro(ByVal NombreAplicacion As String) As String
        Dim aux As String = ""
        Try
            If CUtilidades.sistemaOperativo64Bits Then
                ' Shared, so it can be called without an instance. Registry.GetValue returns
                ' Nothing when the key is missing; ToString then throws, the exception is logged,
                ' and "" is returned.
                aux = My.Computer.Registry.GetValue(RUTA_REGISTRO_64 & NombreAplicacion, CODIGO_REG, "").ToString
            Else
                aux = My.Computer.Registry.GetValue(RUTA_REGISTRO & NombreAplicacion, CODIGO_REG, "").ToString
            End If
        Catch ex As Exception
            addError(ex)
        End Try
        Return aux
    End Function

    ''' <summary>
    ''' Mete el codigo telefonico en el registro
    ''' </summary>
    Public Sub MeterCodigoTelefonicoRegistro()
        'Guardamos los datos en el registro
        Try
            If CUtilidades.sistemaOperativo64Bits Then
                My.Computer.Registry.SetValue(RUTA_REGISTRO_64 & m_NombreAplicacion, CODIGO_TELEFONICO_REG, m_CodigoTelefonico)
            Else
                My.Computer.Registry.SetValue(RUTA_REGISTRO & m_NombreAplicacion, CODIGO_TELEFONICO_REG, m_CodigoTelefonico)
            End If
        Catch ex As Exception
            addError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Mete el codigo de administración en el registro
    ''' </summary>
    Public Sub MeterCodigoAdministracionRegistro()
        'Guardamos los datos en el registro
        Try
            If CUtilidades.sistemaOperativo64Bits Then
                My.Computer.Registry.SetValue(RUTA_REGISTRO_64 & m_NombreAplicacion, CODIGO_ADMINISTRACION_REG, m_CodigoAdministracionReg)
            Else
                My.Computer.Registry.SetValue(RUTA_REGISTRO & m_NombreAplicacion, CODIGO_ADMINISTRACION_REG, m_CodigoAdministracionReg)
            End If
        Catch ex As Exception
            addError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Mete el discoSerial en el registro
    ''' </summary>
    Public Sub MeterDiskSerialRegistro()
        'Guardamos los datos en el registro
        Try
            If CUtilidades.sistemaOperativo64Bits Then
                My.Computer.Registry.SetValue(RUTA_REGISTRO_64 & m_NombreAplicacion, DISK_SERIAL_REG, m_diskSerial)
            Else
                My.Computer.Registry.SetValue(RUTA_REGISTRO & m_NombreAplicacion, DISK_SERIAL_REG, m_diskSerial)
            End If
        Catch ex As Exception
            addError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Mete el volumenSerial en el registro
    ''' </summary>
    Public Sub MeterVolumenSerialRegistro()
        'Guardamos los datos en el registro
        Try
            If CUtilidades.sistemaOperativo64Bits Then
                My.Computer.Registry.SetValue(RUTA_REGISTRO_64 & m_NombreAplicacion, VOLUMEN_SERIAL_REG, m_volSerial)
            Else
                My.Computer.Registry.SetValue(RUTA_REGISTRO & m_NombreAplicacion, VOLUMEN_SERIAL_REG, m_volSerial)
            End If
        Catch ex As Exception
            addError(ex)
        End Try
    End Sub

    Public ReadOnly Property TieneLicenciaOffline() As Boolean
        Get
            Return m_TieneLicencia
        End Get
    End Property

    Public ReadOnly Property LicenciaDePrueba() As Boolean
        Get
            Try
                Return m_CodigoActivacionReg.StartsWith("P")
            Catch ex As Exception
                Return False
            End Try
        End Get
    End Property

    Public ReadOnly Property LicenciaSaaS() As Boolean
        Get
            Try
                Return m_CodigoActivacionReg.StartsWith("SA")
            Catch ex As Exception
                Return False
            End Try
        End Get
    End Property

    Public ReadOnly Property DiasRestantesSaaS() As Integer
        Get
            ' A new CFechaSaaS is built from this instance on every read, so the value is
            ' recalculated each time.
            Dim fechaSaaS As New CFechaSaaS(Me)
            Return fechaSaaS.DiasRestantesSaaS
        End Get
    End Property

    ''' <summary>
    ''' Returns False for an empty or trial code, for a code starting with "SA", and when no disk
    ''' serial is stored. Only non-trial, non-SaaS codes with a stored disk serial go on to the
    ''' serial checks. An empty code makes the ElseIf index character 0; the exception is logged and
    ''' the result is False.
    ''' </summary>
    Public Function EsClaveValida() As Boolean
        Dim licenciaValida As Boolean = False
        Try
            'Mirar si es licencia de prueba o licencia SaaS
            If (m_CodigoActivacionReg.Length > 0 AndAlso Not (m_CodigoActivacionReg(0) = "P" OrElse m_CodigoActivacionReg(0) = "p")) And Not (m_CodigoActivacionReg.StartsWith("SA")) Then
                'Mirar si tenemos diskserial y volumen serial, si es así revisamos solo el disk serial
                If m_diskSerialReg.Length > 0 Then
                    'Miramos si hay registrado un diskserial del disco duro
                    If m_diskSerial.Length > 0 Then 'Comparando diskserial
                        If m_diskSerial = m_diskSerialReg Then
                            ' The major digit is taken from the first character of m_Version. For
                            ' "3215" the loop tries versions "3", "2" and "1" in turn and stops at
                            ' the first that activates successfully. A first character of 0 means
                            ' no attempt is made.
                            Dim actual As Integer = Val(m_Version(0))
                            Dim sVersion As String
                            Dim activacion As CActivacionTelefonica

                            'Comparo el diskSerial, registrado en el registro de windows, 
                            'con el actual
                            'Del codigo de activación, generamos todas las posibles
                            'versiones en función del número de versión actual
                            'Cuando el código coincida con el metido en el registro
                            'devolveremos verdadero
                            'Recorremos las diferentes posibles versiones
                            While ((actual > 0) And (licenciaValida = False))
                                sVersion = actual.ToString()
                                ' Activation succeeds when the stored telephone code matches the
                                ' one computed for this code, version and live disk serial.
                                activacion = New CActivacionTelefonica(m_CodigoActivacionReg, m_CodigoTelefonicoReg, sVersion, m_diskSerial)
                                Dim respuesta As CActivacion.RespuestaActivacion = activacion.Activar()
                                If respuesta = CActivacion.RespuestaActivacion.EXITO Then
                                    licenciaValida = True
                                Else
                                    licenciaValida = False
                                End If
                                actual -= 1
                                sVersion = actual.ToString()
                            End While
                        Else 'Miramos si M_diskSerial es igual al m_diskserial del registro.
                            'Si es así es correcto, si no lo es, miramos el M_diskSerial con el volSerial del registro
                            Dim Proceso As New Process
                            ' When the live disk serial differs from the stored one, the decision
                            ' is handed to the external checker. It receives the stored disk
                            ' serial, the code, the stored telephone code and the full version, as
                            ' separate quoted arguments.
                            Proceso.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
                            Proceso.StartInfo.CreateNoWindow = True
                            Proceso.StartInfo.FileName = Path.Combine(My.Application.Info.DirectoryPath, COMPROBAR_SERIAL)
                            Proceso.StartInfo.Arguments = ArgumentoLinea(m_diskSerialReg) & " " & ArgumentoLinea(m_CodigoActivacionReg) & " " & ArgumentoLinea(m_CodigoTelefonicoReg) & " " & ArgumentoLinea(m_Version)
                            Proceso.Start()
                            ' If the helper runs longer than 10 seconds the result stays False.
                            ' Otherwise exit code 1 means valid and any other code means invalid.
                            If Proceso.WaitForExit(10000) Then 'Esperamos 10 segundos
                                licenciaValida = (Proceso.ExitCode = 1)
                            End If
                        End If
                    ElseIf m_volSerial = m_volSerialReg Then 'Miramos si tenemos volSerial
                        ' Reached only when a disk serial is stored but the live one is empty. The
                        ' volume serials must then match exactly.
                        licenciaValida = True
                    End If
                End If
            ElseIf m_CodigoActivacionReg(0) = "P" Or m_CodigoActivacionReg(0) = "p" Then
                ' Trial codes, starting with "P" or "p", are rejected here. "SA" codes fall
                ' through and return the initial False.
                Return False
            End If
        Catch ex As Exception
            addError(ex)
        End Try
        ' Any exception, such as a Nothing code or a failure while starting the process, leaves
        ' the result False.
        Return licenciaValida
    End Function

    Private Function EsLicenciaAdministracionValida() As Boolean
        Dim licenciaAdministracionValida As Boolean = False
        Try
            'Sólo validamos los serials para la licencia de administración
            If (m_CodigoActivacionReg(0) = "A" OrElse m_CodigoActivacionReg(0) = "a") Then 'Comparando diskserial
                ' Uses the same descending-version search as EsClaveValida, but feeds the stored
                ' disk serial rather than the live one. It only applies to codes starting with "A"
                ' or "a"; any other code returns False.
                Dim actual As Integer = Val(m_Version(0))
                Dim sVersion As String
                Dim activacion As CActivacionTelefonica
                Dim codigoTemp As String

                'Comparo el diskSerial, registrado en el registro de windows, 
                'con el actual
                'Del codigo de activación, generamos todas las posibles
                'versiones en función del número de versión actual
                'Cuando el código coincida con el metido en el registro
                'devolveremos verdadero
                'Recorremos las diferentes posibles versiones
                While ((actual > 0) And (licenciaAdministracionValida = False))
                    sVersion = actual.ToString()
                    activacion = New CActivacionTelefonica(m_CodigoActivacionReg, m_CodigoTelefonicoReg, sVersion, m_diskSerialReg)
                    codigoTemp = activacion.CalcularCodigoAdministracion()
                    ' The stored administration code is read from the registry again on every
                    ' iteration, rather than taken from m_CodigoAdministracionReg.
                    If codigoTemp = ObtenerCodigoAdministracionReg() Then
                        licenciaAdministracionValida = True
                    Else
                        licenciaAdministracionValida = False
                    End If
                    actual -= 1
                    sVersion = actual.ToString()
                End While
            End If
        Catch ex As Exception
            addError(ex)
        End Try
        Return licenciaAdministracionValida
    End Function

    Private Function Decodificar(ByVal cadenaCodificada As String) As String
        Return cadenaCodificada
    End Function

    ''' <summary>
    ''' Quotes a value so that the standard Windows command-line parser gives it back as one
    ''' argument. Nothing becomes "", which is then quoted.
    ''' </summary>
    Private Shared Function ArgumentoLinea(ByVal valor As String) As String
        If valor Is Nothing Then valor = ""
        ' Non-empty values with no whitespace and no double quote pass through unchanged; for
        ' example, ABC123 is returned as is.
        If valor.Length > 0 AndAlso valor.IndexOfAny(New Char() {" "c, ControlChars.Tab, ControlChars.Lf, ControlChars.Cr, ControlChars.VerticalTab, """"c}) < 0 Then
            Return valor
        End If
        ' Backslashes are counted rather than copied, because their meaning depends on what
        ' follows them.
        Dim sb As New System.Text.StringBuilder("""")
        Dim barras As Integer = 0
        For Each c As Char In valor
            If c = "\"c Then
                barras += 1
            ElseIf c = """"c Then
                ' Backslashes before a literal quote are doubled and one more is added to escape
                ' the quote. For example, x\"y becomes "x\\\"y".
                sb.Append("\"c, barras * 2 + 1)
                sb.Append(c)
                barras = 0
            Else
                ' Backslashes before an ordinary character are copied unchanged.
                sb.Append("\"c, barras)
                sb.Append(c)
                barras = 0
            End If
        Next
        ' Trailing backslashes are doubled so they do not escape the closing quote. For example,
        ' the value C:\my dir\ becomes "C:\my dir\\".
        sb.Append("\"c, barras * 2)
        sb.Append(""""c)
        Return sb.ToString()
    End Function

    Private Function Codificar(ByVal cadena As String) As String
        Return cadena
    End Function

    ''' <summary>
    ''' Devuelve el código de activación del registro
    ''' </summary>
    Public Function ObtenerCodigoReg() As String
        Dim codigoDesencriptado As String = ""
        Try
            If CUtilidades.sistemaOperativo64Bits Then
                ' GetValue returns the default "" when the value name is missing, and Nothing when
                ' the whole key is missing. So after a first install this can return Nothing, not
                ' "".
                codigoDesencriptado = My.Computer.Registry.GetValue(RUTA_REGISTRO_64 & m_NombreAplicacion, CODIGO_REG, "")
            Else
                codigoDesencriptado = My.Computer.Registry.GetValue(RUTA_REGISTRO & m_NombreAplicacion, CODIGO_REG, "")
            End If
        Catch ex As Exception
            addError(ex)
        End Try
        Return Decodificar(codigoDesencriptado)
    End Function

    ''' <summary>
    ''' Devuelve el código telefonico de activación del registro
    ''' </summary>
    Private Function ObtenerCodigoTelefonicoReg() As String
        Dim codigoDesencriptado As String = ""
        Try
            If CUtilidades.sistemaOperativo64Bits Then
                ' The readers below follow the same pattern, each for its own value name. Errors
                ' are logged and leave "" in place.
                codigoDesencriptado = My.Computer.Registry.GetValue(RUTA_REGISTRO_64 & m_NombreAplicacion, CODIGO_TELEFONICO_REG, "")
            Else
                codigoDesencriptado = My.Computer.Registry.GetValue(RUTA_REGISTRO & m_NombreAplicacion, CODIGO_TELEFONICO_REG, "")
            End If
        Catch ex As Exception
            addError(ex)
        End Try
        Return Decodificar(codigoDesencriptado)
    End Function

    ''' <summary>
    ''' Devuelve el código administrador de activación del registro
    ''' </summary>
    Private Function ObtenerCodigoAdministracionReg() As String
        Dim codigoDesencriptado As String = ""
        Try
            If CUtilidades.sistemaOperativo64Bits Then
                codigoDesencriptado = My.Computer.Registry.GetValue(RUTA_REGISTRO_64 & m_NombreAplicacion, CODIGO_ADMINISTRACION_REG, "")
            Else
                codigoDesencriptado = My.Computer.Registry.GetValue(RUTA_REGISTRO & m_NombreAplicacion, CODIGO_ADMINISTRACION_REG, "")
            End If
        Catch ex As Exception
            addError(ex)
        End Try
        Return Decodificar(codigoDesencriptado)
    End Function

    ''' <summary>
    ''' Devuelve el disk serial de activación del registro
    ''' </summary>
    Private Function ObtenerDiskSerialReg() As String
        Dim codigoDesencriptado As String = ""
        Try
            If CUtilidades.sistemaOperativo64Bits Then
                codigoDesencriptado = My.Computer.Registry.GetValue(RUTA_REGISTRO_64 & m_NombreAplicacion, DISK_SERIAL_REG, "")
            Else
                codigoDesencriptado = My.Computer.Registry.GetValue(RUTA_REGISTRO & m_NombreAplicacion, DISK_SERIAL_REG, "")
            End If
        Catch ex As Exception
            addError(ex)
        End Try
        Return Decodificar(codigoDesencriptado)
    End Function

    ''' <summary>
    ''' Devuelve el volumen serial de activación del registro
    ''' </summary>
    Private Function ObtenerVolSerialReg() As String
        Dim codigoDesencriptado As String = ""
        Try
            If CUtilidades.sistemaOperativo64Bits Then
                codigoDesencriptado = My.Computer.Registry.GetValue(RUTA_REGISTRO_64 & m_NombreAplicacion, VOLUMEN_SERIAL_REG, "")
            Else
                codigoDesencriptado = My.Computer.Registry.GetValue(RUTA_REGISTRO & m_NombreAplicacion, VOLUMEN_SERIAL_REG, "")
            End If
        Catch ex As Exception
            addError(ex)
        End Try
        Return Decodificar(codigoDesencriptado)
    End Function
End Class
