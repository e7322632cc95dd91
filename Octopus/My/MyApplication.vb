Imports LogFile
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Threading
Imports System.Globalization
Imports System.Net
Imports System.ComponentModel
Imports Activacion
Imports System.Text
Imports System.Security.Cryptography
Imports System.Net.Mail
Imports Utilidades
Namespace My
Partial Class MyApplication
    Private m_User As String = "Default"

    Private proxy As CProxy
#Region "Constantes"
    'Constantes que se usan en el proceso de actualizacion
    Private Const URL_PETICION_QUICKTYPIST As String = "http://licenses.example/Octopus USB ControllerReg/Actualizacion.php?"

    'Constantes que se usan en la peticion para conocer la fecha limite para usar el programa en pruebas
    Private Const CLAVE_FIRMA_ENVIO As String = "<SIGNING_KEY_REQUEST>"
    Private Const CLAVE_FIRMA_RESPUESTA As String = "<SIGNING_KEY_RESPONSE>"
    Private Const RUTA_ADOBE As String = "HKEY_LOCAL_MACHINE\Software\Adobe\Acrobat Reader\10.0"
    Const URL_PETICION_QUICKTYPIST_FECHA As String = "http://licenses.example/OctopusContratoMantenimiento/fechaLimitePruebas.php?"
    Const URL_PETICION_QUICKTYPIST_FECHAACTUAL As String = "http://licenses.example/OctopusContratoMantenimiento/retornaFechaActualParche.php?"
    Private Const URL_PETICION_QUICKTYPIST_EJECUCIONESPRUEBA As String = "http://licenses.example/OctopusReg/numeroEjecucionesPrueba.php?"

