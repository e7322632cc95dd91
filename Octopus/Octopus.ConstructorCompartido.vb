Partial Class Octopus
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs once, before the class is first used, so every instance starts from this shared pedal
    ''' state.
    ''' </summary>
    Shared Sub New()
        m_teclasFuncion = New ControlPedales.CDispositivoTeclas()
        señal = 0
        señalAntigua = 0
        ' Created here so the shared lock exists before any code locks on it.
        señalLocked = New Object()
        controlNuestro = False
        Activado = False
        añadirEspera = False
    End Sub
End Class
