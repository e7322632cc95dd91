Public Class CVentana

    Public Declare Function GetForegroundWindow Lib "USER32" () As Integer
    Public Declare Function SetForegroundWindow Lib "USER32" (ByVal hwnd As Integer) As Integer
    Public Declare Function GetWindowText Lib "USER32" Alias "GetWindowTextA" (ByVal hwnd As Integer, ByVal lpString As String, ByVal cch As Integer) As Integer

    Public Declare Function GetWindowTextLength Lib "USER32" Alias "GetWindowTextLengthA" (ByVal hwnd As Integer) As Integer
    Public Declare Function FindWindow Lib "USER32" Alias "FindWindowA" (ByVal lpClassName As String, ByVal lpWindowName As String) As Integer
    Public Declare Function IsWindowVisible Lib "USER32" (ByVal hwnd As Integer) As Integer

    Public Declare Function DestroyWindow Lib "USER32" (ByVal hwnd As Integer) As Boolean
    Public Declare Function GetParent Lib "USER32" (ByVal hwnd As Integer) As Integer

    Public Declare Function GetWindowThreadProcessId Lib "USER32" (ByVal handle As IntPtr, ByRef processId As Integer) As Integer

    ''' <summary>
    ''' Comprueba si la aplicación activa es el Dragon, ya que en ciertos
    ''' momentos, el Dragon oculta sus ventanas/controles y podriamos estar
    ''' interaccionando con él por error.
    ''' </summary>
    Public Shared Function EsDragon() As Boolean
        Dim nombreProceso As String = CVentana.NombreProcesoActivo()
        ' ProcessName has no ".exe" extension. The comparison is case-sensitive, and the empty
        ' name returned after a failure gives False.
        Return (nombreProceso = "natspeak")
    End Function

    ''' <summary>
    ''' Muestra un MsgBox si detecta que estamos interactuando con una
    ''' ventana del DRAGON.
    ''' </summary>
    ''' <param name="NombreUsuario">Nombre del usuario activo en el Dragon.</param>
    ''' <returns>True si hay ventanas del DRAGON abiertas.</returns>
    Public Shared Function VentanaDragonEnEjecucion(ByVal NombreUsuario As String) As Boolean
        Try
            'Me fijo si hay alguna ventana del DRAGON ejecutándose
            Dim hayalgo As Boolean = CVentana.EstaCuadroDeletreo()

            If hayalgo = False Then
                hayalgo = CVentana.EstaCalibrando()

                If hayalgo = False Then
                    hayalgo = CVentana.EstaEntrenando(NombreUsuario)

                    If hayalgo = False Then
                        hayalgo = CVentana.EstaAñadiendoPalabras()

                        If hayalgo = False Then
                            hayalgo = CVentana.EstaVocabulario()
                        End If
                    End If
                End If
            End If

            Return hayalgo

        Catch ex As Exception
            LogFile.CLogFile.addError("CDragonInterface.MensajeAunEjecucion", ex)
            ' Any failure is logged and reported as no Dragon window, never thrown to the
            ' caller.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Determina si una ventana con sus caracteristicas hndl y titulo están activas.
    ''' </summary>
    ''' <param name="hndl">Descriptor de la ventana a buscar.</param>
    ''' <param name="titulo">Titulo de la ventana a buscar.</param>
    Public Shared Function EstaActivo(ByVal hndl As Integer, ByVal titulo As String) As Boolean
        ' Visibility alone counts; the window need not be in the foreground. A zero handle,
        ' meaning FindWindow found nothing, is never active.
        If hndl <> 0 And IsWindowVisible(hndl) > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Me fijo si hay alguna ventana "Añadir palabras..." ejecutándose.
    ''' </summary>
    Private Shared Function EstaAñadiendoPalabras() As Boolean
        Try
            Dim h As Integer
            Dim s As String = My.Resources.TítuloVentana_AñadirPalabras

            ' A null class name makes FindWindow match on the window title alone.
            h = FindWindow(vbNullString, s)

            Return EstaActivo(h, s)

        Catch ex As Exception
            LogFile.CLogFile.addError("CVentana.EstaAñadiendoPalabras", ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Me fijo si estamos entrando nuevas palabras en el vocabulario.
    ''' </summary>
    Private Shared Function EstaVocabulario() As Boolean
        Try
            Dim h As Integer
            Dim s As String = My.Resources.TítuloVentana_EditorVocabulario

            h = FindWindow(vbNullString, s)

            Return EstaActivo(h, s)

        Catch ex As Exception
            LogFile.CLogFile.addError("CVentana.EstaVocabulario", ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Me fijo si la ventana activa es el cuadro de deletreo.
    ''' </summary>
    Public Shared Function EstaCuadroDeletreo() As Boolean
        Try
            Dim N As String = My.Resources.TítuloVentana_CuadroDeletreo

            ' This is an exact, case-sensitive comparison with the foreground title, so the
            ' spelling box counts only while it is in front.
            If N = NombreVentanaActiva() Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            LogFile.CLogFile.addError("CVentana.EstaCuadroDeletreo", ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Me fijo si el usuario esta ejecutando el bloque "Entrenamiento".
    ''' </summary>
    ''' <param name="NombreUsuario">Nombre del usuario activo en el Dragon.</param>
    Private Shared Function EstaEntrenando(ByVal NombreUsuario As String) As Boolean
        Try
            Dim H As Integer
            ' The training window title carries the user name, e.g. resource text T and user U
            ' give "T (U)". A different user's training window is not matched.
            Dim N As String = My.Resources.TítuloVentana_Entrenamiento & " (" & NombreUsuario & ")"

            H = FindWindow(vbNullString, N)

            Return EstaActivo(H, N)

        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Me fijo si el usuario esta ejecutando el asistente de audio.
    ''' </summary>
    Private Shared Function EstaCalibrando() As Boolean
        Try
            Dim H As Integer
            Dim N As String = My.Resources.TítuloVentana_AsistenteAudio

            H = FindWindow(vbNullString, N)

            Return EstaActivo(H, N)

        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Devuelve el nombre del proceso activo actualmente.
    ''' </summary>
    ''' <returns>Nombre del proceso activo.</returns>
    Public Shared Function NombreProcesoActivo() As String
        Try
            Dim procId As Integer
            Dim handle As Integer = CVentana.GetForegroundWindow()

            ' The process id comes back through the ByRef argument; the return value, the
            ' thread id, is not used.
            CVentana.GetWindowThreadProcessId(handle, procId)

            Dim p As Process = Process.GetProcessById(procId)

            Return p.ProcessName

        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
            Return ""
        End Try
    End Function

    Public Shared Function NombreVentanaActiva() As String
        Try
            Dim ventanaActiva As Integer = CVentana.GetForegroundWindow()
            ' One extra character is reserved for the terminating null that GetWindowTextA
            ' writes, e.g. a 12-character title gets a 13-character buffer.
            Dim nn As Integer = CVentana.GetWindowTextLength(ventanaActiva) + 1
            Dim ventana As String = New String(vbNullChar, nn)

            CVentana.GetWindowText(ventanaActiva, ventana, nn)
            ' Drops the slot left for the null, so the result has the reported length.
            ventana = Left(ventana, nn - 1)

            Return ventana
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
            ' Failures are logged and yield an empty title.
            Return ""
        End Try
    End Function
End Class
