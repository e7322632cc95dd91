Imports LogFile.CLogFile
Imports Utilidades.CUtilidades
Imports USBDeviceInfo
Imports System.Threading

Public Class frmOptions
    Inherits System.Windows.Forms.Form

    Private boolIniciar As Boolean = False 'para saber si hay cambios respecto a iniciar con windows
    Private boolBarra As Boolean = False
    Private boolGrande As Boolean = False
    Private tamanoIcono As Integer = 5
    Private opacidadIcono As Integer = 8

    Private WithEvents pressButton As frmPressButton
    Private b_Stop As Boolean = False
    Private hiloPulsaciones As Threading.Thread = New Thread(AddressOf hiloPulsacionesRunning)

    Private m_FileName As String = ""
    Private m_FormatString As String = ""

    Private numeroTecla As Integer = 0
    Private listaBytes As List(Of Integer) = New List(Of Integer)
    Private listaValores As List(Of Integer) = New List(Of Integer)
    Private vid As String = ""
    Private pid As String = ""
    Private devicePath As String = ""

#Region "Properties"

    ''' <summary>
    ''' Empty until a learning session is saved.
    ''' </summary>
    Public ReadOnly Property FormatString() As String
        Get
            Return m_FormatString
        End Get
    End Property

    Public ReadOnly Property FileName() As String
        Get
            Return m_FileName
        End Get
    End Property

#End Region

#Region "Click Events"

    ''' <summary>
    ''' Each setting is compared with the snapshot taken in Load. The startup shortcut is added or
    ''' removed only when that choice changed.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Try
            If (cbRunStartWindows.Checked <> boolIniciar) Then 'hay cambios respecto a iniciar con windows
                If (cbRunStartWindows.Checked = True) Then
                    annadirIniciarConWindowsShortcut(My.Application.Info.ProductName, My.Application.Info.DirectoryPath & System.IO.Path.DirectorySeparatorChar & My.Application.Info.AssemblyName & ".exe")
                Else
                    eliminarIniciarConWindowsShortcut(My.Application.Info.ProductName)
                End If
                My.Settings.IniciarConWindows = cbRunStartWindows.Checked
            End If
            If (cbIconoBarra.Checked <> boolBarra) Then
                My.Settings.statusIconBar = cbIconoBarra.Checked
            End If
            If (cbImagenPantalla.Checked <> boolGrande) Then
                My.Settings.statusIconBig = cbImagenPantalla.Checked
            End If
            If (numericSize.Value <> tamanoIcono) Then
                ' The control limits this value to 1–10.
                My.Settings.tamanoIcono = numericSize.Value
            End If
            If (numericOpacity.Value <> opacidadIcono) Then
                My.Settings.opacidadIcono = numericOpacity.Value
            End If
            My.Settings.Save()
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            addError(ex.ToString)
        End Try
    End Sub

    Private Sub btnCancelar_Click(sender As System.Object, e As System.EventArgs) Handles btnCancelar.Click
        Try
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Catch ex As Exception
            addError(ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Starting a session discards the presses captured by any earlier one.
    ''' </summary>
    Private Sub btnConfigGenerico_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConfigGenerico.Click
        Try
            pressButton = New frmPressButton
            b_Stop = False
            pressButton.Show(Me)
            btnConfigGenerico.Enabled = False
            btnStopConfig.Enabled = True

            numeroTecla = 0
            listaBytes = New List(Of Integer)
            listaValores = New List(Of Integer)
            vid = ""
            pid = ""
            devicePath = ""
        Catch ex As Exception
            addError(ex.ToString)
        End Try
    End Sub

    Private Sub btnStopConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStopConfig.Click
        Try
            'cerramos el dialogo de pulsar el boton
            b_Stop = True
            ' If the press dialog is already closed, the session is still saved and the buttons
            ' are reset.
            If Not (pressButton Is Nothing) Then
                If (pressButton.Visible = True) Then pressButton.Close()
                If (btnStopConfig.Enabled = True) Then
                    btnConfigGenerico.Enabled = True
                    btnStopConfig.Enabled = False

                    'guardamos en el fichero y cerramos el dialogo
                    If (numeroTecla > 0) Then

                        'with the 2 details of the device (vid & pid) we make an unique name for the file of the device
                        m_FormatString = String.Format("vid_{0}&pid_{1}", vid, pid).ToLower

                        'con la lista de bytes que cambian y la lista de valores numericos de las teclas que han sido pulsada
                        Dim bytesCambian As String = ""
                        Dim valoresCambian As String = ""
                        For Each i As Integer In listaBytes
                            bytesCambian = bytesCambian & i & ","
                        Next
                        ' Drops the trailing comma. Example: [2,3] builds "2,3," and becomes
                        ' "2,3".
                        bytesCambian = bytesCambian.Substring(0, bytesCambian.Length - 1)
                        For Each i As Integer In listaValores
                            valoresCambian = valoresCambian & i & ","
                        Next
                        valoresCambian = valoresCambian.Substring(0, valoresCambian.Length - 1)

                        'guardamos todos los datos en el fichero <<filename>>.ini
                        'antes nos aseguramos de que el directorio para las learnings existe!
                        Try
                            ' "USB" is in the program's folder, where AnnadirTodosDispositivos reads it.
                            If (Not (IO.Directory.Exists(IO.Path.Combine(My.Application.Info.DirectoryPath, "USB")))) Then
                                IO.Directory.CreateDirectory(IO.Path.Combine(My.Application.Info.DirectoryPath, "USB"))
                            End If
                        Catch ex As Exception
                            addError(ex.ToString)
                        End Try
                        Try
                            m_FileName = "Generic Device (" & m_FormatString & ")"
                            ' The file holds seven lines in this order: vid, pid, name, key count,
                            ' byte indexes, key values, MI code. False overwrites any earlier
                            ' learning for the same vid/pid.
                            Dim fic As New IO.StreamWriter(IO.Path.Combine(My.Application.Info.DirectoryPath, "USB", m_FileName & ".ini"), False)
                            fic.WriteLine(vid)
                            fic.WriteLine(pid)
                            fic.WriteLine(m_FileName)
                            fic.WriteLine(numeroTecla & "") 'Escriben el número de la tecla
                            fic.WriteLine(bytesCambian) 'Escriben la lista de bytes que han cambiado
                            fic.WriteLine(valoresCambian) 'Escriben el valor numerico de la tecla pulsada
                            'writes the MI code
                            Try
                                ' An empty line is written when there is no MI code, so the file
                                ' keeps its seven-line layout.
                                If (devicePath.ToUpper.Contains("MI_")) Then
                                    ' Takes the second '#'-separated segment of the upper-cased
                                    ' path. If that segment is missing, the warning below is
                                    ' logged and the seventh line is not written.
                                    fic.WriteLine(devicePath.ToUpper.Split("#"c)(1).ToUpper) 'Mi-code of the usb device
                                Else
                                    fic.WriteLine("")
                                End If
                            Catch ex As Exception
                                addWarn("trying to save MI of the devicepath", ex.ToString)
                            End Try
                            fic.Close()
                        Catch ex As Exception
                            addError(ex.ToString)
                            m_FileName = ""
                            m_FormatString = ""
                            Exit Sub
                        End Try
                        ' Yes, rather than OK, tells the caller that a device learning was
                        ' recorded and that FileName and FormatString are set.
                        Me.DialogResult = Windows.Forms.DialogResult.Yes
                    End If
                End If
            End If
        Catch ex As Exception
            addError(ex.ToString)
        End Try
    End Sub

#End Region

#Region "PulsacionCaptada General Device"

    ''' <summary>
    ''' Called once per captured press. Only the first byte index where the pressed and released
    ''' reports differ is recorded. If the two reports are identical, numeroTecla still counts the
    ''' press but neither list grows.
    ''' </summary>
    Private Sub pressButton_PulsacionCaptada(ByVal _byteDown() As Byte, ByVal _byteUp() As Byte, ByVal _vid As String, ByVal _pid As String, ByVal _devicePath As String) Handles pressButton.PulsacionCaptada
        Try
            numeroTecla = numeroTecla + 1
            Dim byteDown() As Byte = _byteDown
            Dim byteUp() As Byte = _byteUp

            'buscamos en que indice del array se diferencian ambos arrays
            Dim indice As Integer = 0
            ' Example: down {0,0,5,0} and up {0,0,0,0} differ first at index 2, so 2 goes to
            ' listaBytes and 5 to listaValores.
            For indice = 0 To byteDown.Length - 1
                If (byteDown(indice) <> byteUp(indice)) Then
                    'en este indice es donde hay cambios en los bytes
                    listaBytes.Add(indice)
                    'muestra el valor numerico (0-255) de la pulsacion a guardar
                    If (byteDown(indice) = 0) Then
                        listaValores.Add(byteUp(indice)) 'La tecla se ha soltado, ahora será 0 (no hay tecla pulsada)
                    Else
                        listaValores.Add(byteDown(indice)) 'si su valor era distinto de 0 es el valor teclado
                    End If
                    Exit For
                End If
            Next

            'actualizamos las propiedades para mostrarlas y la ventana para controlarla
            vid = _vid
            pid = _pid
            devicePath = _devicePath

            ' The LED stays lit for one tmrLed interval (1000 ms). Each new press restarts that
            ' interval.
            pbLed.Image = My.Resources.LedOn
            tmrLed.Enabled = True
            tmrLed.Start()
            System.Threading.Thread.Sleep(100)
        Catch ex As Exception
            addError(ex.ToString)
        End Try
    End Sub

    Private Sub hiloPulsacionesRunning()
        Try

        Catch ex As Exception
            addError(ex.ToString)
        End Try
    End Sub

#End Region


#Region "Form Events"

    ''' <summary>
    ''' Closes the press dialog so it does not stay open after this form closes.
    ''' </summary>
    Private Sub frmOptions_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If Not (pressButton Is Nothing) Then
                If (pressButton.Visible = True) Then
                    pressButton.Close()
                End If
            End If
        Catch ex As Exception
            addError(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The snapshot is read back from the controls, so it matches what they show.
    ''' </summary>
    Private Sub frmOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            cbRunStartWindows.Checked = My.Settings.IniciarConWindows
            cbIconoBarra.Checked = My.Settings.statusIconBar
            cbImagenPantalla.Checked = My.Settings.statusIconBig
            numericSize.Value = My.Settings.tamanoIcono
            numericOpacity.Value = My.Settings.opacidadIcono
            boolIniciar = cbRunStartWindows.Checked
            boolBarra = cbIconoBarra.Checked
            boolGrande = cbImagenPantalla.Checked
            tamanoIcono = numericSize.Value
            opacidadIcono = numericOpacity.Value
        Catch ex As Exception
            addError(ex.ToString)
        End Try
    End Sub

#End Region

#Region "Timer Events"

    ''' <summary>
    ''' Turns the LED off one interval after the last press.
    ''' </summary>
    Private Sub tmrLed_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrLed.Tick
        Try
            pbLed.Image = My.Resources.LedOff
            tmrLed.Stop()
            tmrLed.Enabled = False
        Catch ex As Exception
            addError(ex.ToString)
        End Try
    End Sub

#End Region

End Class