#End Region

    Protected Overrides Function OnInitialize(ByVal commandLineArgs As System.Collections.ObjectModel.ReadOnlyCollection(Of String)) As Boolean
        Dim cultInf As CultureInfo
        Try
            LogFile.CLogFile.startLog()
            LogFile.CLogFile.addDebug("Startup procces 1")

            My.Settings.LenguaInterfaz = "en-US"
            cultInf = New CultureInfo(My.Settings.LenguaInterfaz)

            Select Case My.Settings.LenguaInterfaz
                Case "en-US", "fr-BE", "es-ES", "nl-NL"
                Case Else
                    My.Settings.LenguaInterfaz = "en-US"
                    My.Settings.Save()
                    cultInf = New CultureInfo(My.Settings.LenguaInterfaz)
            End Select

            'Asignamos la cultura a los hilos  
            System.Threading.Thread.CurrentThread.CurrentCulture = cultInf
            System.Threading.Thread.CurrentThread.CurrentUICulture = cultInf

            LogFile.CLogFile.addDebug("Startup procces 2")
        Catch Exc As Exception
            LogFile.CLogFile.addError(Exc)
        End Try

        Return MyBase.OnInitialize(commandLineArgs)
    End Function

    'Codificar en SHA1
    Private Shared Function codificarEnSHA1(ByVal cadena As String) As String
        Try

            'declaramos la codificacion del string en UTF8
            Dim codificacionUTF8 As New UTF8Encoding

            'convertimos el string en una cadena de bytes
            Dim bytesaCodificar() As Byte = codificacionUTF8.GetBytes(cadena)

            'ahora crearemos el objeto SHA1 que servirá para codificar
            Dim sha As New SHA1CryptoServiceProvider
            Dim bytesCodificados() As Byte
            bytesCodificados = sha.ComputeHash(bytesaCodificar)

            'ahora crearemos el string que almacenará el string codificado
            Dim conversor As New StringBuilder

            For i As Integer = 0 To bytesCodificados.Length - 1
                If bytesCodificados(i) < 16 Then conversor.Append("0")
                conversor.Append(bytesCodificados(i).ToString("x"))
            Next

            Return conversor.ToString

        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
            Return Nothing
        End Try
    End Function

    'Base64
    Private Shared Function codificarEnBase64(ByVal cadena As String) As String
        Try

            'convertimos el string en una cadena de bytes
            Dim bytesaCodificar(cadena.Length) As Byte

            Dim resulOperacion As String = System.Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(cadena))

            Return resulOperacion

        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
            Return Nothing
        End Try
    End Function

    Private Shared Function comprobarFirma(ByVal firmaRespuestaRecibida As String, ByVal firmaRespuestaCreada As String) As Boolean


        Dim firmaCreadaCodificada As String = codificarEnSHA1(firmaRespuestaCreada)


        If firmaRespuestaRecibida = firmaCreadaCodificada Then
            Return True
        Else
            Return False
        End If

    End Function


    Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
        Try

            Dim returnValue As Integer

            Try

                If e.CommandLine.Count > 0 Then
                    If e.CommandLine(0) = "/log" Then
                        Try
                            cerrarSplash()

                            returnValue = Shell("explorer.exe /select, " & CLogFile.fileName, AppWinStyle.NormalFocus)
                        Catch ex As System.Exception
                            CLogFile.addError("MyApplication_Startup. Opening  the log ", ex)
                        End Try
                        End
                    ElseIf e.CommandLine(0) = "/reset" Then
                        If HayOtroOUC() Then
                            Dim resultado As DialogResult = DialogResult.None
                            resultado = MessageBox.Show(My.Resources.textoAplicacionEjecutandose, _
                                                My.Resources.tituloAplicacionEjecutandose, _
                                                MessageBoxButtons.OK, MessageBoxIcon.Error, _
                                                MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)
                            End
                        End If
                        cerrarSplash()
                        Reset()
                        End
                    End If
                Else
                    If HayOtroOUC() Then

                        cerrarSplash()

                        MessageBox.Show(My.Resources.textoAplicacionEjecutandose, _
                                            My.Resources.tituloAplicacionEjecutandose, _
                                            MessageBoxButtons.OK, MessageBoxIcon.Error, _
                                            MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)


                        End

                    End If
                End If


                LogFile.CLogFile.addDebug("Startup procces 3")

                If Not validarLicencia() Then
                    End
                End If


                LogFile.CLogFile.addDebug("Startup procces 11")

                proxy = New CProxy(CType(My.Settings.ProxyOption, CProxy.tProxyOption), My.Settings.CheckedProxyUsuarioWindows, My.Settings.ProxyUser, _
                                         My.Settings.ProxyPassword, My.Settings.ProxyHost, My.Settings.ProxyPort)

                comprobarPrimeraEjecucion()
            Catch ex As Exception
                LogFile.CLogFile.addError("Iniciando la aplicación: ", ex)
            End Try

        Finally
        End Try

    End Sub


    ''' <summary>
    ''' Primera ejecución (primeraEjecucion = -999): trae los ajustes de la versión anterior, crea la
    ''' entrada de inicio con la sesión y deja primeraEjecucion a 0.
    ''' </summary>
    Friend Shared Sub comprobarPrimeraEjecucion()
                If My.Settings.primeraEjecucion = -999 Then

                    LogFile.CLogFile.addDebug("Upgrade to version: " & My.Application.Info.Version.ToString)
                    My.Settings.Upgrade()
                    My.Settings.UltimaActualizacion = DateTime.Today.Date.ToString

                    If My.Settings.primeraEjecucion = -999 Then

                        My.Settings.primeraEjecucion = 0
                        My.Settings.Save()
                        Try
                            CUtilidades.annadirIniciarConWindowsShortcut(My.Application.Info.ProductName, My.Application.Info.DirectoryPath & System.IO.Path.DirectorySeparatorChar & My.Application.Info.AssemblyName + ".exe")
                        Catch ex As Exception
                            LogFile.CLogFile.addError(ex.ToString)
                        End Try


                        LogFile.CLogFile.addDebug("Startup procces 12")

                    Else
                        Dim cultInf As New CultureInfo(My.Settings.LenguaInterfaz)

                        If Not Threading.Thread.CurrentThread.CurrentCulture.ToString.Equals(cultInf.ToString) Then
                            System.Threading.Thread.CurrentThread.CurrentCulture = cultInf
                            System.Threading.Thread.CurrentThread.CurrentUICulture = cultInf
                        End If


                    End If

                    My.Settings.Save()
                End If
    End Sub


    Private Function compruebaInicioValido() As Boolean
        Try


            If Not validarLicencia() Then
                'Vamos a comprobar si podemos activar la aplicacion

                If Not GlobalesQuickTypist.HayConexion Then
                    Dim texto As String = My.Resources.necesarioInternetPrueba
                   
                    MessageBox.Show(texto, "Octopus USB Controller", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, _
                            MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)


                    lanzarFormularioActivacion()
                Else  'Si hay conexion. Miramos si tiene licencia de prueba
                    If Not comprobarLicenciaPrueba() Then
                        If Not comprobarEjecucionesPrueba() Then
                            'Se acabo el periodo. Lanzamos el formulario de registro.
                            lanzarFormularioActivacion()
                        End If
                    End If

                End If
            End If

        Catch ex As Exception
            LogFile.CLogFile.addError("compruebaInicioValido: ", ex)

        End Try

    End Function
    Public Sub cerrarSplash()
        Try


            My.Application.SplashScreen.Close()
        Catch ex As Exception
            LogFile.CLogFile.addError("La Splash no se ha podido cerrar:", ex)
        End Try

    End Sub

    'Devuelve true si la licencia es correcta.
    Private Function validarLicencia() As Boolean

        Try

            GlobalesQuickTypist.datosLicencia = New CDatosLicencia("Octopus USB Controller".Split(New Char() {" "c})(0), proxy)

            'Mirar caracteristica de licencia offline
            Dim hayConexion As Boolean = False
            If GlobalesQuickTypist.datosLicencia.TieneLicenciaOffline Then
                Return True
            Else
                If GlobalesQuickTypist.datosLicencia.LicenciaDePrueba Then
                    Try
                        If Not GlobalesQuickTypist.HayConexion Then
                            hayConexion = False
                        Else
                            hayConexion = True
                        End If

                    Catch ex As Exception
                        LogFile.CLogFile.addError(ex)
                        hayConexion = False
                    End Try


                    If hayConexion Then

                        Dim contador As New CEjecucionesDePrueba(GlobalesQuickTypist.datosLicencia)

                        If comprobarLicenciaPrueba() Then
                            Return True
                        End If
                    Else

                        Dim resultado As DialogResult
                        resultado = MessageBox.Show(My.Resources.TextoAbrirInternet, My.Resources.TituloAbrirInternet, MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)

                        If resultado = Windows.Forms.DialogResult.Retry Then
                            Return validarLicencia()
                        End If
                    End If


                    Return lanzarFormularioActivacion()
                Else
                    If GlobalesQuickTypist.datosLicencia.LicenciaSaaS Then
                        Dim diasFacturados, diasAdicionales As Integer

                        'Miramos cuantos dias quedan restando hoy con la fecha que ha indicado.

                        diasFacturados = Activacion.CContador.Restar(GlobalesQuickTypist.datosLicencia.CodigoActivacionReg, "100")

                        If diasFacturados >= 0 Then
                            Return True
                        Else
                            Dim resultado As DialogResult

                            Try


                                If Not GlobalesQuickTypist.HayConexion Then
                                    hayConexion = False
                                Else
                                    hayConexion = True
                                End If

                            Catch ex As Exception
                                LogFile.CLogFile.addError(ex.ToString)
                                hayConexion = False
                            End Try


                            If hayConexion Then

                                diasAdicionales = -1

                                diasAdicionales = GlobalesQuickTypist.datosLicencia.DiasRestantesSaaS

                                If GlobalesQuickTypist.datosLicencia.TieneContratoMantenimiento And diasAdicionales >= 0 Then

                                    'Si le quedan menos de 30 dias de mantenimiento le avisamos.
                                    If diasAdicionales < 30 Then

                                        MessageBox.Show(My.Resources.textoSaaS15Dias.Replace("15", diasAdicionales.ToString), My.Resources.tituloSaaS, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)

                                        If diasAdicionales > 20 Then
                                            diasAdicionales = 20
                                        ElseIf diasAdicionales > 10 Then
                                            diasAdicionales = 10
                                        ElseIf diasAdicionales > 5 Then
                                            diasAdicionales = 5
                                        End If

                                        Activacion.CContador.IniciarContador(GlobalesQuickTypist.datosLicencia.CodigoActivacionReg, "100", diasAdicionales)
                                    Else
                                        Activacion.CContador.IniciarContador(GlobalesQuickTypist.datosLicencia.CodigoActivacionReg, "100")
                                    End If

                                    Return True
                                Else

                                    Activacion.CContador.PonerACero(GlobalesQuickTypist.datosLicencia.CodigoActivacionReg, "100")

                                    MessageBox.Show(My.Resources.textoSaasCaducada, My.Resources.tituloSaaS, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)

                                    Return lanzarFormularioActivacion()

                                End If
                            Else

                                resultado = MessageBox.Show(My.Resources.TextoAbrirInternet & vbNewLine & My.Resources.TextoAbrirInternet0Ejecuciones, My.Resources.TituloAbrirInternet, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)
                                End


                                Return lanzarFormularioActivacion()

                            End If
                        End If

                    Else

                        If GlobalesQuickTypist.HayConexion() Then
                            If comprobarEjecucionesPrueba() Then
                                LogFile.CLogFile.addDebug("Startup procces 10")
                                Return True
                            End If
                        End If

                        Return lanzarFormularioActivacion()
                    End If
                End If
            End If
        Catch ex As Win32Exception
            LogFile.CLogFile.addError(ex)
            End

        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
            End
        End Try

    End Function

    Private Function lanzarFormularioActivacion() As Boolean
        Try

            Dim returnValue As Integer

            Dim proc As New Process
            proc.StartInfo.WindowStyle = ProcessWindowStyle.Normal
            proc.StartInfo.FileName = Path.Combine(My.Application.Info.DirectoryPath, "ActivationForm.exe")
            proc.StartInfo.Arguments = ("0 " & My.Settings.LenguaInterfaz & " " & "Octopus USB Controller".Split(New Char() {" "c})(0) & " " & GlobalesQuickTypist.versionQuickTypist() & " CAMBIO_CLAVE")
            proc.Start()
            proc.WaitForExit()
            returnValue = proc.ExitCode

            If Not returnValue = 1 Then
                End
            End If
            GlobalesQuickTypist.datosLicencia = New CDatosLicencia("Octopus USB Controller", proxy)
            Return validarLicencia()
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
            Return validarLicencia()
        End Try

    End Function

    Private Function comprobarLicenciaPrueba() As Boolean

        Try


            Dim codigoActivacon As String

            If GlobalesQuickTypist.datosLicencia.CodigoActivacionReg.StartsWith("P") Then

                'Cogemos el codigo de activacion enviado al cliente con las licencias de prueba.      
                codigoActivacon = codificarEnBase64(GlobalesQuickTypist.datosLicencia.CodigoActivacionReg)
                Dim version As String = codificarEnBase64(My.Application.Info.Version.Major & My.Application.Info.Version.Minor & My.Application.Info.Version.Build)

                'Aqui genero la cadena de envio al servidor web para ver la fecha limite de prueba

                ' 1.- Construimos la firma de envio con el formato correspondiente
                Dim firmaLimitePruebas As String = codificarEnSHA1(codigoActivacon & version & CLAVE_FIRMA_ENVIO)


                Dim peticion As HttpWebRequest = DirectCast(HttpWebRequest.Create(URL_PETICION_QUICKTYPIST_FECHA & "cod_Prod=" & codigoActivacon & "&ver_Prod=" & version & "&f=" & firmaLimitePruebas), HttpWebRequest)

                ' 6.- Se hace la llamada al servidor
                Dim respuesta As HttpWebResponse = DirectCast(peticion.GetResponse, System.Net.HttpWebResponse)
                ' 7.- Se obtiene la respuesta
                Dim lector As New StreamReader(respuesta.GetResponseStream, System.Text.Encoding.UTF8)
                ' 8.- Se hace la lectura.
                Dim cadena As String = lector.ReadLine
                Dim stResultadoFecha As String
                Dim firmaContador As String
                Dim firmaCalculada As String
                Select Case cadena(1).ToString

                    Case "0" 'La firma no ha coincidido. Ignoramos la respuesta y continuamos el proceso.
                        Try

                            MessageBox.Show(My.Resources.laFirmaNoCoincide, "Octopus USB Controller", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)
                            Return False

                        Catch ex As Exception
                            LogFile.CLogFile.addError(ex)
                            MessageBox.Show(My.Resources.laFirmaNoCoincide, "Octopus USB Controller", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)
                            Return False

                        End Try

                    Case "1"  'Codigo de activacion equivocado. Ignoramos la respuesta y continuamos el proceso.

                        Try

                            MessageBox.Show(My.Resources.CodNoCorr, "Octopus USB Controller", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)
                            Return False

                        Catch ex As Exception
                            LogFile.CLogFile.addError(ex)
                            MessageBox.Show(My.Resources.CodNoCorr, "Octopus USB Controller", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)
                            Return False

                        End Try


                    Case "2"  'Todo el proceso ha ido correcto. Actualizamos el estado de la actualizacion

                        stResultadoFecha = lector.ReadLine
                        'Procesamos la respuesta.

                        Dim partesfechalimite() As String
                        Dim dia As String
                        Dim mes As String
                        Dim anyo As String
                        partesfechalimite = Strings.Split(stResultadoFecha, "-")

                        dia = partesfechalimite(0)
                        mes = partesfechalimite(1)
                        anyo = partesfechalimite(2)


                        Dim datFechaLimite As Date

                        Try


                            datFechaLimite = New Date(anyo, mes, dia)

                            If Date.Compare(datFechaLimite, getFechaActualServidor) < 0 Or Not GlobalesQuickTypist.HayConexion Then
                                Return False
                            Else
                                Return True
                            End If


                        Catch ex As Exception
                            LogFile.CLogFile.addError(ex)
                            Return False
                        Finally
                            MessageBox.Show(My.Resources.ejecucionesLimFech & anyo & "-" & mes & "-" & dia, "Octopus USB Controller", _
                                                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation, _
                                                                MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)
                        End Try

                End Select

            End If
            Return False
        Catch ex As Exception
            LogFile.CLogFile.addError("comprobarLicenciaPrueba", ex)
            Return False
        End Try


    End Function
    Private Function comprobarEjecucionesPrueba() As Boolean

        Try
            Dim codigoActivacon As String

            codigoActivacon = codificarEnBase64(DiscoDuro.CDiscoDuro.Serial)
            Dim versionString As String = codificarEnBase64(My.Application.Info.Version.Major & My.Application.Info.Version.Minor & My.Application.Info.Version.Build)

            'Aqui genero la cadena de envio al servidor web para ver las ejecuciones restantes del periodo de prueba

            ' 1.- Construimos la firma de envio con el formato correspondiente
            Dim firmaLimitePruebas As String = codificarEnSHA1(codigoActivacon & versionString & CLAVE_FIRMA_ENVIO)


            LogFile.CLogFile.addDebug("Startup procces 7")

            Dim peticion As HttpWebRequest = DirectCast(HttpWebRequest.Create(URL_PETICION_QUICKTYPIST_EJECUCIONESPRUEBA & "cod_Prod=" & codigoActivacon & "&ver_Prod=" & versionString & "&f=" & firmaLimitePruebas), HttpWebRequest)

            ' 6.- Se hace la llamada al servidor
            Dim respuesta As HttpWebResponse = DirectCast(peticion.GetResponse, System.Net.HttpWebResponse)

            LogFile.CLogFile.addDebug("Startup procces 8")

            ' 7.- Se obtiene la respuesta
            Dim lector As New StreamReader(respuesta.GetResponseStream, System.Text.Encoding.UTF8)
            ' 8.- Se hace la lectura.
            Dim cadena As String = lector.ReadLine
            Dim respuestaGestor As String
            Dim firmaContador As String
            Dim firmaCalculada As String
            Dim respuestaEjecuciones As Integer

            Select Case cadena(1).ToString
                Case "0" 'La firma no ha coincidido. Ignoramos la respuesta y continuamos el proceso.
                    Try

                        MessageBox.Show(My.Resources.laFirmaNoCoincide, "Octopus USB Controller", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)
                        Return False

                    Catch ex As Exception
                        LogFile.CLogFile.addError(ex)
                        MessageBox.Show(My.Resources.laFirmaNoCoincide, "Octopus USB Controller", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)
                        Return False

                    End Try

                Case "1"

                    Try

                        respuestaEjecuciones = CInt(lector.ReadLine)

                        LogFile.CLogFile.addDebug("Startup procces 9")

                        If respuestaEjecuciones <= 0 Then
                            MessageBox.Show(My.Resources.textoSaasCaducada, "Octopus USB Controller", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)
                            Return False
                        ElseIf respuestaEjecuciones = 1 Then

                            MessageBox.Show(My.Resources.ejecucionesLim.Replace("There are", "There is") & respuestaEjecuciones & My.Resources.veces.Replace("sessions", "session"), "Octopus USB Controller", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)

                        Else
                            MessageBox.Show(My.Resources.ejecucionesLim & respuestaEjecuciones & My.Resources.veces, "Octopus USB Controller", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)
                        End If
                        Return True

                    Catch ex As Exception
                        LogFile.CLogFile.addError(ex)
                        MessageBox.Show(My.Resources.ejecucionesLim & respuestaEjecuciones & My.Resources.veces, "Licence notice", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)

                        Return False
                    End Try
            End Select
        Catch ex As Exception
            LogFile.CLogFile.addError("comprobarEjecucionesPrueba", ex)
            Return False
        End Try

    End Function
    Private Function getFechaActualServidor() As Date

        'Valor por defecto. Si el servidor no responde ponemos la del sistema
        getFechaActualServidor = Now()
        Dim codigoActivacon As String
        Dim versionString As String

        'Cogemos el codigo de activacion enviado al cliente con las licencias de prueba.      
        codigoActivacon = codificarEnBase64(GlobalesQuickTypist.datosLicencia.CodigoActivacionReg)
        versionString = codificarEnBase64(My.Application.Info.Version.Major & My.Application.Info.Version.Minor & My.Application.Info.Version.Build)

        ' 1.- Construimos la firma de envio con el formato correspondiente
        Dim firmaLimitePruebas As String = codificarEnSHA1(codigoActivacon & versionString & CLAVE_FIRMA_ENVIO)


        Dim peticion As HttpWebRequest = DirectCast(HttpWebRequest.Create(URL_PETICION_QUICKTYPIST_FECHAACTUAL & "cod_Prod=" & codigoActivacon & "&ver_Prod=" & versionString & "&f=" & firmaLimitePruebas), HttpWebRequest)

        ' 6.- Se hace la llamada al servidor
        Dim respuesta As HttpWebResponse = DirectCast(peticion.GetResponse, System.Net.HttpWebResponse)
        ' 7.- Se obtiene la respuesta
        Dim lector As New StreamReader(respuesta.GetResponseStream, System.Text.Encoding.UTF8)
        ' 8.- Se hace la lectura.
        Dim cadena As String = lector.ReadLine
        Dim stResultadoFecha As String
        Dim firmaContador As String
        Dim firmaCalculada As String
        Select Case cadena(1).ToString

            Case "0" 'La firma no ha coincidido. Ignoramos la respuesta y continuamos el proceso.
                Try

                    MessageBox.Show(My.Resources.laFirmaNoCoincide, "Octopus USB Controller", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)

                Catch ex As Exception
                    LogFile.CLogFile.addError(ex)

                End Try

            Case "1"  'Todo el proceso ha ido correcto.

                stResultadoFecha = lector.ReadLine
                'Procesamos la respuesta.

                Dim partesfechalimite() As String
                Dim dia As String
                Dim mes As String
                Dim anyo As String
                partesfechalimite = Strings.Split(stResultadoFecha, "-")

                dia = partesfechalimite(0)
                mes = partesfechalimite(1)
                anyo = partesfechalimite(2)


                Try

                    getFechaActualServidor = New Date(anyo, mes, dia)


                Catch ex As Exception
                    LogFile.CLogFile.addError(ex)

                End Try


        End Select



    End Function

    'Restaura las opciones por defecto
    Public Shared Function Reset() As Boolean
        Try
            Dim result As DialogResult = MessageBox.Show(My.Resources.textoRestaurarConfiguracion, My.Resources.tituloRestaurarConfiguracion, MessageBoxButtons.OKCancel, MessageBoxIcon.Question)

            If result = DialogResult.OK Then
                My.Settings.Reset()
                My.Settings.Save()
                MessageBox.Show(My.Resources.textoExitoRestaurar, My.Resources.tituloExitoRestaurar, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Return True
            Else
                Return False
            End If

        Catch ex As Exception

            LogFile.CLogFile.addError(ex)
            Return False

        End Try
    End Function

    ''' <summary>
    ''' Nos indica si la aplicación ya está en ejecución
    ''' </summary>
    ''' <returns>Un valor true si ya hay otro objeto en ejecucion</returns>
    Private Function HayOtroOUC() As Boolean

        Dim Proceso_Actual() As Process
        Proceso_Actual = System.Diagnostics.Process.GetProcessesByName(My.Application.Info.AssemblyName)
        If Proceso_Actual.Length > 1 Then
            Return True
        End If

    End Function


End Class
End Namespace
