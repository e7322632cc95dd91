' Checks localized enum text through a stub resource manager that a converter subclass binds to a
' test enum. The stub answers only two keys: "ColorPrueba_Rojo" for display text and
' "ColorPruebaDescripcion_Rojo" for the description. The test covers enum-to-text in the current
' and an explicit culture, the description lookup, the fallback to the member name, and text back
' to the enum.
Imports System.ComponentModel
Imports System.Globalization
Imports System.Resources
Imports Localization
Imports Xunit

Public Class TextosPrueba
    Inherits ResourceManager

    Public Overrides Function GetString(ByVal name As String, ByVal culture As CultureInfo) As String
        Select Case name
            Case "ColorPrueba_Rojo"
                ' Only a culture whose Name is exactly "es" gets Spanish. For example, "es-ES"
                ' gets "Bright red".
                Return If(culture.Name = "es", "Rojo vivo", "Bright red")
            Case "ColorPruebaDescripcion_Rojo"
                Return "The colour of fire"
        End Select
        ' Any other key yields Nothing, which the test expects to fall back to the member name, as
        ' with Verde.
        Return Nothing
    End Function
End Class

Public Class ConvertidorPrueba
    Inherits ResourceEnumConverter

    Public Sub New(ByVal type As Type)
        MyBase.New(type, New TextosPrueba())
    End Sub
End Class

''' <summary>
''' The static calls receive only the value, so this attribute is their only link to the stub texts.
''' </summary>
<TypeConverter(GetType(ConvertidorPrueba))>
Public Enum ColorPrueba
    Rojo
    Verde
End Enum

Public Class ResourceEnumConverterTests

    <Fact>
    Public Sub UnValorDelEnumPasaASuTextoYVuelve()
        ' The UI culture is saved and restored in Finally so other tests on the thread keep their
        ' culture.
        Dim anterior = CultureInfo.CurrentUICulture
        Try
            CultureInfo.CurrentUICulture = New CultureInfo("en")
            Assert.Equal("Bright red", ResourceEnumConverter.ConvertToString(ColorPrueba.Rojo))
            Assert.Equal("Rojo vivo", ResourceEnumConverter.ConvertToString(ColorPrueba.Rojo, New CultureInfo("es")))
            ' True asks for the description key instead of the display text.
            Assert.Equal("The colour of fire", ResourceEnumConverter.ConvertToString(ColorPrueba.Rojo, True))
            ' Sin clave en los recursos queda el nombre del miembro.
            Assert.Equal("Verde", ResourceEnumConverter.ConvertToString(ColorPrueba.Verde))
            Dim conv As New ConvertidorPrueba(GetType(ColorPrueba))
            Assert.Equal(ColorPrueba.Rojo, conv.ConvertFromString("Bright red"))
            Assert.Equal(ColorPrueba.Verde, conv.ConvertFromString("Verde"))
        Finally
            CultureInfo.CurrentUICulture = anterior
        End Try
    End Sub

End Class
