' Wraps one ModoFuncionesDragonHotKeys value as a key action, with VentanaDictado as the default,
' and shows it through ResourceEnumConverter in toString. Neither constructor assigns
' m_TipoAccion, so TipoAccion keeps the Modo.Teclado value set by the base constructor.
Imports System
Imports Dragonbar
Imports LogFile
Imports Localization

<global.System.Serializable()> Public Class ConfiguracionDragonHotKey
    Inherits Configuracion

    Private m_DragonHotKey As ModoFuncionesDragonHotKeys

    Public Property DragonHotKey() As ModoFuncionesDragonHotKeys
        Get
            Return m_DragonHotKey
        End Get
        Set(ByVal Value As ModoFuncionesDragonHotKeys)
            m_DragonHotKey = Value
        End Set
    End Property

    Public Sub New()
        Try
            m_DragonHotKey = ModoFuncionesDragonHotKeys.VentanaDictado
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Sub

    Public Sub New(ByVal MyDragonHotKey As ModoFuncionesDragonHotKeys)
        Try
            m_DragonHotKey = MyDragonHotKey
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Sub

    Public Overrides Function toString() As String
        ' Uses the converter overload without a culture argument, unlike
        ' ConfiguracionComandos.ComandoString.
        Return ResourceEnumConverter.ConvertToString(m_DragonHotKey)
    End Function
End Class
