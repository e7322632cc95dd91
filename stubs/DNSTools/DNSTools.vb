' Stand-in for the Dragon NaturallySpeaking SDK type library DNSTools: the engine control, the voice
' commands and the microphone button, with only the members the program calls. There is no speech engine
' here. One engine per process keeps its state in memory (loaded speaker, microphone state, hotkey
' options) and raises the events of the registered controls when that state changes. The engine counts
' as running while a process named natspeak exists; DgnEngineControlClass.CerrarDragonBar() is the
' user closing the DragonBar while natspeak runs on. ExecuteScript and RecognitionMimic write what they
' were given to the log (LogFile.CLogFile) as "DNSTools ExecuteScript: ..." and
' "DNSTools RecognitionMimic: ...".
Imports System.Globalization
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions
Imports System.Threading

Namespace DNSTools

    Public Enum DgnMicStateConstants
        DgnMicState_Off = 1
        DgnMicState_On = 2
        DgnMicState_Asleep = 3
    End Enum

    Public Enum DgnDialogConstants
        DgnDialog_Users = 1
        DgnDialog_AddUser = 2
        DgnDialog_VocabularyEdit = 3
        DgnDialog_TranscriptionSettings = 4
    End Enum

    Public Enum DgnEngineOptionConstants
        DgnEngineOption_HotKey_MicOnOff = 1
        DgnEngineOption_HotKey_CorrectionHotKey = 2
        DgnEngineOption_HotKey_DragonBar = 3
        DgnEngineOption_HotKey_Sleep = 4
        DgnEngineOption_HotKey_PressToTalk = 5
        DgnEngineOption_HotKey_Playback = 6
        DgnEngineOption_HotKey_FastPlayback = 7
        DgnEngineOption_HotKey_DictationBox = 8
        DgnEngineOption_HotKey_SelectNextVariable = 9
        DgnEngineOption_HotKey_CommandsOnly = 10
        DgnEngineOption_HotKey_DictationOnly = 11
    End Enum

    ''' <summary>
    ''' A speaker's language, as the Windows language identifiers that DragonInterface.Lengua maps.
    ''' </summary>
    Public Enum DgnLanguageConstants
        DgnLanguage_USEnglish = 1033
        DgnLanguage_Spanish = 1034
        DgnLanguage_French = 1036
        DgnLanguage_Dutch = 1043
        DgnLanguage_German = 1031
        DgnLanguage_Italian = 1040
    End Enum

    Public Enum DgnDictationSourceConstants
        DgnDictationSource_Microphone = 1
    End Enum

    Public Enum DragonBarStatusConstants
        DragonBarStatus_NotActive = 2
    End Enum

#Region "Engine control"
    Public Interface IDgnEngineControl
        Sub Register(Optional ByVal Flags As Integer = 0)
        Sub UnRegister(Optional ByVal Force As Object = Nothing)
        ReadOnly Property EngineRunning As Boolean
        Property Speaker As String
        Sub SpeakerSave()
        Sub SpeakerClose()
        ReadOnly Property SpeakerModified As Boolean
        Function SpeakerLanguage(Optional ByVal SpeakerName As String = "") As DgnLanguageConstants
        ReadOnly Property SpeakerLMECompleted As Boolean
        ReadOnly Property Topic As String
        ReadOnly Property DictationSource As DgnDictationSourceConstants
        Function DictationSourceNameGet(ByVal Source As DgnDictationSourceConstants) As String
        Sub DlgShow(ByVal Dialog As DgnDialogConstants, ByVal hWndParent As Integer, Optional ByVal Caption As Object = Nothing, Optional ByVal Param As Object = Nothing)
        Sub GetEngineVersion(ByRef Major As Short, ByRef Minor As Short, ByRef QFE As Short)
        Sub RecognitionMimic(ByVal Words As Object)
        ReadOnly Property RecognitionMode As Short
        Property [Option](ByVal Opt As DgnEngineOptionConstants) As Object
    End Interface

    Public Interface DgnEngineControl_Event
        Event SpeakerChanged()
        Event SpeakerClosing()
        Event EngineClosing()
        Event DialogClosed(ByRef Dialog As DgnDialogConstants, ByRef ExitCode As Integer)
        Event DragonBarStatusChanged(ByRef Status As DragonBarStatusConstants)
    End Interface

    <ComImport, Guid("866ECDBF-E96A-4EFB-84A5-DA56479CF59B"), CoClass(GetType(DgnEngineControlClass))>
    Public Interface DgnEngineControl
        Inherits IDgnEngineControl, DgnEngineControl_Event
    End Interface

    Public Class DgnEngineControlClass
        Implements DgnEngineControl

        Private Class Perfil
            Public Nombre As String
            Public Lengua As DgnLanguageConstants
            Public Vocabulario As String = "General"
            Public OpcionesGuardadas As New Dictionary(Of DgnEngineOptionConstants, Object)
        End Class

        ' The one engine of this process, shared by all its clients.
        Private Shared ReadOnly Cerrojo As New Object
        Private Shared ReadOnly Perfiles As New Dictionary(Of String, Perfil)(StringComparer.OrdinalIgnoreCase)
        Private Shared Actual As Perfil
        Private Shared ReadOnly Opciones As New Dictionary(Of DgnEngineOptionConstants, Object)
        Private Shared Modificado As Boolean
        Private Shared ModoReconocimiento As Short = 0 ' normal mode; nothing here changes it
        Private Shared ReadOnly Registrados As New List(Of DgnEngineControlClass)
        Private Shared Vigilante As Timer
        ' Ids of the natspeak process that holds the loaded speaker and of the one the watcher follows.
        Private Shared s_ProcesoUsuario As Integer
        Private Shared s_ProcesoVigilado As Integer

        Private m_Contexto As SynchronizationContext
        Private m_Hilo As Thread

        Public Event SpeakerChanged() Implements DgnEngineControl_Event.SpeakerChanged
        Public Event SpeakerClosing() Implements DgnEngineControl_Event.SpeakerClosing
        Public Event EngineClosing() Implements DgnEngineControl_Event.EngineClosing
        Public Event DialogClosed(ByRef Dialog As DgnDialogConstants, ByRef ExitCode As Integer) Implements DgnEngineControl_Event.DialogClosed
        Public Event DragonBarStatusChanged(ByRef Status As DragonBarStatusConstants) Implements DgnEngineControl_Event.DragonBarStatusChanged

        ''' <summary>
        ''' Id of a running natspeak process, 0 when there is none.
        ''' </summary>
        Private Shared Function ProcesoMotor() As Integer
            Dim id As Integer = 0
            For Each p As Process In Process.GetProcessesByName("natspeak")
                If id = 0 Then id = p.Id
                p.Dispose()
            Next
            Return id
        End Function

        Private Shared Function Vivo(ByVal id As Integer) As Boolean
            Try
                Using p As Process = Process.GetProcessById(id)
                    Return p.ProcessName = "natspeak"
                End Using
            Catch
                Return False
            End Try
        End Function

        Friend Shared ReadOnly Property HayUsuario As Boolean
            Get
                Return Cargado() IsNot Nothing
            End Get
        End Property

        ''' <summary>
        ''' The loaded speaker; once natspeak has gone, the engine's speaker and options are gone too.
        ''' </summary>
        Private Shared Function Cargado() As Perfil
            If Actual IsNot Nothing AndAlso Not Vivo(s_ProcesoUsuario) Then Olvidar()
            Return Actual
        End Function

        Private Shared Sub Olvidar()
            SyncLock Cerrojo
                Actual = Nothing
                Opciones.Clear()
                Modificado = False
            End SyncLock
            DgnMicBtnClass.CambiarEstado(DgnMicStateConstants.DgnMicState_Off)
        End Sub

        Friend Shared Sub Anotar(ByVal que As String, ByVal texto As String)
            LogFile.CLogFile.addDebug("DNSTools " & que & ": " & texto)
        End Sub

        ''' <summary>
        ''' Runs an action on every registered control, on the thread that registered it.
        ''' </summary>
        Private Shared Sub Avisar(ByVal accion As Action(Of DgnEngineControlClass))
            Dim destinos As DgnEngineControlClass()
            SyncLock Cerrojo
                destinos = Registrados.ToArray()
            End SyncLock
            For Each destino As DgnEngineControlClass In destinos
                Dim d As DgnEngineControlClass = destino
                Entregar(d.m_Contexto, d.m_Hilo, Sub() accion(d))
            Next
        End Sub

        Friend Shared Sub Entregar(ByVal contexto As SynchronizationContext, ByVal hilo As Thread, ByVal accion As Action)
            If contexto Is Nothing OrElse hilo Is Thread.CurrentThread Then
                accion()
            Else
                contexto.Post(Sub(s) accion(), Nothing)
            End If
        End Sub

        ''' <summary>
        ''' Follows the natspeak process; when it has gone, the engine closes its speaker and tells
        ''' its clients, then forgets them.
        ''' </summary>
        Private Shared Sub Vigilar(ByVal estado As Object)
            If s_ProcesoVigilado = 0 Then
                s_ProcesoVigilado = ProcesoMotor()
            ElseIf Not Vivo(s_ProcesoVigilado) Then
                Avisar(Sub(e) e.AvisarCierre())
                Olvidar()
                SyncLock Cerrojo
                    Registrados.Clear()
                    If Vigilante IsNot Nothing Then Vigilante.Dispose()
                    Vigilante = Nothing
                    s_ProcesoVigilado = 0
                End SyncLock
            End If
        End Sub

        Private Sub AvisarCierre()
            RaiseEvent EngineClosing()
            AvisarBarraCerrada()
        End Sub

        Private Sub AvisarBarraCerrada()
            Dim estado As DragonBarStatusConstants = DragonBarStatusConstants.DragonBarStatus_NotActive
            RaiseEvent DragonBarStatusChanged(estado)
        End Sub

        ''' <summary>
        ''' The user closes the DragonBar (Dragon's Exit): its clients are told it is no longer active,
        ''' while natspeak keeps running with its speaker, as Dragon leaves it until the process ends.
        ''' </summary>
        Public Shared Sub CerrarDragonBar()
            Avisar(Sub(e) e.AvisarBarraCerrada())
        End Sub

        Private Sub AvisarCambio()
            RaiseEvent SpeakerChanged()
        End Sub

        Private Sub AvisarCierreUsuario()
            RaiseEvent SpeakerClosing()
        End Sub

        Private Shared Sub ExigirUsuario()
            If Cargado() Is Nothing Then Throw New COMException("No speaker is loaded.")
        End Sub

        Public Sub Register(Optional ByVal Flags As Integer = 0) Implements IDgnEngineControl.Register
            SyncLock Cerrojo
                If Not Registrados.Contains(Me) Then Registrados.Add(Me)
                m_Contexto = SynchronizationContext.Current
                m_Hilo = Thread.CurrentThread
                If Vigilante Is Nothing Then
                    s_ProcesoVigilado = ProcesoMotor()
                    Vigilante = New Timer(AddressOf Vigilar, Nothing, 1000, 1000)
                End If
            End SyncLock
        End Sub

        Public Sub UnRegister(Optional ByVal Force As Object = Nothing) Implements IDgnEngineControl.UnRegister
            SyncLock Cerrojo
                Registrados.Remove(Me)
                If Registrados.Count = 0 AndAlso Vigilante IsNot Nothing Then
                    Vigilante.Dispose()
                    Vigilante = Nothing
                End If
            End SyncLock
        End Sub

        Public ReadOnly Property EngineRunning As Boolean Implements IDgnEngineControl.EngineRunning
            Get
                Return ProcesoMotor() <> 0
            End Get
        End Property

        ''' <summary>
        ''' Setting a name loads that speaker; a name the engine does not know yet makes a new speaker in
        ''' the language of the current culture. Setting "" closes the speaker.
        ''' </summary>
        Public Property Speaker As String Implements IDgnEngineControl.Speaker
            Get
                Dim p As Perfil = Cargado()
                Return If(p Is Nothing, "", p.Nombre)
            End Get
            Set(ByVal value As String)
                SpeakerClose()
                If String.IsNullOrEmpty(value) Then Return
                Dim motor As Integer = ProcesoMotor()
                If motor = 0 Then Throw New COMException("The speech engine is not running.")
                SyncLock Cerrojo
                    s_ProcesoUsuario = motor
                    Dim p As Perfil = Nothing
                    If Not Perfiles.TryGetValue(value, p) Then
                        p = New Perfil With {.Nombre = value, .Lengua = LenguaDe(CultureInfo.CurrentCulture)}
                        Perfiles.Add(value, p)
                    End If
                    Actual = p
                    Opciones.Clear()
                    For Each o As KeyValuePair(Of DgnEngineOptionConstants, Object) In p.OpcionesGuardadas
                        Opciones(o.Key) = o.Value
                    Next
                    Modificado = False
                End SyncLock
                Avisar(Sub(e) e.AvisarCambio())
            End Set
        End Property

        Private Shared Function LenguaDe(ByVal cultura As CultureInfo) As DgnLanguageConstants
            Select Case cultura.TwoLetterISOLanguageName
                Case "es" : Return DgnLanguageConstants.DgnLanguage_Spanish
                Case "fr" : Return DgnLanguageConstants.DgnLanguage_French
                Case "nl" : Return DgnLanguageConstants.DgnLanguage_Dutch
                Case "de" : Return DgnLanguageConstants.DgnLanguage_German
                Case "it" : Return DgnLanguageConstants.DgnLanguage_Italian
                Case Else : Return DgnLanguageConstants.DgnLanguage_USEnglish
            End Select
        End Function

        ''' <summary>
        ''' Keeps the options of the session with the speaker, to be loaded with it next time.
        ''' </summary>
        Public Sub SpeakerSave() Implements IDgnEngineControl.SpeakerSave
            SyncLock Cerrojo
                ExigirUsuario()
                Actual.OpcionesGuardadas = New Dictionary(Of DgnEngineOptionConstants, Object)(Opciones)
                Modificado = False
            End SyncLock
        End Sub

        ''' <summary>
        ''' Tells the clients first, then drops the speaker, its unsaved options, and turns the mic off.
        ''' </summary>
        Public Sub SpeakerClose() Implements IDgnEngineControl.SpeakerClose
            If Cargado() Is Nothing Then Return
            Avisar(Sub(e) e.AvisarCierreUsuario())
            Olvidar()
        End Sub

        Public ReadOnly Property SpeakerModified As Boolean Implements IDgnEngineControl.SpeakerModified
            Get
                Return Modificado
            End Get
        End Property

        Public Function SpeakerLanguage(Optional ByVal SpeakerName As String = "") As DgnLanguageConstants Implements IDgnEngineControl.SpeakerLanguage
            SyncLock Cerrojo
                Dim p As Perfil = Cargado()
                If Not String.IsNullOrEmpty(SpeakerName) AndAlso Not Perfiles.TryGetValue(SpeakerName, p) Then p = Nothing
                If p Is Nothing Then Throw New COMException("Unknown speaker.")
                Return p.Lengua
            End SyncLock
        End Function

        ''' <summary>
        ''' The stand-in's speakers need no language-model enhancement: a loaded speaker has it done.
        ''' </summary>
        Public ReadOnly Property SpeakerLMECompleted As Boolean Implements IDgnEngineControl.SpeakerLMECompleted
            Get
                Return Cargado() IsNot Nothing
            End Get
        End Property

        Public ReadOnly Property Topic As String Implements IDgnEngineControl.Topic
            Get
                ExigirUsuario()
                Return Actual.Vocabulario
            End Get
        End Property

        Public ReadOnly Property DictationSource As DgnDictationSourceConstants Implements IDgnEngineControl.DictationSource
            Get
                ExigirUsuario()
                Return DgnDictationSourceConstants.DgnDictationSource_Microphone
            End Get
        End Property

        Public Function DictationSourceNameGet(ByVal Source As DgnDictationSourceConstants) As String Implements IDgnEngineControl.DictationSourceNameGet
            If Not [Enum].IsDefined(GetType(DgnDictationSourceConstants), Source) Then Throw New COMException("Unknown dictation source.")
            Return Source.ToString().Substring("DgnDictationSource_".Length)
        End Function

        ''' <summary>
        ''' The users dialogs ask for a speaker's name and load it; the stand-in has no other dialog.
        ''' DialogClosed then reports 0 when a speaker was loaded, 1 otherwise.
        ''' </summary>
        Public Sub DlgShow(ByVal Dialog As DgnDialogConstants, ByVal hWndParent As Integer, Optional ByVal Caption As Object = Nothing, Optional ByVal Param As Object = Nothing) Implements IDgnEngineControl.DlgShow
            Dim codigo As Integer = 1
            Select Case Dialog
                Case DgnDialogConstants.DgnDialog_Users, DgnDialogConstants.DgnDialog_AddUser
                    ' This stub asks for the speaker's name with a plain Visual Basic input box,
                    ' while Dragon opens its own user-management dialog here.
                    Dim nombre As String = Interaction.InputBox("Speaker name:", "Dragon", Speaker)
                    If nombre.Length > 0 Then
                        Speaker = nombre
                        codigo = 0
                    End If
                Case Else
                    LogFile.CLogFile.addWarn("DNSTools DlgShow: the stand-in has no dialog " & Dialog.ToString())
            End Select
            Dim d As DgnDialogConstants = Dialog
            RaiseEvent DialogClosed(d, codigo)
        End Sub

        Public Sub GetEngineVersion(ByRef Major As Short, ByRef Minor As Short, ByRef QFE As Short) Implements IDgnEngineControl.GetEngineVersion
            ' The numbers reported are this assembly's version, not the version of an installed
            ' Dragon engine, which is what Dragon's GetEngineVersion gives.
            Dim v As Version = GetType(DgnEngineControlClass).Assembly.GetName().Version
            Major = CShort(v.Major)
            Minor = CShort(v.Minor)
            QFE = CShort(v.Build)
        End Sub

        ''' <summary>
        ''' Takes the words as if the loaded speaker had said them: a string or an array of words.
        ''' </summary>
        Public Sub RecognitionMimic(ByVal Words As Object) Implements IDgnEngineControl.RecognitionMimic
            ExigirUsuario()
            Dim texto As String
            If TypeOf Words Is String Then
                texto = CStr(Words)
            Else
                texto = String.Join(" ", DirectCast(Words, IEnumerable).Cast(Of Object)())
            End If
            ' Logging is the only effect in this stub: no command fires and no text is typed,
            ' whereas Dragon passes the words to its recognizer as if they had been spoken.
            Anotar("RecognitionMimic", texto)
        End Sub

        Public ReadOnly Property RecognitionMode As Short Implements IDgnEngineControl.RecognitionMode
            Get
                Return ModoReconocimiento
            End Get
        End Property

        ''' <summary>
        ''' An option never set reads 0. Setting one marks the loaded speaker modified.
        ''' </summary>
        Public Property [Option](ByVal Opt As DgnEngineOptionConstants) As Object Implements IDgnEngineControl.Option
            Get
                SyncLock Cerrojo
                    Dim v As Object = Nothing
                    If Opciones.TryGetValue(Opt, v) Then Return v
                    Return 0
                End SyncLock
            End Get
            Set(ByVal value As Object)
                SyncLock Cerrojo
                    Opciones(Opt) = CInt(value)
                    If Actual IsNot Nothing Then Modificado = True
                End SyncLock
            End Set
        End Property
    End Class
#End Region

#Region "Voice commands"
    Public Interface IDgnVoiceCmd
        Sub Register(ByVal Machine As String, Optional ByVal Flags As Integer = 0)
        Sub UnRegister()
        Sub CheckScript(ByVal Script As String, ByRef ErrorMessage As String)
        Sub ExecuteScript(ByVal Script As String)
    End Interface

    Public Interface DgnVoiceCmd_Event
        Event ActionComplete(ByRef ID As Integer, ByRef Aborted As Boolean)
    End Interface

    <ComImport, Guid("5B999E3D-F902-435E-935E-11FC1C79C2EA"), CoClass(GetType(DgnVoiceCmdClass))>
    Public Interface DgnVoiceCmd
        Inherits IDgnVoiceCmd, DgnVoiceCmd_Event
    End Interface

    ''' <summary>
    ''' Scripts know one statement, HeardWord "word", "word", ...: it takes the words as if heard.
    ''' </summary>
    Public Class DgnVoiceCmdClass
        Implements DgnVoiceCmd

        Private Shared s_UltimaAccion As Integer
        Private m_Registrado As Boolean

        Public Event ActionComplete(ByRef ID As Integer, ByRef Aborted As Boolean) Implements DgnVoiceCmd_Event.ActionComplete

        Public Sub Register(ByVal Machine As String, Optional ByVal Flags As Integer = 0) Implements IDgnVoiceCmd.Register
            m_Registrado = True
        End Sub

        Public Sub UnRegister() Implements IDgnVoiceCmd.UnRegister
            m_Registrado = False
        End Sub

        ''' <summary>
        ''' ErrorMessage is "" for a valid script, else it names the line at fault.
        ''' </summary>
        Public Sub CheckScript(ByVal Script As String, ByRef ErrorMessage As String) Implements IDgnVoiceCmd.CheckScript
            ErrorMessage = ErrorDelScript(Script)
        End Sub

        Public Sub ExecuteScript(ByVal Script As String) Implements IDgnVoiceCmd.ExecuteScript
            If Not m_Registrado Then Throw New COMException("The voice command object is not registered.")
            Dim fallo As String = ErrorDelScript(Script)
            If fallo.Length > 0 Then Throw New COMException(fallo)
            If Not DgnEngineControlClass.HayUsuario Then Throw New COMException("No speaker is loaded.")
            ' Only the script text is logged, so a HeardWord statement never reaches
            ' RecognitionMimic or the engine, unlike Dragon, where running a script carries out
            ' its statements.
            DgnEngineControlClass.Anotar("ExecuteScript", Script)
            Dim id As Integer = Interlocked.Increment(s_UltimaAccion)
            Dim abortada As Boolean = False
            RaiseEvent ActionComplete(id, abortada)
        End Sub

        Private Shared Function ErrorDelScript(ByVal script As String) As String
            Dim n As Integer = 0
            For Each linea As String In If(script, "").Split({vbCrLf, vbLf, vbCr}, StringSplitOptions.None)
                n += 1
                linea = linea.Trim()
                If linea.Length = 0 OrElse linea.StartsWith("'") Then Continue For
                Dim m As Match = Regex.Match(linea, "^(\w*)\s*(.*)$")
                If Not m.Groups(1).Value.Equals("HeardWord", StringComparison.OrdinalIgnoreCase) Then
                    Return "Line " & n & ": unknown statement """ & m.Groups(1).Value & """"
                End If
                If Not Regex.IsMatch(m.Groups(2).Value, "^""[^""]+""(\s*,\s*""[^""]+"")*$") Then
                    Return "Line " & n & ": HeardWord takes one or more quoted words separated by commas"
                End If
            Next
            Return ""
        End Function
    End Class
#End Region

#Region "Microphone button"
    Public Interface IDgnMicBtn
        Sub Register(Optional ByVal Flags As Integer = 0)
        Sub UnRegister()
        Property MicState As DgnMicStateConstants
    End Interface

    Public Interface DgnMicBtn_Event
        Event MicState(ByRef NewState As Short)
    End Interface

    <ComImport, Guid("1CBB7875-28F9-42EF-85BF-52527E543EEE"), CoClass(GetType(DgnMicBtnClass))>
    Public Interface DgnMicBtn
        Inherits IDgnMicBtn, DgnMicBtn_Event
    End Interface

    Public Class DgnMicBtnClass
        Implements DgnMicBtn

        Private Shared ReadOnly Cerrojo As New Object
        Private Shared s_Estado As DgnMicStateConstants = DgnMicStateConstants.DgnMicState_Off
        Private Shared ReadOnly Registrados As New List(Of DgnMicBtnClass)

        Private m_Contexto As SynchronizationContext
        Private m_Hilo As Thread

        Public Event MicStateChanged(ByRef NewState As Short) Implements DgnMicBtn_Event.MicState

        Public Sub Register(Optional ByVal Flags As Integer = 0) Implements IDgnMicBtn.Register
            SyncLock Cerrojo
                If Not Registrados.Contains(Me) Then Registrados.Add(Me)
                m_Contexto = SynchronizationContext.Current
                m_Hilo = Thread.CurrentThread
            End SyncLock
        End Sub

        Public Sub UnRegister() Implements IDgnMicBtn.UnRegister
            SyncLock Cerrojo
                Registrados.Remove(Me)
            End SyncLock
        End Sub

        Public Property MicState As DgnMicStateConstants Implements IDgnMicBtn.MicState
            Get
                Return s_Estado
            End Get
            Set(ByVal value As DgnMicStateConstants)
                CambiarEstado(value)
            End Set
        End Property

        ''' <summary>
        ''' A new state is told to every registered button; the same state again tells nobody.
        ''' </summary>
        Friend Shared Sub CambiarEstado(ByVal nuevo As DgnMicStateConstants)
            Dim destinos As DgnMicBtnClass()
            SyncLock Cerrojo
                If s_Estado = nuevo Then Return
                s_Estado = nuevo
                destinos = Registrados.ToArray()
            End SyncLock
            For Each destino As DgnMicBtnClass In destinos
                Dim d As DgnMicBtnClass = destino
                DgnEngineControlClass.Entregar(d.m_Contexto, d.m_Hilo, Sub() d.Avisar(nuevo))
            Next
        End Sub

        Private Sub Avisar(ByVal estado As DgnMicStateConstants)
            Dim s As Short = CShort(estado)
            RaiseEvent MicStateChanged(s)
        End Sub
    End Class
#End Region

End Namespace
