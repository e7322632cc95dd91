' Holds the identity and connection state of one USB device: vendor and product ids, a lowercase
' "vid_xxxx&pid_xxxx" match string built from them, a display name, a device path, a file handle,
' a device-type code and a worker thread reference. The constructor fixes the ids and the match
' string. Callers set the name, path and handle afterwards through the read-write properties. Type
' and thread have no public setters, so only this class or derived classes can change them through
' the protected fields. Conectar and Desconectar only flip the connected flag and are overridable,
' so derived devices can add their own open and close work.
Imports Microsoft.Win32.SafeHandles
Imports System.Threading

Imports LogFile.CLogFile
Imports Localization
Public Class CCustomDispositivoUSB

    Public Enum TipoDispositivo
        Pedal = 0
        Grabadora = 1
        JalvaRio = 2
    End Enum


    Protected m_Vid As String = ""
    Protected m_Pid As String = ""
    Protected m_FormatString As String = ""
    Protected m_Nombre As String = ""
    Protected m_Handle As SafeFileHandle
    Protected m_DevicePath As String = ""
    Protected m_Conectado As Boolean = False
    ''' <summary>
    ''' Defaults to Pedal (0) and is stored as a plain Integer, so Tipo returns the numeric code
    ''' rather than the enum.
    ''' </summary>
    Protected m_Tipo As Integer = TipoDispositivo.Pedal
    Protected m_HiloEjecucion As Thread


    Public Sub New(ByVal Vid As String, ByVal Pid As String)

        m_Vid = Vid
        m_Pid = Pid
        ' Both ids are put into the pattern as given and then lowercased, so Vid "0ABC" and Pid
        ' "1F2E" give "vid_0abc&pid_1f2e", which is 17 characters long.
        m_FormatString = String.Format("vid_{0}&pid_{1}", m_Vid, m_Pid).ToLower()

    End Sub

    ''' <summary>
    ''' Acts only on a state change, so calling it on a device that is already connected leaves the
    ''' state untouched; Desconectar mirrors this for the opposite state.
    ''' </summary>
    Public Overridable Sub Conectar()
        Try

            If Not m_Conectado Then
                m_Conectado = True
                Return
            End If

        Catch ex As Exception
            addError(ex)
        End Try
    End Sub

    Public Overridable Sub Desconectar()
        Try

            If m_Conectado Then
                m_Conectado = False
                Return
            End If

        Catch ex As Exception
            addError(ex)
        End Try
    End Sub

    Public ReadOnly Property VID() As String
        Get
            Return m_Vid
        End Get
    End Property

    Public ReadOnly Property PID() As String
        Get
            Return m_Pid
        End Get
    End Property

    Public ReadOnly Property FormatString() As String
        Get
            Return m_FormatString
        End Get
    End Property

    Public Property NombreDispositivo() As String
        Get
            Return m_Nombre
        End Get
        Set(ByVal value As String)
            m_Nombre = value
        End Set
    End Property

    Public Property HandleDispositivo() As SafeFileHandle
        Get
            Return m_Handle
        End Get
        Set(ByVal value As SafeFileHandle)
            m_Handle = value
        End Set
    End Property

    Public Property DevicePath() As String
        Get
            Return m_DevicePath
        End Get
        Set(ByVal value As String)
            m_DevicePath = value
        End Set
    End Property

    Public ReadOnly Property Tipo() As Integer
        Get
            Return m_Tipo
        End Get
    End Property

    Public ReadOnly Property Conectado() As Boolean
        Get
            Return m_Conectado
        End Get
    End Property

    Public ReadOnly Property HiloEjecucion() As Thread
        Get
            Return m_HiloEjecucion
        End Get
    End Property

End Class
