' Reads Dragon hot key settings from an options file under a user folder and exposes each as a
' Keys value. The constructor stores the folder and calls LeerDatos once; LeerDatos finds each
' setting with its own regular expression and hands the text after "=" to ConvertirKey, which
' turns a "code,modifiers" pair into a Keys combination. Fields start with defaults and nothing in
' the class changes them after construction.
Imports System.Text
Imports System.Windows.Forms
Imports OurKeysLibrary

''' <summary>
''' Teclas de Dragon. Sirve para que cuando se detecte que alguna de estas teclas ha sido presionada,
''' se cancele la macro en curso.
''' </summary>
Public Class TeclasDragon
    ' Ficheros que se utilizan para configurar las teclas.
    Private Const FICHERO_OPCIONES As String = "current/options.ini"

    ''' <summary>
    ''' Each label is the left side of a "label=value" line in the options file; most searches are
    ''' unanchored, so a label that ends a longer label can also match that longer line.
    ''' </summary>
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
    ''' Defaults kept when the file or a line is missing. Combined values OR a key code with
    ''' modifier bits: Keys.Subtract is 109 (0x6D) and Keys.Shift is 0x10000, so m_Reproducir starts
    ''' as 0x1006D.
    ''' </summary>
    Private m_MicOnOff As Keys = Keys.Add
    Private m_Correccion As Keys = Keys.Subtract
    Private m_ImponerComandos As Keys = Keys.Control
    Private m_ImponerDictado As Keys = Keys.Shift
    Private m_MenuDragonBar As Keys = Keys.Multiply
    Private m_MicOnSleep As Keys = Keys.Divide
    ''' <summary>
    ''' Keys.None (0) means no press-to-talk key is assigned unless the file supplies one.
    ''' </summary>
    Private m_PresionarParaHablar As Keys = Keys.None
    Private m_Reproducir As Keys = Keys.Subtract Or Keys.Shift
    Private m_ReproducirRapido As Keys = Keys.Multiply Or Keys.Shift
    Private m_VentanaDictado As Keys = Keys.D Or Keys.Shift Or Keys.Control
    Private m_CampoSiguiente As Keys = Keys.N Or Keys.Shift Or Keys.Control

    Public ReadOnly Property MicOnOff() As Keys
        Get
            Return Me.m_MicOnOff
        End Get
    End Property

    Public ReadOnly Property Correccion() As Keys
        Get
            Return Me.m_Correccion
        End Get
    End Property

    Public ReadOnly Property ImponerComandos() As Keys
        Get
            Return Me.m_ImponerComandos
        End Get
    End Property

    Public ReadOnly Property ImponerDictado() As Keys
        Get
            Return Me.m_ImponerDictado
        End Get
    End Property

    Public ReadOnly Property MenuDragonBar() As Keys
        Get
            Return Me.m_MenuDragonBar
        End Get
    End Property

    Public ReadOnly Property MicOnSleep() As Keys
        Get
            Return Me.m_MicOnSleep
        End Get
    End Property

    Public ReadOnly Property PresionarParaHablar() As Keys
        Get
            Return Me.m_PresionarParaHablar
        End Get
    End Property

    Public ReadOnly Property Reproducir() As Keys
        Get
            Return Me.m_Reproducir
        End Get
    End Property

    Public ReadOnly Property ReproducirRapido() As Keys
        Get
            Return Me.m_ReproducirRapido
        End Get
    End Property

    Public ReadOnly Property VentanaDictado() As Keys
        Get
            Return Me.m_VentanaDictado
        End Get
    End Property

    Public ReadOnly Property CampoSiguiente() As Keys
        Get
            Return Me.m_CampoSiguiente
        End Get
    End Property

    Private m_RutaUsuario As String

    ''' <summary>
    ''' Any exception while storing the path or reading is logged and swallowed, so the instance is
    ''' still created, keeping defaults for every setting not yet read.
    ''' </summary>
    Public Sub New(ByVal rutaUsuario As String)
        Try
            Me.m_RutaUsuario = rutaUsuario
            LeerDatos()
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The whole file is read into one string and matched once per setting; "." stops at a line
    ''' break, so group 1 is the rest of that line. Only the first match counts, and a setting with
    ''' no matching line keeps its current value.
    ''' </summary>
    Private Sub LeerDatos()
        Try
            Dim FicheroOpciones As String = IO.Path.Combine(Me.m_RutaUsuario, FICHERO_OPCIONES)
            If IO.File.Exists(FicheroOpciones) Then
                Dim textoFichero As String = My.Computer.FileSystem.ReadAllText(FicheroOpciones)
                Dim resultado As RegularExpressions.Match = RegularExpressions.Regex.Match(textoFichero, TEXTO_CORRECCION + "=(.*)")
                If (resultado.Success AndAlso resultado.Groups.Count > 1) Then
                    ' Whatever ConvertirKey returns is stored, including Keys.None when the value
                    ' cannot be parsed, so an unreadable line replaces the default instead of
                    ' leaving it.
                    Me.m_Correccion = ConvertirKey(resultado.Groups(1).ToString)
                End If
                resultado = RegularExpressions.Regex.Match(textoFichero, TEXTO_IMPONER_COMANDOS + "=(.*)")
                If (resultado.Success AndAlso resultado.Groups.Count > 1) Then
                    Me.m_ImponerComandos = ConvertirKey(resultado.Groups(1).ToString)
                End If
                resultado = RegularExpressions.Regex.Match(textoFichero, TEXTO_IMPONER_DICTADO + "=(.*)")
                If (resultado.Success AndAlso resultado.Groups.Count > 1) Then
                    Me.m_ImponerDictado = ConvertirKey(resultado.Groups(1).ToString)
                End If
                resultado = RegularExpressions.Regex.Match(textoFichero, TEXTO_MENU_DRAGON_BAR + "=(.*)")
                If (resultado.Success AndAlso resultado.Groups.Count > 1) Then
                    Me.m_MenuDragonBar = ConvertirKey(resultado.Groups(1).ToString)
                End If
                resultado = RegularExpressions.Regex.Match(textoFichero, TEXTO_MIC_ON_OFF + "=(.*)")
                If (resultado.Success AndAlso resultado.Groups.Count > 1) Then
                    Me.m_MicOnOff = ConvertirKey(resultado.Groups(1).ToString)
                End If
                resultado = RegularExpressions.Regex.Match(textoFichero, TEXTO_MIC_ON_SLEEP + "=(.*)")
                If (resultado.Success AndAlso resultado.Groups.Count > 1) Then
                    Me.m_MicOnSleep = ConvertirKey(resultado.Groups(1).ToString)
                End If
                resultado = RegularExpressions.Regex.Match(textoFichero, TEXTO_PRESIONAR_PARA_HABLAR + "=(.*)")
                If (resultado.Success AndAlso resultado.Groups.Count > 1) Then
                    Me.m_PresionarParaHablar = ConvertirKey(resultado.Groups(1).ToString)
                End If
                ' Anchored to a line start with (?m)^ because "Playback Hot Key=" also occurs
                ' inside "Fast Playback Hot Key="; unanchored, it could pick up the fast-playback
                ' line when that comes first in the file.
                resultado = RegularExpressions.Regex.Match(textoFichero, "(?m)^" + TEXTO_REPRODUCIR + "=(.*)")
                If (resultado.Success AndAlso resultado.Groups.Count > 1) Then
                    Me.m_Reproducir = ConvertirKey(resultado.Groups(1).ToString)
                End If
                resultado = RegularExpressions.Regex.Match(textoFichero, TEXTO_REPRODUCIR_RAPIDO + "=(.*)")
                If (resultado.Success AndAlso resultado.Groups.Count > 1) Then
                    Me.m_ReproducirRapido = ConvertirKey(resultado.Groups(1).ToString)
                End If
                resultado = RegularExpressions.Regex.Match(textoFichero, TEXTO_VENTANA_DICTADO + "=(.*)")
                If (resultado.Success AndAlso resultado.Groups.Count > 1) Then
                    Me.m_VentanaDictado = ConvertirKey(resultado.Groups(1).ToString)
                End If
                resultado = RegularExpressions.Regex.Match(textoFichero, TEXTO_CAMPO_SIGUIENTE + "=(.*)")
                If (resultado.Success AndAlso resultado.Groups.Count > 1) Then
                    Me.m_CampoSiguiente = ConvertirKey(resultado.Groups(1).ToString)
                End If
            End If
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Parses "code,modifiers": the first number becomes the key code and the second a modifier
    ''' mask whose low three bits are mapped onto Keys modifiers. Text after a second comma is
    ''' ignored, and a value with only a code gives a key with no modifiers.
    ''' </summary>
    Private Function ConvertirKey(ByVal keystring As String) As Keys
        Try
            Dim modificadores As Integer = 0
            Dim vkCode As Keys = Keys.None
            Dim palabras As String() = keystring.Split(",")
            If palabras.Length > 0 Then
                ' CInt throws on text that is not a number, and the Catch turns that into
                ' Keys.None.
                vkCode = CInt(palabras(0))
            End If
            If palabras.Length > 1 Then
                modificadores = CInt(palabras(1))
            End If
            ' Shifting left 16 lines mask bit 1 up with Keys.Shift (0x10000), bit 2 with
            ' Keys.Control (0x20000) and bit 4 with Keys.Alt (0x40000); higher mask bits are
            ' tested by none of the checks below.
            Dim final As Keys = (modificadores << 16)
            ' Bits 4 and 2 are crossed over: mask bit 4 adds Control, bit 2 adds Alt, bit 1 adds
            ' Shift. Example "109,5": 5 << 16 sets Alt and Shift in final, so the result is
            ' Subtract Or Control Or Shift.
            If (final And Keys.Alt) = Keys.Alt Then vkCode = vkCode Or Keys.Control
            If (final And Keys.Control) = Keys.Control Then vkCode = vkCode Or Keys.Alt
            If (final And Keys.Shift) = Keys.Shift Then vkCode = vkCode Or Keys.Shift
            Return vkCode
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
            Return Keys.None
        End Try
    End Function

End Class
