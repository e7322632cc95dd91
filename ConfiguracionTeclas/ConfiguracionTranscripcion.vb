' Maps a transcription function chosen from ModoTranscripcion to the concrete actions that perform
' it. Besides that choice it stores two sub-function settings and a preselect flag. ConfFuncion
' turns the main choice into a fresh ConfiguracionMultiple whose Pulsada, Mantenida and Soltada
' lists hold key or command configurations. ToString gives the localized enum name through
' ResourceEnumConverter.
Imports LogFile
Imports System.Windows.Forms
<Serializable()> Public Class ConfiguracionTranscripcion
    Inherits Configuracion

    Private m_Funcion As ModoTranscripcion
    Private m_FuncionCorreccionRapida As ModoTranscripcionCorreccionRapida
    Private m_FuncionCuadroDeletreo As ModoTranscripcionCuadroDeletreo

    Private m_PreseleccionarPrimeraOpcion As Boolean
    Public Property Funcion() As ModoTranscripcion
        Get
            Return Me.m_Funcion
        End Get
        Set(ByVal value As ModoTranscripcion)
            Me.m_Funcion = value
        End Set
    End Property
    Public Property FuncionCorreccionRapida() As ModoTranscripcionCorreccionRapida
        Get
            Return Me.m_FuncionCorreccionRapida
        End Get
        Set(ByVal value As ModoTranscripcionCorreccionRapida)
            Me.m_FuncionCorreccionRapida = value
        End Set
    End Property
    Public Property FuncionCuadroDeletreo() As ModoTranscripcionCuadroDeletreo
        Get
            Return Me.m_FuncionCuadroDeletreo
        End Get
        Set(ByVal value As ModoTranscripcionCuadroDeletreo)
            Me.m_FuncionCuadroDeletreo = value
        End Set
    End Property
    ''' <summary>
    ''' A new ConfiguracionMultiple is built on each read, so changes to the returned object do not
    ''' persist. Functions without a filled case, Correccion and MoverDerecha included, yield empty
    ''' lists.
    ''' </summary>
    Public ReadOnly Property ConfFuncion() As ConfiguracionMultiple
        Get
            Dim confM As New ConfiguracionMultiple
            Dim confT As ConfiguracionTeclaSimple = Nothing
            Dim confComandos As ConfiguracionComandos = Nothing
            Select Case m_Funcion
                ' F9 is queued in the press list and Escape in the release list.
                Case ModoTranscripcion.Reproducir_PararReproduccion
                    confT = New ConfiguracionTeclaSimple(Keys.F9)
                    confM.Pulsada.Add(confT)
                    confT = New ConfiguracionTeclaSimple(Keys.Escape)
                    confM.Soltada.Add(confT)
                ' The same Ctrl+Left instance is added to both the press and hold lists, so both
                ' lists reference one object.
                Case ModoTranscripcion.MoverIzquierda
                    confT = New ConfiguracionTeclaSimple(Keys.Left Or Keys.Control)
                    confM.Pulsada.Add(confT)
                    confM.Mantenida.Add(confT)
                ' Ctrl+Left is queued three times on press, and the ReproducirEso command goes in
                ' the hold list; the command is the only non-key entry built here.
                Case ModoTranscripcion.ReproducirSeleccion
                    confComandos = New ConfiguracionComandos(ComandoDragon.ReproducirEso)
                    confT = New ConfiguracionTeclaSimple(Keys.Left Or Keys.Control)
                    confM.Pulsada.Add(confT)
                    confM.Pulsada.Add(confT)
                    confM.Pulsada.Add(confT)
                    confM.Mantenida.Add(confComandos)
                Case ModoTranscripcion.Correccion

                Case ModoTranscripcion.MoverDerecha

            End Select
            Return confM
        End Get
    End Property

    Public Property PreseleccionarPrimeraOpcion() As Boolean
        Get
            Return Me.m_PreseleccionarPrimeraOpcion
        End Get
        Set(ByVal value As Boolean)
            Me.m_PreseleccionarPrimeraOpcion = value
        End Set
    End Property
    Public Sub New()
        Try
            ' Correccion is the default, and with it ConfFuncion returns an empty set.
            Me.m_Funcion = ModoTranscripcion.Correccion
        Catch ex As Exception
            addError(ex)
        End Try
    End Sub

    Public Sub New(ByVal Funcion As ModoTranscripcion)
        Try
            Me.m_Funcion = Funcion

        Catch ex As Exception
            addError(ex)
        End Try
    End Sub

    Public Overrides Function ToString() As String
        Return Localization.ResourceEnumConverter.ConvertToString(Me.m_Funcion)
    End Function
End Class
