' Stores a voice-command action as a ComandoDragon value, or as free text in
' m_ComandoPersonalizado when that value is Personalizado. Both text methods follow that rule: an
' enum value is turned into text through ResourceEnumConverter, while the custom case returns the
' stored string. toString uses the display form, which also strips backslashes and turns hyphens
' into spaces.
Imports System
Imports System.Globalization
Imports Dragonbar
Imports LogFile
Imports Localization

<global.System.Serializable()> Public Class ConfiguracionComandos
    Inherits Configuracion

    Private m_Comando As ComandoDragon

    Private m_ComandoPersonalizado As String

    ''' <summary>
    ''' m_Comando keeps the default value of the ComandoDragon enum here, and the custom text stays
    ''' Nothing.
    ''' </summary>
    Public Sub New()
        Try
            m_TipoAccion = Modo.Comandos
            m_ComandoPersonalizado = Nothing
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Sub

    Public Sub New(ByVal _ComandoPersonalizado As String)
        Try
            m_TipoAccion = Modo.Comandos
            m_Comando = ComandoDragon.Personalizado
            m_ComandoPersonalizado = _ComandoPersonalizado
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Sub

    Public Sub New(ByVal _Comando As ComandoDragon)
        Try
            m_TipoAccion = Modo.Comandos
            m_Comando = _Comando
            m_ComandoPersonalizado = ""
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Sub

    Public Property Comando() As ComandoDragon
        Get
            Return m_Comando
        End Get
        Set(ByVal Value As ComandoDragon)
            m_Comando = Value
        End Set
    End Property

    Public Property ComandoPersonalizado() As String
        Get
            Return m_ComandoPersonalizado
        End Get
        Set(ByVal Value As String)
            m_ComandoPersonalizado = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the command name in the given culture, or the custom text, which is Nothing after
    ''' the parameterless constructor. Any conversion error is logged and yields an empty string.
    ''' </summary>
    Public Function ComandoString(ByVal cultura As CultureInfo) As String
        Try
            If m_Comando <> ComandoDragon.Personalizado Then
                Return ResourceEnumConverter.ConvertToString(m_Comando, cultura)
            Else
                Return m_ComandoPersonalizado
            End If
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
            Return String.Empty
        End Try
    End Function

    Public Function ComandoStringMayusculaInicial() As String
        ' Starts from the custom text, with Nothing replaced by an empty string so the Replace
        ' calls below cannot fail on a null reference.
        Dim Toret As String = If(m_ComandoPersonalizado, String.Empty)
        If (m_Comando <> ComandoDragon.Personalizado) Then
            Toret = ResourceEnumConverter.ConvertToString(m_Comando)
        End If
        ' For example, a text of 'a-b\c' ends up as 'a bc', because the backslash is removed and
        ' the hyphen becomes a space.
        Toret = Toret.Replace("\", "")
        Toret = Toret.Replace("-", " ")
        Return Toret
    End Function

    Public Overrides Function toString() As String
        Return ComandoStringMayusculaInicial()
    End Function
End Class
