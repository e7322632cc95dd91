' Turns a ModoWindows choice into the concrete configuration that carries it out, reusing the
' ConfiguracionTecla fields. Window shortcuts become a ConfiguracionTeclaSimple with Modo.Teclado,
' and program launches become a ConfiguracionLanzarAplicacion with Modo.LanzarAplicacion. Only the
' action-taking constructor builds these. The parameterless one and the WindowsAction setter just
' record a value.
Imports LogFile
Imports Localization
Imports System.Windows.Forms
<Serializable()> Public Class ConfiguracionWindows
    Inherits ConfiguracionTecla
    'Creamos una variable de tipo ModoWindows que indicará el comportamiento que vamos a realizar
    Private m_WindowsAction As ModoWindows

    ''' <summary>
    ''' ConfWindows is left as Nothing so that the nested instance created by the other constructor
    ''' does not build another one.
    ''' </summary>
    Sub New()
        Try
            Me.ConfWindows = Nothing
            Me.m_WindowsAction = ModoWindows.ClearDesktop
        Catch ex As Exception
            addError(ex)
        End Try
    End Sub
    Sub New(ByVal action As ModoWindows)
        Try

            ' A nested default instance fills the inherited ConfWindows; whatever the action, its
            ' own action is ClearDesktop and its ConfWindows is Nothing.
            Me.ConfWindows = New ConfiguracionWindows
            Me.m_WindowsAction = action
            Select Case action
                Case ModoWindows.ClearDesktop
                    Me.TipoIndividual = Modo.Teclado
                    Me.ConfTeclaSimple = New ConfiguracionTeclaSimple(Keys.M)
                    ' The Win flag is set after construction because ConfiguracionTeclaSimple
                    ' constructors leave it False; Keys.M with the flag gives Win+M.
                    Me.ConfTeclaSimple.ModificadorTeclaWin = True
                Case ModoWindows.MaximizeActiveWindow
                    Me.TipoIndividual = Modo.Teclado
                    Me.ConfTeclaSimple = New ConfiguracionTeclaSimple(Keys.Up)
                    Me.ConfTeclaSimple.ModificadorTeclaWin = True
                Case ModoWindows.OpenCalculator
                    Me.TipoIndividual = Modo.LanzarAplicacion
                    ' Launch entries pass their arguments positionally, setting only the second to
                    ' a program name. Devices and printers alone adds a shell argument in the
                    ' third position and True in the fourth.
                    Me.ConfLanzarAplicacion = New ConfiguracionLanzarAplicacion("", "calc", "", False, 0)
                Case ModoWindows.OpenControlPanel
                    Me.TipoIndividual = Modo.LanzarAplicacion
                    Me.ConfLanzarAplicacion = New ConfiguracionLanzarAplicacion("", "control", "", False, 0)
                Case ModoWindows.OpenDevicesAndPrinters
                    Me.TipoIndividual = Modo.LanzarAplicacion
                    Me.ConfLanzarAplicacion = New ConfiguracionLanzarAplicacion("", "explorer", "shell:::{A8A91A66-3A7D-4424-8D24-04E180695C7A}", True, 0)
                Case ModoWindows.OpenPowerOptions
                    Me.TipoIndividual = Modo.LanzarAplicacion
                    Me.ConfLanzarAplicacion = New ConfiguracionLanzarAplicacion("", "powercfg.cpl", "", False, 0)
                Case ModoWindows.OpenTaskManager
                    Me.TipoIndividual = Modo.LanzarAplicacion
                    Me.ConfLanzarAplicacion = New ConfiguracionLanzarAplicacion("", "taskmgr", "", False, 0)
                Case ModoWindows.OpenWindowsExplorer
                    Me.TipoIndividual = Modo.LanzarAplicacion
                    Me.ConfLanzarAplicacion = New ConfiguracionLanzarAplicacion("", "explorer", "", False, 0)
                Case ModoWindows.RestoreWindow
                    Me.TipoIndividual = Modo.Teclado
                    Me.ConfTeclaSimple = New ConfiguracionTeclaSimple(Keys.Down)
                    Me.ConfTeclaSimple.ModificadorTeclaWin = True
                Case ModoWindows.SwitchNextWindow
                    Me.TipoIndividual = Modo.Teclado
                    ' Alt and Shift are Keys modifier flags, so these shortcuts combine into one
                    ' value without the Win flag: Tab Or Alt for next, and Tab Or Shift Or Alt for
                    ' previous.
                    Me.ConfTeclaSimple = New ConfiguracionTeclaSimple(Keys.Tab Or Keys.Alt)
                Case ModoWindows.SwitchPreviousWindow
                    Me.TipoIndividual = Modo.Teclado
                    Me.ConfTeclaSimple = New ConfiguracionTeclaSimple(Keys.Tab Or Keys.Shift Or Keys.Alt)
            End Select
        Catch ex As Exception
            addError(ex)
        End Try
    End Sub
    Public Property WindowsAction() As ModoWindows
        Get
            Return Me.m_WindowsAction
        End Get
        Set(ByVal value As ModoWindows)
            Me.m_WindowsAction = value
        End Set
    End Property

    ''' <summary>
    ''' Any exception from the lookup is logged, and Nothing is returned instead of a name.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim str As String = Nothing
        Try
            str = ResourceEnumConverter.ConvertToString(Me.m_WindowsAction)
        Catch ex As Exception
            addError(ex)
        End Try
        Return str
    End Function
End Class
