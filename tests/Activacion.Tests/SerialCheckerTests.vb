' Runs SerialChecker.exe under mono. Without arguments it prints this disk's serial. With a disk
' serial, a code, a phone code and a version it checks the code, and the test reads the result
' from the exit code.
Imports Xunit

''' <summary>SerialChecker.exe, the console program that CDatosLicencia starts.</summary>
Public Class SerialCheckerTests

    <Fact>
    Public Sub WithoutArgumentsPrintsTheDiskSerial()
        Dim p As Process = Iniciar("SerialChecker.exe", "")
        ' One empty line is written to standard input before the serial is read back.
        p.StandardInput.WriteLine()
        Assert.Equal(DiscoDuro.CDiscoDuro.Serial, p.StandardOutput.ReadLine())
        Assert.Equal(0, Terminar(p))
    End Sub

    <Fact>
    Public Sub WithFourArgumentsRefusesAWrongPhoneCodeAndIgnoresAnotherDisk()
        ConFicheroVar(
            Sub()
                Dim serial As String = """" & DiscoDuro.CDiscoDuro.Serial & """"
                ' A disk serial other than this machine's ends with 0, so the code is not judged.
                Assert.Equal(0, Terminar(Iniciar("SerialChecker.exe", "OTHER-DISK OUC" & CODIGO_VAR & "1 0123456789ABCDEF 100")))
                Dim codigo As Integer = Terminar(Iniciar("SerialChecker.exe", serial & " OUC" & CODIGO_VAR & "1 0123456789ABCDEF 100"))
                ' -1 appears as 255 where the exit code keeps only its low byte, so both are
                ' accepted.
                Assert.Contains(codigo, {-1, 255})
            End Sub)
    End Sub

End Class
