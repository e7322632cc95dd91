Imports System.IO
Imports LogFile
Imports Xunit

Public Class CLogFileTests

    Private Shared ReadOnly Carpeta As String = Path.GetDirectoryName(CLogFile.fileName)

    <Fact>
    Public Sub EachLevelWritesItsLinesToTheLog()
        CLogFile.startLog()
        CLogFile.addDebug("debug-entry")
        CLogFile.addWarn("warn-entry", "warn-detail")
        CLogFile.addError("error-entry", New InvalidOperationException("error-detail"))
        Dim texto = File.ReadAllText(CLogFile.fileName)
        Assert.Contains("debug-entry", texto)
        Assert.Contains("warn-entry", texto)
        Assert.Contains("Exception message: warn-detail", texto)
        Assert.Contains("error-detail", texto)
    End Sub

    <Fact>
    Public Sub AFullFileRotatesIntoTheNextName()
        CLogFile.startLog()
        File.WriteAllText(CLogFile.fileName, New String("x"c, 2097152))
        CLogFile.addError("after-rotation")
        Assert.True(New FileInfo(Path.Combine(Carpeta, "OctopusUC1.log")).Length >= 2097152)
        Assert.Contains("after-rotation", File.ReadAllText(CLogFile.fileName))
        Assert.True(New FileInfo(CLogFile.fileName).Length < 2097152)
    End Sub

    <Fact>
    Public Sub AFolderThatCannotBeCreatedIsSkippedAndLoggingGoesOnOnceItCan()
        If Directory.Exists(Carpeta) Then Directory.Delete(Carpeta, True)
        File.WriteAllText(Carpeta, "a file where the folder should be")
        Try
            CLogFile.addDebug("no-folder")
            CLogFile.addWarn("no-folder", "detail")
            CLogFile.addError("no-folder", New InvalidOperationException("detail"))
        Finally
            File.Delete(Carpeta)
        End Try
        CLogFile.addError("folder-again", New InvalidOperationException("detail"))
        Assert.Contains("folder-again", File.ReadAllText(CLogFile.fileName))
    End Sub

End Class
