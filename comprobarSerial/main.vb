Module Main

    <STAThread()> _
    Public Sub main(ByVal sArgs() As String)
        Try
            ' Exit codes: 0 when the serial differs, 1 when activation succeeds, -1 when it is
            ' refused, 2 when any exception is thrown.
            Dim exitCode As Integer = 0
            Dim diskSerial As String = DiscoDuro.CDiscoDuro.Serial

            ' En el parámetro sArgs contendrá el serial (solo si es una licencia con serial fijo)
            Dim serial As String = ""

            ' Estos otros parámetros contendrán NombreUsuario, email y fecha
            ' Si es licencia telefonica
            Dim nombre, email As String
            nombre = ""
            email = ""

            Dim fecha As String = ""

            ' Argument order is serial, name, e-mail, date; any extra arguments are ignored.
            If sArgs.Length >= 4 Then
                serial = sArgs(0)
                nombre = sArgs(1)
                email = sArgs(2)
                fecha = sArgs(3)
            Else
                ' Without them only the disk serial is shown, and ReadLine keeps the console open
                ' until Enter.
                Console.WriteLine(diskSerial)
                Console.ReadLine()
            End If

            ' Clase con los argumentos recibidos
            If diskSerial = serial Then

                ' Creamos la activacion telef
                Dim activacion As Activacion.CActivacionTelefonica = _
                    New Activacion.CActivacionTelefonica(nombre, email, fecha, diskSerial)

                ' Y la activamos
                Dim respuesta As Activacion.CActivacion.RespuestaActivacion
                respuesta = activacion.Activar

                ' Tratamiento si fallan las activaciones...
                If respuesta = Global.Activacion.CActivacion.RespuestaActivacion.EXITO Then
                    exitCode = 1
                Else
                    exitCode = -1
                End If

            End If

            ' Salimos
            Environment.Exit(exitCode)
        Catch ex As Exception
            LogFile.CLogFile.addError("Comprobar Serial - Main", ex)
            Environment.Exit(2)
        End Try
    End Sub

End Module
