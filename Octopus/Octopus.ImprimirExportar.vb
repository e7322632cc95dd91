Imports System.IO
Imports ControlPedales
Imports ConfiguracionTeclas
Imports KeysConfig
Imports USBDeviceInfo
Imports System.Runtime.Serialization.Formatters.Binary
Imports LogFile
Imports System.Runtime.InteropServices
Imports WindowsInput.Native
Imports Localization
Imports System.ComponentModel.TypeConverter
Imports DLLDragon
Imports System.Drawing.Printing
Imports WindowsInput

Partial Public Class Octopus
    Inherits System.Windows.Forms.Form

#Region " -- Nueva Tecla -- "


    ''' <summary>
    ''' Borrar accion sobre tecla
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        Try

            If dgvAcciones.SelectedRows.Count > 0 Then
                Dim IndiceSeleccionado As Integer = dgvAcciones.SelectedRows(0).Index
                Dim dispositivo As CDispositivoHID = Nothing
                Try
                    For Each dispositivoActual As CDispositivoHID In m_DispositivosConectados.ListaDispositivos
                        If dispositivoActual.TipoUSBHid = TipoUSB.Keyboard Then
                            dispositivo = dispositivoActual
                            Exit For
                        End If
                    Next
                Catch ex As Exception
                    logfile.CLogFile.addError(ex.ToString)
                    dispositivo = m_DispositivosConectados.ListaDispositivos(0)
                End Try

                If Not (dispositivo Is Nothing) Then
                    Dim listaTeclas As List(Of ConfiguracionTeclas.ConfiguracionTecla) = m_Configuraciones.Item(dispositivo.FormatString)
                    Dim Config As ConfiguracionTeclas.ConfiguracionTecla = m_Configuraciones.Item(dispositivo.FormatString)(IndiceSeleccionado)
                    Config.TeclaAsociada = Keys.None
                    listaTeclas.RemoveAt(IndiceSeleccionado)
                    listaTeclas.Add(Config)
                    CargarBarraPedal()
                End If
            End If
        Catch ex As Exception
            CLogFile.addError(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Editar una configuracion del grid
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnEdit_Click(sender As Object, e As EventArgs) Handles btnEdit.Click
        Try
            If dgvAcciones.SelectedRows.Count > 0 Then
                Dim IndiceSeleccionado As Integer = dgvAcciones.SelectedRows(0).Index
                modificarFila(IndiceSeleccionado, True)
            End If
        Catch ex As Exception
            CLogFile.addError(ex.ToString)
        End Try
    End Sub
#End Region

    Private Sub dgvAcciones_SelectionChanged(sender As Object, e As EventArgs) Handles dgvAcciones.SelectionChanged
        Try
            If Not (Me.InvokeRequired) Then
                btnEdit.Enabled = (dgvAcciones.SelectedRows.Count = 1)
                btnDelete.Enabled = (dgvAcciones.SelectedRows.Count = 1)
            End If
        Catch ex As Exception
            logfile.CLogFile.addError(ex.ToString)
        End Try
    End Sub

    Private Sub MenuToolsRestore_Click(sender As Object, e As EventArgs) Handles MenuToolsRestore.Click
        Try
            If My.MyApplication.Reset() Then
                NotifyIcon.Visible = False
                Me.Close()
                My.Settings.Reset()
                My.Settings.Save()
                System.Diagnostics.Process.Start(My.Application.Info.DirectoryPath & Path.DirectorySeparatorChar & My.Application.Info.AssemblyName & ".exe")
            End If
        Catch ex As Exception
            logfile.CLogFile.addError(ex.ToString)
        End Try
    End Sub

    Private Sub NotifyIcon_MouseDoubleClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon.MouseDoubleClick
        Try
            If My.Settings.ModoVista = ModoVista.SoloIcono Then
                cambiarModoVista(ModoVista.Flotante)
            Else
                If Me.Visible And Me.WindowState = FormWindowState.Minimized Then
                    Me.WindowState = FormWindowState.Normal
                End If
            End If
        Catch ex As Exception
            logfile.CLogFile.addError(ex.ToString)
        End Try
    End Sub

#Region "-- Activar Licencia -- "

    Private Sub ActivateLicenseByInternetToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ActivateLicenseByInternetToolStripMenuItem.Click
        Try
            Dim formulario As New frmDatosLicencia()
            formulario.Text = ActivateLicenseByInternetToolStripMenuItem.Text.Replace("&", "").Replace("...", "")
            formulario.ShowDialog(Me)
        Catch ex As Exception
            CLogFile.addError(ex.ToString)
        End Try
    End Sub
#End Region

#Region " -- Imagen pedal -- "

    Private Sub CambiarImagenPedal(ByVal tipo As TipoUSB, ByVal numeroPedales As Integer, ByVal pedalActual As Integer)
        Try
            If Not tipo = TipoUSB.Keyboard And Not tipo = TipoUSB.Keyboard Then
                If tipo = TipoUSB.BuddyBarra Then
                    Select Case pedalActual
                        Case -1
                            SetInvokeImagePbox(picPedalImage, My.Resources.jalvario3in1)
                        Case Is <= 2
                            SetInvokeImagePbox(picPedalImage, My.Resources.jalvario3in10)
                        Case Is > 2
                            SetInvokeImagePbox(picPedalImage, My.Resources.jalvario3in11)
                    End Select
                Else
                    If numeroPedales = 1 Then
                        Select Case pedalActual
                            Case -1
                                SetInvokeImagePbox(picPedalImage, My.Resources.buddyelbow)
                            Case 0
                                SetInvokeImagePbox(picPedalImage, My.Resources.pedales31)
                            Case Else
                        End Select
                    ElseIf (numeroPedales <= 3) And Not tipo = TipoUSB.BuddyBarra_GamingMode Then
                        Select Case pedalActual
                            Case -1
                                SetInvokeImagePbox(picPedalImage, My.Resources.pedales3)
                            Case 0
                                SetInvokeImagePbox(picPedalImage, My.Resources.pedales30)
                            Case 1
                                SetInvokeImagePbox(picPedalImage, My.Resources.pedales31)
                            Case 2
                                SetInvokeImagePbox(picPedalImage, My.Resources.pedales32)
                            Case Else
                        End Select
                    ElseIf numeroPedales = 4 Then
                        Select Case pedalActual
                            Case -1
                                SetInvokeImagePbox(picPedalImage, My.Resources.pedales4)
                            Case 0
                                SetInvokeImagePbox(picPedalImage, My.Resources.pedales40)
                            Case 1
                                SetInvokeImagePbox(picPedalImage, My.Resources.pedales41)
                            Case 2
                                SetInvokeImagePbox(picPedalImage, My.Resources.pedales42)
                            Case 3
                                SetInvokeImagePbox(picPedalImage, My.Resources.pedales43)
                            Case Else
                        End Select
                    End If
                End If
            End If
        Catch ex As Exception
            CLogFile.addError(ex.ToString)
        End Try
    End Sub

#End Region

    Private Sub MenuOptionsProxy_Click(sender As Object, e As EventArgs) Handles MenuOptionsProxy.Click
        Try
            Dim dlgProxy = New frmProxy
            dlgProxy.ShowDialog(Me)
        Catch ex As Exception
            logfile.CLogFile.addError(ex.ToString)
        End Try
    End Sub

#Region " -- Imprimir -- "
    Private Sub MenuPerfilPrint_Click(sender As Object, e As EventArgs) Handles MenuPerfilPrint.Click
        Try
            imprimirConfiguraciones()
        Catch ex As Exception
            logfile.CLogFile.addError(ex.ToString)
        End Try
    End Sub
    Private Sub imprimirConfiguraciones()
        Try
            MyPrintDocument.DocumentName = MenuPerfilPrint.Text
            MyPrintDialog.Document = MyPrintDocument
            MyPrintPreviewDialog.Document = MyPrintDocument

            Me.Cursor = Cursors.WaitCursor
            If MyPrintDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Me.Cursor = Cursors.WaitCursor
                If MyPrintPreviewDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    Me.Cursor = Cursors.WaitCursor
                    MyPrintDocument.Print()
                End If
            End If
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            logfile.CLogFile.addError(ex.ToString)
        End Try
    End Sub

    Dim m_CaracteresImpresos As Integer
    Private Sub MyPrintDocument_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles MyPrintDocument.PrintPage
        Try
            ' Make a Font object to use for printing
            Dim MyFont As New Font("Verdana", 14)
            ' Get width and height of document to print
            Dim DocToPrint As PageSettings = MyPrintDocument.DefaultPageSettings
            Dim PrintableHeight As Integer = _
                DocToPrint.PaperSize.Height - _
                    DocToPrint.Margins.Top - _
                    DocToPrint.Margins.Bottom
            Dim PrintableWidth As Integer = _
                DocToPrint.PaperSize.Width - _
                    DocToPrint.Margins.Left - _
                    DocToPrint.Margins.Right
            ' Set up the printing area and its offsets on the paper
            Dim PrintLeft As Integer = DocToPrint.Margins.Left
            Dim PrintTop As Integer = DocToPrint.Margins.Top

            'Si es horizontal
            If (MyPrintDocument.DefaultPageSettings.Landscape = True) Then
                Dim x As Integer = PrintableHeight
                PrintableHeight = PrintableWidth
                PrintableWidth = x
            End If

            Dim soportados As Hashtable = ControlPedales.CDispositivosSoportados.ListaTodosDispositivosSoportados
            Dim leyenda As String = ""
            For Each item As DictionaryEntry In m_Configuraciones
                Dim configuracion As New CListaConfiguracionTeclas
                configuracion.Id = item.Key
                configuracion.Lista = item.Value
                If configuracion.Id.Contains("0000&") Then
                    leyenda &= vbCrLf & New CDispositivoTeclas().NombreDispositivo & vbCrLf & vbCrLf
                Else
                    Dim temp As CDispositivoHID = soportados(item.Key)
                    leyenda &= vbCrLf & temp.NombreDispositivo & vbCrLf & vbCrLf
                End If
                Dim contador As Integer = 0
                For Each configu As ConfiguracionTeclas.ConfiguracionTecla In configuracion.Lista
                    If configuracion.Id.Contains("0000&") Then 'Teclado
                        If configu.TeclaAsociada <> Keys.None Then
                            leyenda &= "    • " & configu.TeclaAsociada.ToString & " = " & configu.ToString & vbCrLf
                        End If
                    Else
                        Dim temp As CDispositivoHID = soportados(item.Key)
                        If temp.NombreTeclas.Length > 0 Then
                            leyenda &= "    • " & temp.NombreTeclas(contador) & " = " & configu.ToString & vbCrLf
                        Else
                            leyenda &= "    • " & contador & " = " & configu.ToString & vbCrLf
                        End If
                    End If
                    contador += 1
                Next
            Next

            ' Find out how many lines the text element will take to
            ' print - also determines where to begin printing this time
            Dim LineCount As Integer = _
                PrintableHeight / MyFont.Height

            ' Make a RectangleF object for use in the DrawString method
            Dim DrawRect As New RectangleF(
                PrintLeft, PrintTop, _
                PrintableWidth, PrintableHeight)

            ' Use a StringFormat constant (LineLimit) to keep from printing partial
            ' lines, which can happen when the rectangle given is too small
            Dim MyFormat As New StringFormat(StringFormatFlags.LineLimit)
            ' Determine how many characters fit in the printing
            ' area (given a Font and size).  Also, find out
            ' how many lines fit (should be the same as
            ' LinesPerPage)

            Dim CharsFitted As Integer = 0
            Dim LinesFilled As Integer = 0
            e.Graphics.MeasureString(Mid(leyenda, m_CaracteresImpresos + 1),
                    MyFont,
                    New SizeF(PrintableWidth, PrintableHeight),
                    MyFormat, CharsFitted, LinesFilled)
            e.Graphics.DrawString(Mid(leyenda, m_CaracteresImpresos + 1),
                        MyFont,
                        Brushes.Black, DrawRect, MyFormat)
            ' Move the starting point of the print job
            m_CaracteresImpresos = m_CaracteresImpresos + CharsFitted
            ' Tell PrintPage event handler whether there are
            ' more pages to be printed
            If m_CaracteresImpresos < leyenda.Length Then
                e.HasMorePages = True
            Else
                e.HasMorePages = False
                m_CaracteresImpresos = 0 'Reset of byte number after printing
            End If
        Catch ex As Exception
            logfile.CLogFile.addError(ex)
        End Try
    End Sub

    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        Try
            imprimirConfiguraciones()
        Catch ex As Exception
            CLogFile.addError(ex.ToString)
        End Try
    End Sub

#End Region

#Region " -- Exportar o importar -- "

    Private Sub MenuPerfilExport_Click(sender As Object, e As EventArgs) Handles MenuPerfilExport.Click
        Dim m_Stream As FileStream
        Dim m_Target As String = String.Empty

        Try
            Dim dlg As SaveFileDialog = New SaveFileDialog()
            dlg.Title = My.Resources.tituloSelecExported
            dlg.Filter = "Octopus settings file (*.ouc)|*.ouc|(*.*)|*.*"
            dlg.DefaultExt = ".ouc"
            dlg.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments

            If dlg.ShowDialog() = DialogResult.OK Then
                m_Target = dlg.FileName
            Else
                Exit Sub
            End If
            If m_Target <> String.Empty Then 'Only if not cancel

                m_Stream = New FileStream(dlg.FileName, FileMode.Create)

                Dim bWriter = New BinaryFormatter
                bWriter.Serialize(m_Stream, m_Configuraciones)

            End If

            MessageBox.Show(My.Resources.textoExportadoExito, _
                            MenuPerfilExport.Text.Replace("&", "").Replace("...", ""), _
                            MessageBoxButtons.OK, MessageBoxIcon.Information, Windows.Forms.MessageBoxDefaultButton.Button1, _
                                MessageBoxOptions.ServiceNotification)

        Catch ex As Exception
            logfile.CLogFile.addError(ex.ToString)
        Finally
            If m_Stream IsNot Nothing Then
                m_Stream.Close()
            End If

        End Try

    End Sub

    Private Sub MenuPerfilImport_Click(sender As Object, e As EventArgs) Handles MenuPerfilImport.Click
        Dim m_Stream As FileStream
        Dim m_Target As String = String.Empty

        Try
            Dim dlg = New OpenFileDialog()

            dlg.Filter = "Octopus settings file (*.ouc)|*.ouc|(*.*)|*.*"

            If dlg.ShowDialog() = DialogResult.OK Then
                m_Target = dlg.FileName
            Else
                Exit Sub
            End If
            m_Stream = New FileStream(m_Target, FileMode.Open)
            Try
                Dim bFormatter = New BinaryFormatter
                bFormatter.Binder = New TiposDeConfiguracion
                m_Configuraciones = bFormatter.Deserialize(m_Stream)

                guardarConfiguraciones()
                cargarConfiguraciones()
                CargarBarraPedal()
            Catch ex As Runtime.Serialization.SerializationException
                CLogFile.addError(ex.ToString)
                MessageBox.Show(My.Resources.textoImportadoNoExito, _
                            MenuPerfilImport.Text.Replace("&", "").Replace("...", ""), _
                            MessageBoxButtons.OK, MessageBoxIcon.Error, Windows.Forms.MessageBoxDefaultButton.Button1, _
                                MessageBoxOptions.ServiceNotification)
                Exit Sub
            End Try

            MessageBox.Show(My.Resources.textoImportadoExito, _
                            MenuPerfilImport.Text.Replace("&", "").Replace("...", ""), _
                            MessageBoxButtons.OK, MessageBoxIcon.Information, Windows.Forms.MessageBoxDefaultButton.Button1, _
                                MessageBoxOptions.ServiceNotification)

        Catch ex As Exception
            CLogFile.addError(ex.ToString)
        Finally
            If Not m_Stream Is Nothing Then
                m_Stream.Close()
            End If

        End Try
    End Sub

    ''' <summary>
    ''' An imported file may come from anyone: it is read only as the types that an exported file
    ''' holds (the table, its lists, the key configurations and plain values); any other type stops
    ''' the import with a SerializationException.
    ''' </summary>
    Private Class TiposDeConfiguracion
        Inherits Runtime.Serialization.SerializationBinder

        Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
            Dim tipo As Type = Type.GetType(typeName & ", " & assemblyName)
            If Not Permitido(tipo) Then
                Throw New Runtime.Serialization.SerializationException(typeName)
            End If
            Return tipo
        End Function

        Private Shared Function Permitido(ByVal tipo As Type) As Boolean
            If tipo Is Nothing Then Return False
            If tipo.IsArray Then Return Permitido(tipo.GetElementType())
            If tipo.IsGenericType Then
                Return tipo.GetGenericTypeDefinition() Is GetType(List(Of )) AndAlso tipo.GetGenericArguments().All(AddressOf Permitido)
            End If
            Return tipo.Assembly Is GetType(ConfiguracionTecla).Assembly OrElse tipo.IsPrimitive OrElse tipo.IsEnum _
                OrElse tipo Is GetType(String) OrElse tipo Is GetType(Hashtable)
        End Function
    End Class

#End Region

    Private Sub btnPrintCurrent_Click(sender As Object, e As EventArgs) Handles btnPrintCurrent.Click
        Try
            imprimirConfiguracionIndividual()
        Catch ex As Exception
            CLogFile.addError(ex.ToString)
        End Try
    End Sub

    Private Sub imprimirConfiguracionIndividual()
        Try
            MyPrintDocumentCurrent.DocumentName = MenuPerfilPrint.Text
            MyPrintDialog.Document = MyPrintDocumentCurrent
            MyPrintPreviewDialog.Document = MyPrintDocumentCurrent

            Me.Cursor = Cursors.WaitCursor
            If MyPrintDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Me.Cursor = Cursors.WaitCursor
                If MyPrintPreviewDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    Me.Cursor = Cursors.WaitCursor
                    MyPrintDocumentCurrent.Print()
                End If
            End If
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            logfile.CLogFile.addError(ex.ToString)
        End Try
    End Sub

    Dim m_CaracteresImpresosActual As Integer
    Private Sub MyPrintDocumentCurrent_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles MyPrintDocumentCurrent.PrintPage
        Try
            ' Make a Font object to use for printing
            Dim MyFont As New Font("Verdana", 14)
            ' Get width and height of document to print
            Dim DocToPrint As PageSettings = MyPrintDocument.DefaultPageSettings
            Dim PrintableHeight As Integer = _
                DocToPrint.PaperSize.Height - _
                    DocToPrint.Margins.Top - _
                    DocToPrint.Margins.Bottom
            Dim PrintableWidth As Integer = _
                DocToPrint.PaperSize.Width - _
                    DocToPrint.Margins.Left - _
                    DocToPrint.Margins.Right
            ' Set up the printing area and its offsets on the paper
            Dim PrintLeft As Integer = DocToPrint.Margins.Left
            Dim PrintTop As Integer = DocToPrint.Margins.Top

            'Si es horizontal
            If (MyPrintDocument.DefaultPageSettings.Landscape = True) Then
                Dim x As Integer = PrintableHeight
                PrintableHeight = PrintableWidth
                PrintableWidth = x
            End If

            Dim soportados As Hashtable = ControlPedales.CDispositivosSoportados.ListaTodosDispositivosSoportados
            Dim leyenda As String = ""
            For Each item As DictionaryEntry In m_Configuraciones
                Dim configuracion As New CListaConfiguracionTeclas
                configuracion.Id = item.Key
                configuracion.Lista = item.Value
                If (Not configuracion.Id.StartsWith("vid_0000") AndAlso CType(soportados(item.Key), CDispositivoHID).NombreDispositivo = CStr(cmbDevices.SelectedItem)) Or (configuracion.Id.StartsWith("vid_0000") AndAlso New CDispositivoTeclas().NombreDispositivo = CStr(cmbDevices.SelectedItem)) Then
                    If configuracion.Id.Contains("0000&") Then
                        leyenda &= vbCrLf & New CDispositivoTeclas().NombreDispositivo & vbCrLf & vbCrLf
                    Else
                        Dim temp As CDispositivoHID = soportados(item.Key)
                        leyenda &= vbCrLf & temp.NombreDispositivo & vbCrLf & vbCrLf
                    End If
                    Dim contador As Integer = 0
                    For Each configu As ConfiguracionTeclas.ConfiguracionTecla In configuracion.Lista
                        If configuracion.Id.Contains("0000&") Then
                            If configu.TeclaAsociada <> Keys.None Then
                                leyenda &= "    • " & configu.TeclaAsociada.ToString & " = " & configu.ToString & vbCrLf & vbCrLf
                            End If
                        Else
                            Dim temp As CDispositivoHID = soportados(item.Key)
                            If temp.NombreTeclas.Length > 0 Then
                                leyenda &= "    • " & temp.NombreTeclas(contador) & " = " & configu.ToString & vbCrLf & vbCrLf
                            Else
                                leyenda &= "    • " & contador & " = " & configu.ToString & vbCrLf & vbCrLf
                            End If
                        End If
                        contador += 1
                    Next
                    Exit For
                End If
            Next

            ' Find out how many lines the text element will take to
            ' print - also determines where to begin printing this time
            Dim LineCount As Integer = _
                PrintableHeight / MyFont.Height

            ' Make a RectangleF object for use in the DrawString method
            Dim DrawRect As New RectangleF(
                PrintLeft, PrintTop, _
                PrintableWidth, PrintableHeight)

            ' Use a StringFormat constant (LineLimit) to keep from printing partial
            ' lines, which can happen when the rectangle given is too small
            Dim MyFormat As New StringFormat(StringFormatFlags.LineLimit)
            ' Determine how many characters fit in the printing
            ' area (given a Font and size).  Also, find out
            ' how many lines fit (should be the same as
            ' LinesPerPage)

            Dim CharsFitted As Integer = 0
            Dim LinesFilled As Integer = 0
            e.Graphics.MeasureString(Mid(leyenda, m_CaracteresImpresosActual + 1),
                    MyFont,
                    New SizeF(PrintableWidth, PrintableHeight),
                    MyFormat, CharsFitted, LinesFilled)
            e.Graphics.DrawString(Mid(leyenda, m_CaracteresImpresosActual + 1),
                        MyFont,
                        Brushes.Black, DrawRect, MyFormat)
            ' Move the starting point of the print job
            m_CaracteresImpresosActual = m_CaracteresImpresosActual + CharsFitted
            ' Tell PrintPage event handler whether there are
            ' more pages to be printed
            If m_CaracteresImpresosActual < leyenda.Length Then
                e.HasMorePages = True
            Else
                e.HasMorePages = False
                m_CaracteresImpresosActual = 0 'Reset of byte number after printing
            End If
        Catch ex As Exception
            logfile.CLogFile.addError(ex.ToString)
        End Try
    End Sub
    Private Sub MenuPerfilPrintCurrent_Click(sender As Object, e As EventArgs) Handles MenuPerfilPrintCurrent.Click
        Try
            imprimirConfiguracionIndividual()
        Catch ex As Exception
            CLogFile.addError(ex.ToString)
        End Try
    End Sub


#Region " -- Mover ventana por el menu -- "


    Private Sub MenuStrip1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MenuStrip1.MouseDown, dgvAcciones.MouseDown
        Try
            MouseDownLoc.X = e.X
            MouseDownLoc.Y = e.Y
        Catch ex As Exception
            CLogFile.addError(ex.ToString)
        End Try
    End Sub
    Private Sub MenuStrip1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MenuStrip1.MouseMove, dgvAcciones.MouseMove
        Try
            If e.Button = Windows.Forms.MouseButtons.Left Then
                Me.Left = Me.Left + (e.X - MouseDownLoc.X)
                Me.Top = Me.Top + (e.Y - MouseDownLoc.Y)
            End If
        Catch ex As Exception
            CLogFile.addError(ex.ToString)
        End Try
    End Sub


    Private Sub picPedalImage_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles picPedalImage.MouseClick
        Try
            If picPedalImage.Cursor = Cursors.Hand Then
                goToWebpage("http://www.pedalmaker.example")
            End If
        Catch ex As Exception
            CLogFile.addError(ex.ToString)
        End Try
    End Sub
#End Region


End Class
