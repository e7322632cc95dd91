' Records the raw input reports a HID device sends for each button the user names, so they can be
' written to a file. The Start button runs device registration and discovery on one worker thread,
' while a second thread acts as a 10-second timeout. The UI thread spins until either thread sets
' esperaTerminada. Reports then arrive through the PedalPress event and are paired against the
' baseline in senalAntigua. Each pair is prepended to the log through SetInvokeText, and closing
' the form writes VID, PID, device path and log to a text file.
Imports System.Runtime.InteropServices
Imports System.IO
Imports CustomControlPedales
Imports LogFile

Public Class frmDeviceInfo


    Private m_pedalesPulsados As Integer = 0

#Region "   Enum"

    ''' <summary>
    ''' Values are distinct powers of two, so several pedals can be combined into one Integer with
    ''' Or and tested with And.
    ''' </summary>
    Enum Pedales
        Izquierdo = 1
        Central = 2
        Derecho = 4
    End Enum

#End Region

#Region "   Variables"

    Private WithEvents m_RegisterUSBDevice As New CustomControlPedales.CCustomRegisterUSBDevice
    Private WithEvents m_DispositivosConectados As New CustomControlPedales.CCustomDispositivosConectados
    Private m_Text As SetTextCallback = AddressOf SetText
    ''' <summary>
    ''' Baseline report for detecting a change. It is Nothing before any report and an empty array
    ''' right after a pair is logged, which makes the next report the new baseline.
    ''' </summary>
    Private senalAntigua As Byte() = Nothing
    ''' <summary>
    ''' Report length, fixed by the first change seen; 0 means not yet known.
    ''' </summary>
    Private m_NumBytes As Integer = 0
    Private esperaTerminada As Boolean = False
    Private todoOK As Boolean = False
    Private hiloMensajeError As New System.Threading.Thread(AddressOf hiloMensajeErrorRunning)
    Private hiloConfiguracion As New System.Threading.Thread(AddressOf hiloConfiguracionRunning)

#End Region

#Region " Subs "

    Private Delegate Sub SetTextCallback(ByVal txt As TextBox, ByVal text As String)

    Private Sub hiloConfiguracionRunning()
        Try
            m_RegisterUSBDevice.RegisterUSBNotificacion()
            m_DispositivosConectados.EncontrarDispositivo("es-ES")
            todoOK = True
            esperaTerminada = True

            Exit Sub
        Catch ex As Exception
            LogFile.CLogFile.addError("Hilo hiloConfiguracionRunning", ex.ToString)
        End Try
    End Sub

    Private Sub hiloMensajeErrorRunning()
        Try
            System.Threading.Thread.Sleep(10000)
            If Not todoOK Then
                esperaTerminada = True
            End If

            Exit Sub
        Catch ex As Exception
            LogFile.CLogFile.addError("Hilo temporizador", ex.ToString)
        End Try
    End Sub

    Private Sub btnJoin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnJoin.Click
        Dim hiloConfig As System.Threading.Thread
        Dim hiloError As System.Threading.Thread
        Try
            hiloError = New System.Threading.Thread(AddressOf hiloMensajeErrorRunning)
            hiloError.IsBackground = True
            hiloError.Name = "hiloMensajeError2"
            hiloError.Start()
            hiloConfig = New System.Threading.Thread(AddressOf hiloConfiguracionRunning)
            hiloConfig.IsBackground = True
            hiloConfig.Name = "hiloConfiguracion"
            hiloConfig.Start()
            ' Blocks the UI thread until one of the worker threads sets esperaTerminada. The setup thread
            ' sets it on success. The timer sets it after 10 seconds if setup has not succeeded,
            ' including when setup throws.
            While Not esperaTerminada
            End While
            ' Setup failed or timed out, so the form closes with Abort.
            If Not todoOK Then
                System.Windows.Forms.MessageBox.Show(My.Resources.UsbQuePeta, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)
                Me.DialogResult = DialogResult.Abort
                Me.Close()
            End If
            txtInfo.Text = ""
            btnJoin.Enabled = False
            btnClear.Enabled = True
            txtButtonName.Enabled = True
            txtButtonName.Focus()
            Cursor = Cursors.Default
        Catch ex As Exception
            LogFile.CLogFile.addError(ex.ToString)
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' The Try body only exits, so the Finally block writes the report file on every close.
    ''' </summary>
    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try

            Exit Sub
        Catch ex As Exception
            LogFile.CLogFile.addError(ex.ToString)
        Finally
            Try
                Dim path As String = "USBDeviceInfo.txt"
                Dim info(4) As String
                ' The path is relative, so the file goes to the current working directory; False
                ' overwrites any earlier file.
                Dim textwriter As StreamWriter = New StreamWriter(path, False)
                textwriter.WriteLine("VID: " & txtVID.Text)
                textwriter.WriteLine("PID: " & txtPID.Text)
                textwriter.WriteLine("Device Path: " & txtDevicePath.Text)
                textwriter.WriteLine("Log: ")
                textwriter.WriteLine(txtInfo.Text)
                textwriter.Close()
            Catch ex As Exception
                LogFile.CLogFile.addError(ex.ToString)
            End Try
        End Try
    End Sub

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim info As String = ControlChars.CrLf & ControlChars.CrLf & _
                                "1. Make sure that your USB device supports the Humain Interface Device (HID) of Windows and is properly connected to the computer. " & _
                                "Otherwise, in case of doubt, reconnect it and wait for some seconds until is recognized by Windows" & ControlChars.CrLf & _
                                "2. Click on the 'Start' button in the window" & ControlChars.CrLf & _
                                "3. Type the name or symbol of the button, as it is represented in your USB device, in the field 'Name of the Button to Press:'" & ControlChars.CrLf & _
                                "4. Push and release the first button of the USB device and check if any result or value are show into the Log of this window" & ControlChars.CrLf & _
                                "5. Repeat steps 3 and 4 for every button of the USB device, pressing them all one after the other" & ControlChars.CrLf & _
                                "6. Close this window by clicking in its 'x' icon, for the information extracted from your device to be sent automatically " & _
                                "to us with your Report incompatibility form of the previous window."
            lblInfo.Text = info

            Exit Sub
        Catch ex As Exception
            LogFile.CLogFile.addError(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Logs each button as a pair: the baseline and the report that differs from it. Trace with a
    ''' name typed: report A becomes the baseline. A different report B fixes m_NumBytes, becomes
    ''' the baseline and logs nothing. A different report C of equal length logs B and C, then
    ''' empties the baseline. The next report D compares equal to the empty array and becomes the
    ''' baseline, so the cycle resumes at the C step.
    ''' </summary>
    Private Sub m_DispositivosConectados_PedalPress(ByVal dispositivo As CCustomDispositivoHID, ByVal b() As Byte) Handles m_DispositivosConectados.PedalPress
        Try
            Dim sInfo As String
            If Not (Me.senalAntigua Is Nothing) AndAlso Not compararBytes(Me.senalAntigua, b) Then
                If txtButtonName.Text = String.Empty Then
                    MsgBox("Please, insert the name of the button that you're pressing")
                Else
                    If m_NumBytes = 0 Then
                        m_NumBytes = b.Length
                        Me.senalAntigua = b
                        ' Emptying b fails the length check below unless the report itself was
                        ' empty, so the first change only sets the baseline.
                        b = New Byte() {}
                    End If

                    If Me.senalAntigua.Length = b.Length Then
                        SetInvokeText(txtVID, dispositivo.VID)
                        SetInvokeText(txtPID, dispositivo.PID)
                        SetInvokeText(txtDevicePath, dispositivo.DevicePath)
                        sInfo = "------------" & Me.txtButtonName.Text & "------------" & ControlChars.CrLf
                        ' Each write prepends to the current log and Invoke waits for completion,
                        ' so the second block appears above the first.
                        SetInvokeText(txtInfo, sInfo & BitConverter.ToString(Me.senalAntigua) & ControlChars.CrLf & txtInfo.Text)
                        sInfo = "------------" & Me.txtButtonName.Text & "------------" & ControlChars.CrLf
                        SetInvokeText(txtInfo, sInfo & BitConverter.ToString(b) & ControlChars.CrLf & txtInfo.Text)
                        Me.senalAntigua = New Byte() {}
                    End If
                End If
            Else
                ' An unchanged report, or the first one, replaces the baseline only if its length
                ' matches the known size; other lengths are dropped.
                If m_NumBytes = 0 Or m_NumBytes = b.Length Then
                    Me.senalAntigua = b

                    Exit Sub
                End If
            End If

            Exit Sub
        Catch ex As Exception
            LogFile.CLogFile.addError(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Device events may arrive off the UI thread; Invoke runs SetText there and blocks until it
    ''' finishes.
    ''' </summary>
    Public Sub SetInvokeText(ByVal txt As TextBox, ByVal texto As String)
        Try
            If Me.InvokeRequired Then
                Me.Invoke(Me.m_Text, New Object() {txt, texto})
            Else
                txt.Text = texto
            End If

            Exit Sub
        Catch ex As Exception
            LogFile.CLogFile.addError(ex.ToString)
        End Try
    End Sub

    Private Sub SetText(ByVal txt As TextBox, ByVal texto As String)
        Try
            txt.Text = texto

            Exit Sub
        Catch ex As Exception
            LogFile.CLogFile.addError(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Clears only the log text; the baseline and report length are kept, so pairing continues.
    ''' </summary>
    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        Try
            SetInvokeText(txtInfo, String.Empty)

            Exit Sub
        Catch ex As Exception
            LogFile.CLogFile.addError(ex.ToString)
        End Try
    End Sub

#End Region

#Region " Functions "

    ''' <summary>
    ''' Only the first array's length is walked, so an empty first array equals anything. If the
    ''' second array is shorter, the index exception is logged and the default False is returned.
    ''' </summary>
    Private Function compararBytes(ByVal _byteDown() As Byte, ByVal _byteUp() As Byte) As Boolean
        Try
            Dim byteAntes() As Byte = _byteDown
            Dim byteDespues() As Byte = _byteUp

            For i As Integer = 0 To byteAntes.Length - 1
                If byteAntes(i) <> byteDespues(i) Then
                    Return False
                End If
            Next

            Return True
        Catch ex As Exception
            LogFile.CLogFile.addError(ex.ToString)
        End Try
    End Function

#End Region

End Class
