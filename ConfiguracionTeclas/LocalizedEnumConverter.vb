' Binds ResourceEnumConverter to this assembly's ResourceManager, so the enum type given to the
' constructor is converted using the project's resource strings.
Imports Localization
Public Class LocalizedEnumConverter
    Inherits ResourceEnumConverter

    Public Sub New(ByVal type As Type)
        MyBase.New(type, My.Resources.Resources.ResourceManager)
    End Sub

    Public Overrides Function ToString() As String
        ToString = MyBase.ToString
    End Function
End Class
