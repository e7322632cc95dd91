' Holds a key action split into three phases: the combination sent on press (Pulsada), while held
' (MantenerPulsada) and on release (Soltada), plus a long-press flag and a repeat time. The
' constructors fill the phases from one key or from three. With a single key, press and hold share
' it, and release stays Keys.None unless long press is requested. It derives from Configuracion
' and is Serializable, so its fields travel with the stored configuration.
Imports LogFile
Imports System.Windows.Forms
<Serializable()> Public Class ConfiguracionTeclaAvanzada
    Inherits Configuracion

    ''' <summary>
    ''' A Keys value can combine a key code with modifier flags, for example Keys.Left Or
    ''' Keys.Control, so each phase field holds one whole combination.
    ''' </summary>
    Private m_Pulsada As Keys
    Private m_MantenerPulsada As Keys
    Private m_Soltada As Keys
    Private m_PulsacionLarga As Boolean

    Private m_TiempoPrimeraPulsacion As Integer
    Private m_TiempoRepeticion As Integer

    Public Property Pulsada() As Keys
        Get
            Return Me.m_Pulsada
        End Get
        Set(ByVal value As Keys)
            Me.m_Pulsada = value
        End Set
    End Property
    Public Property MantenerPulsada() As Keys
        Get
            Return Me.m_MantenerPulsada
        End Get
        Set(ByVal value As Keys)
            Me.m_MantenerPulsada = value
        End Set
    End Property
    Public Property Soltada() As Keys
        Get
            Return Me.m_Soltada
        End Get
        Set(ByVal value As Keys)
            Me.m_Soltada = value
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

    Public Sub New()
        Try
            Me.m_Pulsada = Keys.None
            Me.m_MantenerPulsada = Keys.None
            Me.m_Soltada = Keys.None
            Me.m_PulsacionLarga = False
        Catch ex As Exception
            addError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' One key covers the press and hold phases; the release phase is left empty (Keys.None).
    ''' </summary>
    Public Sub New(ByVal teclaSimple As Keys)
        Try
            Me.m_Pulsada = teclaSimple
            Me.m_MantenerPulsada = teclaSimple
            Me.m_Soltada = Keys.None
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
            Me.m_MantenerPulsada = teclaSimple
            ' With long press the same key also fills the release phase; otherwise release stays
            ' Keys.None. Example: New(Keys.A, True) gives A, A, A, while New(Keys.A, False) gives
            ' A, A, None.
            If PulsacionLarga Then
                Me.m_Soltada = teclaSimple
            Else
                Me.m_Soltada = Keys.None
            End If
        Catch ex As Exception
            addError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Each phase is set independently and nothing ties them together, so any phase may be
    ''' Keys.None.
    ''' </summary>
    Public Sub New(ByVal Pulsada As Keys, ByVal MantenerPulsada As Keys, ByVal Soltada As Keys, ByVal PulsacionLarga As Boolean)
        Try
            Me.m_Pulsada = Pulsada
            Me.m_MantenerPulsada = MantenerPulsada
            Me.m_Soltada = Soltada
            Me.m_PulsacionLarga = PulsacionLarga
        Catch ex As Exception
            addError(ex)
        End Try
    End Sub
End Class
