Imports System.IO
Imports Microsoft.Win32
Imports Xunit

''' <summary>
''' Pruebas sobre la carpeta común de datos (r.dat) y el registro de la instalación. Van en una
''' sola clase para que no corran a la vez.
''' </summary>
Public Class CarpetaComunTests
    Implements IDisposable
    Private Const CLAVE_DESINSTALAR As String = "Software\Wow6432Node\Microsoft\Windows\CurrentVersion\Uninstall\{74CF433D-3717-43F7-81FB-3001BB279072}"
    Private Shared ReadOnly CarpetaEmpresa As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "SyreRa")
    Private Shared ReadOnly CarpetaComun As String = Path.Combine(CarpetaEmpresa, "Octopus USB Controller")

    Private ReadOnly m_EmpresaExistia As Boolean = Directory.Exists(CarpetaEmpresa)

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not m_EmpresaExistia AndAlso Directory.Exists(CarpetaEmpresa) Then Directory.Delete(CarpetaEmpresa, True)
    End Sub

    Private Shared Function CarpetaTemporal() As String
        Return Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "utl" & Guid.NewGuid().ToString("N"))).FullName
    End Function

    <Fact>
    Public Sub ElFicheroDelDistribuidorSeLeeYSinElQuedanValoresVacios()
        Directory.CreateDirectory(CarpetaComun)
        Dim fichero As String = Path.Combine(CarpetaComun, "r.dat")
        Try
            File.WriteAllLines(fichero, {"http://distribuidor.example/", "ABC"})
            Assert.Equal({"http://distribuidor.example/", "ABC"}, Utilidades.CUtilidades.infoVARFichero())
            File.Delete(fichero)
            Assert.Equal({"", ""}, Utilidades.CUtilidades.infoVARFichero())
        Finally
            File.Delete(fichero)
        End Try
    End Sub

    <Fact>
    Public Sub CopiarFicheroVarCopiaRDatYRPng()
        Dim origen As String = CarpetaTemporal()
        Try
            File.WriteAllText(Path.Combine(origen, "r.dat"), "http://distribuidor.example/" & vbLf & "XYZ")
            File.WriteAllBytes(Path.Combine(origen, "r.png"), {137, 80, 78, 71})
            File.Delete(Path.Combine(CarpetaComun, "r.dat"))
            File.Delete(Path.Combine(CarpetaComun, "r.png"))
            Preguntar.Preguntar.copiarFicheroVar(origen)
            Assert.Equal("XYZ", Utilidades.CUtilidades.infoVARFichero()(1))
            Assert.Equal({137, 80, 78, 71}, File.ReadAllBytes(Path.Combine(CarpetaComun, "r.png")))
        Finally
            File.Delete(Path.Combine(CarpetaComun, "r.dat"))
            File.Delete(Path.Combine(CarpetaComun, "r.png"))
            Directory.Delete(origen, True)
        End Try
    End Sub

    <Fact>
    Public Sub EstaOctopusInstaladoMiraLaClaveDeDesinstalacion()
        Registry.LocalMachine.DeleteSubKeyTree(CLAVE_DESINSTALAR, False)
        Assert.Equal(0, Preguntar.Preguntar.estaOctopusInstalado())
        Registry.LocalMachine.CreateSubKey(CLAVE_DESINSTALAR).Close()
        Try
            Assert.Equal(1, Preguntar.Preguntar.estaOctopusInstalado())
        Finally
            Registry.LocalMachine.DeleteSubKeyTree(CLAVE_DESINSTALAR, False)
        End Try
    End Sub

    <Fact>
    Public Sub BorraTodoOctopusQuitaSusCarpetasYDejaLasVecinas()
        Dim programas As String = CarpetaTemporal()
        Dim instalacion As String = Path.Combine(programas, "Octopus USB Controller")
        Dim local As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "SyreRa")
        Dim roaming As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "SyreRa", "Octopus USB Controller")
        Dim vecinas() As String = {Path.Combine(programas, "Otro"), Path.Combine(CarpetaEmpresa, "Otro" & Guid.NewGuid().ToString("N")), Path.Combine(local, "Otro")}
        For Each carpeta In {Path.Combine(instalacion, "USB"), Path.Combine(CarpetaComun, "Datos"), Path.Combine(local, "Octopus USB Controller", "1.0"), roaming}
            Directory.CreateDirectory(carpeta)
            File.WriteAllText(Path.Combine(carpeta, "a.txt"), "a")
        Next
        For Each carpeta In vecinas
            Directory.CreateDirectory(carpeta)
        Next
        Using clave = Registry.LocalMachine.CreateSubKey(CLAVE_DESINSTALAR)
            clave.SetValue("InstallLocation", instalacion)
        End Using
        Try
            Preguntar.Preguntar.borraTodoOctopus("0", "Octopus")
            Assert.False(Directory.Exists(instalacion))
            Assert.False(Directory.Exists(CarpetaComun))
            Assert.False(Directory.Exists(Path.Combine(local, "Octopus USB Controller")))
            Assert.False(Directory.Exists(roaming))
            For Each carpeta In vecinas
                Assert.True(Directory.Exists(carpeta), carpeta)
            Next
        Finally
            Registry.LocalMachine.DeleteSubKeyTree(CLAVE_DESINSTALAR, False)
            Directory.Delete(programas, True)
            Directory.Delete(vecinas(1), True)
            Directory.Delete(vecinas(2), True)
        End Try
    End Sub

End Class
