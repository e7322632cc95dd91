' Describes one key combination to send, with a long-press flag, a repeat time and a flag that
' adds the Windows key as a modifier. Other configurations build it. ConfiguracionWindows sets
' ModificadorTeclaWin for Win shortcuts, and ConfiguracionTranscripcion queues instances in
' ConfiguracionMultiple lists.
Imports LogFile
Imports System.Windows.Forms
Imports OurKeysLibrary
<Serializable()> Public Class ConfiguracionTeclaSimple
    Inherits Configuracion

    Private m_Pulsada As Keys
    Private m_PulsacionLarga As Boolean

    Private m_TiempoPrimeraPulsacion As Integer
    Private m_TiempoRepeticion As Integer

    ''' <summary>
    ''' Keys has no modifier flag for the Windows key, so it is stored separately; it starts False
    ''' and no constructor changes it.
    ''' </summary>
    Private m_ModificadorTeclaWin As Boolean = False

    Public Property Pulsada() As Keys
        Get
            Return Me.m_Pulsada
        End Get
        Set(ByVal value As Keys)
            Me.m_Pulsada = value
        End Set
    End Property
    Public Property PulsacionLarga() As Boolean
        Get
            Return Me.m_PulsacionLarga
        End Get
        Set(ByVal value As Boolean)
            Me.m_PulsacionLarga = value
        End Set
    End Property
    Public Property TiempoRepeticion() As Integer
        Get
            Return Me.m_TiempoRepeticion
        End Get
        Set(ByVal value As Integer)
            Me.m_TiempoRepeticion = value
        End Set
    End Property
    Public Property ModificadorTeclaWin() As Boolean
        Get
            Return Me.m_ModificadorTeclaWin
        End Get
        Set(ByVal value As Boolean)
            Me.m_ModificadorTeclaWin = value
        End Set
    End Property

    Public Sub New()
        Try
            Me.m_Pulsada = Keys.None
            Me.m_PulsacionLarga = False
        Catch ex As Exception
            addError(ex)
        End Try
    End Sub
    Public Sub New(ByVal teclaSimple As Keys)
        Try
            Me.m_Pulsada = teclaSimple
            Me.m_PulsacionLarga = False
        Catch ex As Exception
            addError(ex)
        End Try
    End Sub
    Public Sub New(ByVal teclaSimple As Keys, ByVal PulsacionLarga As Boolean)
        Try
            Me.m_Pulsada = teclaSimple
            Me.m_PulsacionLarga = PulsacionLarga
            Me.m_Pulsada = teclaSimple
        Catch ex As Exception
            addError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' The display text comes from OurKey wrapping the stored combination rather than from
    ''' Keys.ToString; ModificadorTeclaWin is not part of it.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return New OurKey(Me.m_Pulsada).ToString()
    End Function
End Class
