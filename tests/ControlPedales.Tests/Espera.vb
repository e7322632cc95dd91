Imports System.Threading

''' <summary>
''' Waiting in a test that drives windows, and answering the windows that open. OctopusDialogs, OctopusDragon, OctopusEditor and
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

    ''' <summary>
    ''' Runs accion on the next window of that type that opens within segundos, from a timer of its
    ''' own, so that it also runs while another window's modal loop waits.
    ''' </summary>
    Public Sub Cuando(ByVal tipo As String, ByVal accion As Action(Of Form), Optional ByVal segundos As Double = 15)
        Dim antes As New List(Of Form)(Application.OpenForms.Cast(Of Form))
        Dim limite As Date = Now.AddSeconds(segundos)
        Dim reloj As New Windows.Forms.Timer With {.Interval = 100}
        AddHandler reloj.Tick, Sub()
                                   Dim f = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(v) v.Visible AndAlso Not antes.Contains(v) AndAlso v.GetType().Name = tipo)
                                   If f IsNot Nothing OrElse Now > limite Then reloj.Stop()
                                   If f IsNot Nothing Then accion(f)
                               End Sub
        reloj.Start()
    End Sub
End Module
