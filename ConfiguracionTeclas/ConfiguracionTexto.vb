' Holds a text action: the string to output and whether to simulate key presses for it. Both
' constructors set the inherited m_TipoAccion to Modo.Texto, and ToString shows the text itself.
Imports LogFile
<Serializable()> Public Class ConfiguracionTexto
    Inherits Configuracion

    Private m_Texto As String
    Private m_SimularPulsacion As Boolean

    Public Sub New()
        Try
            Me.m_TipoAccion = Modo.Texto
            Me.m_Texto = String.Empty
            Me.m_SimularPulsacion = False
        Catch ex As Exception
            addError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' _Texto is stored as given, including Nothing, in which case ToString also returns Nothing.
    ''' </summary>
    Public Sub New(ByVal _Texto As String, ByVal simular As Boolean)
        Try
            Me.m_TipoAccion = Modo.Texto
            Me.m_Texto = _Texto
            Me.m_SimularPulsacion = simular
        Catch ex As Exception
            addError(ex)
        End Try
    End Sub
    Public Property Texto() As String
        Get
            Return Me.m_Texto
        End Get
        Set(ByVal value As String)
            Me.m_Texto = value
        End Set
    End Property
    Public Property SimularPulsacion() As Boolean
        Get
            Return Me.m_SimularPulsacion
        End Get
        Set(ByVal value As Boolean)
            Me.m_SimularPulsacion = value
        End Set
    End Property

    Public Overrides Function ToString() As String
        Return Me.Texto
    End Function
End Class
