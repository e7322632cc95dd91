' Enum type converter that takes its display texts from this project's resources, through the
' Localization library's resource-based base class.
Imports Localization

Public Class LocalizedEnumConverter
    Inherits Localization.ResourceEnumConverter

    Public Sub New(ByVal type As Type)
        MyBase.New(type, My.Resources.ResourceManager)

    End Sub

    Public Overrides Function ToString() As String
        Return MyBase.ToString()
    End Function
End Class
