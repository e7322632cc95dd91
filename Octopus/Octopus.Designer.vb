Partial Class Octopus
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de formularios de Windows.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Octopus))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.tstSeparador = New System.Windows.Forms.StatusStrip
        Me.tslCentrarBarra = New System.Windows.Forms.ToolStripStatusLabel
        Me.tslIzquierdo = New System.Windows.Forms.ToolStripStatusLabel
        Me.tslEspacio1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.tslCentral = New System.Windows.Forms.ToolStripStatusLabel
        Me.tslEspacio2 = New System.Windows.Forms.ToolStripStatusLabel
        Me.tslDerecho = New System.Windows.Forms.ToolStripStatusLabel
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.MenuPerfil = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuPerfilNuevo = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuPerfilLaunch = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuPerfilAbrir = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuPerfilReciente = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuPerfilCerrar = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuPerfilExport = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuPerfilImport = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuPerfilPrintCurrent = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuPerfilPrint = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuPefilSalir = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuVista = New System.Windows.Forms.ToolStripMenuItem
        Me.ModoFlotanteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuViewReducedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SóloIconoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SíguemeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AcoplarAlBordeSuperiorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AcoplarAlBordeInferiorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuVistaSiempreArriba = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuMostrarBarra = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuViewStart = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuModos = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuModosTranscripción = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuModosComandosDragon = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuModosTeclasRápidasDragon = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuModosTeclado = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuModosPersonalizado = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuTranscripcion = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuTranscripcionIndividual = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuTranscripcionMultiple = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuTranscripcionDrapDrop = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuModosManual = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuOptions = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuToolsOptions = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuToolsRestore = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuOptionsNaturally = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuOptionsReport = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuOptionsProxy = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuOpciones = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConfiguraciónTeclasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PedalIzToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PedalCentralToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PedalDerechoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.LanguageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EnglishToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FrenchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpanishToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NederlandsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConfigProxyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuOptionsCustomize = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuAyuda = New System.Windows.Forms.ToolStripMenuItem
        Me.ActualizacionesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ActivateLicenseByInternetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuHelpSyreRa = New System.Windows.Forms.ToolStripMenuItem
        Me.SyreRaSoftwareInfoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.InstructionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.AcercaDeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NotifyIcon = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.MenuIcono = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MenuIconoPerfil = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuIconoModos = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuIconoTranscripcion = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuIconoVista = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuIconoOptions = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuIconoOpciones = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuIconoAyuda = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuIconoSalir = New System.Windows.Forms.ToolStripMenuItem
        Me.updateController1 = New Kjs.AppLife.Update.Controller.UpdateController(Me.components)
        Me.tmrCuadroDeletreo = New System.Windows.Forms.Timer(Me.components)
        Me.tmrLanzarEventos = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.StatusStripUsuario = New System.Windows.Forms.StatusStrip
        Me.tslCorreccion = New System.Windows.Forms.ToolStripStatusLabel
        Me.tslUsuario = New System.Windows.Forms.ToolStripStatusLabel
        Me.tslNombreUsuario = New System.Windows.Forms.ToolStripStatusLabel
        Me.tslSeparador1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.tslFuenteDictado = New System.Windows.Forms.ToolStripStatusLabel
        Me.tslSeparador2 = New System.Windows.Forms.ToolStripStatusLabel
        Me.tslVocabulario = New System.Windows.Forms.ToolStripStatusLabel
        Me.cmbDevices = New System.Windows.Forms.ComboBox
        Me.dgvAcciones = New System.Windows.Forms.DataGridView
        Me.KeyPedalButton = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Action = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.picPedalImage = New System.Windows.Forms.PictureBox
        Me.lblInfo = New System.Windows.Forms.Label
        Me.btnAdd = New System.Windows.Forms.Button
        Me.btnEdit = New System.Windows.Forms.Button
        Me.btnDelete = New System.Windows.Forms.Button
        Me.lblIntrucciones = New System.Windows.Forms.Label
        Me.tlpBotones = New System.Windows.Forms.TableLayoutPanel
        Me.tlpCombo = New System.Windows.Forms.TableLayoutPanel
        Me.lblSelectDevice = New System.Windows.Forms.Label
        Me.ToolTipIconQuickTypist = New System.Windows.Forms.ToolTip(Me.components)
        Me.TmrCerrarDragon = New System.Windows.Forms.Timer(Me.components)
        Me.TmrDragonEjecutado = New System.Windows.Forms.Timer(Me.components)
        Me.MyPrintPreviewDialog = New System.Windows.Forms.PrintPreviewDialog
        Me.MyPrintDocument = New System.Drawing.Printing.PrintDocument
        Me.MyPrintDialog = New System.Windows.Forms.PrintDialog
        Me.btnPrint = New System.Windows.Forms.Button
        Me.btnPrintCurrent = New System.Windows.Forms.Button
        Me.PrintForm1 = New Microsoft.VisualBasic.PowerPacks.Printing.PrintForm(Me.components)
        Me.MyPrintDocumentCurrent = New System.Drawing.Printing.PrintDocument
        Me.tstSeparador.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.MenuIcono.SuspendLayout()
        Me.StatusStripUsuario.SuspendLayout()
        CType(Me.dgvAcciones, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picPedalImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tlpBotones.SuspendLayout()
        Me.tlpCombo.SuspendLayout()
        Me.SuspendLayout()
        '
        'tstSeparador
        '
        resources.ApplyResources(Me.tstSeparador, "tstSeparador")
        Me.tstSeparador.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.tstSeparador.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslCentrarBarra, Me.tslIzquierdo, Me.tslEspacio1, Me.tslCentral, Me.tslEspacio2, Me.tslDerecho})
        Me.tstSeparador.Name = "tstSeparador"
        Me.tstSeparador.RenderMode = System.Windows.Forms.ToolStripRenderMode.ManagerRenderMode
        Me.tstSeparador.ShowItemToolTips = True
        Me.tstSeparador.SizingGrip = False
        '
        'tslCentrarBarra
        '
        resources.ApplyResources(Me.tslCentrarBarra, "tslCentrarBarra")
        Me.tslCentrarBarra.Name = "tslCentrarBarra"
        '
        'tslIzquierdo
        '
        Me.tslIzquierdo.AutoToolTip = True
        resources.ApplyResources(Me.tslIzquierdo, "tslIzquierdo")
        Me.tslIzquierdo.IsLink = True
        Me.tslIzquierdo.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.tslIzquierdo.LinkColor = System.Drawing.Color.Black
        Me.tslIzquierdo.Margin = New System.Windows.Forms.Padding(0, 10, 0, 9)
        Me.tslIzquierdo.Name = "tslIzquierdo"
        '
        'tslEspacio1
        '
        Me.tslEspacio1.BackColor = System.Drawing.Color.Black
        Me.tslEspacio1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.tslEspacio1.Name = "tslEspacio1"
        resources.ApplyResources(Me.tslEspacio1, "tslEspacio1")
        '
        'tslCentral
        '
        resources.ApplyResources(Me.tslCentral, "tslCentral")
        Me.tslCentral.IsLink = True
        Me.tslCentral.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.tslCentral.LinkColor = System.Drawing.Color.Black
        Me.tslCentral.Margin = New System.Windows.Forms.Padding(0, 10, 0, 9)
        Me.tslCentral.Name = "tslCentral"
        '
        'tslEspacio2
        '
        Me.tslEspacio2.Name = "tslEspacio2"
        resources.ApplyResources(Me.tslEspacio2, "tslEspacio2")
        '
        'tslDerecho
        '
        resources.ApplyResources(Me.tslDerecho, "tslDerecho")
        Me.tslDerecho.IsLink = True
        Me.tslDerecho.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.tslDerecho.LinkColor = System.Drawing.Color.Black
        Me.tslDerecho.Margin = New System.Windows.Forms.Padding(0, 10, 0, 9)
        Me.tslDerecho.Name = "tslDerecho"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuPerfil, Me.MenuVista, Me.MenuModos, Me.MenuTranscripcion, Me.MenuOptions, Me.MenuOpciones, Me.MenuAyuda})
        resources.ApplyResources(Me.MenuStrip1, "MenuStrip1")
        Me.MenuStrip1.Name = "MenuStrip1"
        '
        'MenuPerfil
        '
        Me.MenuPerfil.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuPerfilNuevo, Me.ToolStripMenuItem5, Me.MenuPerfilLaunch, Me.MenuPerfilAbrir, Me.MenuPerfilReciente, Me.MenuPerfilCerrar, Me.MenuPerfilExport, Me.MenuPerfilImport, Me.MenuPerfilPrintCurrent, Me.MenuPerfilPrint, Me.ToolStripMenuItem6, Me.MenuPefilSalir})
        Me.MenuPerfil.Name = "MenuPerfil"
        resources.ApplyResources(Me.MenuPerfil, "MenuPerfil")
        '
        'MenuPerfilNuevo
        '
        resources.ApplyResources(Me.MenuPerfilNuevo, "MenuPerfilNuevo")
        Me.MenuPerfilNuevo.Name = "MenuPerfilNuevo"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        resources.ApplyResources(Me.ToolStripMenuItem5, "ToolStripMenuItem5")
        '
        'MenuPerfilLaunch
        '
        Me.MenuPerfilLaunch.Name = "MenuPerfilLaunch"
        resources.ApplyResources(Me.MenuPerfilLaunch, "MenuPerfilLaunch")
        '
        'MenuPerfilAbrir
        '
        resources.ApplyResources(Me.MenuPerfilAbrir, "MenuPerfilAbrir")
        Me.MenuPerfilAbrir.Name = "MenuPerfilAbrir"
        '
        'MenuPerfilReciente
        '
        Me.MenuPerfilReciente.Name = "MenuPerfilReciente"
        resources.ApplyResources(Me.MenuPerfilReciente, "MenuPerfilReciente")
        '
        'MenuPerfilCerrar
        '
        resources.ApplyResources(Me.MenuPerfilCerrar, "MenuPerfilCerrar")
        Me.MenuPerfilCerrar.Name = "MenuPerfilCerrar"
        '
        'MenuPerfilExport
        '
        Me.MenuPerfilExport.Name = "MenuPerfilExport"
        resources.ApplyResources(Me.MenuPerfilExport, "MenuPerfilExport")
        '
        'MenuPerfilImport
        '
        Me.MenuPerfilImport.Name = "MenuPerfilImport"
        resources.ApplyResources(Me.MenuPerfilImport, "MenuPerfilImport")
        '
        'MenuPerfilPrintCurrent
        '
        Me.MenuPerfilPrintCurrent.Image = My.Resources.Resources.printer
        Me.MenuPerfilPrintCurrent.Name = "MenuPerfilPrintCurrent"
        resources.ApplyResources(Me.MenuPerfilPrintCurrent, "MenuPerfilPrintCurrent")
        '
        'MenuPerfilPrint
        '
        Me.MenuPerfilPrint.Image = My.Resources.Resources.printer
        Me.MenuPerfilPrint.Name = "MenuPerfilPrint"
        resources.ApplyResources(Me.MenuPerfilPrint, "MenuPerfilPrint")
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        resources.ApplyResources(Me.ToolStripMenuItem6, "ToolStripMenuItem6")
        '
        'MenuPefilSalir
        '
        Me.MenuPefilSalir.Image = My.Resources.Resources.no
        Me.MenuPefilSalir.Name = "MenuPefilSalir"
        resources.ApplyResources(Me.MenuPefilSalir, "MenuPefilSalir")
        '
        'MenuVista
        '
        Me.MenuVista.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ModoFlotanteToolStripMenuItem, Me.MenuViewReducedToolStripMenuItem, Me.SóloIconoToolStripMenuItem, Me.SíguemeToolStripMenuItem, Me.AcoplarAlBordeSuperiorToolStripMenuItem, Me.AcoplarAlBordeInferiorToolStripMenuItem, Me.ToolStripMenuItem3, Me.MenuVistaSiempreArriba, Me.MenuMostrarBarra, Me.ToolStripMenuItem7, Me.MenuViewStart})
        Me.MenuVista.Name = "MenuVista"
        resources.ApplyResources(Me.MenuVista, "MenuVista")
        '
        'ModoFlotanteToolStripMenuItem
        '
        Me.ModoFlotanteToolStripMenuItem.Name = "ModoFlotanteToolStripMenuItem"
        resources.ApplyResources(Me.ModoFlotanteToolStripMenuItem, "ModoFlotanteToolStripMenuItem")
        '
        'MenuViewReducedToolStripMenuItem
        '
        Me.MenuViewReducedToolStripMenuItem.Name = "MenuViewReducedToolStripMenuItem"
        resources.ApplyResources(Me.MenuViewReducedToolStripMenuItem, "MenuViewReducedToolStripMenuItem")
        '
        'SóloIconoToolStripMenuItem
        '
        Me.SóloIconoToolStripMenuItem.Name = "SóloIconoToolStripMenuItem"
        resources.ApplyResources(Me.SóloIconoToolStripMenuItem, "SóloIconoToolStripMenuItem")
        '
        'SíguemeToolStripMenuItem
        '
        Me.SíguemeToolStripMenuItem.Name = "SíguemeToolStripMenuItem"
        resources.ApplyResources(Me.SíguemeToolStripMenuItem, "SíguemeToolStripMenuItem")
        '
        'AcoplarAlBordeSuperiorToolStripMenuItem
        '
        Me.AcoplarAlBordeSuperiorToolStripMenuItem.Name = "AcoplarAlBordeSuperiorToolStripMenuItem"
        resources.ApplyResources(Me.AcoplarAlBordeSuperiorToolStripMenuItem, "AcoplarAlBordeSuperiorToolStripMenuItem")
        '
        'AcoplarAlBordeInferiorToolStripMenuItem
        '
        Me.AcoplarAlBordeInferiorToolStripMenuItem.Name = "AcoplarAlBordeInferiorToolStripMenuItem"
        resources.ApplyResources(Me.AcoplarAlBordeInferiorToolStripMenuItem, "AcoplarAlBordeInferiorToolStripMenuItem")
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        resources.ApplyResources(Me.ToolStripMenuItem3, "ToolStripMenuItem3")
        '
        'MenuVistaSiempreArriba
        '
        Me.MenuVistaSiempreArriba.Name = "MenuVistaSiempreArriba"
        resources.ApplyResources(Me.MenuVistaSiempreArriba, "MenuVistaSiempreArriba")
        '
        'MenuMostrarBarra
        '
        Me.MenuMostrarBarra.Name = "MenuMostrarBarra"
        resources.ApplyResources(Me.MenuMostrarBarra, "MenuMostrarBarra")
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        resources.ApplyResources(Me.ToolStripMenuItem7, "ToolStripMenuItem7")
        '
        'MenuViewStart
        '
        Me.MenuViewStart.Name = "MenuViewStart"
        resources.ApplyResources(Me.MenuViewStart, "MenuViewStart")
        '
        'MenuModos
        '
        Me.MenuModos.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuModosTranscripción, Me.MenuModosComandosDragon, Me.MenuModosTeclasRápidasDragon, Me.MenuModosTeclado, Me.MenuModosPersonalizado})
        Me.MenuModos.Name = "MenuModos"
        resources.ApplyResources(Me.MenuModos, "MenuModos")
        '
        'MenuModosTranscripción
        '
        Me.MenuModosTranscripción.Checked = True
        Me.MenuModosTranscripción.CheckState = System.Windows.Forms.CheckState.Checked
        Me.MenuModosTranscripción.Name = "MenuModosTranscripción"
        resources.ApplyResources(Me.MenuModosTranscripción, "MenuModosTranscripción")
        '
        'MenuModosComandosDragon
        '
        Me.MenuModosComandosDragon.Name = "MenuModosComandosDragon"
        resources.ApplyResources(Me.MenuModosComandosDragon, "MenuModosComandosDragon")
        '
        'MenuModosTeclasRápidasDragon
        '
        Me.MenuModosTeclasRápidasDragon.Name = "MenuModosTeclasRápidasDragon"
        resources.ApplyResources(Me.MenuModosTeclasRápidasDragon, "MenuModosTeclasRápidasDragon")
        '
        'MenuModosTeclado
        '
        Me.MenuModosTeclado.CheckOnClick = True
        Me.MenuModosTeclado.Name = "MenuModosTeclado"
        resources.ApplyResources(Me.MenuModosTeclado, "MenuModosTeclado")
        '
        'MenuModosPersonalizado
        '
        Me.MenuModosPersonalizado.Name = "MenuModosPersonalizado"
        resources.ApplyResources(Me.MenuModosPersonalizado, "MenuModosPersonalizado")
        '
        'MenuTranscripcion
        '
        Me.MenuTranscripcion.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuTranscripcionIndividual, Me.MenuTranscripcionMultiple, Me.ToolStripMenuItem4, Me.MenuTranscripcionDrapDrop, Me.MenuModosManual})
        Me.MenuTranscripcion.Name = "MenuTranscripcion"
        resources.ApplyResources(Me.MenuTranscripcion, "MenuTranscripcion")
        '
        'MenuTranscripcionIndividual
        '
        resources.ApplyResources(Me.MenuTranscripcionIndividual, "MenuTranscripcionIndividual")
        Me.MenuTranscripcionIndividual.Name = "MenuTranscripcionIndividual"
        '
        'MenuTranscripcionMultiple
        '
        resources.ApplyResources(Me.MenuTranscripcionMultiple, "MenuTranscripcionMultiple")
        Me.MenuTranscripcionMultiple.Name = "MenuTranscripcionMultiple"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        resources.ApplyResources(Me.ToolStripMenuItem4, "ToolStripMenuItem4")
        '
        'MenuTranscripcionDrapDrop
        '
        resources.ApplyResources(Me.MenuTranscripcionDrapDrop, "MenuTranscripcionDrapDrop")
        Me.MenuTranscripcionDrapDrop.Name = "MenuTranscripcionDrapDrop"
        '
        'MenuModosManual
        '
        resources.ApplyResources(Me.MenuModosManual, "MenuModosManual")
        Me.MenuModosManual.Name = "MenuModosManual"
        '
        'MenuOptions
        '
        Me.MenuOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuToolsOptions, Me.MenuToolsRestore, Me.MenuOptionsNaturally, Me.MenuOptionsReport, Me.MenuOptionsProxy})
        Me.MenuOptions.Name = "MenuOptions"
        resources.ApplyResources(Me.MenuOptions, "MenuOptions")
        '
        'MenuToolsOptions
        '
        Me.MenuToolsOptions.Image = My.Resources.Resources.cog
        Me.MenuToolsOptions.Name = "MenuToolsOptions"
        resources.ApplyResources(Me.MenuToolsOptions, "MenuToolsOptions")
        '
        'MenuToolsRestore
        '
        Me.MenuToolsRestore.Image = My.Resources.Resources.restore
        Me.MenuToolsRestore.Name = "MenuToolsRestore"
        resources.ApplyResources(Me.MenuToolsRestore, "MenuToolsRestore")
        '
        'MenuOptionsNaturally
        '
        Me.MenuOptionsNaturally.Checked = True
        Me.MenuOptionsNaturally.CheckState = System.Windows.Forms.CheckState.Checked
        Me.MenuOptionsNaturally.Name = "MenuOptionsNaturally"
        resources.ApplyResources(Me.MenuOptionsNaturally, "MenuOptionsNaturally")
        '
        'MenuOptionsReport
        '
        Me.MenuOptionsReport.Image = My.Resources.Resources.personal
        Me.MenuOptionsReport.Name = "MenuOptionsReport"
        resources.ApplyResources(Me.MenuOptionsReport, "MenuOptionsReport")
        '
        'MenuOptionsProxy
        '
        Me.MenuOptionsProxy.Name = "MenuOptionsProxy"
        resources.ApplyResources(Me.MenuOptionsProxy, "MenuOptionsProxy")
        '
        'MenuOpciones
        '
        Me.MenuOpciones.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConfiguraciónTeclasToolStripMenuItem, Me.ToolStripMenuItem2, Me.LanguageToolStripMenuItem, Me.ConfigProxyToolStripMenuItem, Me.MenuOptionsCustomize})
        Me.MenuOpciones.Name = "MenuOpciones"
        resources.ApplyResources(Me.MenuOpciones, "MenuOpciones")
        '
        'ConfiguraciónTeclasToolStripMenuItem
        '
        Me.ConfiguraciónTeclasToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PedalIzToolStripMenuItem, Me.PedalCentralToolStripMenuItem, Me.PedalDerechoToolStripMenuItem})
        Me.ConfiguraciónTeclasToolStripMenuItem.Name = "ConfiguraciónTeclasToolStripMenuItem"
        resources.ApplyResources(Me.ConfiguraciónTeclasToolStripMenuItem, "ConfiguraciónTeclasToolStripMenuItem")
        '
        'PedalIzToolStripMenuItem
        '
        resources.ApplyResources(Me.PedalIzToolStripMenuItem, "PedalIzToolStripMenuItem")
        Me.PedalIzToolStripMenuItem.Name = "PedalIzToolStripMenuItem"
        '
        'PedalCentralToolStripMenuItem
        '
        resources.ApplyResources(Me.PedalCentralToolStripMenuItem, "PedalCentralToolStripMenuItem")
        Me.PedalCentralToolStripMenuItem.Name = "PedalCentralToolStripMenuItem"
        '
        'PedalDerechoToolStripMenuItem
        '
        resources.ApplyResources(Me.PedalDerechoToolStripMenuItem, "PedalDerechoToolStripMenuItem")
        Me.PedalDerechoToolStripMenuItem.Name = "PedalDerechoToolStripMenuItem"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        resources.ApplyResources(Me.ToolStripMenuItem2, "ToolStripMenuItem2")
        '
        'LanguageToolStripMenuItem
        '
        Me.LanguageToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EnglishToolStripMenuItem, Me.FrenchToolStripMenuItem, Me.SpanishToolStripMenuItem, Me.NederlandsToolStripMenuItem})
        Me.LanguageToolStripMenuItem.Name = "LanguageToolStripMenuItem"
        resources.ApplyResources(Me.LanguageToolStripMenuItem, "LanguageToolStripMenuItem")
        '
        'EnglishToolStripMenuItem
        '
        Me.EnglishToolStripMenuItem.Name = "EnglishToolStripMenuItem"
        resources.ApplyResources(Me.EnglishToolStripMenuItem, "EnglishToolStripMenuItem")
        '
        'FrenchToolStripMenuItem
        '
        Me.FrenchToolStripMenuItem.Name = "FrenchToolStripMenuItem"
        resources.ApplyResources(Me.FrenchToolStripMenuItem, "FrenchToolStripMenuItem")
        '
        'SpanishToolStripMenuItem
        '
        Me.SpanishToolStripMenuItem.Name = "SpanishToolStripMenuItem"
        resources.ApplyResources(Me.SpanishToolStripMenuItem, "SpanishToolStripMenuItem")
        '
        'NederlandsToolStripMenuItem
        '
        Me.NederlandsToolStripMenuItem.Name = "NederlandsToolStripMenuItem"
        resources.ApplyResources(Me.NederlandsToolStripMenuItem, "NederlandsToolStripMenuItem")
        '
        'ConfigProxyToolStripMenuItem
        '
        Me.ConfigProxyToolStripMenuItem.Name = "ConfigProxyToolStripMenuItem"
        resources.ApplyResources(Me.ConfigProxyToolStripMenuItem, "ConfigProxyToolStripMenuItem")
        '
        'MenuOptionsCustomize
        '
        resources.ApplyResources(Me.MenuOptionsCustomize, "MenuOptionsCustomize")
        Me.MenuOptionsCustomize.Name = "MenuOptionsCustomize"
        '
        'MenuAyuda
        '
        Me.MenuAyuda.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ActualizacionesToolStripMenuItem, Me.ActivateLicenseByInternetToolStripMenuItem, Me.MenuHelpSyreRa, Me.SyreRaSoftwareInfoToolStripMenuItem, Me.InstructionsToolStripMenuItem, Me.ToolStripMenuItem1, Me.AcercaDeToolStripMenuItem})
        Me.MenuAyuda.Name = "MenuAyuda"
        resources.ApplyResources(Me.MenuAyuda, "MenuAyuda")
        '
        'ActualizacionesToolStripMenuItem
        '
        resources.ApplyResources(Me.ActualizacionesToolStripMenuItem, "ActualizacionesToolStripMenuItem")
        Me.ActualizacionesToolStripMenuItem.Name = "ActualizacionesToolStripMenuItem"
        '
        'ActivateLicenseByInternetToolStripMenuItem
        '
        resources.ApplyResources(Me.ActivateLicenseByInternetToolStripMenuItem, "ActivateLicenseByInternetToolStripMenuItem")
        Me.ActivateLicenseByInternetToolStripMenuItem.Name = "ActivateLicenseByInternetToolStripMenuItem"
        '
        'MenuHelpSyreRa
        '
        Me.MenuHelpSyreRa.Image = My.Resources.Resources.favicon
        Me.MenuHelpSyreRa.Name = "MenuHelpSyreRa"
        resources.ApplyResources(Me.MenuHelpSyreRa, "MenuHelpSyreRa")
        '
        'SyreRaSoftwareInfoToolStripMenuItem
        '
        Me.SyreRaSoftwareInfoToolStripMenuItem.Image = My.Resources.Resources.favicon
        Me.SyreRaSoftwareInfoToolStripMenuItem.Name = "SyreRaSoftwareInfoToolStripMenuItem"
        resources.ApplyResources(Me.SyreRaSoftwareInfoToolStripMenuItem, "SyreRaSoftwareInfoToolStripMenuItem")
        '
        'InstructionsToolStripMenuItem
        '
        resources.ApplyResources(Me.InstructionsToolStripMenuItem, "InstructionsToolStripMenuItem")
        Me.InstructionsToolStripMenuItem.Name = "InstructionsToolStripMenuItem"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        resources.ApplyResources(Me.ToolStripMenuItem1, "ToolStripMenuItem1")
        '
        'AcercaDeToolStripMenuItem
        '
        resources.ApplyResources(Me.AcercaDeToolStripMenuItem, "AcercaDeToolStripMenuItem")
        Me.AcercaDeToolStripMenuItem.Name = "AcercaDeToolStripMenuItem"
        '
        'NotifyIcon
        '
        Me.NotifyIcon.ContextMenuStrip = Me.MenuIcono
        resources.ApplyResources(Me.NotifyIcon, "NotifyIcon")
        '
        'MenuIcono
        '
        Me.MenuIcono.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuIconoPerfil, Me.MenuIconoModos, Me.MenuIconoTranscripcion, Me.MenuIconoVista, Me.MenuIconoOptions, Me.MenuIconoOpciones, Me.MenuIconoAyuda, Me.ToolStripSeparator1, Me.MenuIconoSalir})
        Me.MenuIcono.Name = "MenuIcono"
        Me.MenuIcono.ShowImageMargin = False
        resources.ApplyResources(Me.MenuIcono, "MenuIcono")
        '
        'MenuIconoPerfil
        '
        Me.MenuIconoPerfil.Name = "MenuIconoPerfil"
        resources.ApplyResources(Me.MenuIconoPerfil, "MenuIconoPerfil")
        '
        'MenuIconoModos
        '
        Me.MenuIconoModos.Name = "MenuIconoModos"
        resources.ApplyResources(Me.MenuIconoModos, "MenuIconoModos")
        '
        'MenuIconoTranscripcion
        '
        Me.MenuIconoTranscripcion.Name = "MenuIconoTranscripcion"
        resources.ApplyResources(Me.MenuIconoTranscripcion, "MenuIconoTranscripcion")
        '
        'MenuIconoVista
        '
        Me.MenuIconoVista.Name = "MenuIconoVista"
        resources.ApplyResources(Me.MenuIconoVista, "MenuIconoVista")
        '
        'MenuIconoOptions
        '
        Me.MenuIconoOptions.Name = "MenuIconoOptions"
        resources.ApplyResources(Me.MenuIconoOptions, "MenuIconoOptions")
        '
        'MenuIconoOpciones
        '
        Me.MenuIconoOpciones.Name = "MenuIconoOpciones"
        resources.ApplyResources(Me.MenuIconoOpciones, "MenuIconoOpciones")
        '
        'MenuIconoAyuda
        '
        Me.MenuIconoAyuda.Name = "MenuIconoAyuda"
        resources.ApplyResources(Me.MenuIconoAyuda, "MenuIconoAyuda")
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'MenuIconoSalir
        '
        Me.MenuIconoSalir.Image = My.Resources.Resources.no
        Me.MenuIconoSalir.Name = "MenuIconoSalir"
        resources.ApplyResources(Me.MenuIconoSalir, "MenuIconoSalir")
        '
        'updateController1
        '
        Me.updateController1.ApplicationId = New System.Guid("00000000-0000-0000-0000-000000000000")
        Me.updateController1.BypassProxyOnLocal = True
        Me.updateController1.CurrentUpdate = Nothing
        Me.updateController1.PublicKeyToken = resources.GetString("updateController1.PublicKeyToken")
        Me.updateController1.UpdateLocation = "http://updates.example/OctopusUSBController"
        Me.updateController1.UseHostAssemblyVersion = True
        '
        'tmrCuadroDeletreo
        '
        Me.tmrCuadroDeletreo.Enabled = True
        Me.tmrCuadroDeletreo.Interval = 1000
        '
        'tmrLanzarEventos
        '
        Me.tmrLanzarEventos.Interval = 1
        '
        'ToolTip1
        '
        Me.ToolTip1.ShowAlways = True
        '
        'StatusStripUsuario
        '
        Me.StatusStripUsuario.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslCorreccion, Me.tslUsuario, Me.tslNombreUsuario, Me.tslSeparador1, Me.tslFuenteDictado, Me.tslSeparador2, Me.tslVocabulario})
        resources.ApplyResources(Me.StatusStripUsuario, "StatusStripUsuario")
        Me.StatusStripUsuario.Name = "StatusStripUsuario"
        Me.StatusStripUsuario.SizingGrip = False
        '
        'tslCorreccion
        '
        resources.ApplyResources(Me.tslCorreccion, "tslCorreccion")
        Me.tslCorreccion.ForeColor = System.Drawing.Color.Blue
        Me.tslCorreccion.Name = "tslCorreccion"
        '
        'tslUsuario
        '
        resources.ApplyResources(Me.tslUsuario, "tslUsuario")
        Me.tslUsuario.Name = "tslUsuario"
        '
        'tslNombreUsuario
        '
        resources.ApplyResources(Me.tslNombreUsuario, "tslNombreUsuario")
        Me.tslNombreUsuario.Name = "tslNombreUsuario"
        '
        'tslSeparador1
        '
        resources.ApplyResources(Me.tslSeparador1, "tslSeparador1")
        Me.tslSeparador1.Name = "tslSeparador1"
        '
        'tslFuenteDictado
        '
        resources.ApplyResources(Me.tslFuenteDictado, "tslFuenteDictado")
        Me.tslFuenteDictado.Name = "tslFuenteDictado"
        '
        'tslSeparador2
        '
        resources.ApplyResources(Me.tslSeparador2, "tslSeparador2")
        Me.tslSeparador2.Name = "tslSeparador2"
        '
        'tslVocabulario
        '
        resources.ApplyResources(Me.tslVocabulario, "tslVocabulario")
        Me.tslVocabulario.Name = "tslVocabulario"
        '
        'cmbDevices
        '
        Me.cmbDevices.BackColor = System.Drawing.SystemColors.Window
        resources.ApplyResources(Me.cmbDevices, "cmbDevices")
        Me.cmbDevices.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.cmbDevices.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDevices.FormattingEnabled = True
        Me.cmbDevices.Items.AddRange(New Object() {resources.GetString("cmbDevices.Items"), resources.GetString("cmbDevices.Items1"), resources.GetString("cmbDevices.Items2"), resources.GetString("cmbDevices.Items3"), resources.GetString("cmbDevices.Items4"), resources.GetString("cmbDevices.Items5")})
        Me.cmbDevices.Name = "cmbDevices"
        '
        'dgvAcciones
        '
        Me.dgvAcciones.AllowUserToAddRows = False
        Me.dgvAcciones.AllowUserToDeleteRows = False
        Me.dgvAcciones.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.LightCyan
        Me.dgvAcciones.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        resources.ApplyResources(Me.dgvAcciones, "dgvAcciones")
        Me.dgvAcciones.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvAcciones.BackgroundColor = System.Drawing.Color.LightCyan
        Me.dgvAcciones.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvAcciones.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Lucida Grande", 9.0!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvAcciones.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvAcciones.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvAcciones.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.KeyPedalButton, Me.Action})
        Me.dgvAcciones.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.dgvAcciones.MaximumSize = New System.Drawing.Size(0, 323)
        Me.dgvAcciones.MinimumSize = New System.Drawing.Size(460, 323)
        Me.dgvAcciones.MultiSelect = False
        Me.dgvAcciones.Name = "dgvAcciones"
        Me.dgvAcciones.ReadOnly = True
        Me.dgvAcciones.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.dgvAcciones.RowHeadersVisible = False
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.Azure
        Me.dgvAcciones.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvAcciones.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Lucida Grande", 9.0!)
        Me.dgvAcciones.RowTemplate.Height = 24
        Me.dgvAcciones.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'KeyPedalButton
        '
        Me.KeyPedalButton.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.KeyPedalButton.DefaultCellStyle = DataGridViewCellStyle3
        resources.ApplyResources(Me.KeyPedalButton, "KeyPedalButton")
        Me.KeyPedalButton.Name = "KeyPedalButton"
        Me.KeyPedalButton.ReadOnly = True
        Me.KeyPedalButton.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.KeyPedalButton.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Action
        '
        resources.ApplyResources(Me.Action, "Action")
        Me.Action.Name = "Action"
        Me.Action.ReadOnly = True
        Me.Action.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'picPedalImage
        '
        resources.ApplyResources(Me.picPedalImage, "picPedalImage")
        Me.picPedalImage.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.picPedalImage.Image = My.Resources.Resources.jalvario3in1
        Me.picPedalImage.Name = "picPedalImage"
        Me.picPedalImage.TabStop = False
        '
        'lblInfo
        '
        resources.ApplyResources(Me.lblInfo, "lblInfo")
        Me.lblInfo.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.lblInfo.Name = "lblInfo"
        '
        'btnAdd
        '
        resources.ApplyResources(Me.btnAdd, "btnAdd")
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'btnEdit
        '
        resources.ApplyResources(Me.btnEdit, "btnEdit")
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        resources.ApplyResources(Me.btnDelete, "btnDelete")
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'lblIntrucciones
        '
        resources.ApplyResources(Me.lblIntrucciones, "lblIntrucciones")
        Me.lblIntrucciones.BackColor = System.Drawing.Color.Transparent
        Me.lblIntrucciones.Name = "lblIntrucciones"
        '
        'tlpBotones
        '
        resources.ApplyResources(Me.tlpBotones, "tlpBotones")
        Me.tlpBotones.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.tlpBotones.Controls.Add(Me.btnAdd, 0, 0)
        Me.tlpBotones.Controls.Add(Me.btnEdit, 0, 1)
        Me.tlpBotones.Controls.Add(Me.btnDelete, 0, 2)
        Me.tlpBotones.Name = "tlpBotones"
        '
        'tlpCombo
        '
        resources.ApplyResources(Me.tlpCombo, "tlpCombo")
        Me.tlpCombo.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.tlpCombo.Controls.Add(Me.cmbDevices, 1, 0)
        Me.tlpCombo.Controls.Add(Me.lblSelectDevice, 0, 0)
        Me.tlpCombo.Name = "tlpCombo"
        '
        'lblSelectDevice
        '
        resources.ApplyResources(Me.lblSelectDevice, "lblSelectDevice")
        Me.lblSelectDevice.BackColor = System.Drawing.Color.Transparent
        Me.lblSelectDevice.Name = "lblSelectDevice"
        '
        'TmrCerrarDragon
        '
        Me.TmrCerrarDragon.Interval = 2000
        '
        'TmrDragonEjecutado
        '
        Me.TmrDragonEjecutado.Interval = 15000
        '
        'MyPrintPreviewDialog
        '
        resources.ApplyResources(Me.MyPrintPreviewDialog, "MyPrintPreviewDialog")
        Me.MyPrintPreviewDialog.Name = "MyPrintPreviewDialog"
        '
        'MyPrintDialog
        '
        Me.MyPrintDialog.UseEXDialog = True
        '
        'btnPrint
        '
        resources.ApplyResources(Me.btnPrint, "btnPrint")
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'btnPrintCurrent
        '
        resources.ApplyResources(Me.btnPrintCurrent, "btnPrintCurrent")
        Me.btnPrintCurrent.Name = "btnPrintCurrent"
        Me.btnPrintCurrent.UseVisualStyleBackColor = True
        '
        'PrintForm1
        '
        Me.PrintForm1.DocumentName = "settings"
        Me.PrintForm1.Form = Me
        Me.PrintForm1.PrintAction = System.Drawing.Printing.PrintAction.PrintToPreview
        Me.PrintForm1.PrinterSettings = CType(resources.GetObject("PrintForm1.PrinterSettings"), System.Drawing.Printing.PrinterSettings)
        Me.PrintForm1.PrintFileName = Nothing
        '
        'Octopus
        '
        Me.AllowDrop = True
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tlpBotones)
        Me.Controls.Add(Me.dgvAcciones)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.btnPrintCurrent)
        Me.Controls.Add(Me.StatusStripUsuario)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.picPedalImage)
        Me.Controls.Add(Me.tlpCombo)
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.tstSeparador)
        Me.Controls.Add(Me.lblIntrucciones)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.Name = "Octopus"
        Me.tstSeparador.ResumeLayout(False)
        Me.tstSeparador.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.MenuIcono.ResumeLayout(False)
        Me.StatusStripUsuario.ResumeLayout(False)
        Me.StatusStripUsuario.PerformLayout()
        CType(Me.dgvAcciones, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picPedalImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tlpBotones.ResumeLayout(False)
        Me.tlpCombo.ResumeLayout(False)
        Me.tlpCombo.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
