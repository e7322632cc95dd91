' Loads hotkey settings from an options.ini file under a user folder and exposes each one as a
' read-only Keys value. The constructor stores the folder and calls LeerDatos, which reads the
' whole file, finds each setting with its own regex, and passes the text after the equals sign to
' ConvertirKey. ConvertirKey turns a "key,flags" pair into a Keys value. Each field starts with a
' default that stays in place when the file cannot be read or a setting is not found. Reading
' happens once, so later edits to the file are not seen by an existing instance.
Imports LogFile
Imports System.Text.RegularExpressions

Public Class TeclasDragon

#Region " Variables "

    ''' <summary>
    ''' Relative to m_RutaUsuario; Path.Combine joins the two, so the user folder must be the one
    ''' that holds the current subfolder.
    ''' </summary>
    Private Const FICHERO_OPCIONES As String = "current/options.ini"
    Private Const TEXTO_MIC_ON_OFF As String = "Microphone Hot Key"
    Private Const TEXTO_CORRECCION As String = "Correction Hot Key"
    Private Const TEXTO_IMPONER_COMANDOS As String = "Command Only Hot Key"
    Private Const TEXTO_IMPONER_DICTADO As String = "Dictation Only Hot Key"
    Private Const TEXTO_MENU_DRAGON_BAR As String = "DragonBar Hot Key"
    Private Const TEXTO_MIC_ON_SLEEP As String = "Sleep Hot Key"
    Private Const TEXTO_PRESIONAR_PARA_HABLAR As String = "Press-To-Talk Hot Key"
    Private Const TEXTO_REPRODUCIR As String = "Playback Hot Key"
    Private Const TEXTO_REPRODUCIR_RAPIDO As String = "Fast Playback Hot Key"
    Private Const TEXTO_VENTANA_DICTADO As String = "Dictation Box Hot Key"
    Private Const TEXTO_CAMPO_SIGUIENTE As String = "Select Next Variable Hot Key"
    Private Const TEXTO_AUTOPUNTUACION As String = "esp Autopunctuation Hot Key"
    Private Const TEXTO_TRANSFERIR_TEXTO As String = "Transfer Text Hot Key"
    Private Const TEXTO_MODO_OCULTO As String = "Hidden Mode Hot Key"

    ''' <summary>
    ''' These defaults are returned when options.ini is missing or lacks the entry. A found entry
    ''' replaces its default, even with Keys.None when ConvertirKey fails.
    ''' </summary>
    Private m_MicOnOff As Keys = Keys.Add
    Private m_Correccion As Keys = Keys.Subtract
    Private m_ImponerComandos As Keys = Keys.Control
    Private m_ImponerDictado As Keys = Keys.Shift
    Private m_MenuDragonBar As Keys = Keys.Multiply
    Private m_MicOnSleep As Keys = Keys.Divide
    Private m_PresionarParaHablar As Keys = Keys.None
    Private m_Reproducir As Keys = Keys.Subtract Or Keys.Shift
    Private m_ReproducirRapido As Keys = Keys.Multiply Or Keys.Shift
    Private m_VentanaDictado As Keys = Keys.D Or Keys.Shift Or Keys.Control
    Private m_CampoSiguiente As Keys = Keys.N Or Keys.Shift Or Keys.Control

    Private m_RutaUsuario As String

#End Region

