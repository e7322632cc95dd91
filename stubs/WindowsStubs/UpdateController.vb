' Stand-in for the AppLife Update controller (Kjs.AppLife.Update.Controller) and its update server.
' There is no update server here: a check always completes with no update available, and the
' interactive update tells the user so.
Imports System.ComponentModel

Namespace Kjs.AppLife.Update.Controller

    Public Class UpdateController
        Inherits Component

        Public Property ApplicationId As Guid
        Public Property BypassProxyOnLocal As Boolean
        Public Property CurrentUpdate As Object
        Public Property PublicKeyToken As String
        Public Property UpdateLocation As String
        Public Property UseHostAssemblyVersion As Boolean
        Public Property AutoDetectProxy As Boolean
        Public Property ProxyAddress As Uri
        Public Property ProxyUserName As String
        Public Property ProxyPassword As String

        Public Event CheckForUpdateCompleted As EventHandler(Of CheckForUpdateCompletedEventArgs)
        Public Event DownloadUpdateCompleted As AsyncCompletedEventHandler

        Public Sub New()
        End Sub

        Public Sub New(ByVal container As IContainer)
            container.Add(Me)
        End Sub

        ''' <summary>Completes on the caller's context with Result False: no update is available.</summary>
        Public Sub CheckForUpdateAsync()
            Dim operacion As AsyncOperation = AsyncOperationManager.CreateOperation(Nothing)
            operacion.PostOperationCompleted(Sub(estado) RaiseEvent CheckForUpdateCompleted(Me, New CheckForUpdateCompletedEventArgs(False, Nothing, False, Nothing)), Nothing)
        End Sub

        Public Function UpdateInteractive(ByVal owner As IWin32Window) As Boolean
            MessageBox.Show(owner, "No update is available.", "Update", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End Function

    End Class

    Public Class CheckForUpdateCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Private ReadOnly m_Result As Boolean

        Public Sub New(ByVal result As Boolean, ByVal [error] As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New([error], cancelled, userState)
            m_Result = result
        End Sub

        Public ReadOnly Property Result As Boolean
            Get
                Return m_Result
            End Get
        End Property
    End Class

    Public Class DownloadException
        Inherits Exception

        Public Sub New(ByVal message As String, ByVal innerException As Exception)
            MyBase.New(message, innerException)
        End Sub
    End Class

End Namespace
