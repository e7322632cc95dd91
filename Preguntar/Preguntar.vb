' Detects an installed Octopus package through its uninstall registry key and removes its files,
' shared data and per-user folders, with helpers to grant folder permissions, open a web page and
' copy two data files. The removal path is borraTodoOctopus, which reads InstallLocation from the
' uninstall key and then calls deleteAllDirectories, which calls deleteAllFilesInTheDirectory
' before deleting subfolders bottom-up. All members are Shared and keep no state between calls,
' and most errors are caught inside the methods so they do not reach callers.
Imports Microsoft.Win32

Public Class Preguntar

#Region "Constantes"
    Private Const NOMBRE_APLICACION = "QuickTypist"
    Private Const PATH_64 As String = "Software\Wow6432Node\SyreRa\Octopus"
    Private Const PATH_32 As String = "Software\SyreRa\Octopus"
#End Region

    ''' <summary>
    ''' Función que comprueba si está instalado Octopus
    ''' </summary>
    Public Shared Function estaOctopusInstalado() As Integer
        Dim repuesta As Integer
        ' Only the existence of the uninstall key is checked, under Wow6432Node when
        ' Utilidades.CUtilidades.sistemaOperativo64Bits() returns True. A missing key gives 0, and
        ' so does any exception while opening it, so 0 means "not found or not readable".
        Try
            '-- Comprueba si esta instalado el software de Octopus
            Using claveOctopus As RegistryKey = My.Computer.Registry.LocalMachine.OpenSubKey(If(Utilidades.CUtilidades.sistemaOperativo64Bits(), "Software\Wow6432Node\Microsoft\Windows\CurrentVersion\Uninstall\{74CF433D-3717-43F7-81FB-3001BB279072}", "Software\Microsoft\Windows\CurrentVersion\Uninstall\{74CF433D-3717-43F7-81FB-3001BB279072}"))
                If claveOctopus IsNot Nothing Then
                    repuesta = 1
                Else
                    repuesta = 0
                End If
            End Using
        Catch ex As Exception
            repuesta = 0
        End Try
        Return repuesta
    End Function

    ''' <summary>
    ''' GetFiles is given SearchAllSubDirectories, so every file in the whole tree is deleted but
    ''' the folders stay. Kill is tried first; if it throws, the attributes are reset to Normal
    ''' (clearing read-only) and File.Delete is tried, and a second failure skips only that file. An
    ''' error from GetFiles itself, such as a missing folder, ends the method silently.
    ''' </summary>
    Public Shared Sub deleteAllFilesInTheDirectory(directory As String)
        Dim file As String

        Try
            For Each file In My.Computer.FileSystem.GetFiles(directory, FileIO.SearchOption.SearchAllSubDirectories, "*.*")
                    Try
                        Kill(file)
                    Catch ex2 As Exception
                        Try
                            System.IO.File.SetAttributes(file, System.IO.FileAttributes.Normal)
                            System.IO.File.Delete(file)
                        Catch ex3 As Exception
                        End Try
                    End Try
                Next

            Return

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Empties nombreCarpeta bottom-up but keeps the folder itself, which callers delete
    ''' afterwards. Example for A\B\C: the call on A recurses into B, which recurses into C and then
    ''' deletes C, and back in A, B is deleted. The first subfolder that cannot be deleted throws
    ''' into the Catch and stops its remaining siblings.
    ''' </summary>
    Public Shared Sub deleteAllDirectories(ByRef nombreCarpeta As String)

        Try
            Dim DirInfo As New System.IO.DirectoryInfo(nombreCarpeta)
            Dim FilesList() As System.IO.FileInfo
            Dim DirList() As System.IO.DirectoryInfo
            Dim Dir As System.IO.DirectoryInfo


            If DirInfo.Exists Then
                FilesList = DirInfo.GetFiles

                ' Length acts as a Boolean, so any nonzero count starts the sweep, and that one
                ' sweep clears files in all subfolders too, so the recursive calls below normally
                ' find none.
                If FilesList.Length Then
                    deleteAllFilesInTheDirectory(nombreCarpeta)
                End If

                DirList = DirInfo.GetDirectories

                For Each Dir In DirList
                    deleteAllDirectories(Dir.FullName)
                    ' ThrowIfDirectoryNonEmpty makes a leftover file, such as one whose delete
                    ' failed, raise here instead of being removed with its folder.
                    My.Computer.FileSystem.DeleteDirectory(Dir.FullName, FileIO.DeleteDirectoryOption.ThrowIfDirectoryNonEmpty)
                Next

            End If


        Catch ex1 As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Adds an Allow FullControl rule for S-1-1-0, the well-known Everyone SID, to the ACL read
    ''' from the folder and writes it back, so existing rules are kept. ContainerInherit with
    ''' ObjectInherit and no propagation flags apply the rule to the folder, its subfolders and its
    ''' files. Errors such as access denied or a missing folder are ignored.
    ''' </summary>
    Public Shared Sub DarTodosPermisos(nombreCarpeta As String)

        Dim sid As New System.Security.Principal.SecurityIdentifier("S-1-1-0")
        Dim accessMask As System.Security.AccessControl.FileSystemRights = _
                System.Security.AccessControl.FileSystemRights.FullControl
        Dim inheritAce As System.Security.AccessControl.InheritanceFlags = _
                System.Security.AccessControl.InheritanceFlags.ContainerInherit Or _
                System.Security.AccessControl.InheritanceFlags.ObjectInherit
        Dim propogationFlags As System.Security.AccessControl.PropagationFlags = _
                System.Security.AccessControl.PropagationFlags.None
        Dim allow As System.Security.AccessControl.AccessControlType = _
                System.Security.AccessControl.AccessControlType.Allow


        Try
            'get the existing permissions
            Dim permisos As System.Security.AccessControl.DirectorySecurity = _
                System.IO.Directory.GetAccessControl(nombreCarpeta)

            'Add the file system accessrule to the security settings
            Dim newAccessRule As New System.Security.AccessControl.FileSystemAccessRule(sid, _
                accessMask, inheritAce, propogationFlags, allow)

            'Add the new security setting to the permissions set
            permisos.AddAccessRule(newAccessRule)

            'Set the updated permisos on the folder
            System.IO.Directory.SetAccessControl(nombreCarpeta, permisos)

        Catch ex As Exception
            '-- ACCESO DENEGADO
        End Try

    End Sub

    ''' <summary>
    ''' Runs three steps, each in its own Try so one failure does not stop the next: the shared
    ''' folder under CommonApplicationData, the install folder from the registry, and, only when
    ''' texto is "0", the Octopus folders in the roaming and local SyreRa folders.
    ''' </summary>
    Public Shared Sub borraTodoOctopus(texto As String, titulo As String)
        Dim rutaLocal, rutaRoaming, rutaComun As String
        Dim rutaInstalacion As String = ""
        Dim claveRegistro, ubicacion As String
        Dim clave As RegistryKey = Nothing

        Try
            If Utilidades.CUtilidades.sistemaOperativo64Bits() Then
                claveRegistro = "SOFTWARE\Wow6432Node\Microsoft\Windows\CurrentVersion\Uninstall\{74CF433D-3717-43F7-81FB-3001BB279072}"
            Else
                claveRegistro = "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\{74CF433D-3717-43F7-81FB-3001BB279072}"
            End If
            clave = My.Computer.Registry.LocalMachine.OpenSubKey(claveRegistro, False)
            If clave IsNot Nothing Then
                ' A missing key or InstallLocation value leaves rutaInstalacion empty or Nothing,
                ' and Directory.Exists then returns False, so the install-folder step is skipped.
                ubicacion = CStr(clave.GetValue("InstallLocation"))
                Console.WriteLine()
                Console.WriteLine("Path Octopus USB Controller: " & ubicacion)
                rutaInstalacion = ubicacion
            End If
        Catch ex As Exception

        Finally
            ' Closing in Finally releases the key even when GetValue throws.
            If clave IsNot Nothing Then clave.Close()
        End Try

        Dim conservar As Boolean
        Dim infoComun, subCarpeta As System.IO.DirectoryInfo
        Dim carpetaPadre As String
        Dim carpetaPadreInstalacion As String
        Dim infoUsuario, subCarpetaUsuario As System.IO.DirectoryInfo

        ' rutaComun ends in SyreRa\Octopus USB Controller, whose SyreRa parent is removed later
        ' only if empty; rutaLocal and rutaRoaming stop at SyreRa, and the per-user loop picks
        ' Octopus subfolders inside them.
        rutaComun = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & System.IO.Path.DirectorySeparatorChar & "SyreRa" & System.IO.Path.DirectorySeparatorChar & "Octopus USB Controller"
        rutaLocal = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & System.IO.Path.DirectorySeparatorChar & "SyreRa"
        rutaRoaming = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & System.IO.Path.DirectorySeparatorChar & "SyreRa"

        Try
            Try
                If System.IO.Directory.Exists(rutaComun) Then
                    infoComun = New System.IO.DirectoryInfo(rutaComun)
                    conservar = False
                    ' Each subfolder is emptied first and then deleted with DeleteAllContents, so
                    ' files that survived the emptying are removed with the folder.
                    For Each subCarpeta In infoComun.GetDirectories
                        deleteAllDirectories(subCarpeta.FullName)
                        My.Computer.FileSystem.DeleteDirectory(subCarpeta.FullName, FileIO.DeleteDirectoryOption.DeleteAllContents)
                    Next
                    If Not conservar Then
                        ' The parent is read before the delete. It is removed only if it is left
                        ' empty, so other content under SyreRa is kept.
                        carpetaPadre = System.IO.Directory.GetParent(rutaComun).FullName
                        My.Computer.FileSystem.DeleteDirectory(rutaComun, FileIO.DeleteDirectoryOption.DeleteAllContents)
                        If System.IO.Directory.GetFiles(carpetaPadre).Length = 0 And System.IO.Directory.GetDirectories(carpetaPadre).Length = 0 Then
                            My.Computer.FileSystem.DeleteDirectory(carpetaPadre, FileIO.DeleteDirectoryOption.ThrowIfDirectoryNonEmpty)
                        End If
                    End If
                End If
            Catch ex As Exception

            End Try

            Try
                If System.IO.Directory.Exists(rutaInstalacion) Then
                    deleteAllDirectories(rutaInstalacion)
                    ' A file that survived deleteAllDirectories makes this call throw, which also
                    ' skips the parent check below.
                    My.Computer.FileSystem.DeleteDirectory(rutaInstalacion, FileIO.DeleteDirectoryOption.ThrowIfDirectoryNonEmpty)
                    carpetaPadreInstalacion = System.IO.Directory.GetParent(rutaInstalacion).FullName
                    If System.IO.Directory.GetFiles(carpetaPadreInstalacion).Length = 0 And System.IO.Directory.GetDirectories(carpetaPadreInstalacion).Length = 0 Then
                        My.Computer.FileSystem.DeleteDirectory(carpetaPadreInstalacion, FileIO.DeleteDirectoryOption.ThrowIfDirectoryNonEmpty)
                    End If
                End If
            Catch ex As Exception

            End Try

            ' The roaming and the local per-user folders, each in its own Try.
            For Each rutaUsuario As String In {rutaRoaming, rutaLocal}
                Try
                    ' Only the exact string "0" enables the per-user cleanup; any other texto
                    ' leaves both user folders alone.
                    If texto = "0" AndAlso System.IO.Directory.Exists(rutaUsuario) Then
                        infoUsuario = New System.IO.DirectoryInfo(rutaUsuario)
                        For Each subCarpetaUsuario In infoUsuario.GetDirectories
                            ' The match is case-sensitive. Sibling folders under SyreRa stay, and
                            ' SyreRa itself is removed only if it ends up empty.
                            If subCarpetaUsuario.Name.StartsWith("Octopus") Then
                                deleteAllDirectories(subCarpetaUsuario.FullName)
                                My.Computer.FileSystem.DeleteDirectory(subCarpetaUsuario.FullName, FileIO.DeleteDirectoryOption.ThrowIfDirectoryNonEmpty)
                            End If
                        Next
                        If System.IO.Directory.GetFiles(rutaUsuario).Length = 0 And System.IO.Directory.GetDirectories(rutaUsuario).Length = 0 Then
                            My.Computer.FileSystem.DeleteDirectory(rutaUsuario, FileIO.DeleteDirectoryOption.ThrowIfDirectoryNonEmpty)
                        End If
                    End If
                Catch ex As Exception

                End Try
            Next
        Catch ex As Exception
            Console.WriteLine("Método borraTodo Octopus" & ex.ToString())
        End Try

    End Sub

    Public Shared Sub abrirRedes(Optional red As String = "facebook")
        Try
            ' The red argument is appended to the query string as given, without URL encoding; the
            ' default gives network=facebook.
            Dim info As New ProcessStartInfo("http://www.octopus-installer.example/installerOctopus.php?network=" & red)
            Process.Start(info)
        Catch ex As Exception
            Console.WriteLine("Método abrirRedes" & ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' carpetaOrigen is the source folder, and the default "." means the current directory. File.Copy does not
    ''' overwrite, so an existing r.dat throws and r.png is not copied.
    ''' </summary>
    Public Shared Sub copiarFicheroVar(Optional carpetaOrigen As String = ".")
        Dim carpeta, destino As String
        Try
            ' The folder name comes from My.Application.Info.CompanyName, so it is the folder
            ' borraTodoOctopus cleans only when that value is "SyreRa". CreateDirectory also
            ' creates missing parent folders.
            carpeta = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & System.IO.Path.DirectorySeparatorChar & My.Application.Info.CompanyName & System.IO.Path.DirectorySeparatorChar & "Octopus USB Controller"
            If Not System.IO.Directory.Exists(carpeta) Then
                System.IO.Directory.CreateDirectory(carpeta)
            End If
            destino = System.IO.Path.Combine(carpeta, "r.dat")
            ' Each file is copied only when present in carpetaOrigen, so a missing r.dat still
            ' lets r.png be copied.
            If System.IO.File.Exists(carpetaOrigen & System.IO.Path.DirectorySeparatorChar & "r.dat") Then
                System.IO.File.Copy(carpetaOrigen & System.IO.Path.DirectorySeparatorChar & "r.dat", destino)
            End If
            destino = System.IO.Path.Combine(carpeta, "r.png")
            If System.IO.File.Exists(carpetaOrigen & System.IO.Path.DirectorySeparatorChar & "r.png") Then
                System.IO.File.Copy(carpetaOrigen & System.IO.Path.DirectorySeparatorChar & "r.png", destino)
            End If
        Catch ex As Exception
            ' Any failure, including the one from an existing destination file, is only written to
            ' the console.
            Console.WriteLine("Método abrirRedes" & ex.ToString())
        End Try
    End Sub

End Class
