''' <summary>
''' Icono flotante con el estado del micrófono: una ventana sin borde, siempre encima, con la imagen
''' del micrófono sobre fondo transparente y el menú contextual del icono de la bandeja.
''' </summary>
Public Class frmVentanaTransparente
    Inherits Form

    Friend WithEvents pbMicro As PictureBox

    Public Sub New()
        pbMicro = New PictureBox With {.Dock = DockStyle.Fill, .SizeMode = PictureBoxSizeMode.Zoom, .BackColor = Color.Magenta}
        Controls.Add(pbMicro)
        FormBorderStyle = FormBorderStyle.None
        ShowInTaskbar = False
        TopMost = True
        StartPosition = FormStartPosition.Manual
        BackColor = Color.Magenta
        TransparencyKey = Color.Magenta
        Text = "Octopus USB Controller"
        tamano(My.Settings.tamanoIcono, My.Settings.opacidadIcono)
    End Sub

    ''' <summary>Menú de accesos rápidos que se abre con el botón derecho sobre el icono.</summary>
    Public Property MenuIcono As ContextMenuStrip
        Get
            Return ContextMenuStrip
        End Get
        Set(ByVal value As ContextMenuStrip)
            ContextMenuStrip = value
            pbMicro.ContextMenuStrip = value
        End Set
    End Property

    ''' <summary>
    ''' Tamaño (1 a 10, en pasos de 16 píxeles) y opacidad (1 a 10, en décimas) del icono, que queda en la
    ''' esquina inferior derecha del área de trabajo.
    ''' </summary>
    Public Sub tamano(ByVal size As Integer, ByVal opacity As Integer)
        Dim lado As Integer = Math.Max(1, size) * 16
        Me.ClientSize = New Size(lado, lado)
        Me.Opacity = Math.Min(10, Math.Max(1, opacity)) / 10
        Dim area As Rectangle = Screen.PrimaryScreen.WorkingArea
        Me.Location = New Point(area.Right - lado - 16, area.Bottom - lado - 16)
    End Sub

End Class
