Imports System.Reflection

''' <summary>
''' The program's resources (My.Resources) read through a manager that keeps what it read: their
''' pictures are all alike, so each name gives one object, told apart by reference.
''' OctopusDragon.Tests uses this file too.
''' </summary>
Friend NotInheritable Class RecursosFijos
    Inherits Resources.ResourceManager

    Private Const B As BindingFlags = BindingFlags.Static Or BindingFlags.NonPublic
    Private Shared ReadOnly Recursos As Type = GetType(Octopus.Octopus).Assembly.GetType("Octopus.My.Resources.Resources")
    Private ReadOnly m_Vistos As New Dictionary(Of String, Object)

    Private Sub New()
        MyBase.New("Octopus.Resources", GetType(Octopus.Octopus).Assembly)
    End Sub

    ''' <summary>Makes it My.Resources' manager, once a process.</summary>
    Public Shared Sub Poner()
        Dim campo As FieldInfo = Recursos.GetField("resourceMan", B)
        If Not TypeOf campo.GetValue(Nothing) Is RecursosFijos Then campo.SetValue(Nothing, New RecursosFijos)
    End Sub

    ''' <summary>A resource of the program, as My.Resources gives it.</summary>
    Public Shared Function Recurso(ByVal nombre As String) As Object
        Return Recursos.GetProperty(nombre, B).GetValue(Nothing)
    End Function

    Public Overrides Function GetObject(ByVal name As String, ByVal culture As Globalization.CultureInfo) As Object
        SyncLock m_Vistos
            If Not m_Vistos.ContainsKey(name) Then m_Vistos(name) = MyBase.GetObject(name, culture)
            Return m_Vistos(name)
        End SyncLock
    End Function
End Class
