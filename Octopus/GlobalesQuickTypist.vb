Imports Activacion
Imports Utilidades

''' <summary>
''' Datos globales del programa: la licencia leída al arrancar, la comprobación de conexión y la
''' versión con la que se identifica ante el servidor de licencias y ActivationForm.exe.
''' </summary>
Public Module GlobalesQuickTypist

    Public datosLicencia As CDatosLicencia

    Public Function HayConexion() As Boolean
        Return CUtilidades.HayConexion()
    End Function

    ''' <summary>Mayor, menor y build seguidos, p. ej. "100" para la versión 1.0.0.</summary>
    Public Function versionQuickTypist() As String
        Return My.Application.Info.Version.Major & My.Application.Info.Version.Minor & My.Application.Info.Version.Build
    End Function

End Module
