' Base class for every device: stores the vendor and product codes, derives from them the
' lower-case key used by the device tables, and keeps the name, path, handle, type and a connected
' flag. Conectar and Desconectar here only change that flag and are overridable. Clone returns a
' shallow copy of the whole object.
Imports Microsoft.Win32.SafeHandles
Imports System.Threading
Imports System.ComponentModel
Imports LogFile

Public Class CDispositivoUSB
    Implements ICloneable
    '------------------------------------------------------
    '               Variables Miembro
    '------------------------------------------------------

    Protected m_Vid As String = ""
    Protected m_Pid As String = ""
    ''' <summary>
    ''' Computed once in the constructor; later changes to m_Vid or m_Pid do not update it.
    ''' </summary>
    Protected m_FormatString As String = ""
    Protected m_Nombre As String = ""
    Protected m_Handle As SafeFileHandle
    Protected m_DevicePath As String = ""
    Protected m_DevicePathContains As String = ""
    Protected m_Conectado As Boolean = False
    ''' <summary>
    ''' Defaults to Pedal (0); nothing in this class changes it, so Tipo reports 0 unless a subclass
    ''' assigns m_Tipo.
    ''' </summary>
    Protected m_Tipo As Integer = TipoDispositivo.Pedal


    'Esto no deberia estar aqui pero para acceder desde la sub evhandler
    Protected m_HiloEjecucion As Thread

    '------------------------------------------------------
    '               Tipos y eventos
    '------------------------------------------------------
    Public Enum TipoDispositivo
        Pedal = 0
        Grabadora = 1
        JalvaRio = 2
        HID = 3
    End Enum

    '------------------------------------------------------
    '               Funciones miembro
    '------------------------------------------------------

    '-----------------------
    '       Constructoras
    '-----------------------
    Public Sub New(ByVal Vid As String, ByVal Pid As String)
        m_Vid = Vid
        m_Pid = Pid

        ' Example: New("0D8C", "013C") gives "vid_0d8c&pid_013c". The codes are inserted exactly
        ' as given, with no padding or validation.
        m_FormatString = String.Format("vid_{0}&pid_{1}", m_Vid, m_Pid).ToLower
    End Sub

    '------------------
    'Virtuales
    '------------------
    Public Overridable Sub Conectar()
        ' A call while already connected returns at once, so repeated calls are harmless; the base
        ' opens nothing and only sets the flag.
        Try
            ' el dispositivo ya está conectado
            If m_Conectado = True Then
                Return
            Else
                m_Conectado = True
            End If

            ' marca como conectado al dispositivo
        Catch ex As Exception
            CLogFile.addError(ex)
        End Try

    End Sub

    Public Overridable Sub Desconectar()
        ' Only the flag is cleared; no handle is closed and no thread is stopped here.
        Try
            If m_Conectado = True Then
                m_Conectado = False
            End If

        Catch ex As Exception
            CLogFile.addError(ex)
        End Try

    End Sub

    '------------------
    '  Set y Get
    '------------------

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

    Public Property DevicePathContains() As String
        Get
            Return m_DevicePathContains
        End Get
        Set(ByVal value As String)
            m_DevicePathContains = value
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


    Public Function Clone() As Object Implements System.ICloneable.Clone
        ' MemberwiseClone copies fields by value, so the clone shares the same m_Handle and
        ' m_HiloEjecucion objects as the original and starts with the same Conectado state.
        Return Me.MemberwiseClone
    End Function

End Class