#Region " Propiedades "

    Public ReadOnly Property MicOnOff() As Keys
        Get
            Return m_MicOnOff
        End Get
    End Property

    Public ReadOnly Property Correccion() As Keys
        Get
            Return m_Correccion
        End Get
    End Property

    Public ReadOnly Property ImponerComandos() As Keys
        Get
            Return m_ImponerComandos
        End Get
    End Property

    Public ReadOnly Property ImponerDictado() As Keys
        Get
            Return m_ImponerDictado
        End Get
    End Property

    Public ReadOnly Property MenuDragonBar() As Keys
        Get
            Return m_MenuDragonBar
        End Get
    End Property

    Public ReadOnly Property MicOnSleep() As Keys
        Get
            Return m_MicOnSleep
        End Get
    End Property

    Public ReadOnly Property PresionarParaHablar() As Keys
        Get
            Return m_PresionarParaHablar
        End Get
    End Property

    Public ReadOnly Property Reproducir() As Keys
        Get
            Return m_Reproducir
        End Get
    End Property

    Public ReadOnly Property ReproducirRapido() As Keys
        Get
            Return m_ReproducirRapido
        End Get
    End Property

    Public ReadOnly Property VentanaDictado() As Keys
        Get
            Return m_VentanaDictado
        End Get
    End Property

    Public ReadOnly Property CampoSiguiente() As Keys
        Get
            Return m_CampoSiguiente
        End Get
    End Property

#End Region

