Imports System.Threading

''' <summary>
''' Waiting in a test that drives windows. OctopusDialogs, OctopusDragon, OctopusEditor and
''' OctopusPedales tests use this file too.
''' </summary>
Friend Module Espera

    ''' <summary>Runs the windows' messages until condicion holds or segundos have passed; returns condicion.</summary>
    Public Function Esperar(ByVal condicion As Func(Of Boolean), Optional ByVal segundos As Double = 10) As Boolean
        Dim limite As Date = Now.AddSeconds(segundos)
        While Not condicion() AndAlso Now < limite
            Application.DoEvents()
            Thread.Sleep(10)
        End While
        Return condicion()
    End Function
End Module
