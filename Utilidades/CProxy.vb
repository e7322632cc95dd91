Imports System.Net

''' <summary>
''' Configuración del proxy con la que salen las peticiones web del programa.
''' </summary>
Public Class CProxy
    ''' <summary>En el orden de los elementos del combo de opciones del proxy.</summary>
    Public Enum tProxyOption
        Automatic = 0
        Manual = 1
    End Enum

    Private m_Option As tProxyOption = tProxyOption.Automatic
    Private m_UseDefaultCredentials As Boolean = True
    Private m_User As String = ""
    Private m_Password As String = ""
    Private m_Host As Uri = Nothing
    Private m_Port As String = ""

    Public Sub New()
    End Sub

    Public Sub New(ByVal proxyOption As tProxyOption, ByVal useDefaultCredentials As Boolean, ByVal user As String, ByVal password As String, ByVal host As Uri, ByVal port As String)
        m_Option = proxyOption
        m_UseDefaultCredentials = useDefaultCredentials
        m_User = user
        m_Password = password
        m_Host = host
        m_Port = port
    End Sub

    ''' <summary>
    ''' Devuelve la petición con su proxy: el del sistema en modo automático, o host:puerto en modo
    ''' manual; con las credenciales por defecto o con el usuario y la contraseña dados.
    ''' </summary>
    Public Function ObtenerProxy(ByVal request As WebRequest) As WebRequest
        Dim proxy As IWebProxy
        If m_Option = tProxyOption.Manual Then
            proxy = New WebProxy(m_Host.Host, CInt(m_Port))
        Else
            proxy = WebRequest.GetSystemWebProxy()
        End If
        If m_UseDefaultCredentials Then
            proxy.Credentials = CredentialCache.DefaultCredentials
        Else
            proxy.Credentials = New NetworkCredential(m_User, m_Password)
        End If
        request.Proxy = proxy
        Return request
    End Function
End Class
