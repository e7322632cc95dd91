' Runs an asynchronous update check through an update controller and, when an update exists and
' the user agrees, raises lanzarActualizacion so the owner can start the update.
' CompruebaActualizacion only starts the check. The controller later reports the result through
' the CheckForUpdateCompleted handler, which is wired by the WithEvents field. That handler either
' asks the user or logs the failure.
Imports Kjs.AppLife.Update.Controller
Imports LogFile

Public Class CCompruebaActualizacion
    Public Event lanzarActualizacion()
    Private WithEvents m_UpdateController As UpdateController

    Public Sub New(ByVal _updateController As UpdateController)
        m_UpdateController = _updateController
    End Sub

    Public Sub CompruebaActualizacion()
        Try
            ' The call returns immediately, so this Catch only sees errors thrown while starting
            ' the check; errors from the check itself arrive later in e.Error.
            m_UpdateController.CheckForUpdateAsync()
        Catch ex As Exception
            CLogFile.addError(ex)
        End Try
    End Sub

    Private Sub UpdateController_CheckForUpdateCompleted(ByVal sender As Object, ByVal e As CheckForUpdateCompletedEventArgs) Handles m_UpdateController.CheckForUpdateCompleted

        Try
            Dim msg As String
            If e.Error Is Nothing Then
                If e.Result Then
                    If MessageBox.Show(My.Resources.TextoActualizacion, My.Application.Info.AssemblyName, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification) = Windows.Forms.DialogResult.Yes Then
                        RaiseEvent lanzarActualizacion()
                    End If
                End If
            ElseIf TypeOf e.Error Is DownloadException Then
                If e.Error.InnerException IsNot Nothing Then
                    msg = e.Error.InnerException.Message
                Else
                    msg = e.Error.Message
                End If
                CLogFile.addWarn("Ha ocurrido un error en la comprobación de actualización", msg)
            Else
                CLogFile.addError(e.Error)
            End If

        Catch ex As Exception
            CLogFile.addError(ex)
        End Try
    End Sub

End Class
