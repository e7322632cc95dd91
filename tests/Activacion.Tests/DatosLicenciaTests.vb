' Builds CDatosLicencia over registry values written by Registro and checks how each kind of
' stored code is classed: trial, SaaS, an offline key tied to a disk and phone code, and a code
' written by the class itself. A last test covers the CContador run counter, which counts down per
' code and version. Every constructor call reads the key as it stands at that moment, so Registro
' must come first.
Imports Activacion
Imports Xunit

''' <summary>The licence data read from the registry, and the run counter.</summary>
Public Class DatosLicenciaTests
    ''' <summary>
    ''' Shorter than the form tests' code; the trial and SaaS tests give it the prefixes "P" and
    ''' "SA".
    ''' </summary>
    Private Const CODIGO As String = "OUC" & CODIGO_VAR & "123"

    <Fact>
    Public Sub ATrialCodeIsNoLicenceAndTheStandInLeavesNoTrialRuns()
        Registro("CodigoActivacion", "P" & CODIGO)
        Dim datos As New CDatosLicencia("Octopus")
        Assert.True(datos.LicenciaDePrueba)
        Assert.False(datos.LicenciaSaaS)
        Assert.False(datos.TieneLicencia)
        ' A trial code read this way yields no trial runs at all.
        Assert.Equal(0, New CEjecucionesDePrueba(datos).NumEjecuciones)
    End Sub

    <Fact>
    Public Sub ASaaSCodeIsNoLicenceAndTheStandInGivesNoDaysNorContract()
        Registro("CodigoActivacion", "SA" & CODIGO)
        Dim datos As New CDatosLicencia("Octopus")
        Assert.True(datos.LicenciaSaaS)
        Assert.False(datos.TieneLicencia)
        ' No remaining days come back, and the class asks retornaFechaSaaS.php exactly once for
        ' this code. The count is cumulative in the server log, so no other test may request that
        ' address.
        Assert.Equal(-1, datos.DiasRestantesSaaS)
        Assert.Equal(1, Pedidas("retornaFechaSaaS.php?cod_Prod=SA" & CODIGO).Length)
        Assert.False(datos.TieneContratoMantenimiento())
    End Sub

    <Fact>
    Public Sub AnOfflineKeyNeedsItsPhoneCodeOnThisDisk()
        ConFicheroVar(
            Sub()
                ' Registro takes name/value pairs; here the phone code and the disk serial both
                ' match this machine.
                Registro("CodigoActivacion", CODIGO, "CodigoTelefonico", "0123456789ABCDEF", "DiskSerial", DiscoDuro.CDiscoDuro.Serial)
                Dim datos As New CDatosLicencia("Octopus")
                Assert.Equal(CODIGO, datos.CodigoActivacionReg)
                Assert.False(datos.LicenciaDePrueba Or datos.LicenciaSaaS)
                Assert.False(datos.TieneLicencia)
                ' The same code and phone code, but stored against another disk serial, must also
                ' give no licence.
                Registro("CodigoActivacion", CODIGO, "CodigoTelefonico", "0123456789ABCDEF", "DiskSerial", "OTHER-DISK")
                Assert.False(New CDatosLicencia("Octopus").TieneLicencia)
            End Sub)
    End Sub

    <Fact>
    Public Sub TheStoredCodeIsReadWhereItIsWritten()
        Registro()
        ' Writes the code into the key that Registro just emptied; a separate reader then proves
        ' it lands where CDatosLicencia looks.
        Dim nuevo As New CDatosLicencia("Octopus", CODIGO)
        nuevo.MeterCodigoRegistro()
        Assert.Equal(CODIGO, New CDatosLicencia("Octopus").CodigoActivacionReg)
        ' Writing the activation code adds no phone code alongside it.
        Assert.Null(LeerRegistro("CodigoTelefonico"))
    End Sub

    <Fact>
    Public Sub TheRunCounterStartsCountsDownAndStopsAtZero()
        ' Starts at 2; each Restar returns the new count: 2, 1, 0, then -1 once past zero.
        CContador.IniciarContador(CODIGO, "100", 2)
        Assert.Equal(2, CContador.ObtenerNumEjecuciones(CODIGO, "100"))
        Assert.Equal(1, CContador.Restar(CODIGO, "100"))
        Assert.Equal(0, CContador.Restar(CODIGO, "100"))
        Assert.Equal(-1, CContador.Restar(CODIGO, "100"))
        CContador.IniciarContador(CODIGO, "100")
        ' After PonerACero the count reads -1, not 0.
        CContador.PonerACero(CODIGO, "100")
        Assert.Equal(-1, CContador.ObtenerNumEjecuciones(CODIGO, "100"))
    End Sub

End Class
