' Collects the .dra files in a folder that are at least a configured number of days old, skipping
' any that sit directly in a folder ending in voice_container\drafiles, and sends chosen ones to
' the recycle bin. The constructor and reemplazarRuta build the list; eliminar and eliminarTodo
' consume it. Deleted entries are set to Nothing rather than removed, so indexes stay stable.
' NFiles therefore counts the remaining entries while Files.Count keeps the original length. If a
' scan throws, it is retried on the top folder only with a fixed 15-day threshold.
Imports System.IO
Imports LogFile


Public Class CFiles_old
#Region "Propiedades"
    ''' <summary>
    ''' Number of listed files not yet deleted; it is decremented on each deletion while _Files
    ''' keeps its length.
    ''' </summary>
    Private _NFiles As Integer = 0
    ''' <summary>
    ''' Full paths of the selected files; a deleted file's slot holds Nothing.
    ''' </summary>
    Private _Files As New List(Of String)

    Public ReadOnly Property NFiles As Integer
        Get
            Return _NFiles
        End Get
    End Property

    ''' <summary>
    ''' Can return Nothing for an index whose file was already deleted.
    ''' </summary>
    Public ReadOnly Property Files(i As Integer) As String
        Get
            Return _Files(i)
        End Get
    End Property

    ''' <summary>
    ''' Returns the internal list itself, so changes made through it change this object's state.
    ''' </summary>
    Public ReadOnly Property Files() As List(Of String)
        Get
            Return _Files
        End Get
    End Property

#End Region

#Region "Constructores"
    Public Sub New(ruta As String)

        Dim szFiles() As String
        Dim fi As FileInfo
        Try
            If System.IO.Directory.Exists(ruta) = True Then
                If My.Settings.IncludeSubdirectories Then
                    szFiles = System.IO.Directory.GetFiles(ruta, "*.dra", SearchOption.AllDirectories)
                Else
                    szFiles = System.IO.Directory.GetFiles(ruta, "*.dra", SearchOption.TopDirectoryOnly)
                End If

                If (szFiles.Length > 0) Then
                    For Each szFile As String In szFiles
                        fi = New FileInfo(szFile)
                        ' With diasFicherosDra = 15, a file last written 20 days ago gives 20 >=
                        ' 15 and is listed, while one written 3 days ago is skipped.
                        If DateDiff(DateInterval.Day, fi.LastWriteTime, Date.Now) >= My.Settings.diasFicherosDra Then
                            ' EndsWith here is case-sensitive and only tests the file's own
                            ' folder, so files in deeper subfolders of drafiles are still listed.
                            If Not fi.DirectoryName.EndsWith("voice_container\drafiles") Then
                                _NFiles += +1
                                _Files.Add(fi.FullName)
                            End If
                        End If
                    Next
                End If

            End If
        Catch ex As Exception
            ' Any exception in the first scan leads here, for example a settings read failure or
            ' an unreadable subfolder during the recursive search. The retry searches only the top
            ' folder and uses a fixed 15-day threshold instead of the setting.
            Try
                If System.IO.Directory.Exists(ruta) = True Then
                    szFiles = System.IO.Directory.GetFiles(ruta, "*.dra", SearchOption.TopDirectoryOnly)
                    If (szFiles.Length > 0) Then
                        For Each szFile As String In szFiles
                            fi = New FileInfo(szFile)
                            If DateDiff(DateInterval.Day, fi.LastWriteTime, Date.Now) >= 15 Then
                                If Not fi.DirectoryName.EndsWith("voice_container\drafiles") Then
                                    _NFiles += +1
                                    _Files.Add(fi.FullName)
                                End If
                            End If
                        Next
                    End If
                End If
            Catch ex2 As Exception
                CLogFile.addError("CFiles_old.New", ex2)
            End Try
        End Try

    End Sub
#End Region

#Region "Gestion"
    ''' <summary>
    ''' Scans every index but acts only on iFile. Entries already Nothing, or empty, are skipped, so
    ''' calling this twice with the same index deletes once and decrements NFiles once.
    ''' </summary>
    Public Sub eliminar(ByVal iFile As Integer)
        Try
            For i = 0 To _Files.Count - 1
                If _Files.Item(i) <> Nothing And i = iFile Then
                    ' Sends the file to the recycle bin and shows only error dialogs. If the user
                    ' cancels, nothing is thrown; other failures jump to the Catch and skip the
                    ' bookkeeping below.
                    My.Computer.FileSystem.DeleteFile(_Files.Item(i), Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, Microsoft.VisualBasic.FileIO.RecycleOption.SendToRecycleBin, Microsoft.VisualBasic.FileIO.UICancelOption.DoNothing)
                    _NFiles = _NFiles - 1
                    ' The slot is cleared instead of removed so that indexes held by callers still
                    ' point at the same files.
                    _Files(i) = Nothing
                End If
            Next
        Catch ex As Exception
            CLogFile.addError("Exception in CFiles_old.eliminar", ex)
        End Try
    End Sub

    ''' <summary>
    ''' If one deletion throws, the loop stops there: later files stay listed and NFiles still
    ''' counts them.
    ''' </summary>
    Public Sub eliminarTodo()
        Try
            For i = 0 To _Files.Count - 1
                If _Files.Item(i) <> Nothing Then
                    My.Computer.FileSystem.DeleteFile(_Files.Item(i), Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, Microsoft.VisualBasic.FileIO.RecycleOption.SendToRecycleBin, Microsoft.VisualBasic.FileIO.UICancelOption.DoNothing)
                    _NFiles = _NFiles - 1
                    _Files(i) = Nothing
                End If
            Next
        Catch ex As Exception
            CLogFile.addError("Exception in CFiles_old.eliminar", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Rescans a different folder with the same rules as the constructor, discarding the previous
    ''' list first so old indexes no longer apply.
    ''' </summary>
    Public Sub reemplazarRuta(ByVal newRuta As String)
        Dim szFiles() As String
        Dim fi As FileInfo

        ' Reset the _NFiles variable to 0 and clear the _Files list
        _NFiles = 0
        ' Clearing happens before the Try so a failed scan leaves an empty list rather than the
        ' old folder's files.
        _Files.Clear()

        Try
            If System.IO.Directory.Exists(newRuta) Then
                ' Retrieve the files in the new directory based on the setting to include subdirectories
                If My.Settings.IncludeSubdirectories Then
                    szFiles = System.IO.Directory.GetFiles(newRuta, "*.dra", SearchOption.AllDirectories)
                Else
                    szFiles = System.IO.Directory.GetFiles(newRuta, "*.dra", SearchOption.TopDirectoryOnly)
                End If

                If szFiles.Length > 0 Then
                    ' Process the files based on the last write time
                    For Each szFile As String In szFiles
                        fi = New FileInfo(szFile)
                        If DateDiff(DateInterval.Day, fi.LastWriteTime, Date.Now) >= My.Settings.diasFicherosDra AndAlso
                        Not fi.DirectoryName.EndsWith("voice_container\drafiles") Then
                            _NFiles += 1
                            _Files.Add(fi.FullName)
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            Try
                If System.IO.Directory.Exists(newRuta) Then
                    ' Fallback to retrieving files in the top directory based on the last write time
                    szFiles = System.IO.Directory.GetFiles(newRuta, "*.dra", SearchOption.TopDirectoryOnly)
                    If szFiles.Length > 0 Then
                        ' Process the files based on the last write time
                        For Each szFile As String In szFiles
                            fi = New FileInfo(szFile)
                            If DateDiff(DateInterval.Day, fi.LastWriteTime, Date.Now) >= 15 AndAlso
                            Not fi.DirectoryName.EndsWith("voice_container\drafiles") Then
                                _NFiles += 1
                                _Files.Add(fi.FullName)
                            End If
                        Next
                    End If
                End If
            Catch ex2 As Exception
                CLogFile.addError("CFiles_old.reemplazarRuta", ex2)
            End Try
        End Try
    End Sub

#End Region
End Class
