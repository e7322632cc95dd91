Imports System.IO
Imports DLLDragon
Imports DNSTools
Imports Xunit

Public Class CAutorTests

    <Fact>
    Public Sub EsCorrectoWhenTheVocabularyFolderOfTopicsIniHoldsFiles()
        Dim usuario As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Dim actual As String = Path.Combine(usuario, "Ana", "current")
        Try
            Directory.CreateDirectory(Path.Combine(actual, "voc1"))
            Directory.CreateDirectory(Path.Combine(actual, "VOC2"))
            File.WriteAllText(Path.Combine(actual, "voc1", "topic.dat"), "x")
            File.WriteAllLines(Path.Combine(actual, "topics.ini"), {"; topics", "[Topics]", "Medicina = voc2", "General=Voc1"})
            Dim fuente As DgnDictationSourceConstants = DgnDictationSourceConstants.DgnDictationSource_Microphone

            Assert.True(New CAutor("Ana", usuario, fuente, "general").esCorrecto)
            Assert.False(New CAutor("Ana", usuario, fuente, "Medicina").esCorrecto)
            Assert.False(New CAutor("Ana", usuario, fuente, "Derecho").esCorrecto)
        Finally
            Directory.Delete(usuario, True)
        End Try
    End Sub

End Class
