' Partial part of the main form that routes events to the form's own methods: a pedal connecting
' or disconnecting on m_DispositivosConectados calls PedalConectado or PedalNoConectado, and
' frmTransparente closing calls frmTransparenteClosed. It also declares delegate signatures for
' setting a bitmap on a PictureBox or a status label, or text on a status label.
Partial Public Class Octopus
    Inherits System.Windows.Forms.Form

#Region " Declaraciones de funciones de Windows "

#End Region

#Region " Definiciones "

#End Region

#Region " Variables "

#End Region

#Region " Eventos "

        ''' <summary>
        ''' The CDispositivoUSB argument is dropped, so the called method cannot tell which device
        ''' raised the event.
        ''' </summary>
        Private Sub m_DispositivosConectados_PedalNoConectado(ByVal dispositivo As ControlPedales.CDispositivoUSB) Handles m_DispositivosConectados.PedalNoConectado
            PedalNoConectado()
        End Sub

        Private Sub m_DispositivosConectados_PedalConectado(ByVal dispositivo As ControlPedales.CDispositivoUSB) Handles m_DispositivosConectados.PedalConectado
            PedalConectado()
        End Sub

        Private Sub frmTransparente_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles frmTransparente.FormClosed
            frmTransparenteClosed()
        End Sub

#End Region

#Region " Delegados "


        Private Delegate Sub SetImageCallbackPbox(ByVal pb As PictureBox, ByVal image As Bitmap)
        Private Delegate Sub SetImageCallback(ByVal tsl As ToolStripStatusLabel, ByVal image As Bitmap)
        Private Delegate Sub SetTextCallback(ByVal tsl As ToolStripStatusLabel, ByVal text As String)

#End Region

End Class
