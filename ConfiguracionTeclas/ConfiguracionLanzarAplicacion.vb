Imports System

''' <summary>
''' Describes a program or file to launch: the name and folder are kept apart, along with arguments,
''' a launch style and an execution mode.
''' </summary>
<global.System.Serializable()> Public Class ConfiguracionLanzarAplicacion
    Inherits Configuracion

    Private m_Fichero As String 'Contendrá, si lo hay, el nombre del fichero.
    Private m_RutaFichero As String 'La ruta donde se encuentra el fichero (sin el nombre del fichero).
    Private m_Argumentos As String 'Los argumentos que se le pasarán al lanzar la ejecución del programa/script
    Private m_Ejecutable As Boolean = True 'Si es true el fichero, sea cual sea ha de ejecutarse, si es false se abrirá con el programa asociado

    ''' <summary>
    ''' The execution mode is stored unchecked. Only 0 gets a meaning here, the default order
    ''' described in the constructor.
    ''' </summary>
    Private m_ExecMode As Integer = 0

    Public Sub New()
        Try
            m_TipoAccion = Modo.LanzarAplicacion 'Lanzar Aplicacion
            m_Fichero = String.Empty
            m_RutaFichero = String.Empty
            m_Argumentos = String.Empty
            m_Ejecutable = True 'Por defecto ejecutable, sólo el caso de la ejecución de un fichero mediante la opción Short Cut será falso
            m_ExecMode = 0 'Por defecto utiliza la existencia del fichero.ejecutable, luego el fichero.extension
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' All values are stored as given. Nothing and empty strings are kept, and no path is checked
    ''' here.
    ''' </summary>
    Public Sub New(ByVal fichero As String, ByVal ruta As String, ByVal argumentos As String, ByVal ejecutable As Boolean, ByVal mode As Integer)
        Try
            m_TipoAccion = Modo.LanzarAplicacion 'Lanzar Aplicacion
            m_Fichero = fichero
            m_RutaFichero = ruta
            m_Argumentos = argumentos
            m_Ejecutable = ejecutable 'Si no es true entonces será que se ejecuta vía shortcut
            m_ExecMode = mode
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Sub

    Public Property Fichero() As String
        Get
            Return m_Fichero
        End Get
        Set(ByVal Value As String)
            m_Fichero = Value
        End Set
    End Property
    Public Property RutaFichero() As String
        Get
            Return m_RutaFichero
        End Get
        Set(ByVal Value As String)
            m_RutaFichero = Value
        End Set
    End Property

    Public Property Argumentos() As String
        Get
            Return m_Argumentos
        End Get
        Set(ByVal Value As String)
            m_Argumentos = Value
        End Set
    End Property

    Public Property EjecutableBool() As Boolean
        Get
            Return m_Ejecutable
        End Get
        Set(ByVal Value As Boolean)
            m_Ejecutable = Value
        End Set
    End Property

    Public Property ExecMode() As Integer
        Get
            Return m_ExecMode
        End Get
        Set(ByVal Value As Integer)
            m_ExecMode = Value
        End Set
    End Property

    ''' <summary>
    ''' Shows only the folder path. Two entries that differ in file name or arguments show the same
    ''' text.
    ''' </summary>
    Public Overrides Function toString() As String
        Return RutaFichero
    End Function
End Class
