Imports Utilidades

''' <summary>
''' Base de las activaciones online y telefónica: datos del cliente y respuesta de la activación
''' </summary>
Public MustInherit Class CActivacion

    ''' <summary>
    ''' Resultado de una activación. El valor 0 no es un éxito: las funciones que no devuelven nada dan CausaDesconocida.
    ''' </summary>
    Public Enum RespuestaActivacion
        CausaDesconocida = 0
        EXITO
        ValidarDatosOK
        CamposIncompletos
        NingunTelefono
        EmailsNoCoinciden
        EmailNoValido
        TelefonoNoValido
        CodigoNoExistente
        VersionIncorrecta
        NumeroMaximoDeInstalaciones
        LaFirmaNoCoincide
        EjecucionesDePrueba
        ErrorDeConexion
        Proxy
        Firewall
        ActivacionTelefonicaFallida
        MovilNoValido
    End Enum

    Protected APP_NAME As String
    Protected m_Codigo As String
    Protected m_Version As String
    Protected m_DiskSerial As String
    Protected m_Nombre As String
    Protected m_Apellidos As String
    Protected m_Email As String
    Protected m_RepetirEmail As String
    Protected m_Compañia As String
    Protected m_Telefono As String
    Protected m_Movil As String
    Protected m_laguage As String
    Protected m_Proxy As CProxy
    Protected m_Direccion As String
    Protected m_Ciudad As String
    Protected m_Pais As String

    Public MustOverride Function Activar() As RespuestaActivacion

End Class
