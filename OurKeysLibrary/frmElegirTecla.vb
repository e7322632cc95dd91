''' <summary>
''' Pide al usuario una tecla: muestra la tecla actual y toma la siguiente combinación que se pulse
''' con el foco en el cuadro de la nueva tecla. Las teclas de la lista se rechazan (ya están
''' enganchadas como pedales), salvo la propia tecla actual.
''' </summary>
Public Class frmElegirTecla

    Private m_TeclaOriginal As Keys
    Private m_Tecla As Keys
    Private m_TeclasOcupadas As List(Of Keys)
    Private m_Recursos As New System.ComponentModel.ComponentResourceManager(GetType(frmElegirTecla))

    Public Sub New(ByVal tecla As Keys, ByVal teclasOcupadas As List(Of Keys))
        InitializeComponent()
        m_TeclaOriginal = tecla
        m_Tecla = tecla
        m_TeclasOcupadas = teclasOcupadas
        If m_TeclasOcupadas Is Nothing Then m_TeclasOcupadas = New List(Of Keys)
        txtActual.Text = OurKey.getKeyToString(tecla)
        txtNueva.Text = OurKey.getKeyToString(tecla)
    End Sub

    Public Sub New(ByVal icono As Icon, ByVal titulo As String, ByVal tecla As Keys, ByVal teclasOcupadas As List(Of Keys))
        Me.New(tecla, teclasOcupadas)
        If icono IsNot Nothing Then Me.Icon = icono
        If titulo IsNot Nothing Then Me.Text = titulo
    End Sub

    ''' <summary>
    ''' La tecla elegida; mientras no se tome otra, la tecla actual.
    ''' </summary>
    Public Property Tecla() As Keys
        Get
            Return m_Tecla
        End Get
        Set(ByVal value As Keys)
            m_Tecla = value
            txtNueva.Text = OurKey.getKeyToString(value)
        End Set
    End Property

    ''' <summary>
    ''' Con el foco en el cuadro de la nueva tecla, toda pulsación (Tab, Enter y Esc incluidas) es
    ''' la tecla que se está eligiendo.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        If txtNueva.Focused Then
            TomarTecla(keyData)
            Return True
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' Un modificador solo se muestra, a la espera de la tecla que lo acompaña. Una tecla ocupada
    ''' se rechaza con un aviso; otra se toma y el foco pasa a OK.
    ''' </summary>
    Private Sub TomarTecla(ByVal keyData As Keys)
        Try
            If OurKey.EsModificador(keyData And Keys.KeyCode, Keys.Modifiers) Then
                txtNueva.Text = OurKey.getKeyToString(keyData)
                Exit Sub
            End If
            If keyData <> m_TeclaOriginal AndAlso m_TeclasOcupadas.Contains(keyData) Then
                txtNueva.Text = OurKey.getKeyToString(m_Tecla)
                lblAviso.Text = m_Recursos.GetString("aviso.Refused")
                Exit Sub
            End If
            Tecla = keyData
            lblAviso.Text = m_Recursos.GetString("aviso.Taken")
            btnOK.Focus()
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Sub

    Private Sub frmElegirTecla_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        txtNueva.Focus()
    End Sub

End Class
