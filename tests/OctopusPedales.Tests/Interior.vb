Imports System.Configuration
Imports System.Reflection

''' <summary>
''' Octopus.exe's inside as the tests read it. Octopus, OctopusDialogs, OctopusDragon and
''' OctopusEditor tests use this file too.
''' </summary>
Friend Module Interior

    ''' <summary>The program's user settings (My.Settings).</summary>
    Public Function Ajustes() As ApplicationSettingsBase
        Return CType(GetType(Global.Octopus.Octopus).Assembly.GetType("Octopus.My.MySettings").GetProperty("Default").GetValue(Nothing), ApplicationSettingsBase)
    End Function

    ''' <summary>A Friend or private member (control, menu item, field, shared or not) of an object.</summary>
    Public Function Miembro(ByVal objeto As Object, ByVal nombre As String) As Object
        Const B As BindingFlags = BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic
        Dim p As PropertyInfo = objeto.GetType().GetProperty(nombre, B)
        Return If(p IsNot Nothing, p.GetValue(objeto), objeto.GetType().GetField(nombre, B).GetValue(objeto))
    End Function
End Module
