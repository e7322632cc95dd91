Imports System.IO

Public Class CAutor

    Private m_nombre As String
    Private m_rutaUsuario As String
    Private m_fuente As DNSTools.DgnDictationSourceConstants
    Private m_vocabulario As String

    Public Sub New(ByVal nombre As String, ByVal rutaUsuario As String, ByVal fuente As DNSTools.DgnDictationSourceConstants, ByVal vocabulario As String)
        m_nombre = nombre
        m_rutaUsuario = rutaUsuario
        m_fuente = fuente
        m_vocabulario = vocabulario
    End Sub

    Public Property Nombre() As String
        Get
            Return m_nombre
        End Get
        Set(ByVal Value As String)
            m_nombre = Value
        End Set
    End Property

    Public Property RutaUsuario() As String
        Get
            Return m_rutaUsuario
        End Get
        Set(ByVal Value As String)
            m_rutaUsuario = Value
        End Set
    End Property

    Public Property Fuente() As DNSTools.DgnDictationSourceConstants
        Get
            Return m_fuente
        End Get
        Set(ByVal Value As DNSTools.DgnDictationSourceConstants)
            m_fuente = Value
        End Set
    End Property

    Public Property Vocabulario() As String
        Get
            Return m_vocabulario
        End Get
        Set(ByVal Value As String)
            m_vocabulario = Value
        End Set
    End Property

    ''' <summary>
    ''' Devuelve la cadena ruta del usuario más el nombre del usuario.
    ''' </summary>
    ''' <returns>Cadena con la ruta del usuario en disco.</returns>
    Public Function getRutaAbsoluta() As String
        ' One separator is always inserted between path and name, e.g. "D:\perfiles" and
        ' "autor1" give "D:\perfiles\autor1". A separator already ending rutaUsuario is kept
        ' as well.
        Return Me.m_rutaUsuario & path.DirectorySeparatorChar & m_nombre
    End Function


    ''' <summary>
    ''' Devuelve true/false en función de que el autor este correctamente liado o no.
    ''' </summary>
    Public ReadOnly Property esCorrecto() As Boolean
        Get
            Try
                'Asignamos la ruta del usuario actual
                Dim urlCurrent As String
                ' The check reads the "current" subfolder under getRutaAbsoluta, the
                ' author's own profile folder.
                urlCurrent = System.IO.Path.Combine(getRutaAbsoluta(), "current")

                Dim parserUsuario As IniParser

                'Abrimos fichero de configuración situado en la ruta del usuario
                'activo y buscamos la carpeta que corresponde al vocabulario "miAutor", 
                'por ejemplo: Derecho.
                parserUsuario = New IniParser(System.IO.Path.Combine(urlCurrent, "topics.ini"))

                Dim nombreVocabulario As String


                For Each topicName As String In System.IO.Directory.GetDirectories(urlCurrent)
                    ' topics.ini maps the vocabulary name (key m_vocabulario in section
                    ' "Topics") to the folder name searched for below.
                    nombreVocabulario = parserUsuario.GetSetting("Topics", m_vocabulario)

                    ' The first subfolder whose path ends with that folder name, ignoring
                    ' case, decides the result. It is True only if that subfolder holds at
                    ' least one file; subfolders inside it do not count.
                    If topicName.ToUpper.EndsWith(nombreVocabulario.ToUpper) Then
                        If System.IO.Directory.GetFiles(topicName).GetLength(0) = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                Next

                ' No matching subfolder counts as not correct.
                Return False

            Catch ex As Exception
                ' After logging, the getter ends without a Return, so it yields False, the
                ' Boolean default.
                LogFile.CLogFile.addError(ex.ToString)
            End Try

        End Get
    End Property

End Class
