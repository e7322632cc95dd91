' Represents a pause in an action sequence, stored as a Double time. Both constructors set the
' inherited action type to Modo.Wait.
Imports LogFile
<Serializable()> Public Class ConfiguracionWait
    Inherits Configuracion

    Private m_Tiempo As Double = 0
    Public Sub New()
        Try
            Me.m_TipoAccion = Modo.Wait
            Me.m_Tiempo = 0
        Catch ex As Exception
            addError(ex)
        End Try
    End Sub
    Public Sub New(ByVal _Tiempo As Double)
        Try
            Me.m_TipoAccion = Modo.Wait
            Me.m_Tiempo = _Tiempo
        Catch ex As Exception
            addError(ex)
        End Try
    End Sub

    Public Property Tiempo() As Double
        Get
            Return Me.m_Tiempo
        End Get
        Set(ByVal value As Double)
            Me.m_Tiempo = value
        End Set
    End Property

    ''' <summary>
    ''' Formats with two decimals and an " s" suffix, so 1.5 becomes "1.50 s", with the decimal
    ''' separator taken from the current culture.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Me.m_Tiempo.ToString("F2") & " s"
    End Function
End Class