#Region " Constructores "

    ''' <summary>
    ''' Any error is logged, and the instance is still built with whatever fields were set by then.
    ''' </summary>
    Public Sub New(ByVal rutaUsuario As String)
        MyBase.New()

        Try

            m_RutaUsuario = rutaUsuario

            LeerDatos()

        Catch ex As Exception
            CLogFile.addError(ex)
        End Try

    End Sub

#End Region

#Region " Metodos Privados "

    Private Sub LeerDatos()

        Try

            ' Throws if the file is absent, and the catch below then leaves every default. An
            ' error later in the method keeps the settings already read and defaults for the rest.
            Dim Contenido As String = My.Computer.FileSystem.ReadAllText(IO.Path.Combine(m_RutaUsuario, FICHERO_OPCIONES))

            Dim Coincidencias As Match

            ' Except for the playback key, the pattern is not anchored to the start of a line, so the
            ' first occurrence anywhere in the file is used. The captured value runs to the end of that line.
            Coincidencias = Regex.Match(Contenido, TEXTO_CORRECCION + "=(.*)")
            If Coincidencias.Success AndAlso Coincidencias.Groups.Count > 1 Then
                m_Correccion = ConvertirKey(Coincidencias.Groups.Item(1).ToString)
            End If

            Coincidencias = Regex.Match(Contenido, TEXTO_IMPONER_COMANDOS + "=(.*)")
            If Coincidencias.Success AndAlso Coincidencias.Groups.Count > 1 Then
                m_ImponerComandos = ConvertirKey(Coincidencias.Groups.Item(1).ToString)
            End If

            Coincidencias = Regex.Match(Contenido, TEXTO_IMPONER_DICTADO + "=(.*)")
            If Coincidencias.Success AndAlso Coincidencias.Groups.Count > 1 Then
                m_ImponerDictado = ConvertirKey(Coincidencias.Groups.Item(1).ToString)
            End If

            Coincidencias = Regex.Match(Contenido, TEXTO_MENU_DRAGON_BAR + "=(.*)")
            If Coincidencias.Success AndAlso Coincidencias.Groups.Count > 1 Then
                m_MenuDragonBar = ConvertirKey(Coincidencias.Groups.Item(1).ToString)
            End If

            Coincidencias = Regex.Match(Contenido, TEXTO_MIC_ON_OFF + "=(.*)")
            If Coincidencias.Success AndAlso Coincidencias.Groups.Count > 1 Then
                m_MicOnOff = ConvertirKey(Coincidencias.Groups.Item(1).ToString)
            End If

            Coincidencias = Regex.Match(Contenido, TEXTO_MIC_ON_SLEEP + "=(.*)")
            If Coincidencias.Success AndAlso Coincidencias.Groups.Count > 1 Then
                m_MicOnSleep = ConvertirKey(Coincidencias.Groups.Item(1).ToString)
            End If

            Coincidencias = Regex.Match(Contenido, TEXTO_PRESIONAR_PARA_HABLAR + "=(.*)")
            If Coincidencias.Success AndAlso Coincidencias.Groups.Count > 1 Then
                m_PresionarParaHablar = ConvertirKey(Coincidencias.Groups.Item(1).ToString)
            End If

            ' Anchored to a line start because "Playback Hot Key" is also the tail of "Fast
            ' Playback Hot Key". Without the anchor, the search could pick up the fast playback
            ' value when that entry comes first in the file.
            Coincidencias = Regex.Match(Contenido, "(?m)^" + TEXTO_REPRODUCIR + "=(.*)")
            If Coincidencias.Success AndAlso Coincidencias.Groups.Count > 1 Then
                m_Reproducir = ConvertirKey(Coincidencias.Groups.Item(1).ToString)
            End If

            Coincidencias = Regex.Match(Contenido, TEXTO_REPRODUCIR_RAPIDO + "=(.*)")
            If Coincidencias.Success AndAlso Coincidencias.Groups.Count > 1 Then
                m_ReproducirRapido = ConvertirKey(Coincidencias.Groups.Item(1).ToString)
            End If

            Coincidencias = Regex.Match(Contenido, TEXTO_VENTANA_DICTADO + "=(.*)")
            If Coincidencias.Success AndAlso Coincidencias.Groups.Count > 1 Then
                m_VentanaDictado = ConvertirKey(Coincidencias.Groups.Item(1).ToString)
            End If

            Coincidencias = Regex.Match(Contenido, TEXTO_CAMPO_SIGUIENTE + "=(.*)")
            If Coincidencias.Success AndAlso Coincidencias.Groups.Count > 1 Then
                m_CampoSiguiente = ConvertirKey(Coincidencias.Groups.Item(1).ToString)
            End If

        Catch ex As Exception
            CLogFile.addError(ex)
        End Try


    End Sub

    ''' <summary>
    ''' Converts "key,flags" text from options.ini into a Keys value. When either part cannot be
    ''' converted to a number, for example an empty string, it logs the error and returns Keys.None.
    ''' </summary>
    Private Function ConvertirKey(ByVal keystring As String) As Keys
        Try
            Dim KeyVal As Integer
            Dim VirtualKey As Keys
            Dim Modifiers As Keys = Keys.None
            Dim Driver As Integer = 0
            Dim ModVal As Keys
            Dim Datos() As String

            ' Datos(0) is the key code, converted implicitly to Keys; Datos(1), when present,
            ' holds the modifier flags as an integer. With no comma, Driver stays 0 and the key
            ' has no modifiers.
            Datos = keystring.Split(",")

            If (Datos.Length > 0) Then VirtualKey = Datos(0)
            If (Datos.Length > 1) Then Driver = Datos(1)

            ' Shifting left by 16 moves the flags into the modifier bits of Keys: 1 lands on
            ' Shift, 2 on Control and 4 on Alt.
            ModVal = Driver << 16

            ' Alt and Control are swapped while building the result, so flag 4 yields Control and
            ' flag 2 yields Alt, while Shift maps to itself. For "109,5": VirtualKey is
            ' Keys.Subtract (109), ModVal is Shift or Alt, and the result is Subtract or Shift or
            ' Control.
            If ((ModVal And Keys.Alt) = Keys.Alt) Then Modifiers = Modifiers Or Keys.Control
            If ((ModVal And Keys.Control) = Keys.Control) Then Modifiers = Modifiers Or Keys.Alt
            If ((ModVal And Keys.Shift) = Keys.Shift) Then Modifiers = Modifiers Or Keys.Shift
            ModVal = Keys.None

            ' For key codes below 0x10000, Or keeps the code and the modifiers in separate bit
            ' ranges, so KeyCode and Modifiers of the result give back each part.
            Return (VirtualKey Or Modifiers)
        Catch ex As Exception
            CLogFile.addError(ex)
            Return Keys.None
        End Try

    End Function

#End Region

End Class
