' Stand-in for the licence server: starts CServidorLicencias on 127.0.0.1.
' Usage: mono LicenseServer.exe [port]   (default 8642; 0 picks a free port)
Module Main

    Public Sub Main(ByVal args() As String)
        Dim puerto As Integer = 8642
        If args.Length > 0 Then puerto = CInt(args(0))
        Dim servidor As New CServidorLicencias(puerto)
        servidor.Eco = True
        servidor.Iniciar()
        Console.WriteLine("Licence server stand-in listening on 127.0.0.1:" & servidor.Puerto & " (refuses every licence)")
        System.Threading.Thread.Sleep(System.Threading.Timeout.Infinite)
    End Sub

End Module
