' Builds a ConfiguracionTecla preset in one call: the full constructor copies a mode and four
' sub-settings into the base-class properties. Both constructors clear ConfTeclaPersonalizada.
Imports System
Imports LogFile
Imports Localization

<global.System.Serializable()> Public Class ConfiguracionPersonalizada
    Inherits ConfiguracionTecla

    Public Sub New()
        MyBase.ConfTeclaPersonalizada = Nothing
    End Sub

    Public Sub New(ByVal tipo As Modo, ByVal dragonHotKey As ConfiguracionDragonHotKey, ByVal comandos As ConfiguracionComandos, ByVal teclaSimple As ConfiguracionTeclaSimple, ByVal transcripcion As ConfiguracionTranscripcion)
        Try
            MyBase.ConfTeclaPersonalizada = Nothing
            MyBase.TipoIndividual = tipo
            MyBase.ConfDragonHotKey = dragonHotKey
            MyBase.ConfTeclaComandos = comandos
            MyBase.ConfTeclaSimple = teclaSimple
            MyBase.ConfTranscripcion = transcripcion
        Catch ex As Exception
            ' Unlike the other classes here, this logs the exception's text from ex.ToString()
            ' rather than the exception object.
            LogFile.CLogFile.addError(ex.ToString())
        End Try
    End Sub
    Public Overrides Function toString() As String
        Return MyBase.toString()
    End Function
End Class
