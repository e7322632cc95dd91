' Wraps the speech engine's COM controls (engine, voice-command and microphone objects, plus
' vocabulary tools) in one class that the rest of the program uses to load users, run commands and
' read hotkeys. A session starts when iniciarMotor or iniciarMotorConUsuario registers the engine.
' When the engine reports a speaker change, the handler sets default hotkeys, registers the
' microphone and voice commands, caches the speaker language in m_Lengua and raises Cargado with
' the user and culture. Commands run through ejecutarComando, ejecutarComandoHeardword or
' ejecutarComandoMimic; a microphone woken for a script is put back to sleep when the engine
' reports the action complete. Closing the speaker or engine unregisters the microphone and
' command objects and raises Descargado. Separate helpers find, start or kill the engine's process
' and turn the engine's hotkey options into Windows Forms key values.
Imports DNSTools.DgnEngineOptionConstants

Imports System.Globalization
Imports System.IO
Imports System.Drawing
Imports System.Windows.Forms
Imports ConfiguracionTeclas
Imports LogFile

Public Class DragonInterface

    'Eventos
    Public Event Cargado(ByVal usuario As String, ByVal lengua As System.Globalization.CultureInfo)
    Public Event CargarUsuario()

    Public Event CorrectionStateChanged(ByVal CorreccionActiva As Boolean) 'Userx.vb
    Public Event TranscriptionStopped()
    Public Event Descargado()
    ''' <summary>
    ''' Raised with the engine's bar status on every status change the engine reports, not only when
    ''' the bar closes.
    ''' </summary>
    Public Event DragonCerrado(ByVal status As DNSTools.DragonBarStatusConstants)
    ''' <summary>
    ''' Shared, so both the instance handler DialogClosed and the Shared cargandoUsuario can raise
    ''' it, and subscribers attach without needing an instance.
    ''' </summary>
    Public Shared Event CerradoCuadroUsuarioExito(ByVal cargando As Boolean)
    ''' <summary>
    ''' Raised from the microphone state handler, carrying the state read from the control at that
    ''' moment.
    ''' </summary>
    Public Event CambioEstadoMic(ByVal estado As DNSTools.DgnMicStateConstants)

    ''' <summary>
    ''' Flag passed to every Register call made on the engine, microphone and voice-command objects
    ''' in this class.
    ''' </summary>
    Private Const REGISTRO_DRAGON As Integer = 4
    Public Const NATSPEAK_PROCESS As String = "natspeak"

    Enum FORMULARIO

        NingunoAbierto = 0
        TranscripcionFull = 1 'Solo se utiliza para setar el sendKeyValue de los comandos que se activan para la transcripcion
        TranscripcionIndividual = 2
        DLOrganizer = 3 'Si está abierto el formulario correspondiente a esta FORMULARIO, que es el principal
        AVentana = 4 'Si el error Heardword se ha reproducido mediante el B_L_Letras()
        FinTranscriptionFull = 5
        TranscripcionFullMismoFichero = 6
    End Enum


    ''' <summary>
    ''' Written by Transcribir and pararTranscripcion: Transcribiendo while a transcription is being
    ''' set up, Correcto when setup finishes without an exception, Incorrecto on an exception or a
    ''' stop request.
    ''' </summary>
    Enum ESTADO
        Transcribiendo
        Correcto
        Incorrecto

    End Enum

    ''' <summary>
    ''' Values produced by the Lengua property from the engine's numeric language constants;
    ''' GetCultureDragon and CultureDragon map each member to a culture name.
    ''' </summary>
    Public Enum LenguaDragon

        Español = 1
        English = 2
        Français = 3
        Nederlands = 4
        Deutsch = 5
        Italiano = 6

    End Enum

    'OTROS MIEMBROS
    Private WithEvents m_Engine As DNSTools.DgnEngineControl
    Private WithEvents m_VCmd As DNSTools.DgnVoiceCmd
    ''' <summary>
    ''' Created lazily by InicializarVocabularioDragon; until then it stays Nothing, as do
    ''' _vocBuilder and _dgnWordAnalyzer.
    ''' </summary>
    Private WithEvents _dgnVocTools As DgnVocTools.DgnVocTools
    Private WithEvents m_Mic As DNSTools.DgnMicBtn

    Private m_fichero As String 'Este valor se utiliza para comunicarnos con el propio módulo nativo del dragon (Transcripción/ formulario DLOrganizer)
    ''' <summary>
    ''' Default output path in the temp folder; Transcribir replaces it with a name built from the
    ''' audio file being transcribed.
    ''' </summary>
    Private m_tempFichero As String = My.Computer.FileSystem.SpecialDirectories.Temp + IO.Path.DirectorySeparatorChar + "tempTranscripcion.txt"
    Private m_StoppingTranscribe As Boolean
    ''' <summary>
    ''' Set to True by pararTranscripcion; within this class it is only ever written, never read.
    ''' </summary>
    Public m_CancelarTodas As Boolean = False

    Public m_EstadoActualTranscripcion As ESTADO
    Public m_FormularioTranscripcion As FORMULARIO

    Private _vocBuilder As DgnVocTools.IDgnVocabularyBuilder
    Private _dgnWordAnalyzer As DgnVocTools.IDgnWordAnalyzer
    Dim m_MenuCorreccionActivo As Boolean

    ''' <summary>
    ''' Cached speaker language, written only by the SpeakerChanged handler. Until that runs it
    ''' holds 0, which matches no LenguaDragon member, so GetCultureDragon falls back to en-US.
    ''' </summary>
    Private m_Lengua As LenguaDragon

    Private Declare Function GetClientRect Lib "user32" _
                                           (ByVal hwnd As Integer,
                                           ByRef lpRect As RECT) As Long

    ''' <summary>
    ''' Field layout matches the Win32 RECT that GetClientRect fills; only Right and Bottom are
    ''' read, as the client area's width and height.
    ''' </summary>
    Private Structure RECT
        Dim Left As Integer
        Dim Top As Integer
        Dim Right As Integer
        Dim Bottom As Integer
    End Structure

    ''' <summary>
    ''' Windows message number for a mouse move; its lParam carries the pointer position in client
    ''' coordinates.
    ''' </summary>
    Private Const WM_MOUSEMOVE As UInteger = &H200UI

    Public Declare Function SendMessage Lib "user32" _
                                         Alias "SendMessageA" (ByVal hWnd As Integer,
                                                               ByVal Msg As UInt32,
                                                               ByVal wParam As Integer,
                                                               ByVal lParam As Integer) As Integer

    Public Declare Function FindWindowEx Lib "user32" _
                                                   Alias "FindWindowExA" (ByVal hWnd1 As Integer,
                                                                          ByVal hWnd2 As Integer,
                                                                          ByVal lpsz1 As String,
                                                                          ByVal lpsz2 As String) As Integer

    ''' <summary>
    ''' Printed together with totGrabaciones in Transcribir's console trace; this class never
    ''' changes either value.
    ''' </summary>
    Public index As Integer = 0

    Public totGrabaciones As Integer = 0
    Private textSession As String = ""

    Public nombreFicheroUnico As String = "test"
    Public fuente As New Font("Arial", 10)
    Public colorFuente As Color = Color.Black
    Public tryWord As Boolean = False
    Private WithEvents MakeBackupWorker As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Shared, so the flag that puts the microphone back to sleep after a script is common to every
    ''' instance of the class.
    ''' </summary>
    Private Shared m_Dormido As Boolean = False

    ''' <summary>
    ''' Creates the three COM controls. If a creation fails, the error is logged and that field and
    ''' the ones after it stay Nothing.
    ''' </summary>
    Public Sub New()
        Try
            m_Engine = New DNSTools.DgnEngineControlClass
            m_VCmd = New DNSTools.DgnVoiceCmdClass
            m_Mic = New DNSTools.DgnMicBtnClass
        Catch ex As Exception
            LogFile.CLogFile.addError(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Kills every process named vcmd. The first kill that throws ends the loop, and the error is
    ''' logged.
    ''' </summary>
    Public Sub TerminarProcesoComandos()
        Try
            Dim procesos As Process() = System.Diagnostics.Process.GetProcessesByName("vcmd")

            For Each proc As Process In procesos
                proc.Kill()
            Next proc
        Catch ex As Exception
            LogFile.CLogFile.addError("No se terminó con el proceso de Dragon" & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True as soon as one process with the engine's name is found, and False when none
    ''' exists or the process lookup throws.
    ''' </summary>
    Public Shared Function HayProcesoDragon() As Boolean
        Dim stopped As Boolean = False
        Try
            Dim processes As Process() = System.Diagnostics.Process.GetProcessesByName(NATSPEAK_PROCESS)

            For Each proc As Process In processes
                Try
                    Return True
                Catch e As Exception
                    LogFile.CLogFile.addError(e)
                    Return True
                End Try
            Next proc
            Return False
        Catch ex As Exception
            LogFile.CLogFile.addError("No se terminó con el proceso de Dragon" & ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Kills each engine process, then sweeps the notification area so the engine's icon goes away.
    ''' A kill that throws returns False at once, leaving later processes running and the tray
    ''' untouched. When no process is found it still sweeps and returns True. A failure outside the
    ''' loop returns whether at least one kill had succeeded.
    ''' </summary>
    Public Function TerminarProcesoDragon() As Boolean
        Dim stopped As Boolean = False
        Try
            Dim processes As Process() = System.Diagnostics.Process.GetProcessesByName(NATSPEAK_PROCESS)

            For Each proc As Process In processes
                Try
                    proc.Kill()
                    stopped = True
                Catch e As Exception
                    LogFile.CLogFile.addError(e)
                    Return False
                End Try
            Next proc
            EliminarIconosAreaNotificacion()
            Return True
        Catch ex As Exception
            LogFile.CLogFile.addError("No se terminó con el proceso de Dragon" & ex.ToString)
            Return stopped
        End Try
    End Function

    ''' <summary>
    ''' Walks the taskbar window chain down to the notification-area toolbar and sends a mouse-move
    ''' at every 5-pixel grid point of its client area. The shell then checks each icon under the
    ''' simulated pointer and drops icons whose owning process has exited. Any failure, including a
    ''' window that is not found, is silently ignored.
    ''' </summary>
    Public Sub EliminarIconosAreaNotificacion()
        Try
            Dim hWndTray As Integer
            Dim hWndAreaNotificacion As Integer
            Dim hWndEsquina As Integer
            Dim hWndTrayIco As Integer
            Dim R1 As RECT
            Dim i As Long
            Dim j As Long

            hWndTray = FindWindowEx(0, 0, "Shell_TrayWnd", "")
            hWndAreaNotificacion = FindWindowEx(hWndTray, 0, "TrayNotifyWnd", "")
            hWndEsquina = FindWindowEx(hWndAreaNotificacion, 0, "SysPager", "")
            hWndTrayIco = FindWindowEx(hWndEsquina, 0, "ToolbarWindow32", "Notification Area")
            GetClientRect(hWndTrayIco, R1)

            For i = 0 To R1.Right Step 5
                For j = 0 To R1.Bottom Step 5
                    ' lParam packs y into the high word and x into the low word: x=10, y=5 gives
                    ' 5*65536+10 = 327690.
                    SendMessage(hWndTrayIco, WM_MOUSEMOVE, 0, ((j * 65536) + i))
                Next
            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Runs whenever the engine switches speaker: dictation setup (hotkeys, microphone) comes
    ''' first, then voice commands, then the language cache and resource culture, and finally
    ''' Cargado is raised. Any exception stops the chain and is only logged, so Cargado is not
    ''' raised in that case.
    ''' </summary>
    Private Sub m_Engine_SpeakerChanged() Handles m_Engine.SpeakerChanged
        Try
            Dim usuario As String = iniciarDictado()

            iniciarComandos()
            ' m_Lengua is refreshed only after iniciarDictado, so the culture that call applied
            ' came from the previous language. The next line applies it again with the new
            ' language.
            m_Lengua = IdiomaUsuario
            My.Resources.Culture = GetCultureDragon()
            RaiseEvent Cargado(usuario, CultureDragon)
        Catch ex As Exception
            LogFile.CLogFile.addError(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Handles both speaker closing and engine closing. The microphone and command objects are
    ''' unregistered before Descargado is raised, so subscribers see them already released.
    ''' </summary>
    Private Sub m_Engine_SpeakerClosing() Handles m_Engine.SpeakerClosing, m_Engine.EngineClosing
        Try

            m_Mic.UnRegister()
            m_VCmd.UnRegister()

            RaiseEvent Descargado()
        Catch ex As Exception
            LogFile.CLogFile.addError(ex.ToString)
        End Try

    End Sub

    Public Property FicheroDoc() As String
        Get
            Return m_fichero
        End Get
        Set(ByVal valor As String)
            m_fichero = valor
        End Set
    End Property

    Public Property StoppingTranscribe() As Boolean
        Get
            Return m_StoppingTranscribe
        End Get
        Set(value As Boolean)
            m_StoppingTranscribe = value
        End Set
    End Property

    Public ReadOnly Property MenuCorreccionActivo As Boolean
        Get
            Return m_MenuCorreccionActivo
        End Get
    End Property

    Public ReadOnly Property Mic As DNSTools.DgnMicBtn
        Get
            Return m_Mic
        End Get
    End Property

    Public ReadOnly Property Engine As DNSTools.DgnEngineControl
        Get
            Return m_Engine
        End Get
    End Property

    ''' <summary>
    ''' Queries the engine's current speaker language on every read, unlike m_Lengua, which is
    ''' cached when the speaker changes.
    ''' </summary>
    Public ReadOnly Property IdiomaUsuario As LenguaDragon
        Get
            Return Lengua(m_Engine.SpeakerLanguage)
        End Get
    End Property

    ''' <summary>
    ''' Also computed from the live engine language rather than m_Lengua. French maps to fr-BE, and
    ''' an engine error leaves the en-US default.
    ''' </summary>
    Public ReadOnly Property CultureDragon As Globalization.CultureInfo
        Get
            Dim sCultura As String = "en-US"
            Try
                Select Case Lengua(m_Engine.SpeakerLanguage)
                    Case DragonInterface.LenguaDragon.Español
                        sCultura = "es-ES"
                        Exit Select

                    Case DragonInterface.LenguaDragon.English
                        sCultura = "en-US"
                        Exit Select

                    Case DragonInterface.LenguaDragon.Français
                        sCultura = "fr-BE"
                        Exit Select

                    Case DragonInterface.LenguaDragon.Nederlands
                        sCultura = "nl-NL"
                        Exit Select

                    Case DragonInterface.LenguaDragon.Deutsch
                        sCultura = "de-DE"
                        Exit Select

                    Case DragonInterface.LenguaDragon.Italiano
                        sCultura = "it-IT"
                        Exit Select

                End Select
            Catch ex As Exception
                LogFile.CLogFile.addError(ex)
            End Try
            Return New Globalization.CultureInfo(sCultura)
        End Get
    End Property

    ''' <summary>
    ''' Default property, so indexing an instance with a language constant returns the matching
    ''' LenguaDragon. Several constants fall into each group: for example 1033 or 2057 give English
    ''' and 1034 gives Español. Any unlisted value or an exception gives English.
    ''' </summary>
    Public Default ReadOnly Property Lengua(ByVal lenguaConstantes As DNSTools.DgnLanguageConstants) As LenguaDragon
        Get
            Try

                Select Case lenguaConstantes
                    Case 1034, 61450, 62474
                        Return LenguaDragon.Español

                    Case 1033, 2057, 3081, 61449, 62473, 9
                        Return LenguaDragon.English

                    Case 1036
                        Return LenguaDragon.Français

                    Case 1043
                        Return LenguaDragon.Nederlands

                    Case 1031
                        Return LenguaDragon.Deutsch

                    Case 1040
                        Return LenguaDragon.Italiano

                    Case Else
                        Return LenguaDragon.English

                End Select
            Catch ex As Exception
                Return LenguaDragon.English
            End Try

        End Get
    End Property

    Public ReadOnly Property UsrCompleto As Boolean
        Get
            Return Engine.SpeakerLMECompleted
        End Get
    End Property

    ''' <summary>
    ''' Opens the engine's transcription settings dialog, passing a fixed wave-file path and Missing
    ''' for the last argument.
    ''' </summary>
    Public Sub AbrirTranscripcion()
        Try
            m_Engine.DlgShow(DNSTools.DgnDialogConstants.DgnDialog_TranscriptionSettings, 0, "C:\Memo015.wav", System.Reflection.Missing.Value)
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Finds the engine's executables from its system ini file and starts them. The ini is looked
    ''' for in the first subfolder of the shared program-data Nuance folder. Failures while locating
    ''' the file are logged, and nothing is started for a path that is not found.
    ''' </summary>
    Public Sub iniciarProcesoDragon()
        Try
            Dim dirProcesoDragon As String = ""
            Dim dirProcesoDragon64 As String = ""
            Try

                Dim rutaFicheroRegistroNuance = System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & IO.Path.DirectorySeparatorChar & "Nuance\"
                ' Uses only the first subdirectory. With none, the index throws and the inner
                ' Catch logs it, leaving both paths empty so nothing is started.
                rutaFicheroRegistroNuance = IO.Directory.GetDirectories(rutaFicheroRegistroNuance)(0)

                If IO.Directory.Exists(rutaFicheroRegistroNuance) Then
                    'vemos si sale bien aquí sólo con el primer fichero
                    rutaFicheroRegistroNuance = rutaFicheroRegistroNuance & System.IO.Path.DirectorySeparatorChar

                    Dim RutaFichero As String = rutaFicheroRegistroNuance & "nssystem.ini"
                    If IO.File.Exists(RutaFichero) Then
                        Dim linea As String
                        Dim sr As IO.StreamReader = New StreamReader(RutaFichero)

                        linea = ""
                        linea = sr.ReadLine()
                        While linea IsNot Nothing
                            Try

                                ' Every line of the ini is written to the log before it is
                                ' checked.
                                LogFile.CLogFile.addWarn("line: " & linea)
                                If linea.StartsWith("Code Directory=") Then
                                    ' Keeps the text after the first '=' and appends the
                                    ' executable name, so "Code Directory=D" becomes
                                    ' "D\natspeak.exe"; a later matching line overwrites an
                                    ' earlier one.
                                    dirProcesoDragon = linea.Substring(linea.IndexOf("="c) + 1) & System.IO.Path.DirectorySeparatorChar & "natspeak.exe"
                                End If
                                If linea.StartsWith("Code x64 Directory=") Then
                                    dirProcesoDragon64 = linea.Substring(linea.IndexOf("="c) + 1) & System.IO.Path.DirectorySeparatorChar & "natspeak.exe"
                                End If
                                linea = sr.ReadLine()
                            Catch ex As Exception
                                ' Reading the next line inside the Catch keeps the loop moving
                                ' past a line that fails instead of repeating it forever.
                                linea = sr.ReadLine()
                                LogFile.CLogFile.addError("EXCEPCION AL BUSCAR EL EJECUTABLE: " & ex.ToString)
                            End Try

                        End While
                        sr.Close()

                    End If

                End If
            Catch ex As Exception
                LogFile.CLogFile.addError("activarRegistroNuestroDragon - Sub FormularioActivacion", ex)
            End Try
            ' Each path that was found and exists on disk is started, the 64-bit one first; when
            ' the file lists both and both exist, both are started.
            If dirProcesoDragon64.Length > 0 Then
                If IO.File.Exists(dirProcesoDragon64) Then Process.Start(dirProcesoDragon64)
            End If

            If dirProcesoDragon.Length > 0 Then
                If IO.File.Exists(dirProcesoDragon) Then Process.Start(dirProcesoDragon)
            End If
            Exit Sub
        Catch ex As Exception
            LogFile.CLogFile.addError("IniciarProcesoDragon", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the engine's major version, or 0 when the engine call throws; VoctoolsDll builds its
    ''' folder name from this number.
    ''' </summary>
    Public Function GetMajorVersion() As Integer
        Dim majorVersion As Short
        Dim minorVersion As Short
        Dim QFE As Short

        Try
            m_Engine.GetEngineVersion(majorVersion, minorVersion, QFE)
        Catch ex As Exception
            LogFile.CLogFile.addError("DragonInterface.GetMajorVersion", ex)
            Return 0
        End Try

        Return majorVersion
    End Function

    ''' <summary>
    ''' Acts only while the engine is running. With a speaker loaded, the microphone is switched on
    ''' if it was off, then the microphone and command objects are unregistered. The engine itself
    ''' is unregistered last, whether or not a speaker was loaded.
    ''' </summary>
    Public Sub unregister() 'FormDragon.vb !!!
        Try
            'm_Engine.UnRegister { Defines whether to unregister the engine. If you omit this value, the engine is unregistered if no other
            'applications are registered with the engine. Specify a nonzero value to force the engine to be unregistered, even if other applications are
            'still registered.

            ' Shutting down
            If m_Engine.EngineRunning Then
                If m_Engine.Speaker.Length > 0 Then
                    If m_Mic.MicState = DNSTools.DgnMicStateConstants.DgnMicState_Off Then
                        m_Mic.MicState = DNSTools.DgnMicStateConstants.DgnMicState_On
                    End If

                    ' Unregister MICBTN Object

                    m_Mic.UnRegister()

                    ' Unregister VCmd Object

                    m_VCmd.UnRegister()
                End If

                ' Shut down the DgnEngine object
                m_Engine.UnRegister()

            End If


        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Creates the vocabulary tools once, bound to the current speaker and topic, and keeps the
    ''' builder and analyzer for later use. If anything throws, regsvr32 is launched on the path
    ''' from VoctoolsDll and the error is logged. A later call retries only while _dgnVocTools is
    ''' still Nothing.
    ''' </summary>
    Public Sub InicializarVocabularioDragon()
        Try
            If _dgnVocTools Is Nothing Then
                _dgnVocTools = New DgnVocTools.DgnVocToolsClass
                _dgnVocTools.Initialize(m_Engine.Speaker, m_Engine.Topic)
                _vocBuilder = _dgnVocTools.VocabularyBuilder
                _dgnWordAnalyzer = _dgnVocTools.WordAnalyzer
            End If
        Catch ex As Exception
            EjecutarRegVocToolsDll()
            LogFile.CLogFile.addError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Starts regsvr32 with the quoted DLL path in a hidden window and returns without waiting, so
    ''' registration may still be running when the caller continues. An empty path from VoctoolsDll
    ''' is passed as an empty quoted argument.
    ''' </summary>
    Private Sub EjecutarRegVocToolsDll()
        Try
            Dim rutaVocToolsDll As String = VoctoolsDll()
            Dim proces As New Process
            proces.StartInfo.Arguments = """" & rutaVocToolsDll & """"
            proces.StartInfo.UseShellExecute = False
            proces.StartInfo.RedirectStandardOutput = False
            proces.StartInfo.RedirectStandardError = False
            proces.StartInfo.ErrorDialog = False
            proces.StartInfo.CreateNoWindow = True
            proces.StartInfo.FileName = "regsvr32"
            proces.Start()
        Catch ex As Exception
            LogFile.CLogFile.addError("DragonInterface.EjecutarRegVocToolsDll", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Looks for a Nuance folder directly under Program Files and returns
    ''' NaturallySpeaking&lt;major&gt;\Program\voctools.dll inside it when that file exists. For
    ''' example, major version 12 gives ...\Nuance\NaturallySpeaking12\Program\voctools.dll. Returns
    ''' an empty string when the folder or file is missing or on any error. A failed version lookup
    ''' makes the folder name end in 0.
    ''' </summary>
    Public Function VoctoolsDll() As String
        Try
            Dim rutaInstalacionDragon As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ProgramFiles)

            Dim rutasDirectorios As String() = IO.Directory.GetDirectories(rutaInstalacionDragon)

            For Each dir As String In rutasDirectorios
                ' Compares the full path string exactly, so the folder must be named Nuance with
                ' this casing.
                If dir = rutaInstalacionDragon & IO.Path.DirectorySeparatorChar & "Nuance" Then
                    Dim subRuta As String = "\NaturallySpeaking" & GetMajorVersion() & "\Program\voctools.dll"
                    Dim rutaEstaVersionDragon As String = dir & subRuta
                    If IO.File.Exists(rutaEstaVersionDragon) Then
                        Return rutaEstaVersionDragon
                    Else
                        Return ""
                    End If

                End If
            Next
            Return ""
        Catch ex As Exception
            LogFile.CLogFile.addError("Devolver ruta VocToolsDLL", ex)
        End Try

        Return ""
    End Function


    ''' <summary>
    ''' Registers this application with the engine using REGISTRO_DRAGON; errors are logged rather
    ''' than raised to the caller.
    ''' </summary>
    Public Sub iniciarMotor()

        Try
            'Registrar 'el motor': No arranca automáticamente el programa
            m_Engine.Register(REGISTRO_DRAGON)


        Catch ex As Exception
            LogFile.CLogFile.addError(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the loaded speaker's name, or an empty string when none is loaded; hotkeys are given
    ''' defaults first in either case. The resource culture and the microphone registration are
    ''' tried separately, so a failure in one is logged without stopping the other, and the name is
    ''' still returned.
    ''' </summary>
    Public Function iniciarDictado() As String

        Dim strSpeaker As String = String.Empty  'UserForm lo necesita para mostrar el usuario elegido y su lengua en el botón respectivo

        Try

            'Antes de registar el usuario al engine, hay que modificar los hotkeys por defecto que los pone dragon a 0. Estas teclas son accesos
            'directos en el proceso natspeak.exe. Se ha comprobado que con un ESTADO 0 se lanzan aplicaciones en seco / cancela todo el Dragon

            modificarHotKeys()
            strSpeaker = m_Engine.Speaker

            If strSpeaker IsNot Nothing AndAlso strSpeaker.Length > 0 Then

                Try
                    My.Resources.Culture = GetCultureDragon()
                Catch ex As Exception
                    LogFile.CLogFile.addError(ex.ToString)
                End Try

                Try
                    m_Mic.Register(REGISTRO_DRAGON)

                Catch ex As Exception
                    LogFile.CLogFile.addError(ex.ToString)
                End Try
                'NOTE: salta al evento entresivo - m_Engine_SpeakerChanged()

                Return strSpeaker
            Else
                Return ""
            End If

        Catch ex As Exception
            LogFile.CLogFile.addError(ex.ToString)
            ' A failure before the speaker was read leaves strSpeaker empty; a failure after that
            ' returns the name already read.
            If strSpeaker Is Nothing Then strSpeaker = ""
            Return strSpeaker
        End Try

    End Function

    ''' <summary>
    ''' Registers the voice-command object only when a speaker is loaded; otherwise nothing is
    ''' registered and nothing is logged.
    ''' </summary>
    Public Sub iniciarComandos()

        Try


            If m_Engine.Speaker IsNot Nothing AndAlso m_Engine.Speaker.Length > 0 Then m_VCmd.Register("", REGISTRO_DRAGON)

            'NOTE: COMBERSACIONAL = Dmin_DisplayList {\-c1\} => #LANG1,Insert List<Dmin_DrlSelectItem{\-c1\}>
            'NOTE: SIMPLE = Dmin_OtherItems {\-x\}
        Catch ex As Exception
            LogFile.CLogFile.addError(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Registers the engine before assigning the speaker path; the rest of the setup (hotkeys,
    ''' microphone, commands, language) is in the SpeakerChanged handler.
    ''' </summary>
    Public Sub iniciarMotorConUsuario(ByVal rutaUsuario As String)
        Try
            m_Engine.Register(REGISTRO_DRAGON)
            m_Engine.Speaker() = rutaUsuario
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Saves before closing so the speaker's changes are written. Does nothing when the engine is
    ''' not running or no speaker is loaded.
    ''' </summary>
    Public Sub cerrarUsuario()
        Try
            If m_Engine.EngineRunning Then
                If m_Engine.Speaker.Length > 0 Then
                    m_Engine.SpeakerSave()
                    m_Engine.SpeakerClose()
                End If
            End If
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Re-runs the SpeakerChanged setup directly for the current speaker, which registers dictation
    ''' and commands again and raises Cargado. Does nothing when the engine is not running.
    ''' </summary>
    Public Sub cambiarUsuario()
        Try
            If m_Engine.EngineRunning Then

                Call m_Engine_SpeakerChanged()

            End If

        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Feeds the text to the engine as if it had been spoken, then checks whether it was one of two
    ''' configured commands that also move the Word selection between bracketed fields. Any error is
    ''' logged and not raised.
    ''' </summary>
    Public Sub ejecutarComandoMimic(ByVal comando As String)
        Try
            m_Engine.RecognitionMimic(comando)

            Dim o As New ConfiguracionComandos(ComandoDragon.deshacer)
            ' Compares against the command string that ConfiguracionComandos gives for the cached
            ' culture. The comparison is exact and case-sensitive.
            If o.ComandoString(GetCultureDragon()) = comando Then
                buscarCampo()
            End If

            o = New ConfiguracionComandos(ComandoDragon.CampoSiguiente)
            If o.ComandoString(GetCultureDragon()) = comando Then
                ' For the next-field command the search runs with adelante False, which sets the
                ' Word search direction to backward.
                buscarCampo(False)
            End If


            'NOTE: COMBERSACIONAL = Dmin_DisplayList {\-c1\} => #LANG1,Insert List<Dmin_DrlSelectItem{\-c1\}>

            'NOTE: SIMPLE = Dmin_OtherItems {\-x\}

            Exit Sub
        Catch ex As Exception
            LogFile.CLogFile.addError("", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Turns a phrase into a HeardWord script and runs it. If anything throws, it falls back to
    ''' replaying the original phrase with ejecutarComandoMimic.
    ''' </summary>
    Public Sub ejecutarComandoHeardword(ByVal comando As String)
        Dim comandoOriginal As String = comando
        Try
            ' Listed formatting phrases are replaced by their backslash forms, so each stays a
            ' single word after the split below; any other phrase passes through unchanged.
            Select Case comando
                Case "caps on"
                    comando = "\Caps-On"
                Case "caps off"
                    comando = "\Caps-Off"
                Case "all caps on"
                    comando = "\All-Caps-On"
                Case "all caps off"
                    comando = "\All-Caps-Off"
                Case "activar todas mayúsculas"
                    comando = "\Activar-todas-mayúsculas"
                Case "desactivar todas mayúsculas"
                    comando = "\Desactivar-todas-mayúsculas"
                Case "activar mayúscula inicial"
                    comando = "\Activar-mayúscula-inicial"
                Case "desactivar mayúscula inicial"
                    comando = "\Desactivar-mayúscula-inicial"

            End Select

            ' Each space-separated word becomes its own quoted argument: "caps on" becomes
            ' heardword "\Caps-On", and "buenos días" becomes heardword "buenos", "días".
            comando = "heardword """ & comando.Replace(" ", """, """) & """"

            Dim mensajeError As String = ""
            ' CheckScript fills mensajeError with any problem it finds in the script; the script
            ' runs only when the message comes back empty or Nothing.
            m_VCmd.CheckScript(comando, mensajeError)
            If mensajeError Is Nothing OrElse mensajeError = "" Then
                ' A sleeping microphone is switched on for the script and m_Dormido is set, so
                ' m_VCmd_ActionComplete puts it back to sleep once the action completes.
                If m_Mic.MicState = DNSTools.DgnMicStateConstants.DgnMicState_Asleep Then 'en comandos salimos con el Dragon dormido. Se despierta automáticamente al salir
                    m_Dormido = True
                    m_Mic.MicState = DNSTools.DgnMicStateConstants.DgnMicState_On
                End If
                m_VCmd.ExecuteScript(comando)
            Else
                LogFile.CLogFile.addError("Please check the voice command: " & mensajeError)
            End If
        Catch ex As Exception
            ' ejecutarComandoMimic catches its own errors, so both exceptions are logged here only
            ' if that fallback call itself throws.
            Try
                'Buscamos error de "recognitionmimic"

                ejecutarComandoMimic(comandoOriginal)
            Catch ex1 As Exception
                LogFile.CLogFile.addError(ex.ToString)
                LogFile.CLogFile.addError(ex1.ToString)
            End Try

        End Try
    End Sub

    ''' <summary>
    ''' Validates and then runs a raw script. Unlike ejecutarComandoHeardword, it does not wake a
    ''' sleeping microphone and has no mimic fallback.
    ''' </summary>
    Public Sub ejecutarComando(ByVal comando As String)
        Try

            Dim mensajeError As String = ""
            m_VCmd.CheckScript(comando, mensajeError)
            If mensajeError Is Nothing OrElse mensajeError = "" Then
                m_VCmd.ExecuteScript(comando)
            Else
                LogFile.CLogFile.addError("Por favor, revíse el comando introducido, parece que contiene errores: " & mensajeError)
            End If

        Catch ex As Exception
            LogFile.CLogFile.addError(ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Returns a two-letter language code for any named speaker, not only the loaded one, using the
    ''' same code groups as the Lengua property. Unknown codes and errors give "en".
    ''' </summary>
    Public Function GetAnySpeakerLanguage(ByVal anyspeaker As String) As String
        Dim dialect As String
        Dim splang As Long

        Try
            splang = m_Engine.SpeakerLanguage(anyspeaker)

            Select Case splang
                Case 1034, 61450, 62474
                    dialect = "es"
                Case 9, 3081, 61449, 62473, 2057, 1033
                    dialect = "en"
                Case 1036
                    dialect = "fr"
                Case 1031
                    dialect = "de"
                Case 1043
                    dialect = "nl"
                Case 1040
                    dialect = "it"
                Case Else
                    dialect = "en"
            End Select
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
            Return "en"
        End Try
        Return dialect
    End Function


    ''' <summary>
    ''' Uses the cached m_Lengua rather than querying the engine, so the result reflects the speaker
    ''' as of the last SpeakerChanged handling.
    ''' </summary>
    Public Function GetCultureDragon() As System.Globalization.CultureInfo
        Try


            Select Case m_Lengua
                Case LenguaDragon.Español
                    Return New Globalization.CultureInfo("es-ES")
                Case LenguaDragon.English
                    Return New Globalization.CultureInfo("en-US")
                Case LenguaDragon.Français
                    Return New Globalization.CultureInfo("fr-BE")
                Case LenguaDragon.Nederlands
                    Return New Globalization.CultureInfo("nl-NL")
                Case LenguaDragon.Deutsch
                    Return New Globalization.CultureInfo("de-DE")
                Case LenguaDragon.Italiano
                    Return New Globalization.CultureInfo("it-IT")
                Case Else
                    Return New Globalization.CultureInfo("en-US")
            End Select
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
            Return New Globalization.CultureInfo("en-US")
        End Try
    End Function

    ''' <summary>
    ''' Returns the display name of the current dictation source, or an empty string if either
    ''' engine call throws.
    ''' </summary>
    Public Function ObtenerFuenteDictado() As String
        Try
            Return m_Engine.DictationSourceNameGet(m_Engine.DictationSource)
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

    Public Function ObtenerVocabulario() As String
        Try
            Return m_Engine.Topic
        Catch ex As Exception
            Return String.Empty
        End Try

    End Function

    ''' <summary>
    ''' Derives the output text path from the audio file name and records the transcription state:
    ''' Transcribiendo, then Correcto if no step throws, or Incorrecto on an exception.
    ''' </summary>
    Public Sub Transcribir(ByVal fichero As String)

        Try
            ' Spaces around the name are trimmed and the extension is replaced: " memo.wav " gives
            ' the temp folder path followed by "memo.txt".
            m_tempFichero = IO.Path.GetTempPath() + IO.Path.GetFileNameWithoutExtension(Trim(fichero)) + ".txt"

            m_EstadoActualTranscripcion = ESTADO.Transcribiendo

            Console.WriteLine("Indexxxx " & index & " Total " & totGrabaciones)

            LogFile.CLogFile.addDebug("OK - Comienza la transcripción")

            m_EstadoActualTranscripcion = ESTADO.Correcto

        Catch ex As Exception
            m_EstadoActualTranscripcion = ESTADO.Incorrecto
            LogFile.CLogFile.addError("Exception in CDragonInterface.vb - Sub Transcribir", ex)
        End Try
    End Sub

    Public Sub getevent()

    End Sub

    ''' <summary>
    ''' Sets the public cancel flag and marks the current transcription as Incorrecto.
    ''' </summary>
    Public Sub pararTranscripcion()
        Try
            m_CancelarTodas = True
            m_EstadoActualTranscripcion = ESTADO.Incorrecto
        Catch ex As Exception
            LogFile.CLogFile.addError("Exception. CDragonInterface.vb - Sub pararTranscripcion", ex)
        End Try
    End Sub


    ''' <summary>
    ''' Raises the shared CerradoCuadroUsuarioExito with True only when the vocabulary-edit dialog
    ''' closes with exit code 0; other dialogs and exit codes are ignored.
    ''' </summary>
    Private Sub DialogClosed(ByRef dialog As DNSTools.DgnDialogConstants, ByRef exitCode As Integer) Handles m_Engine.DialogClosed
        Try
            If dialog = DNSTools.DgnDialogConstants.DgnDialog_VocabularyEdit And exitCode = 0 Then
                RaiseEvent CerradoCuadroUsuarioExito(True)
            End If
        Catch ex As Exception
            LogFile.CLogFile.addError("DialogClosed", ex)
        End Try


    End Sub

    ''' <summary>
    ''' Gives each of nine engine hotkey options that is 0 a plain function key, F1 to F9 in the
    ''' order below; options already set are left unchanged. The commands-only and dictation-only
    ''' hotkeys are not defaulted here.
    ''' </summary>
    Private Sub modificarHotKeys()
        Try
            'http://soft411.com/DragonNaturallySpeaking/saSoftware/DragonNaturallySpeaking/Official+Nuance+Dragon+Support+Articles+and+FAQs/Commands/Commands+and+Control+Scripts/Migrate+Command+and+Control+Hotkey+Settings+to+a+New+Computer

            If m_Engine.Option(DgnEngineOption_HotKey_MicOnOff) = 0 Then
                m_Engine.Option(DgnEngineOption_HotKey_MicOnOff) = Keys.F1
            End If

            If m_Engine.Option(DgnEngineOption_HotKey_CorrectionHotKey) = 0 Then
                m_Engine.Option(DgnEngineOption_HotKey_CorrectionHotKey) = Keys.F2
            End If

            'NOTE: no modifico esta opcion, pero me causa un potente error en la ejecución
            If m_Engine.Option(DgnEngineOption_HotKey_DragonBar) = 0 Then
                m_Engine.Option(DgnEngineOption_HotKey_DragonBar) = Keys.F3
            End If

            'NOTE: ESTADO 0 = Está desactivado aunque se active y desactive desde la propia ventana de configurae hotkeys.
            If m_Engine.Option(DgnEngineOption_HotKey_Sleep) = 0 Then
                m_Engine.Option(DgnEngineOption_HotKey_Sleep) = Keys.F4
            End If

            If m_Engine.Option(DgnEngineOption_HotKey_PressToTalk) = 0 Then
                m_Engine.Option(DgnEngineOption_HotKey_PressToTalk) = Keys.F5
            End If

            If m_Engine.Option(DgnEngineOption_HotKey_Playback) = 0 Then
                m_Engine.Option(DgnEngineOption_HotKey_Playback) = Keys.F6
            End If

            If m_Engine.Option(DgnEngineOption_HotKey_FastPlayback) = 0 Then
                m_Engine.Option(DgnEngineOption_HotKey_FastPlayback) = Keys.F7
            End If

            If m_Engine.Option(DgnEngineOption_HotKey_DictationBox) = 0 Then
                m_Engine.Option(DgnEngineOption_HotKey_DictationBox) = Keys.F8
            End If

            If m_Engine.Option(DgnEngineOption_HotKey_SelectNextVariable) = 0 Then
                m_Engine.Option(DgnEngineOption_HotKey_SelectNextVariable) = Keys.F9
            End If

        Catch ex As Exception
            LogFile.CLogFile.addError("modificarHotKeys", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shared helper that drives Word through its interop Global object to select the next or
    ''' previous bracketed field around the current selection. If Word cannot be reached, it logs a
    ''' warning and returns without searching.
    ''' </summary>
    Public Shared Sub buscarCampo(Optional ByVal adelante As Boolean = True)
        Try
            Dim wordMacroAppl As Microsoft.Office.Interop.Word.Global

            Try
                wordMacroAppl = New Microsoft.Office.Interop.Word.Global
            Catch ex As Exception
                LogFile.CLogFile.addWarn("Crear objeto Word, no está ejecutándose o no está instalado", ex.ToString)
                Exit Sub
            End Try


            wordMacroAppl.Selection.Find.ClearFormatting()
            With wordMacroAppl.Selection.Find
                ' Wildcard pattern for a literal "[" followed by any text and then "]": in "Dear
                ' [Name]," the search selects "[Name]".
                .Text = "\[*\]"
                .Replacement.Text = ""

                .Forward = adelante
                ' wdFindContinue lets the search wrap past the end of the document, or the start
                ' when searching backward, instead of stopping there.
                .Wrap = Microsoft.Office.Interop.Word.WdFindWrap.wdFindContinue
                .Format = False
                .MatchCase = False
                .MatchWholeWord = False
                .MatchAllWordForms = False
                .MatchWildcards = True
            End With
            wordMacroAppl.Selection.Find.Execute()

        Catch ex As Exception
            LogFile.CLogFile.addError("MACRO", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Lets shared callers raise CerradoCuadroUsuarioExito with their own flag, because an event
    ''' can only be raised from inside its declaring class.
    ''' </summary>
    Public Shared Sub cargandoUsuario(ByVal cargando As Boolean)

        Try
            RaiseEvent CerradoCuadroUsuarioExito(cargando)
        Catch ex As Exception
            LogFile.CLogFile.addError(ex.ToString)
        End Try
    End Sub

    Private Sub m_Engine_DragonBarStatusChanged(ByRef Status As DNSTools.DragonBarStatusConstants) Handles m_Engine.DragonBarStatusChanged
        Try
            RaiseEvent DragonCerrado(Status)
        Catch ex As Exception
            LogFile.CLogFile.addError(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Reports m_Mic.MicState as read when the event fires, not the NewState argument.
    ''' </summary>
    Private Sub m_Mic_MicState(ByRef NewState As Short) Handles m_Mic.MicState
        Try
            RaiseEvent CambioEstadoMic(m_Mic.MicState)
        Catch ex As Exception
            LogFile.CLogFile.addError(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Finishes the wake-for-script cycle from ejecutarComandoHeardword: if that method woke a
    ''' sleeping microphone, it is put back to sleep and the flag is cleared. Runs after every
    ''' action but does nothing while the flag is False.
    ''' </summary>
    Private Sub m_VCmd_ActionComplete(ByRef ID As Integer, ByRef Aborted As Boolean) Handles m_VCmd.ActionComplete
        If m_Dormido Then
            m_Mic.MicState = DNSTools.DgnMicStateConstants.DgnMicState_Asleep
            m_Dormido = False
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds a key value from an engine hotkey setting. KeyEventArgs splits it into key code and
    ''' modifier flags; then 262144 is added for Control, 131072 for Alt and 65536 for Shift. For
    ''' example, F1 with Shift gives 112 + 65536 = 65648. On an exception it returns Keys.None, the
    ''' default for the return type.
    ''' </summary>
    Private Function ConvertirTeclaDragon(teclaDragon As Keys) As Keys
        Dim prefijos As Integer = 0
        Try
            Dim tecla As New KeyEventArgs(teclaDragon)
            Dim k As Keys = tecla.KeyCode

            If tecla.Control Then
                prefijos = 262144
            End If
            If tecla.Alt Then
                prefijos += 131072
            End If
            If tecla.Shift Then
                prefijos += 65536
            End If
            k = CType(k + prefijos, Keys)
            Return k
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Function

    ''' <summary>
    ''' Each getter below reads one engine hotkey option and converts it with ConvertirTeclaDragon;
    ''' an exception returns Keys.None.
    ''' </summary>
    Public Function MicHotkeyMicOnOff() As Keys
        Try
            Dim teclaDragon As Keys = m_Engine.Option(DNSTools.DgnEngineOptionConstants.DgnEngineOption_HotKey_MicOnOff)
            Return ConvertirTeclaDragon(teclaDragon)
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Function

    Public Function CorrectionHotKey() As Keys
        Try
            Dim teclaDragon As Keys = m_Engine.Option(DNSTools.DgnEngineOptionConstants.DgnEngineOption_HotKey_CorrectionHotKey)
            Return ConvertirTeclaDragon(teclaDragon)
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Function

    ''' <summary>
    ''' modificarHotKeys does not default this option, so the value is whatever the engine holds; 0
    ''' converts to Keys.None.
    ''' </summary>
    Public Function CommandsOnlyHotKey() As Keys
        Try
            Dim teclaDragon As Keys = m_Engine.Option(DNSTools.DgnEngineOptionConstants.DgnEngineOption_HotKey_CommandsOnly)
            Return ConvertirTeclaDragon(teclaDragon)
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Function

    ''' <summary>
    ''' Also not defaulted by modificarHotKeys; a 0 setting comes back as Keys.None.
    ''' </summary>
    Public Function DictationOnlyHotKey() As Keys
        Try
            Dim teclaDragon As Keys = m_Engine.Option(DNSTools.DgnEngineOptionConstants.DgnEngineOption_HotKey_DictationOnly)
            Return ConvertirTeclaDragon(teclaDragon)
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Function

    Public Function DragonBarHotKey() As Keys
        Try
            Dim teclaDragon As Keys = m_Engine.Option(DNSTools.DgnEngineOptionConstants.DgnEngineOption_HotKey_DragonBar)
            Return ConvertirTeclaDragon(teclaDragon)
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Function

    Public Function SleepHotKey() As Keys
        Try
            Dim teclaDragon As Keys = m_Engine.Option(DNSTools.DgnEngineOptionConstants.DgnEngineOption_HotKey_Sleep)
            Return ConvertirTeclaDragon(teclaDragon)
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Function

    Public Function PressToTalkHotKey() As Keys
        Try
            Dim teclaDragon As Keys = m_Engine.Option(DNSTools.DgnEngineOptionConstants.DgnEngineOption_HotKey_PressToTalk)
            Return ConvertirTeclaDragon(teclaDragon)
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Function

    Public Function PlaybackHotKey() As Keys
        Try
            Dim teclaDragon As Keys = m_Engine.Option(DNSTools.DgnEngineOptionConstants.DgnEngineOption_HotKey_Playback)
            Return ConvertirTeclaDragon(teclaDragon)
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Function

    Public Function FastPlaybackHotKey() As Keys
        Try
            Dim teclaDragon As Keys = m_Engine.Option(DNSTools.DgnEngineOptionConstants.DgnEngineOption_HotKey_FastPlayback)
            Return ConvertirTeclaDragon(teclaDragon)
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Function

    Public Function DictationBoxHotKey() As Keys
        Try
            Dim teclaDragon As Keys = m_Engine.Option(DNSTools.DgnEngineOptionConstants.DgnEngineOption_HotKey_DictationBox)
            Return ConvertirTeclaDragon(teclaDragon)
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Function

    ''' <summary>
    ''' Reads the option that modificarHotKeys defaults to F9 when the engine had it at 0.
    ''' </summary>
    Public Function SelectNextVariableHotKey() As Keys
        Try
            Dim teclaDragon As Keys = m_Engine.Option(DNSTools.DgnEngineOptionConstants.DgnEngineOption_HotKey_SelectNextVariable)
            Return ConvertirTeclaDragon(teclaDragon)
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Function

End Class
