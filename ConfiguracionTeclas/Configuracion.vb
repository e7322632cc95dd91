''' <summary>
''' Serializable base for key-action settings that stores the action kind in m_TipoAccion, which
''' defaults to Modo.Teclado and which subclass constructors may overwrite.
''' </summary>
<global.System.Serializable()> Public Class Configuracion
    Protected m_TipoAccion As Modo
    Public Sub New()
        m_TipoAccion = Modo.Teclado 'Es el único siempre disponible sobre cualquier SO 
    End Sub

    ''' <summary>
    ''' Hands back this same instance typed as the base class, and subclasses may override it.
    ''' </summary>
    Public Overridable ReadOnly Property Accion() As Configuracion
        Get
            Return Me
        End Get
    End Property

    Public Overridable Property TipoAccion() As Modo
        Get
            Return m_TipoAccion
        End Get
        Set(ByVal Value As Modo)
            m_TipoAccion = Value
        End Set
    End Property
End Class
