<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmElegirTeclas
  Inherits System.Windows.Forms.Form

  'Form reemplaza a Dispose para limpiar la lista de componentes.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    Try
      If disposing AndAlso components IsNot Nothing Then
        components.Dispose()
      End If
    Finally
      MyBase.Dispose(disposing)
    End Try
  End Sub

  'Requerido por el Diseñador de Windows Forms
  Private components As System.ComponentModel.IContainer

  'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
  'Se puede modificar usando el Diseñador de Windows Forms.  
  'No lo modifique con el editor de código.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmElegirTeclas))
    Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
    Me.picDerecho = New System.Windows.Forms.PictureBox()
    Me.rbtDerecho = New System.Windows.Forms.RadioButton()
    Me.lblDerecho = New System.Windows.Forms.Label()
    Me.lblTeclaAsociadaDerecha = New System.Windows.Forms.LinkLabel()
    Me.picCentral = New System.Windows.Forms.PictureBox()
    Me.rbtCentral = New System.Windows.Forms.RadioButton()
    Me.lblCentral = New System.Windows.Forms.Label()
    Me.lblTeclaAsociadaCentral = New System.Windows.Forms.LinkLabel()
    Me.picIzquierdo = New System.Windows.Forms.PictureBox()
    Me.lblIzquierdo = New System.Windows.Forms.Label()
    Me.lblTeclaAsociadaIzquierda = New System.Windows.Forms.LinkLabel()
    Me.rbtIzquierdo = New System.Windows.Forms.RadioButton()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.Label3 = New System.Windows.Forms.Label()
    Me.TabGroup = New System.Windows.Forms.TabControl()
    Me.TabTranscription = New System.Windows.Forms.TabPage()
    Me.cmbNumeroPalabras = New System.Windows.Forms.ComboBox()
    Me.lblNumeroPalabras = New System.Windows.Forms.Label()
    Me.lblElegirTranscripcion = New System.Windows.Forms.Label()
    Me.cmbTranscription = New System.Windows.Forms.ComboBox()
    Me.lblDescripcionTranscripcion = New System.Windows.Forms.Label()
    Me.TabManual = New System.Windows.Forms.TabPage()
    Me.lblElegirManual = New System.Windows.Forms.Label()
    Me.cmbManual = New System.Windows.Forms.ComboBox()
    Me.TabText = New System.Windows.Forms.TabPage()
    Me.chkSimKey = New System.Windows.Forms.CheckBox()
    Me.lblEscribirTexto = New System.Windows.Forms.Label()
    Me.txtEntradaTexto = New System.Windows.Forms.RichTextBox()
    Me.TabDragonCommands = New System.Windows.Forms.TabPage()
    Me.txtDescripcionComando = New System.Windows.Forms.TextBox()
    Me.lblInfoComandos = New System.Windows.Forms.Label()
    Me.lblComandoIdioma = New System.Windows.Forms.Label()
    Me.txtComandoPersonalizado = New System.Windows.Forms.TextBox()
    Me.lblDescripcionComando = New System.Windows.Forms.Label()
    Me.cmbElegirComando = New System.Windows.Forms.ComboBox()
    Me.lblElegirComando = New System.Windows.Forms.Label()
    Me.TabDragonHotKeys = New System.Windows.Forms.TabPage()
    Me.lblInfoHotkeys = New System.Windows.Forms.Label()
    Me.lblElegirDragonHotkey = New System.Windows.Forms.Label()
    Me.cmdFuncionesDragonHotKeys = New System.Windows.Forms.ComboBox()
    Me.TabKeys = New System.Windows.Forms.TabPage()
    Me.chkPulsacionLarga = New System.Windows.Forms.CheckBox()
    Me.lblMensaje = New System.Windows.Forms.Label()
    Me.btnChange = New System.Windows.Forms.Button()
    Me.txtTeclas = New System.Windows.Forms.Label()
    Me.lblNotaPulsacionLarga = New System.Windows.Forms.Label()
    Me.TabApplication = New System.Windows.Forms.TabPage()
    Me.lblNotaArgumentos = New System.Windows.Forms.Label()
    Me.gbApplication = New System.Windows.Forms.GroupBox()
    Me.rbCarpeta = New System.Windows.Forms.RadioButton()
    Me.rbEjecutable = New System.Windows.Forms.RadioButton()
    Me.rbOther = New System.Windows.Forms.RadioButton()
    Me.btnBuscarApli = New System.Windows.Forms.Button()
    Me.txtRutaEjecutable = New System.Windows.Forms.TextBox()
    Me.gbAdvanced = New System.Windows.Forms.GroupBox()
    Me.txtArguments = New System.Windows.Forms.TextBox()
    Me.cmbExecMode = New System.Windows.Forms.ComboBox()
    Me.lblArgumentos = New System.Windows.Forms.Label()
    Me.lblExecute = New System.Windows.Forms.Label()
    Me.TabWindows = New System.Windows.Forms.TabPage()
    Me.lblElegirAccionWindows = New System.Windows.Forms.Label()
    Me.cmbElegirAccionWindows = New System.Windows.Forms.ComboBox()
    Me.TabScript = New System.Windows.Forms.TabPage()
    Me.dgvScriptAcciones = New System.Windows.Forms.DataGridView()
    Me.Mode = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.Action = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.lblNotaScript = New System.Windows.Forms.Label()
    Me.lblElegirScript = New System.Windows.Forms.Label()
    Me.btnWait = New System.Windows.Forms.Button()
    Me.btnDeleteAll = New System.Windows.Forms.Button()
    Me.btnAbajo = New System.Windows.Forms.Button()
    Me.btnArriba = New System.Windows.Forms.Button()
    Me.btnDelete = New System.Windows.Forms.Button()
    Me.btnAdd = New System.Windows.Forms.Button()
    Me.TabAdvanced = New System.Windows.Forms.TabPage()
    Me.tbRelease = New System.Windows.Forms.TextBox()
    Me.tbPress = New System.Windows.Forms.TextBox()
    Me.Label7 = New System.Windows.Forms.Label()
    Me.tbLong = New System.Windows.Forms.Label()
    Me.Button3 = New System.Windows.Forms.Button()
    Me.tbDouble = New System.Windows.Forms.Label()
    Me.Button2 = New System.Windows.Forms.Button()
    Me.btnRelease = New System.Windows.Forms.Button()
    Me.btnPress = New System.Windows.Forms.Button()
    Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
    Me.btnCancelar = New System.Windows.Forms.Button()
    Me.btnAceptar = New System.Windows.Forms.Button()
    Me.ComboBox1 = New System.Windows.Forms.ComboBox()
    Me.Label4 = New System.Windows.Forms.Label()
    Me.Label5 = New System.Windows.Forms.Label()
    Me.ComboBox2 = New System.Windows.Forms.ComboBox()
    Me.Label6 = New System.Windows.Forms.Label()
    Me.TableLayoutPanel1.SuspendLayout()
    CType(Me.picDerecho, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.picCentral, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.picIzquierdo, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.TabGroup.SuspendLayout()
    Me.TabTranscription.SuspendLayout()
    Me.TabManual.SuspendLayout()
    Me.TabText.SuspendLayout()
    Me.TabDragonCommands.SuspendLayout()
    Me.TabDragonHotKeys.SuspendLayout()
    Me.TabKeys.SuspendLayout()
    Me.TabApplication.SuspendLayout()
    Me.gbApplication.SuspendLayout()
    Me.gbAdvanced.SuspendLayout()
    Me.TabWindows.SuspendLayout()
    Me.TabScript.SuspendLayout()
    CType(Me.dgvScriptAcciones, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.TabAdvanced.SuspendLayout()
    Me.TableLayoutPanel2.SuspendLayout()
    Me.SuspendLayout()
    '
    'TableLayoutPanel1
    '
    resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
    Me.TableLayoutPanel1.Controls.Add(Me.picDerecho, 6, 0)
    Me.TableLayoutPanel1.Controls.Add(Me.rbtDerecho, 5, 0)
    Me.TableLayoutPanel1.Controls.Add(Me.lblDerecho, 6, 1)
    Me.TableLayoutPanel1.Controls.Add(Me.lblTeclaAsociadaDerecha, 6, 2)
    Me.TableLayoutPanel1.Controls.Add(Me.picCentral, 4, 0)
    Me.TableLayoutPanel1.Controls.Add(Me.rbtCentral, 3, 0)
    Me.TableLayoutPanel1.Controls.Add(Me.lblCentral, 4, 1)
    Me.TableLayoutPanel1.Controls.Add(Me.lblTeclaAsociadaCentral, 4, 2)
    Me.TableLayoutPanel1.Controls.Add(Me.picIzquierdo, 2, 0)
    Me.TableLayoutPanel1.Controls.Add(Me.lblIzquierdo, 2, 1)
    Me.TableLayoutPanel1.Controls.Add(Me.lblTeclaAsociadaIzquierda, 2, 2)
    Me.TableLayoutPanel1.Controls.Add(Me.rbtIzquierdo, 1, 0)
    Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
    Me.TableLayoutPanel1.Controls.Add(Me.Label3, 0, 2)
    Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
    '
    'picDerecho
    '
    Me.picDerecho.Image = My.Resources.Resources.PDerecho
    resources.ApplyResources(Me.picDerecho, "picDerecho")
    Me.picDerecho.Name = "picDerecho"
    Me.picDerecho.TabStop = False
    '
    'rbtDerecho
    '
    resources.ApplyResources(Me.rbtDerecho, "rbtDerecho")
    Me.rbtDerecho.Name = "rbtDerecho"
    Me.rbtDerecho.UseVisualStyleBackColor = True
    '
    'lblDerecho
    '
    resources.ApplyResources(Me.lblDerecho, "lblDerecho")
    Me.lblDerecho.Name = "lblDerecho"
    '
    'lblTeclaAsociadaDerecha
    '
    resources.ApplyResources(Me.lblTeclaAsociadaDerecha, "lblTeclaAsociadaDerecha")
    Me.lblTeclaAsociadaDerecha.Name = "lblTeclaAsociadaDerecha"
    Me.lblTeclaAsociadaDerecha.TabStop = True
    '
    'picCentral
    '
    Me.picCentral.Image = My.Resources.Resources.PCentral
    resources.ApplyResources(Me.picCentral, "picCentral")
    Me.picCentral.Name = "picCentral"
    Me.picCentral.TabStop = False
    '
    'rbtCentral
    '
    resources.ApplyResources(Me.rbtCentral, "rbtCentral")
    Me.rbtCentral.Name = "rbtCentral"
    Me.rbtCentral.UseVisualStyleBackColor = True
    '
    'lblCentral
    '
    resources.ApplyResources(Me.lblCentral, "lblCentral")
    Me.lblCentral.Name = "lblCentral"
    '
    'lblTeclaAsociadaCentral
    '
    resources.ApplyResources(Me.lblTeclaAsociadaCentral, "lblTeclaAsociadaCentral")
    Me.lblTeclaAsociadaCentral.Name = "lblTeclaAsociadaCentral"
    Me.lblTeclaAsociadaCentral.TabStop = True
    '
    'picIzquierdo
    '
    Me.picIzquierdo.Image = My.Resources.Resources.PIzquierdo
    resources.ApplyResources(Me.picIzquierdo, "picIzquierdo")
    Me.picIzquierdo.Name = "picIzquierdo"
    Me.picIzquierdo.TabStop = False
    '
    'lblIzquierdo
    '
    resources.ApplyResources(Me.lblIzquierdo, "lblIzquierdo")
    Me.lblIzquierdo.Name = "lblIzquierdo"
    '
    'lblTeclaAsociadaIzquierda
    '
    resources.ApplyResources(Me.lblTeclaAsociadaIzquierda, "lblTeclaAsociadaIzquierda")
    Me.lblTeclaAsociadaIzquierda.Name = "lblTeclaAsociadaIzquierda"
    Me.lblTeclaAsociadaIzquierda.TabStop = True
    '
    'rbtIzquierdo
    '
    resources.ApplyResources(Me.rbtIzquierdo, "rbtIzquierdo")
    Me.rbtIzquierdo.Name = "rbtIzquierdo"
    Me.rbtIzquierdo.UseVisualStyleBackColor = True
    '
    'Label1
    '
    resources.ApplyResources(Me.Label1, "Label1")
    Me.Label1.Name = "Label1"
    '
    'Label3
    '
    resources.ApplyResources(Me.Label3, "Label3")
    Me.Label3.Name = "Label3"
    '
    'TabGroup
    '
    Me.TabGroup.Controls.Add(Me.TabTranscription)
    Me.TabGroup.Controls.Add(Me.TabManual)
    Me.TabGroup.Controls.Add(Me.TabText)
    Me.TabGroup.Controls.Add(Me.TabDragonCommands)
    Me.TabGroup.Controls.Add(Me.TabDragonHotKeys)
    Me.TabGroup.Controls.Add(Me.TabKeys)
    Me.TabGroup.Controls.Add(Me.TabApplication)
    Me.TabGroup.Controls.Add(Me.TabWindows)
    Me.TabGroup.Controls.Add(Me.TabScript)
    Me.TabGroup.Controls.Add(Me.TabAdvanced)
    resources.ApplyResources(Me.TabGroup, "TabGroup")
    Me.TabGroup.Name = "TabGroup"
    Me.TabGroup.SelectedIndex = 0
    '
    'TabTranscription
    '
    Me.TabTranscription.Controls.Add(Me.cmbNumeroPalabras)
    Me.TabTranscription.Controls.Add(Me.lblNumeroPalabras)
    Me.TabTranscription.Controls.Add(Me.lblElegirTranscripcion)
    Me.TabTranscription.Controls.Add(Me.cmbTranscription)
    Me.TabTranscription.Controls.Add(Me.lblDescripcionTranscripcion)
    resources.ApplyResources(Me.TabTranscription, "TabTranscription")
    Me.TabTranscription.Name = "TabTranscription"
    Me.TabTranscription.UseVisualStyleBackColor = True
    '
    'cmbNumeroPalabras
    '
    resources.ApplyResources(Me.cmbNumeroPalabras, "cmbNumeroPalabras")
    Me.cmbNumeroPalabras.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cmbNumeroPalabras.FormattingEnabled = True
    Me.cmbNumeroPalabras.Items.AddRange(New Object() {resources.GetString("cmbNumeroPalabras.Items"), resources.GetString("cmbNumeroPalabras.Items1"), resources.GetString("cmbNumeroPalabras.Items2"), resources.GetString("cmbNumeroPalabras.Items3"), resources.GetString("cmbNumeroPalabras.Items4"), resources.GetString("cmbNumeroPalabras.Items5"), resources.GetString("cmbNumeroPalabras.Items6"), resources.GetString("cmbNumeroPalabras.Items7")})
    Me.cmbNumeroPalabras.Name = "cmbNumeroPalabras"
    '
    'lblNumeroPalabras
    '
    resources.ApplyResources(Me.lblNumeroPalabras, "lblNumeroPalabras")
    Me.lblNumeroPalabras.Name = "lblNumeroPalabras"
    '
    'lblElegirTranscripcion
    '
    resources.ApplyResources(Me.lblElegirTranscripcion, "lblElegirTranscripcion")
    Me.lblElegirTranscripcion.Name = "lblElegirTranscripcion"
    '
    'cmbTranscription
    '
    resources.ApplyResources(Me.cmbTranscription, "cmbTranscription")
    Me.cmbTranscription.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cmbTranscription.FormattingEnabled = True
    Me.cmbTranscription.Name = "cmbTranscription"
    '
    'lblDescripcionTranscripcion
    '
    resources.ApplyResources(Me.lblDescripcionTranscripcion, "lblDescripcionTranscripcion")
    Me.lblDescripcionTranscripcion.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.lblDescripcionTranscripcion.Name = "lblDescripcionTranscripcion"
    '
    'TabManual
    '
    Me.TabManual.Controls.Add(Me.lblElegirManual)
    Me.TabManual.Controls.Add(Me.cmbManual)
    resources.ApplyResources(Me.TabManual, "TabManual")
    Me.TabManual.Name = "TabManual"
    Me.TabManual.UseVisualStyleBackColor = True
    '
    'lblElegirManual
    '
    resources.ApplyResources(Me.lblElegirManual, "lblElegirManual")
    Me.lblElegirManual.Name = "lblElegirManual"
    '
    'cmbManual
    '
    resources.ApplyResources(Me.cmbManual, "cmbManual")
    Me.cmbManual.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cmbManual.FormattingEnabled = True
    Me.cmbManual.Name = "cmbManual"
    '
    'TabText
    '
    Me.TabText.Controls.Add(Me.chkSimKey)
    Me.TabText.Controls.Add(Me.lblEscribirTexto)
    Me.TabText.Controls.Add(Me.txtEntradaTexto)
    resources.ApplyResources(Me.TabText, "TabText")
    Me.TabText.Name = "TabText"
    Me.TabText.UseVisualStyleBackColor = True
    '
    'chkSimKey
    '
    resources.ApplyResources(Me.chkSimKey, "chkSimKey")
    Me.chkSimKey.Name = "chkSimKey"
    Me.chkSimKey.UseVisualStyleBackColor = True
    '
    'lblEscribirTexto
    '
    resources.ApplyResources(Me.lblEscribirTexto, "lblEscribirTexto")
    Me.lblEscribirTexto.Name = "lblEscribirTexto"
    '
    'txtEntradaTexto
    '
    resources.ApplyResources(Me.txtEntradaTexto, "txtEntradaTexto")
    Me.txtEntradaTexto.Name = "txtEntradaTexto"
    '
    'TabDragonCommands
    '
    Me.TabDragonCommands.BackColor = System.Drawing.Color.Transparent
    Me.TabDragonCommands.Controls.Add(Me.txtDescripcionComando)
    Me.TabDragonCommands.Controls.Add(Me.lblInfoComandos)
    Me.TabDragonCommands.Controls.Add(Me.lblComandoIdioma)
    Me.TabDragonCommands.Controls.Add(Me.txtComandoPersonalizado)
    Me.TabDragonCommands.Controls.Add(Me.lblDescripcionComando)
    Me.TabDragonCommands.Controls.Add(Me.cmbElegirComando)
    Me.TabDragonCommands.Controls.Add(Me.lblElegirComando)
    resources.ApplyResources(Me.TabDragonCommands, "TabDragonCommands")
    Me.TabDragonCommands.Name = "TabDragonCommands"
    Me.TabDragonCommands.UseVisualStyleBackColor = True
    '
    'txtDescripcionComando
    '
    resources.ApplyResources(Me.txtDescripcionComando, "txtDescripcionComando")
    Me.txtDescripcionComando.Name = "txtDescripcionComando"
    '
    'lblInfoComandos
    '
    resources.ApplyResources(Me.lblInfoComandos, "lblInfoComandos")
    Me.lblInfoComandos.Name = "lblInfoComandos"
    '
    'lblComandoIdioma
    '
    resources.ApplyResources(Me.lblComandoIdioma, "lblComandoIdioma")
    Me.lblComandoIdioma.Name = "lblComandoIdioma"
    '
    'txtComandoPersonalizado
    '
    resources.ApplyResources(Me.txtComandoPersonalizado, "txtComandoPersonalizado")
    Me.txtComandoPersonalizado.Name = "txtComandoPersonalizado"
    '
    'lblDescripcionComando
    '
    resources.ApplyResources(Me.lblDescripcionComando, "lblDescripcionComando")
    Me.lblDescripcionComando.Name = "lblDescripcionComando"
    '
    'cmbElegirComando
    '
    resources.ApplyResources(Me.cmbElegirComando, "cmbElegirComando")
    Me.cmbElegirComando.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cmbElegirComando.FormattingEnabled = True
    Me.cmbElegirComando.Name = "cmbElegirComando"
    '
    'lblElegirComando
    '
    resources.ApplyResources(Me.lblElegirComando, "lblElegirComando")
    Me.lblElegirComando.Name = "lblElegirComando"
    '
    'TabDragonHotKeys
    '
    Me.TabDragonHotKeys.Controls.Add(Me.lblInfoHotkeys)
    Me.TabDragonHotKeys.Controls.Add(Me.lblElegirDragonHotkey)
    Me.TabDragonHotKeys.Controls.Add(Me.cmdFuncionesDragonHotKeys)
    resources.ApplyResources(Me.TabDragonHotKeys, "TabDragonHotKeys")
    Me.TabDragonHotKeys.Name = "TabDragonHotKeys"
    Me.TabDragonHotKeys.UseVisualStyleBackColor = True
    '
    'lblInfoHotkeys
    '
    resources.ApplyResources(Me.lblInfoHotkeys, "lblInfoHotkeys")
    Me.lblInfoHotkeys.Name = "lblInfoHotkeys"
    '
    'lblElegirDragonHotkey
    '
    resources.ApplyResources(Me.lblElegirDragonHotkey, "lblElegirDragonHotkey")
    Me.lblElegirDragonHotkey.Name = "lblElegirDragonHotkey"
    '
    'cmdFuncionesDragonHotKeys
    '
    resources.ApplyResources(Me.cmdFuncionesDragonHotKeys, "cmdFuncionesDragonHotKeys")
    Me.cmdFuncionesDragonHotKeys.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cmdFuncionesDragonHotKeys.FormattingEnabled = True
    Me.cmdFuncionesDragonHotKeys.Name = "cmdFuncionesDragonHotKeys"
    '
    'TabKeys
    '
    Me.TabKeys.BackColor = System.Drawing.Color.Transparent
    Me.TabKeys.Controls.Add(Me.chkPulsacionLarga)
    Me.TabKeys.Controls.Add(Me.lblMensaje)
    Me.TabKeys.Controls.Add(Me.btnChange)
    Me.TabKeys.Controls.Add(Me.txtTeclas)
    Me.TabKeys.Controls.Add(Me.lblNotaPulsacionLarga)
    resources.ApplyResources(Me.TabKeys, "TabKeys")
    Me.TabKeys.Name = "TabKeys"
    Me.TabKeys.UseVisualStyleBackColor = True
    '
    'chkPulsacionLarga
    '
    resources.ApplyResources(Me.chkPulsacionLarga, "chkPulsacionLarga")
    Me.chkPulsacionLarga.Name = "chkPulsacionLarga"
    Me.chkPulsacionLarga.UseVisualStyleBackColor = True
    '
    'lblMensaje
    '
    resources.ApplyResources(Me.lblMensaje, "lblMensaje")
    Me.lblMensaje.Name = "lblMensaje"
    '
    'btnChange
    '
    resources.ApplyResources(Me.btnChange, "btnChange")
    Me.btnChange.Name = "btnChange"
    Me.btnChange.UseVisualStyleBackColor = True
    '
    'txtTeclas
    '
    resources.ApplyResources(Me.txtTeclas, "txtTeclas")
    Me.txtTeclas.BackColor = System.Drawing.Color.WhiteSmoke
    Me.txtTeclas.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.txtTeclas.MinimumSize = New System.Drawing.Size(193, 20)
    Me.txtTeclas.Name = "txtTeclas"
    '
    'lblNotaPulsacionLarga
    '
    resources.ApplyResources(Me.lblNotaPulsacionLarga, "lblNotaPulsacionLarga")
    Me.lblNotaPulsacionLarga.Name = "lblNotaPulsacionLarga"
    '
    'TabApplication
    '
    Me.TabApplication.Controls.Add(Me.lblNotaArgumentos)
    Me.TabApplication.Controls.Add(Me.gbApplication)
    Me.TabApplication.Controls.Add(Me.gbAdvanced)
    resources.ApplyResources(Me.TabApplication, "TabApplication")
    Me.TabApplication.Name = "TabApplication"
    Me.TabApplication.UseVisualStyleBackColor = True
    '
    'lblNotaArgumentos
    '
    resources.ApplyResources(Me.lblNotaArgumentos, "lblNotaArgumentos")
    Me.lblNotaArgumentos.Name = "lblNotaArgumentos"
    '
    'gbApplication
    '
    resources.ApplyResources(Me.gbApplication, "gbApplication")
    Me.gbApplication.Controls.Add(Me.rbCarpeta)
    Me.gbApplication.Controls.Add(Me.rbEjecutable)
    Me.gbApplication.Controls.Add(Me.rbOther)
    Me.gbApplication.Controls.Add(Me.btnBuscarApli)
    Me.gbApplication.Controls.Add(Me.txtRutaEjecutable)
    Me.gbApplication.ForeColor = System.Drawing.Color.Blue
    Me.gbApplication.Name = "gbApplication"
    Me.gbApplication.TabStop = False
    '
    'rbCarpeta
    '
    resources.ApplyResources(Me.rbCarpeta, "rbCarpeta")
    Me.rbCarpeta.ForeColor = System.Drawing.Color.Black
    Me.rbCarpeta.Name = "rbCarpeta"
    Me.rbCarpeta.TabStop = True
    Me.rbCarpeta.UseVisualStyleBackColor = True
    '
    'rbEjecutable
    '
    resources.ApplyResources(Me.rbEjecutable, "rbEjecutable")
    Me.rbEjecutable.Checked = True
    Me.rbEjecutable.ForeColor = System.Drawing.SystemColors.ControlText
    Me.rbEjecutable.Name = "rbEjecutable"
    Me.rbEjecutable.TabStop = True
    Me.rbEjecutable.UseVisualStyleBackColor = True
    '
    'rbOther
    '
    resources.ApplyResources(Me.rbOther, "rbOther")
    Me.rbOther.ForeColor = System.Drawing.SystemColors.ControlText
    Me.rbOther.Name = "rbOther"
    Me.rbOther.UseVisualStyleBackColor = True
    '
    'btnBuscarApli
    '
    resources.ApplyResources(Me.btnBuscarApli, "btnBuscarApli")
    Me.btnBuscarApli.ForeColor = System.Drawing.SystemColors.ControlText
    Me.btnBuscarApli.Name = "btnBuscarApli"
    Me.btnBuscarApli.UseVisualStyleBackColor = True
    '
    'txtRutaEjecutable
    '
    resources.ApplyResources(Me.txtRutaEjecutable, "txtRutaEjecutable")
    Me.txtRutaEjecutable.Name = "txtRutaEjecutable"
    '
    'gbAdvanced
    '
    resources.ApplyResources(Me.gbAdvanced, "gbAdvanced")
    Me.gbAdvanced.Controls.Add(Me.txtArguments)
    Me.gbAdvanced.Controls.Add(Me.cmbExecMode)
    Me.gbAdvanced.Controls.Add(Me.lblArgumentos)
    Me.gbAdvanced.Controls.Add(Me.lblExecute)
    Me.gbAdvanced.ForeColor = System.Drawing.Color.Blue
    Me.gbAdvanced.Name = "gbAdvanced"
    Me.gbAdvanced.TabStop = False
    '
    'txtArguments
    '
    resources.ApplyResources(Me.txtArguments, "txtArguments")
    Me.txtArguments.Name = "txtArguments"
    '
    'cmbExecMode
    '
    Me.cmbExecMode.DisplayMember = "3"
    Me.cmbExecMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cmbExecMode.FormattingEnabled = True
    Me.cmbExecMode.Items.AddRange(New Object() {resources.GetString("cmbExecMode.Items"), resources.GetString("cmbExecMode.Items1"), resources.GetString("cmbExecMode.Items2"), resources.GetString("cmbExecMode.Items3")})
    resources.ApplyResources(Me.cmbExecMode, "cmbExecMode")
    Me.cmbExecMode.Name = "cmbExecMode"
    '
    'lblArgumentos
    '
    resources.ApplyResources(Me.lblArgumentos, "lblArgumentos")
    Me.lblArgumentos.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblArgumentos.Name = "lblArgumentos"
    '
    'lblExecute
    '
    resources.ApplyResources(Me.lblExecute, "lblExecute")
    Me.lblExecute.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblExecute.Name = "lblExecute"
    '
    'TabWindows
    '
    Me.TabWindows.Controls.Add(Me.lblElegirAccionWindows)
    Me.TabWindows.Controls.Add(Me.cmbElegirAccionWindows)
    resources.ApplyResources(Me.TabWindows, "TabWindows")
    Me.TabWindows.Name = "TabWindows"
    Me.TabWindows.UseVisualStyleBackColor = True
    '
    'lblElegirAccionWindows
    '
    resources.ApplyResources(Me.lblElegirAccionWindows, "lblElegirAccionWindows")
    Me.lblElegirAccionWindows.Name = "lblElegirAccionWindows"
    '
    'cmbElegirAccionWindows
    '
    resources.ApplyResources(Me.cmbElegirAccionWindows, "cmbElegirAccionWindows")
    Me.cmbElegirAccionWindows.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cmbElegirAccionWindows.FormattingEnabled = True
    Me.cmbElegirAccionWindows.Name = "cmbElegirAccionWindows"
    '
    'TabScript
    '
    Me.TabScript.Controls.Add(Me.dgvScriptAcciones)
    Me.TabScript.Controls.Add(Me.lblNotaScript)
    Me.TabScript.Controls.Add(Me.lblElegirScript)
    Me.TabScript.Controls.Add(Me.btnWait)
    Me.TabScript.Controls.Add(Me.btnDeleteAll)
    Me.TabScript.Controls.Add(Me.btnAbajo)
    Me.TabScript.Controls.Add(Me.btnArriba)
    Me.TabScript.Controls.Add(Me.btnDelete)
    Me.TabScript.Controls.Add(Me.btnAdd)
    resources.ApplyResources(Me.TabScript, "TabScript")
    Me.TabScript.Name = "TabScript"
    Me.TabScript.UseVisualStyleBackColor = True
    '
    'dgvScriptAcciones
    '
    Me.dgvScriptAcciones.AllowUserToAddRows = False
    Me.dgvScriptAcciones.AllowUserToDeleteRows = False
    Me.dgvScriptAcciones.AllowUserToResizeRows = False
    resources.ApplyResources(Me.dgvScriptAcciones, "dgvScriptAcciones")
    Me.dgvScriptAcciones.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
    Me.dgvScriptAcciones.BackgroundColor = System.Drawing.Color.White
    Me.dgvScriptAcciones.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    Me.dgvScriptAcciones.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Mode, Me.Action})
    Me.dgvScriptAcciones.MultiSelect = False
    Me.dgvScriptAcciones.Name = "dgvScriptAcciones"
    Me.dgvScriptAcciones.ReadOnly = True
    Me.dgvScriptAcciones.RowHeadersVisible = False
    Me.dgvScriptAcciones.RowTemplate.Height = 24
    Me.dgvScriptAcciones.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
    '
    'Mode
    '
    Me.Mode.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
    resources.ApplyResources(Me.Mode, "Mode")
    Me.Mode.Name = "Mode"
    Me.Mode.ReadOnly = True
    '
    'Action
    '
    DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Action.DefaultCellStyle = DataGridViewCellStyle1
    resources.ApplyResources(Me.Action, "Action")
    Me.Action.Name = "Action"
    Me.Action.ReadOnly = True
    '
    'lblNotaScript
    '
    resources.ApplyResources(Me.lblNotaScript, "lblNotaScript")
    Me.lblNotaScript.Name = "lblNotaScript"
    '
    'lblElegirScript
    '
    resources.ApplyResources(Me.lblElegirScript, "lblElegirScript")
    Me.lblElegirScript.Name = "lblElegirScript"
    '
    'btnWait
    '
    resources.ApplyResources(Me.btnWait, "btnWait")
    Me.btnWait.Name = "btnWait"
    Me.btnWait.UseVisualStyleBackColor = True
    '
    'btnDeleteAll
    '
    resources.ApplyResources(Me.btnDeleteAll, "btnDeleteAll")
    Me.btnDeleteAll.Name = "btnDeleteAll"
    Me.btnDeleteAll.UseVisualStyleBackColor = True
    '
    'btnAbajo
    '
    resources.ApplyResources(Me.btnAbajo, "btnAbajo")
    Me.btnAbajo.Image = My.Resources.Resources._1downarrow
    Me.btnAbajo.Name = "btnAbajo"
    Me.btnAbajo.UseMnemonic = False
    Me.btnAbajo.UseVisualStyleBackColor = True
    '
    'btnArriba
    '
    resources.ApplyResources(Me.btnArriba, "btnArriba")
    Me.btnArriba.Image = My.Resources.Resources._1uparrow
    Me.btnArriba.Name = "btnArriba"
    Me.btnArriba.UseVisualStyleBackColor = True
    '
    'btnDelete
    '
    resources.ApplyResources(Me.btnDelete, "btnDelete")
    Me.btnDelete.Name = "btnDelete"
    Me.btnDelete.UseVisualStyleBackColor = True
    '
    'btnAdd
    '
    resources.ApplyResources(Me.btnAdd, "btnAdd")
    Me.btnAdd.Name = "btnAdd"
    Me.btnAdd.UseVisualStyleBackColor = True
    '
    'TabAdvanced
    '
    Me.TabAdvanced.Controls.Add(Me.tbRelease)
    Me.TabAdvanced.Controls.Add(Me.tbPress)
    Me.TabAdvanced.Controls.Add(Me.Label7)
    Me.TabAdvanced.Controls.Add(Me.tbLong)
    Me.TabAdvanced.Controls.Add(Me.Button3)
    Me.TabAdvanced.Controls.Add(Me.tbDouble)
    Me.TabAdvanced.Controls.Add(Me.Button2)
    Me.TabAdvanced.Controls.Add(Me.btnRelease)
    Me.TabAdvanced.Controls.Add(Me.btnPress)
    resources.ApplyResources(Me.TabAdvanced, "TabAdvanced")
    Me.TabAdvanced.Name = "TabAdvanced"
    Me.TabAdvanced.UseVisualStyleBackColor = True
    '
    'tbRelease
    '
    resources.ApplyResources(Me.tbRelease, "tbRelease")
    Me.tbRelease.Name = "tbRelease"
    '
    'tbPress
    '
    resources.ApplyResources(Me.tbPress, "tbPress")
    Me.tbPress.Name = "tbPress"
    '
    'Label7
    '
    resources.ApplyResources(Me.Label7, "Label7")
    Me.Label7.Name = "Label7"
    '
    'tbLong
    '
    resources.ApplyResources(Me.tbLong, "tbLong")
    Me.tbLong.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.tbLong.Name = "tbLong"
    '
    'Button3
    '
    resources.ApplyResources(Me.Button3, "Button3")
    Me.Button3.Name = "Button3"
    Me.Button3.UseVisualStyleBackColor = True
    '
    'tbDouble
    '
    resources.ApplyResources(Me.tbDouble, "tbDouble")
    Me.tbDouble.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.tbDouble.Name = "tbDouble"
    '
    'Button2
    '
    resources.ApplyResources(Me.Button2, "Button2")
    Me.Button2.Name = "Button2"
    Me.Button2.UseVisualStyleBackColor = True
    '
    'btnRelease
    '
    resources.ApplyResources(Me.btnRelease, "btnRelease")
    Me.btnRelease.Name = "btnRelease"
    Me.btnRelease.UseVisualStyleBackColor = True
    '
    'btnPress
    '
    resources.ApplyResources(Me.btnPress, "btnPress")
    Me.btnPress.Name = "btnPress"
    Me.btnPress.UseVisualStyleBackColor = True
    '
    'TableLayoutPanel2
    '
    resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
    Me.TableLayoutPanel2.Controls.Add(Me.btnCancelar, 2, 0)
    Me.TableLayoutPanel2.Controls.Add(Me.btnAceptar, 1, 0)
    Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
    '
    'btnCancelar
    '
    resources.ApplyResources(Me.btnCancelar, "btnCancelar")
    Me.btnCancelar.Name = "btnCancelar"
    Me.btnCancelar.UseVisualStyleBackColor = True
    '
    'btnAceptar
    '
    resources.ApplyResources(Me.btnAceptar, "btnAceptar")
    Me.btnAceptar.Name = "btnAceptar"
    Me.btnAceptar.UseVisualStyleBackColor = True
    '
    'ComboBox1
    '
    resources.ApplyResources(Me.ComboBox1, "ComboBox1")
    Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.ComboBox1.FormattingEnabled = True
    Me.ComboBox1.Items.AddRange(New Object() {resources.GetString("ComboBox1.Items"), resources.GetString("ComboBox1.Items1"), resources.GetString("ComboBox1.Items2"), resources.GetString("ComboBox1.Items3"), resources.GetString("ComboBox1.Items4"), resources.GetString("ComboBox1.Items5"), resources.GetString("ComboBox1.Items6"), resources.GetString("ComboBox1.Items7")})
    Me.ComboBox1.Name = "ComboBox1"
    '
    'Label4
    '
    resources.ApplyResources(Me.Label4, "Label4")
    Me.Label4.Name = "Label4"
    '
    'Label5
    '
    resources.ApplyResources(Me.Label5, "Label5")
    Me.Label5.Name = "Label5"
    '
    'ComboBox2
    '
    resources.ApplyResources(Me.ComboBox2, "ComboBox2")
    Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.ComboBox2.FormattingEnabled = True
    Me.ComboBox2.Name = "ComboBox2"
    '
    'Label6
    '
    resources.ApplyResources(Me.Label6, "Label6")
    Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.Label6.Name = "Label6"
    '
    'frmElegirTeclas
    '
    resources.ApplyResources(Me, "$this")
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.Controls.Add(Me.TableLayoutPanel2)
    Me.Controls.Add(Me.TabGroup)
    Me.Controls.Add(Me.TableLayoutPanel1)
    Me.KeyPreview = True
    Me.Name = "frmElegirTeclas"
    Me.TableLayoutPanel1.ResumeLayout(False)
    Me.TableLayoutPanel1.PerformLayout()
    CType(Me.picDerecho, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.picCentral, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.picIzquierdo, System.ComponentModel.ISupportInitialize).EndInit()
    Me.TabGroup.ResumeLayout(False)
    Me.TabTranscription.ResumeLayout(False)
    Me.TabTranscription.PerformLayout()
    Me.TabManual.ResumeLayout(False)
    Me.TabManual.PerformLayout()
    Me.TabText.ResumeLayout(False)
    Me.TabText.PerformLayout()
    Me.TabDragonCommands.ResumeLayout(False)
    Me.TabDragonCommands.PerformLayout()
    Me.TabDragonHotKeys.ResumeLayout(False)
    Me.TabDragonHotKeys.PerformLayout()
    Me.TabKeys.ResumeLayout(False)
    Me.TabKeys.PerformLayout()
    Me.TabApplication.ResumeLayout(False)
    Me.gbApplication.ResumeLayout(False)
    Me.gbApplication.PerformLayout()
    Me.gbAdvanced.ResumeLayout(False)
    Me.gbAdvanced.PerformLayout()
    Me.TabWindows.ResumeLayout(False)
    Me.TabWindows.PerformLayout()
    Me.TabScript.ResumeLayout(False)
    Me.TabScript.PerformLayout()
    CType(Me.dgvScriptAcciones, System.ComponentModel.ISupportInitialize).EndInit()
    Me.TabAdvanced.ResumeLayout(False)
    Me.TabAdvanced.PerformLayout()
    Me.TableLayoutPanel2.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
  Friend WithEvents rbtIzquierdo As System.Windows.Forms.RadioButton
  Friend WithEvents rbtCentral As System.Windows.Forms.RadioButton
  Friend WithEvents rbtDerecho As System.Windows.Forms.RadioButton
  Friend WithEvents TabGroup As System.Windows.Forms.TabControl
  Friend WithEvents TabDragonCommands As System.Windows.Forms.TabPage
  Friend WithEvents cmbElegirComando As System.Windows.Forms.ComboBox
  Friend WithEvents lblElegirComando As System.Windows.Forms.Label
  Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
  Friend WithEvents btnAceptar As System.Windows.Forms.Button
  Friend WithEvents btnCancelar As System.Windows.Forms.Button
  Friend WithEvents TabKeys As System.Windows.Forms.TabPage
  Friend WithEvents chkPulsacionLarga As System.Windows.Forms.CheckBox
  Friend WithEvents lblMensaje As System.Windows.Forms.Label
  Friend WithEvents btnChange As System.Windows.Forms.Button
  Friend WithEvents txtTeclas As System.Windows.Forms.Label
  Friend WithEvents lblNotaPulsacionLarga As System.Windows.Forms.Label
  Friend WithEvents TabTranscription As System.Windows.Forms.TabPage
  Friend WithEvents cmbTranscription As System.Windows.Forms.ComboBox
  Friend WithEvents TabDragonHotKeys As System.Windows.Forms.TabPage
  Friend WithEvents cmdFuncionesDragonHotKeys As System.Windows.Forms.ComboBox
  Friend WithEvents lblDescripcionComando As System.Windows.Forms.Label
  Friend WithEvents txtComandoPersonalizado As System.Windows.Forms.TextBox
  Friend WithEvents lblComandoIdioma As System.Windows.Forms.Label
  Friend WithEvents lblElegirTranscripcion As System.Windows.Forms.Label
  Friend WithEvents lblElegirDragonHotkey As System.Windows.Forms.Label
  Friend WithEvents lblTeclaAsociadaIzquierda As System.Windows.Forms.LinkLabel
  Friend WithEvents lblTeclaAsociadaCentral As System.Windows.Forms.LinkLabel
  Friend WithEvents lblTeclaAsociadaDerecha As System.Windows.Forms.LinkLabel
  Friend WithEvents picIzquierdo As System.Windows.Forms.PictureBox
  Friend WithEvents picCentral As System.Windows.Forms.PictureBox
  Friend WithEvents picDerecho As System.Windows.Forms.PictureBox
  Friend WithEvents lblIzquierdo As System.Windows.Forms.Label
  Friend WithEvents lblCentral As System.Windows.Forms.Label
  Friend WithEvents lblDerecho As System.Windows.Forms.Label
  Friend WithEvents TabManual As System.Windows.Forms.TabPage
  Friend WithEvents lblElegirManual As System.Windows.Forms.Label
  Friend WithEvents cmbManual As System.Windows.Forms.ComboBox
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents Label3 As System.Windows.Forms.Label
  Friend WithEvents lblNumeroPalabras As System.Windows.Forms.Label
  Friend WithEvents cmbNumeroPalabras As System.Windows.Forms.ComboBox
  Friend WithEvents lblDescripcionTranscripcion As System.Windows.Forms.Label
  Friend WithEvents TabText As System.Windows.Forms.TabPage
  Friend WithEvents lblEscribirTexto As System.Windows.Forms.Label
  Friend WithEvents TabScript As System.Windows.Forms.TabPage
  Friend WithEvents btnDelete As System.Windows.Forms.Button
  Friend WithEvents btnAdd As System.Windows.Forms.Button
  Friend WithEvents dgvScriptAcciones As System.Windows.Forms.DataGridView
  Friend WithEvents btnAbajo As System.Windows.Forms.Button
  Friend WithEvents btnArriba As System.Windows.Forms.Button
  Friend WithEvents Mode As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents Action As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents txtEntradaTexto As System.Windows.Forms.RichTextBox
  Friend WithEvents btnDeleteAll As System.Windows.Forms.Button
  Friend WithEvents TabApplication As System.Windows.Forms.TabPage
  Friend WithEvents btnBuscarApli As System.Windows.Forms.Button
  Friend WithEvents txtArguments As System.Windows.Forms.TextBox
  Friend WithEvents txtRutaEjecutable As System.Windows.Forms.TextBox
  Friend WithEvents rbEjecutable As System.Windows.Forms.RadioButton
  Friend WithEvents rbOther As System.Windows.Forms.RadioButton
  Friend WithEvents lblArgumentos As System.Windows.Forms.Label
  Friend WithEvents cmbExecMode As System.Windows.Forms.ComboBox
  Friend WithEvents lblExecute As System.Windows.Forms.Label
  Friend WithEvents gbApplication As System.Windows.Forms.GroupBox
  Friend WithEvents gbAdvanced As System.Windows.Forms.GroupBox
  Friend WithEvents chkSimKey As System.Windows.Forms.CheckBox
  Friend WithEvents btnWait As System.Windows.Forms.Button
  Friend WithEvents lblNotaArgumentos As System.Windows.Forms.Label
  Friend WithEvents TabWindows As System.Windows.Forms.TabPage
  Friend WithEvents lblElegirAccionWindows As System.Windows.Forms.Label
  Friend WithEvents cmbElegirAccionWindows As System.Windows.Forms.ComboBox
  Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
  Friend WithEvents Label4 As System.Windows.Forms.Label
  Friend WithEvents Label5 As System.Windows.Forms.Label
  Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
  Friend WithEvents Label6 As System.Windows.Forms.Label
  Friend WithEvents rbCarpeta As System.Windows.Forms.RadioButton
  Friend WithEvents lblElegirScript As System.Windows.Forms.Label
  Friend WithEvents lblNotaScript As System.Windows.Forms.Label
  Friend WithEvents TabAdvanced As System.Windows.Forms.TabPage
  Friend WithEvents btnRelease As System.Windows.Forms.Button
  Friend WithEvents btnPress As System.Windows.Forms.Button
  Friend WithEvents tbLong As System.Windows.Forms.Label
  Friend WithEvents Button3 As System.Windows.Forms.Button
  Friend WithEvents tbDouble As System.Windows.Forms.Label
  Friend WithEvents Button2 As System.Windows.Forms.Button
  Friend WithEvents Label7 As System.Windows.Forms.Label
  Friend WithEvents lblInfoComandos As System.Windows.Forms.Label
  Friend WithEvents lblInfoHotkeys As System.Windows.Forms.Label
  Friend WithEvents txtDescripcionComando As System.Windows.Forms.TextBox
  Friend WithEvents tbRelease As System.Windows.Forms.TextBox
  Friend WithEvents tbPress As System.Windows.Forms.TextBox
End Class
