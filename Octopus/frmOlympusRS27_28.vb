' Lets the user choose between the RS27 and RS28 settings for a pedal device: on load, the saved
' olympusRS28 flag decides which checkbox is ticked, and Button1 saves the choice, passes it to
' the device's modificacion, then closes.
Imports System.Windows.Forms
Imports LogFile

Public Class frmOlympusRS27_28
    Private m_device As ControlPedales.CDispositivoHID

    ''' <summary>
    ''' If device is Nothing, Button1's call to modificacion throws inside its Try, so the error is
    ''' logged and the form stays open.
    ''' </summary>
    Sub New(ByRef device As ControlPedales.CDispositivoHID)
        Try
            InitializeComponent()

            m_device = device
        Catch ex As Exception
            CLogFile.addError(ex)
        End Try

    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Try
            ' The first checked box wins; with neither checked, the previous setting is saved and
            ' sent unchanged.
            Select Case True
                Case chkRS27.Checked
                    My.Settings.olympusRS28 = False

                Case chkRS28.Checked
                    My.Settings.olympusRS28 = True
            End Select

            My.Settings.Save()

            m_device.modificacion(My.Settings.olympusRS28)

            Me.Close()
        Catch ex As Exception
            CLogFile.addError(ex)
        End Try
    End Sub

    Private Sub chkDontShow_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkDontShow.CheckedChanged
        Try
            ' Saved on every toggle, so the choice persists even if the form closes without
            ' Button1.
            My.Settings.dontShowAgainOlympus = chkDontShow.Checked
            My.Settings.Save()
        Catch ex As Exception
            CLogFile.addError(ex)
        End Try
    End Sub

    Private Sub frmOlympusRS27_28_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try

            Select Case My.Settings.olympusRS28
                Case True
                    chkRS28.Checked = True
                    chkRS27.Checked = False

                Case False
                    chkRS27.Checked = True
                    chkRS28.Checked = False
            End Select
        Catch ex As Exception
            CLogFile.addError(ex)
        End Try

    End Sub
End Class
